Imports System.Reflection
Imports LorviVel

''' <summary>
''' Live and recorded video, one test a viewer type: a recorder set up in Ctrl070 (MAW) with
''' its model, a door with that recorder's camera 2 (1 s before the event, 2 s after) and a
''' movement at that door. A camera node of Ctrl069 (MAK) opens the live viewer of the model's
''' type and M6 closes it; the movement's video cell in Ctrl018 (MTR) opens the recorded-video
''' viewer, which plays the event's window to its end. The video controls are the stand-ins of
''' stubs/video; the recorder is Recorder.exe, on loopback.
''' </summary>
Public Class VideoTests

    <Fact>
    Public Sub Model_1_opens_CtrlVid_live_and_recorded()
        Nueva_Carpeta()
        En_Proceso("Tests.VideoTests.Modelo_1")
    End Sub

    <Fact>
    Public Sub Model_3_opens_CtrlVidPan_live_and_recorded()
        Nueva_Carpeta()
        En_Proceso("Tests.VideoTests.Modelo_3")
    End Sub

    <Fact>
    Public Sub Model_5_opens_CtrlVidVisio_live_and_recorded()
        Nueva_Carpeta()
        En_Proceso("Tests.VideoTests.Modelo_5")
    End Sub

    Public Shared Sub Modelo_1()
        Ver_Video(1, GetType(CtrlVid))
    End Sub

    Public Shared Sub Modelo_3()
        Ver_Video(3, GetType(CtrlVidPan))
    End Sub

    Public Shared Sub Modelo_5()
        Ver_Video(5, GetType(CtrlVidVisio))
    End Sub

    ' What the guide is told and what it sees, step by step.
    Private Modelo As Integer
    Private Direccion() As String
    Private Arbol_Listo As Boolean
    Private Vivo As Form
    Private Titulo As String = ""
    Private Cerrado As Boolean
    Private Grabado As Form
    Private Mostrado As String = ""
    Private Quieto As Date
    Private Parado As Boolean

    Private Shared Sub Ver_Video(ByVal Modelo As Integer, ByVal Visor As Type)
        Dim Principal As Ctrl001 = InicioTests.Arrancar("000")
        Dim Grabador As Process = Process.Start(New ProcessStartInfo("mono", Path.Combine(Carpeta_Run, "Recorder.exe") & " 0") With {
            .UseShellExecute = False, .RedirectStandardOutput = True})
        Try
            ' "Recorder 127.0.0.1:<port>": the address that the user types in Ctrl070.
            Dim Prueba As New VideoTests With {.Modelo = Modelo, .Direccion = Grabador.StandardOutput.ReadLine().Split(" "c)(1).Split(":"c)}
            ' Site 1 is the one the start makes.
            Dim Evento As Date = Date.Parse(Now.AddMinutes(-5).ToString("yyyy-MM-dd HH:mm:ss"))
            Ejecutar("DatsysNet.mdb", "INSERT INTO FDoor (xSite, xDoor, xDescription, xType, xZone, xWriter, xCameraNb, xSgPre, xSgPost) VALUES (1, 1, 'Entrada', '001', 0, 1, 2, 1, 2)")
            Ejecutar("DatsysNet.mdb", "INSERT INTO FMvtos (xSite, xDate, xTag, xDoor, xLine, xType) VALUES (1, '" & Evento.ToString("yyyy-MM-dd HH:mm:ss") & "', 0, 1, 1, 0)")
            Using Guia As New Conductor(AddressOf Prueba.Paso) With {.Respuesta = DialogResult.Yes}
                For Each Codigo As String In {"MAW", "MAK", "MTR"}
                    Principal.Tvw1.SelectedNode = Nodos(Principal.Tvw1.Nodes).Single(Function(N) CStr(N.Tag) = Codigo)
                    Principal.mnuEjecutar.PerformClick()
                Next
                ' Ctrl018 opens modeless: the guide works on until it has closed.
                Esperar(Function() Prueba.Grabado IsNot Nothing AndAlso Not Application.OpenForms.OfType(Of Ctrl018).Any(), 30)
            End Using

            Assert.IsType(Visor, Prueba.Vivo)
            Assert.EndsWith("1 / 2", Prueba.Titulo)
            Assert.True(Prueba.Cerrado)
            Assert.IsType(Visor, Prueba.Grabado)
            Assert.True(CDate(Prueba.Mostrado) >= Evento.AddSeconds(2), Prueba.Mostrado & " < " & Evento.AddSeconds(2))
            ' CtrlVidVisio's clock stays at the window's end; the other two stop their timers there.
            If Visor IsNot GetType(CtrlVidVisio) Then Assert.True(Prueba.Parado)
            Principal.Close()
        Finally
            Grabador.Kill()
        End Try
    End Sub

    ''' <summary>
    ''' A step that opens a modal window is posted to its form, so that the guide's timer goes on
    ''' ticking and answers it.
    ''' </summary>
    Private Function Paso(ByVal F As Form) As Boolean
        If TypeOf F Is Ctrl070 Then
            Dim Grabadores As Ctrl070 = F
            F.BeginInvoke(New MethodInvoker(Sub()
                                                Dim Celdas() As Object = {Direccion(0), Direccion(1), "admin", "1234", Direccion(1), Grabadores.ComboBox1.Items(Modelo)}
                                                For C As Integer = 1 To 6
                                                    Grabadores.DataGrid1.Item(C, 0).Value = Celdas(C - 1)
                                                Next
                                                Grabadores.Command3.PerformClick()
                                                Grabadores.Close()
                                            End Sub))
            Return True
        End If
        If TypeOf F Is Ctrl069 Then
            ' Once its tree is built: M5 on the camera node; M6 once the live viewer has loaded;
            ' the tree closes once the viewer has.
            Dim Arbol As Ctrl069 = F
            If Not Arbol_Listo Then
                Dim Camara As TreeNode = Nodos(Arbol.Tvw.Nodes).FirstOrDefault(Function(N) N.Name.EndsWith("W01C02"))
                If Camara Is Nothing Then Return False
                Arbol.Tvw.SelectedNode = Camara
                Arbol_Listo = True
                F.BeginInvoke(New MethodInvoker(AddressOf Arbol.M5.PerformClick))
            ElseIf Vivo Is Nothing Then
                Vivo = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(V) V.Name.StartsWith("CtrlVid") AndAlso V.Text <> "")
                If Vivo Is Nothing Then Return False
                Titulo = Vivo.Text
                F.BeginInvoke(New MethodInvoker(AddressOf Arbol.M6.PerformClick))
            ElseIf Vivo.IsDisposed Then
                Cerrado = True
                Arbol.Close()
                Return True
            End If
            Return False
        End If
        If TypeOf F Is Ctrl018 Then
            ' A left click on the video cell of the movement's row, once the search has listed it.
            Dim Movimientos As Ctrl018 = F
            F.BeginInvoke(New MethodInvoker(Sub()
                                                Movimientos.Command3.PerformClick()
                                                Movimientos.DataGrid1.CurrentCell = Movimientos.DataGrid1.Item(9, 0)
                                                Dim Celda As Drawing.Rectangle = Movimientos.DataGrid1.GetCellDisplayRectangle(9, 0, False)
                                                GetType(Control).GetMethod("OnMouseUp", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Movimientos.DataGrid1,
                                                    {New MouseEventArgs(MouseButtons.Left, 1, Celda.X + 5, Celda.Y + 5, 0)})
                                                Movimientos.Close()
                                            End Sub))
            Return True
        End If
        If F.Name.StartsWith("CtrlVid") AndAlso LorviVel.LorviVel.Instruccion_General = "CAMARA PLAY" Then
            ' The recorded viewer, modal over Ctrl018, is closed once it has shown a frame and its
            ' timer has stopped, or its clock has stood still for 5 s (each tick asks the recorder over
            ' HTTP, so on a busy machine a clock that still runs can stand for a couple of seconds).
            Dim Reloj As Timer = If(TypeOf F Is CtrlVid, CType(F, CtrlVid).Timer1, If(TypeOf F Is CtrlVidPan, CType(F, CtrlVidPan).Timer1, CType(F, CtrlVidVisio).Timer1))
            Dim Etiqueta As String = F.Controls("lblVideo2").Text
            If Etiqueta <> Mostrado Then Mostrado = Etiqueta : Quieto = Now
            If Mostrado = "" OrElse (Reloj.Enabled AndAlso Now < Quieto.AddSeconds(5)) Then Return False
            Grabado = F
            Parado = Not Reloj.Enabled
            F.Close()
            Return True
        End If
        Return False
    End Function

End Class
