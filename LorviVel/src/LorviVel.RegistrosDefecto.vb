Imports System.Data.OleDb

''' <summary>
''' Members of the shared module LorviVel (Upgrade/src/LorviVel.vb) that only this program
''' uses: the unattended export/import globals, the default records made at start, the GMT table
''' of the video forms and the recorder time stamp.
''' </summary>
Partial Module LorviVel

    Public xULTIMA_MATRICULA As String              'Ultima matricula leida (Ctrl008 -> Ctrl009)
    Public TIPO_IMPOREXPOR_AUTOMATICA As String     '"E" exportar, "I" importar (linea de comandos)
    Public COD_IMPOREXPOR_AUTOMATICA As String      'codigo de empresa de la linea de comandos

    ''' <summary>
    ''' Site 1 is created when FSites has no row, so the site grid and the panel operations have
    ''' a site to work on.
    ''' </summary>
    Public Sub Crear_Registro_Sitio()

        Dim Conex As New OleDbConnection(CONEXIONMDB)
        Dim Instruccion As OleDbCommand

        Conex.Open()
        Instruccion = New OleDbCommand("Select Count(*) from FSites", Conex)
        If Valor(Instruccion.ExecuteScalar()) = 0 Then
            Instruccion = New OleDbCommand("Insert into FSites (xSite, xName, xPointer) values (?, ?, ?)", Conex)
            Instruccion.Parameters.AddWithValue("?", 1)
            Instruccion.Parameters.AddWithValue("?", "")
            Instruccion.Parameters.AddWithValue("?", 0)
            Instruccion.ExecuteNonQuery()
        End If
        Conex.Close()

    End Sub

    ''' <summary>
    ''' The FConfig rows the program reads, each written only when missing, with the values that
    ''' the readers take when a row is absent: language 3 (the language of the shipped texts),
    ''' 10 seconds for the grid refresh and the panel polling (a zero timer interval throws),
    ''' link type USBHID, 5 seconds for the photo pop-up, pop-up, photo, video and plates off.
    ''' </summary>
    Public Sub Crear_Registros_Defecto()

        Dim Conex As New OleDbConnection(CONEXIONMDB)
        Dim Instruccion As OleDbCommand
        Dim Codigos() As Integer = {1, 2, 3, 4, 50, 105, 106}
        Dim Val1() As Double = {3, 0, 10, 0, 5, 0, 0}
        Dim Val2() As Double = {0, 0, 10, 0, 0, 0, 0}
        Dim Text1() As String = {"", "", "", "", "", "USBHID", ""}
        Dim I As Integer

        Conex.Open()
        For I = 0 To Codigos.Length - 1
            Instruccion = New OleDbCommand("Select Count(*) from FConfig Where xCode = ?", Conex)
            Instruccion.Parameters.AddWithValue("?", Codigos(I))
            If Valor(Instruccion.ExecuteScalar()) = 0 Then
                Instruccion = New OleDbCommand("Insert into FConfig (xCode, xVal1, xVal2, xText1) values (?, ?, ?, ?)", Conex)
                Instruccion.Parameters.AddWithValue("?", Codigos(I))
                Instruccion.Parameters.AddWithValue("?", Val1(I))
                Instruccion.Parameters.AddWithValue("?", Val2(I))
                Instruccion.Parameters.AddWithValue("?", Text1(I))
                Instruccion.ExecuteNonQuery()
            End If
        Next
        Conex.Close()

    End Sub

    ''' <summary>
    ''' Each site gets its 30 schedule slots (xHour "H01" to "H30", Ctrl073's layout) where a slot
    ''' is missing: no name, zero times and no days.
    ''' </summary>
    Public Sub Crear_Sitio_Horarios()

        Dim Conex As New OleDbConnection(CONEXIONMDB)
        Dim Adaptador As New OleDbDataAdapter("Select xSite from FSites", Conex)
        Dim Sitios As New DataSet
        Dim Instruccion As OleDbCommand
        Dim Fila As DataRow
        Dim I As Integer

        Conex.Open()
        Adaptador.Fill(Sitios)
        For Each Fila In Sitios.Tables(0).Rows
            For I = 1 To 30
                Instruccion = New OleDbCommand("Select Count(*) from FHour Where xSite = ? and Left(xHour, 3) = ?", Conex)
                Instruccion.Parameters.AddWithValue("?", Valor(Fila!xSite))
                Instruccion.Parameters.AddWithValue("?", "H" & Format(I, "00"))
                If Valor(Instruccion.ExecuteScalar()) = 0 Then
                    Instruccion = New OleDbCommand("Insert into FHour (xSite, xHour, xDay, xHourI1, xHourF1, xHourI2, xHourF2, xDayOk) values (?, ?, 0, 0, 0, 0, 0, ?)", Conex)
                    Instruccion.Parameters.AddWithValue("?", Valor(Fila!xSite))
                    Instruccion.Parameters.AddWithValue("?", "H" & Format(I, "00"))
                    Instruccion.Parameters.AddWithValue("?", "0000000")
                    Instruccion.ExecuteNonQuery()
                End If
            Next I
        Next
        Conex.Close()

    End Sub

    ''' <summary>
    ''' A door has no video when it names no recorder or no camera (the rule of Ctrl018's camera
    ''' icon), or has no FDoor row.
    ''' </summary>
    Public Function Grabador_Sin_Video(ByVal Sitio As Double, ByVal Periferico As Double) As Boolean

        Dim Conex As New OleDbConnection(CONEXIONMDB)
        Dim Adaptador As New OleDbDataAdapter("Select xWriter, xCameraNb from FDoor Where xSite = ? and xDoor = ?", Conex)
        Dim Ds As New DataSet

        Adaptador.SelectCommand.Parameters.AddWithValue("?", Sitio)
        Adaptador.SelectCommand.Parameters.AddWithValue("?", Periferico)
        Conex.Open()
        Adaptador.Fill(Ds)
        Conex.Close()

        If Ds.Tables(0).Rows.Count = 0 Then Return True
        Return Valor(Validar(Ds.Tables(0).Rows(0)!xWriter)) = 0 Or Valor(Validar(Ds.Tables(0).Rows(0)!xCameraNb)) = 0

    End Function

    ''' <summary>
    ''' The inverse of Convertir_TimeStamp_Date: seconds since 01-01-1970, with no time zone
    ''' applied.
    ''' </summary>
    Public Function Convertir_Date_TimeStamp(ByVal Fecha As Date) As Double
        Convertir_Date_TimeStamp = DateDiff("s", "01-01-1970", Fecha)
    End Function

    ''' <summary>
    ''' Hours and minutes from GMT for each time zone number that FVidWriter stores (1 to 51); the
    ''' video forms add them to the recorder's time.
    ''' </summary>
    Public Sub Cargar_GMT()
        For I As Integer = 1 To 100
            Tabla_Horas_GMT(I) = 0
            Tabla_Minutos_GMT(I) = 0
        Next

        Tabla_Horas_GMT(1) = -14
        Tabla_Horas_GMT(2) = -13
        Tabla_Horas_GMT(3) = -12
        Tabla_Horas_GMT(4) = -11
        Tabla_Horas_GMT(5) = -10
        Tabla_Horas_GMT(6) = -9
        Tabla_Horas_GMT(7) = -8
        Tabla_Horas_GMT(8) = -7
        Tabla_Horas_GMT(9) = -6
        Tabla_Horas_GMT(10) = -5
        Tabla_Horas_GMT(11) = -5
        Tabla_Horas_GMT(12) = -4
        Tabla_Horas_GMT(13) = -4
        Tabla_Horas_GMT(14) = -4
        Tabla_Horas_GMT(15) = -3
        Tabla_Minutos_GMT(15) = -30
        Tabla_Horas_GMT(16) = -3
        Tabla_Horas_GMT(17) = -2
        Tabla_Horas_GMT(18) = -1
        Tabla_Horas_GMT(19) = 0
        Tabla_Horas_GMT(20) = 1
        Tabla_Horas_GMT(21) = 2
        Tabla_Horas_GMT(22) = 2
        Tabla_Horas_GMT(23) = 2
        Tabla_Horas_GMT(24) = 2
        Tabla_Horas_GMT(25) = 2
        Tabla_Horas_GMT(26) = 2
        Tabla_Horas_GMT(27) = 3
        Tabla_Horas_GMT(28) = 3
        Tabla_Horas_GMT(29) = 3
        Tabla_Minutos_GMT(29) = 30
        Tabla_Horas_GMT(30) = 4
        Tabla_Horas_GMT(31) = 4
        Tabla_Minutos_GMT(31) = 30
        Tabla_Horas_GMT(32) = 5
        Tabla_Horas_GMT(33) = 5
        Tabla_Minutos_GMT(33) = 30
        Tabla_Horas_GMT(34) = 5
        Tabla_Minutos_GMT(34) = 45
        Tabla_Horas_GMT(35) = 6
        Tabla_Horas_GMT(36) = 6
        Tabla_Minutos_GMT(36) = 30
        Tabla_Horas_GMT(37) = 7
        Tabla_Horas_GMT(38) = 8
        Tabla_Horas_GMT(39) = 9
        Tabla_Horas_GMT(40) = 9
        Tabla_Minutos_GMT(40) = 30
        Tabla_Horas_GMT(41) = 9
        Tabla_Minutos_GMT(41) = 30
        Tabla_Horas_GMT(42) = 10
        Tabla_Horas_GMT(43) = 10
        Tabla_Horas_GMT(44) = 11
        Tabla_Horas_GMT(45) = 11
        Tabla_Minutos_GMT(45) = 30
        Tabla_Horas_GMT(46) = 12
        Tabla_Horas_GMT(47) = 12
        Tabla_Horas_GMT(48) = 12
        Tabla_Horas_GMT(49) = 12
        Tabla_Horas_GMT(50) = 13
        Tabla_Horas_GMT(51) = 13
        Tabla_Minutos_GMT(51) = 45

    End Sub

End Module
