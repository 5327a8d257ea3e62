''' <summary>
''' Test helper: the panel stand-in (run/Panel.exe) on a free loopback port, with a plate reader on a
''' second one, and site 1 of the current database pointed at it as a user sets it: FSites xIP,
''' xPortIP, xCodS, xCodC, and FConfig 105 "IP". The test then sets SW_CONECTADO as the connect
''' button does, or presses it. Dispose stops the stand-in.
''' </summary>
Friend Class CentralSimulada
    Implements IDisposable

    Public Const CODIGO_SITIO As String = "12345678"
    Public Const CODIGO_CENTRAL As String = "4321"
    Public ReadOnly Puerto As Integer
    Public ReadOnly Puerto_Lector As Integer
    Private ReadOnly Proceso As Process

    ''' <param name="Lector">the plate reader's port (0: a free one); Ctrl008 offers 18700-18799.</param>
    Public Sub New(Optional ByVal Codigo_Sitio As String = CODIGO_SITIO, Optional ByVal Codigo_Central As String = CODIGO_CENTRAL, Optional ByVal Lector As Integer = 0)
        Dim Inicio As New ProcessStartInfo("mono", Path.Combine(Carpeta_Run, "Panel.exe") & " 0 " & CentralSimulada.CODIGO_SITIO & " " & CentralSimulada.CODIGO_CENTRAL & " " & Lector) With {
            .UseShellExecute = False, .RedirectStandardOutput = True}
        Proceso = Process.Start(Inicio)
        Puerto = CInt(Proceso.StandardOutput.ReadLine().Split(":"c)(1))
        Puerto_Lector = CInt(Proceso.StandardOutput.ReadLine().Split(":"c)(1))
        Ejecutar(LorviVel.LorviVel.BASE_DATOS, "Update FSites set xIP = '127.0.0.1', xPortIP = " & Puerto & ", xCodS = '" & Codigo_Sitio & "', xCodC = '" & Codigo_Central & "' where xSite = 1")
        Ejecutar(LorviVel.LorviVel.BASE_DATOS, "Update FConfig set xText1 = 'IP' where xCode = 105")
        LorviVel.LorviVel.Cargar_Parametros()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If Not Proceso.HasExited Then Proceso.Kill()
        Proceso.Dispose()
    End Sub

End Class
