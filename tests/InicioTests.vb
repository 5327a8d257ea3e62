Imports LorviVel

''' <summary>
''' The program's start, as Ctrl001_Load runs it: installation choice (Ctrl046), the
''' database built from softsys, the default operator, the login (Ctrl002) and the menu tree.
''' </summary>
Public Class InicioTests

    ''' <summary>
    ''' Shows the main window, answering the start's dialogs: the default installation, then each
    ''' code given in turn to the login until the last. Runs inside En_Proceso: Ctrl001_Load reads
    ''' the command line. The message boxes met are kept in Mensajes. The window is the default
    ''' instance (My.Forms.Ctrl001), which the panel jobs reach as Ctrl001. The installation
    ''' choice's title, column heading and default installation are kept in Eleccion.
    ''' </summary>
    Friend Shared Mensajes As New List(Of String)
    Friend Shared Eleccion As New List(Of String)

    Friend Shared Function Arrancar(ByVal ParamArray Codigos() As String) As Ctrl001
        Dim Principal As Ctrl001 = LorviVel.My.MyProject.Forms.Ctrl001
        Dim Intento As Integer = 0
        Using Guia As New Conductor(Function(F)
                                        If TypeOf F Is Ctrl046 Then
                                            Dim Lista As DataGridView = CType(F, Ctrl046).DataGrid1
                                            Eleccion.AddRange({F.Text, Lista.Columns(0).HeaderText, CStr(Lista.Rows(0).Cells(0).Value)})
                                            CType(F, Ctrl046).cmdOk.PerformClick()
                                            Return True
                                        End If
                                        If TypeOf F Is Ctrl002 Then
                                            CType(F, Ctrl002).txtPassword.Text = Codigos(Intento)
                                            Intento += 1
                                            CType(F, Ctrl002).cmdOK.PerformClick()
                                            Return Intento = Codigos.Length
                                        End If
                                        Return False
                                    End Function)
            Principal.Show()
            Mensajes.AddRange(Guia.Mensajes)
        End Using
        Return Principal
    End Function

    <Fact>
    Public Sub Start_builds_the_database_refuses_a_wrong_code_logs_in_operator_0_and_shows_the_menu()
        Nueva_Carpeta()
        En_Proceso("Tests.InicioTests.Arranque_Operador_0")
    End Sub

    ' A wrong code is refused with Ctrl002's message and the login stays open; the right one then
    ' logs operator 0 in. The installation choice, shown before any setting exists, has its texts.
    Public Shared Sub Arranque_Operador_0()
        Dim Principal As Ctrl001 = Arrancar("999", "000")
        Assert.DoesNotContain("", Eleccion)
        Assert.Contains(LorviVel.LorviVel.Mensaje("Ctrl002", 1), Mensajes)
        Assert.True(LorviVel.LorviVel.LoginSucceeded)
        Assert.Equal("M101", LorviVel.LorviVel.Usuario_Aplicacion)
        Assert.True(File.Exists("DatsysNet.mdb"))
        Assert.Contains(Nodos(Principal.Tvw1.Nodes), Function(N) CStr(N.Tag) = "MUU")
        Principal.Close()
    End Sub

    ' Ctrl046 creates an installation by copying the database (its name typed in the InputBox); the
    ' next start lists it, and choosing it opens its own database, which holds its name. The same
    ' name typed again is refused with the error's message, and the installation stays.
    <Fact>
    Public Sub An_installation_created_in_Ctrl046_is_listed_chosen_and_opened()
        Preparar_Base()
        En_Proceso("Tests.InicioTests.Instalacion_Nueva")
        Assert.Equal("Norte", CStr(Tabla("Jalnotor+Data_Norte/DatsysNet.mdb", "Select xText1 from FConfig where xCode = 3").Rows(0)!xText1).Trim())
    End Sub

    Public Shared Sub Instalacion_Nueva()
        Dim Principal As New Ctrl001
        Dim Repetido As Boolean
        Using Guia As New Conductor(Function(F)
                                        If TypeOf F Is Ctrl046 Then
                                            Dim Eleccion As Ctrl046 = CType(F, Ctrl046)
                                            If Not Directory.Exists("Jalnotor+Data_Norte") Then Eleccion.Command1.PerformClick() : Return False
                                            If Not Repetido Then Repetido = True : Eleccion.Command1.PerformClick() : Return False
                                            Eleccion.DataGrid1.CurrentCell = Eleccion.DataGrid1.Rows.Cast(Of DataGridViewRow).First(Function(R) CStr(R.Cells(0).Value) = "Norte").Cells(0)
                                            Eleccion.cmdOk.PerformClick()
                                        ElseIf TypeOf F Is Ctrl002 Then
                                            CType(F, Ctrl002).txtPassword.Text = "000"
                                            CType(F, Ctrl002).cmdOK.PerformClick()
                                        ElseIf F.Controls.OfType(Of TextBox).Count = 1 And F.AcceptButton IsNot Nothing Then
                                            F.Controls.OfType(Of TextBox).First().Text = "Norte"
                                            CType(F.AcceptButton, Button).PerformClick()
                                        Else
                                            Return False
                                        End If
                                        Return True
                                    End Function)
            Principal.Show()
            Assert.Equal({"Path/File access error."}, Guia.Mensajes)
        End Using
        Assert.Equal("Jalnotor+Data_Norte\DatsysNet.mdb", LorviVel.LorviVel.BASE_DATOS)
        Assert.Equal("Norte", LorviVel.LorviVel.Nombre_Empresa)
        Principal.Close()
    End Sub

End Class
