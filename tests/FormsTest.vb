Imports System.Reflection
Imports System.Threading

''' <summary>
''' Each form of the programs in the build can be constructed (InitializeComponent with its .resx)
''' and shown. A program joins Programs, and Tests.vbproj's references, in the issue that builds it.
''' </summary>
Public Class FormsTest
    Private Shared ReadOnly Programs As String() = {"Upgrade", "LOG-EV1Pop", "LorviVel"}

    <Fact>
    Public Sub EachFormOpens()
        Dim failed As New List(Of String)
        Dim thrown As Exception = Nothing
        ' Mono reports an exception raised while a window handles a message (Load, painting) here.
        Dim handler As ThreadExceptionEventHandler = Sub(sender, e) thrown = e.Exception
        AddHandler Application.ThreadException, handler
        Try
            For Each program As String In Programs
                For Each formType As Type In Assembly.Load(program).GetTypes().
                        Where(Function(t) GetType(Form).IsAssignableFrom(t) AndAlso Not t.IsAbstract).OrderBy(Function(t) t.Name)
                    thrown = Nothing
                    Try
                        Using f As Form = CType(Activator.CreateInstance(formType, True), Form)
                            f.Show()
                            Application.DoEvents()
                        End Using
                    Catch ex As Exception
                        thrown = If(TypeOf ex Is TargetInvocationException, ex.InnerException, ex)
                    End Try
                    If thrown IsNot Nothing Then
                        failed.Add(program & ": " & formType.FullName & ": " & thrown.GetType().Name & ": " & thrown.Message)
                    End If
                Next
            Next
        Finally
            RemoveHandler Application.ThreadException, handler
        End Try
        Assert.True(failed.Count = 0, String.Join(Environment.NewLine, failed))
    End Sub
End Class
