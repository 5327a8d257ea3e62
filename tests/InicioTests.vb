Imports LorviVel

''' <summary>
''' JOBS S1: the program's start, as Ctrl001_Load runs it: installation choice (Ctrl046), the
''' database built from softsys, the default operator, the login (Ctrl002) and the menu tree.
''' </summary>
Public Class InicioTests

    ''' <summary>
    ''' Shows the main window, answering the start's dialogs: the default installation, then the
    ''' code given. Runs inside En_Proceso: Ctrl001_Load reads the command line. The window is the
    ''' default instance (My.Forms.Ctrl001), which the panel jobs reach as Ctrl001.
    ''' </summary>
    Friend Shared Function Arrancar(ByVal Codigo As String) As Ctrl001
        Dim Principal As Ctrl001 = LorviVel.My.MyProject.Forms.Ctrl001
        Using Guia As New Conductor(Function(F)
                                        If TypeOf F Is Ctrl046 Then CType(F, Ctrl046).cmdOk.PerformClick() : Return True
                                        If TypeOf F Is Ctrl002 Then
                                            CType(F, Ctrl002).txtPassword.Text = Codigo
                                            CType(F, Ctrl002).cmdOK.PerformClick()
                                            Return True
                                        End If
                                        Return False
                                    End Function)
            Principal.Show()
        End Using
        Return Principal
    End Function

    <Fact>
    Public Sub Start_builds_the_database_logs_in_operator_0_and_shows_the_menu()
        Nueva_Carpeta()
        En_Proceso("Tests.InicioTests.Arranque_Operador_0")
    End Sub

    Public Shared Sub Arranque_Operador_0()
        Dim Principal As Ctrl001 = Arrancar("000")
        Assert.True(LorviVel.LorviVel.LoginSucceeded)
        Assert.Equal("M101", LorviVel.LorviVel.Usuario_Aplicacion)
        Assert.True(File.Exists("DatsysNet.mdb"))
        Assert.Contains(Nodos(Principal.Tvw1.Nodes), Function(N) CStr(N.Tag) = "MUU")
        Principal.Close()
    End Sub

End Class
