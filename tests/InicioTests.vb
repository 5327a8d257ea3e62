Imports LorviVel

''' <summary>
''' JOBS S1: the program's start, as Ctrl001_Load runs it: installation choice (Ctrl046), the
''' database built from softsys, the default operator, the login (Ctrl002) and the menu tree.
''' </summary>
Public Class InicioTests

    ''' <summary>
    ''' Shows the main window, answering the start's dialogs: the default installation, then each
    ''' code given in turn to the login until the last. Runs inside En_Proceso: Ctrl001_Load reads
    ''' the command line. The message boxes met are kept in Mensajes.
    ''' </summary>
    Friend Shared Mensajes As New List(Of String)

    Friend Shared Function Arrancar(ByVal ParamArray Codigos() As String) As Ctrl001
        Dim Principal As New Ctrl001
        Dim Intento As Integer = 0
        Using Guia As New Conductor(Function(F)
                                        If TypeOf F Is Ctrl046 Then CType(F, Ctrl046).cmdOk.PerformClick() : Return True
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
    ' logs operator 0 in.
    Public Shared Sub Arranque_Operador_0()
        Dim Principal As Ctrl001 = Arrancar("999", "000")
        Assert.Contains(LorviVel.LorviVel.Mensaje("Ctrl002", 1), Mensajes)
        Assert.True(LorviVel.LorviVel.LoginSucceeded)
        Assert.Equal("M101", LorviVel.LorviVel.Usuario_Aplicacion)
        Assert.True(File.Exists("DatsysNet.mdb"))
        Assert.Contains(Nodos(Principal.Tvw1.Nodes), Function(N) CStr(N.Tag) = "MUU")
        Principal.Close()
    End Sub

End Class
