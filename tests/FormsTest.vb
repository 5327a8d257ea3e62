Imports System.Reflection
Imports System.Threading

''' <summary>
''' Each form of the three programs can be constructed (InitializeComponent with its .resx) and
''' shown, on the database the start leaves; message boxes its Load shows are answered, and any
''' other window it opens is closed. Ctrl001's Load is the program's start, which InicioTests
''' runs: here it is only constructed. The forms run in a process of their own (En_Proceso): Mono
''' still hands messages to some windows of forms already disposed, which would reach later tests.
''' </summary>
Public Class FormsTest
    Private Shared ReadOnly Programs As String() = {"Upgrade", "LOG-EV1Pop", "LorviVel"}

    <Fact>
    Public Sub EachFormOpens()
        Nueva_Carpeta()
        En_Proceso("Tests.FormsTest.Abrir_Cada_Formulario")
    End Sub

    Public Shared Sub Abrir_Cada_Formulario()
        Dim failed As New List(Of String)
        Dim thrown As Exception = Nothing
        Dim current As Form = Nothing
        ' Mono reports an exception raised while a window handles a message (Load, painting) here.
        ' It also still hands messages to a form already disposed: those are not the current form's.
        Dim handler As ThreadExceptionEventHandler =
            Sub(sender, e)
                If TypeOf e.Exception Is ObjectDisposedException AndAlso CType(e.Exception, ObjectDisposedException).ObjectName <> current.GetType().FullName Then Return
                thrown = e.Exception
            End Sub
        Preparar_Base()
        AddHandler Application.ThreadException, handler
        Try
            Using Guia As New Conductor(Function(F)
                                            If F IsNot current Then F.Close()
                                            Return F IsNot current
                                        End Function)
                For Each program As String In Programs
                    For Each formType As Type In Assembly.Load(program).GetTypes().
                            Where(Function(t) GetType(Form).IsAssignableFrom(t) AndAlso Not t.IsAbstract).OrderBy(Function(t) t.Name)
                        thrown = Nothing
                        Try
                            Dim f As Form = CType(Activator.CreateInstance(formType, True), Form)
                            current = f
                            Console.WriteLine(formType.FullName)
                            If formType IsNot GetType(LorviVel.Ctrl001) Then f.Show()
                            Application.DoEvents()
                            ' LOG-EV1Pop's main form is only hidden: its Load sets ShowInTaskbar, which
                            ' makes Mono recreate its window, and after Dispose the old window stays and
                            ' asks for painting without end, so no later DoEvents would return.
                            If TypeOf f Is LANRAREXPop.AllaDor Then f.Hide() Else f.Dispose()
                        Catch ex As Exception
                            thrown = If(TypeOf ex Is TargetInvocationException, ex.InnerException, ex)
                        End Try
                        If thrown IsNot Nothing Then
                            failed.Add(program & ": " & formType.FullName & ": " & thrown.GetType().Name & ": " & thrown.Message)
                        End If
                    Next
                Next
            End Using
        Finally
            RemoveHandler Application.ThreadException, handler
        End Try
        Assert.True(failed.Count = 0, String.Join(Environment.NewLine, failed))
    End Sub
End Class
