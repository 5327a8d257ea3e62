Imports AxDVRControlXLib
Public Class AllaDor3Vis

    Dim UID As String
    Dim Sw_Inicio As Boolean
    Dim FechaHoraInicio As String
    Dim FechaHoraFin As String
    Dim Grabador As Integer
    Dim Camara As Integer
    Dim Sw_Verano As Boolean
    Dim TimeStamp_Desfase As Double      ' Indica el deasfase entre el Tiempo de la PC y el de los grabadores LILIN (Los grabadores tienen Bateria y luego marcan tiempo erroneos 
    '********************************************************************************	
    Private Sub AllaDor3Vis_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing


        AxDVRControlX1 = Nothing    ' Hay que liberar al control porque Genera Tilde
        Timer1.Enabled = False

    End Sub

    '********************************************************************************	
    Private Sub AllaDor3Vis_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Bottom-right corner of the main window, 10 pixels in.
        Me.Left = Principal_Left + Principal_Width - Me.Width - 10
        Me.Top = Principal_Top + Principal_Height - Me.Height - 10

        lblVideo2.Text = ""             ' Actualizo Etiqueta con la fecha y Hora
        FechaHoraInicio = ""
        FechaHoraFin = ""
        Sw_Inicio = True                        ' Uso para saber si hay que actualizar las etiquetas cuando espera el tiempo para pedir el siguiente Frame
        Timer1.Enabled = True
        Visualizar_Video(Fecha_Video_General)

    End Sub

    '********************************************************************************	
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Dim FechaVideo As Date
        Dim FechaString As String

        ' A failure shows the error in the label instead of a time; the timer keeps ticking.
        On Error GoTo Tick_Error

        ' Muestro el tiempo actual del Video porque ahora OnPosition no funciona
        FechaString = Format(Convertir_TimeStamp_Date((AxDVRControlX1.GetPlaybackTime) - TimeStamp_Desfase), "dd/MM/yyyy HH:mm:ss")
        FechaVideo = CDate(FechaString)
        lblVideo2.Text = Format(FechaVideo, "dd/MM/yyyy HH:mm:ss")
        Sw_Inicio = False
        AxDVRControlX1.Visible = True
        Exit Sub

Tick_Error:
        lblVideo2.Text = Err.Description

    End Sub

    '********************************************************************************	
    Private Sub btnStop_Click()                                         'Boton de Detener

        Timer1.Enabled = False

    End Sub

    '********************************************************************************	
    Private Sub Visualizar_Video(ByVal FechaPlay As String)

        Dim FechaVideo As Date
        Dim Archivo As String
        Dim AnioString As String                 ' Guardo el Año del Video para determinar si es mas de Enero o Diciembre y sumar Archivos para Play
        Dim MesString As String                  ' Idem Anterior
        Dim FechaString As String                ' Para almacenar la fecha ue trabajamos
        Dim TimeStamp_Ini As Double              ' Usado ahora solo para VISTA (Los archivos para DAYPLAN los obtengo con otra Fun)
        Dim TimeStamp_Fin As Double              ' Si START Time es Mayor que End Time no da error
        Dim TimeStamp_Actual As Double
        Dim NombreGrabador As String
        Dim Numarchivo As Integer
        Dim i As Integer
        Dim TotArchivos As Integer
        Dim Ind As Integer
        Dim TS As Double

        ' Any error ends the sub without playback, shows the error in the label and stops the timer.
        On Error GoTo AXDECX1_Error


        Ind = 0
        Grabador = Grabador_General
        Camara = Camara_General
        ' The device must be set up before GetDeviceTime or playback calls on it.
        AxDVRControlX1.SetupDevice(AllaDor2.IP, CInt(AllaDor2.Puerto), AllaDor2.Usuario, AllaDor2.Pw, Camara, 0, "")
        ' Reset before measuring, so a failure below leaves zero instead of a previous offset.
        TimeStamp_Desfase = 0
        Dim TimeDevice As Double
        Dim TimeStampPc As Double
        TimeDevice = AxDVRControlX1.GetDeviceTime()
        TimeStampPc = Convertir_Date_TimeStamp(Now)
        ' Offset in seconds, device clock minus PC clock. If the recorder runs 90 s ahead it is
        ' 90. Requests add it and the displayed time subtracts it.
        TimeStamp_Desfase = TimeDevice - TimeStampPc
        Dim FechaVideoStr As String
        ' FechaPlay is read by position: year 1-4, month 6-7, day 9-10, hour 12-13, minutes 15-16,
        ' seconds 18-19, as in "yyyy-MM-dd HH:mm:ss".
        Dim FechaVideoDt As Date
        FechaVideoStr = Format(Convertir_TimeStamp_Date(AxDVRControlX1.GetPlaybackTime), "dd/MM/yy HH:mm:ss")

        ' Calculamos la Fecha de Inicio y Fin en funcion al Time Stamp del punto del Gráfico

        FechaVideoDt = CDate(Mid(FechaPlay, 9, 2) & "/" & Mid(FechaPlay, 6, 2) & "/" & Mid(FechaPlay, 1, 4) & " " & Mid(FechaPlay, 12, 2) & ":" & Mid(FechaPlay, 15, 2) & ":" & Mid(FechaPlay, 18, 2))
        ' Starts one second more than the preamble: with a preamble of 5, an event at 10:00:00
        ' starts at 09:59:54.
        FechaVideoDt = DateAdd("s", -1 * Segundos_Preambulo_General - 1, FechaVideoDt)   ' Le paso los segundos prefijados antes de comenzar el Play
        FechaHoraInicio = Format(FechaVideoDt, "dd/MM/yyyy HH:mm:ss")

        FechaVideoDt = CDate(Mid(FechaPlay, 9, 2) & "/" & Mid(FechaPlay, 6, 2) & "/" & Mid(FechaPlay, 1, 4) & " " & Mid(FechaPlay, 12, 2) & ":" & Mid(FechaPlay, 15, 2) & ":" & Mid(FechaPlay, 18, 2))
        ' With a postamble of 10, an event at 10:00:00 ends at 10:00:10.
        FechaVideoDt = DateAdd("s", Segundos_PostAmbulo_General, FechaVideoDt)   ' Le paso los segundos prefijados despues del evento
        FechaVideo = FechaVideoDt
        FechaHoraFin = Format(FechaVideo, "dd/MM/yyyy HH:mm:ss")

        ' Tomo los valores de Inicio y fin que indico el Usuario en el Gráfico

        TimeStamp_Ini = Convertir_Date_TimeStamp(CDate(FechaHoraInicio))
        TimeStamp_Fin = Convertir_Date_TimeStamp(CDate(FechaHoraFin))
        TimeStamp_Ini = TimeStamp_Ini + TimeStamp_Desfase
        TimeStamp_Fin = TimeStamp_Fin + TimeStamp_Desfase
        ' CULng raises an overflow on a negative value, which jumps to AXDECX1_Error and nothing
        ' plays.
        AxDVRControlX1.PlaybackByTime(CULng(TimeStamp_Ini), CULng(TimeStamp_Fin))

        Exit Sub

AXDECX1_Error:
        Timer1.Enabled = False
        lblVideo2.Text = Err.Description


    End Sub

    '********************************************************************************	
    Private Sub AxMedia1_OnError(ByVal sender As System.Object, ByVal e As AxDrareRix._IipropsapiCtrlEvents_OnErrorEvent)
    End Sub

    '********************************************************************************	
    Private Sub AxDVRControlX1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles AxDVRControlX1.Enter

    End Sub

    '********************************************************************************	
    Public Function Convertir_TimeStamp_Date(ByVal Timestamp As Double) As Date

        ' No time zone conversion is applied; both functions use the same base, so they invert
        ' each other.
        Convertir_TimeStamp_Date = DateAdd("s", Timestamp, "01-01-1970")

    End Function


    '********************************************************************************	
    Public Function Convertir_Date_TimeStamp(ByVal Fecha As Date) As Double
        Convertir_Date_TimeStamp = DateDiff("s", "01-01-1970", Fecha)
    End Function

End Class
