' Queries a site's central unit through Leer_Datos. Each routine first looks up the site's row in
' the FSites table by xSite and takes its xCodC and xCodS codes. It then packs them, through
' Encriptar_Comunicacion and the bit helpers, into an 11-character command behind a three-letter
' prefix. The relay and input readers return the raw reply as text, the date reader decodes six
' reply bytes into a date and time string, and the block reader returns up to 64 characters of a
' numbered memory block through its ByRef argument. Only the block reader retries after an error,
' by re-running the failing statement.
Partial Module LorviVelF

    '************************************************************************************************************
    '*** Funcion para Pedirle el estado de todos los Reles de la Central al Sistema de Seguridad de la Central***
    '************************************************************************************************************
    Function Leer_Estado_Reles(ByVal Sitio As Integer) As String
        ' The connection is needed only for the FSites lookup and is closed before the unit is
        ' contacted; ErrorHandler closes it as well, so an error after opening does not leave it
        ' open.
        Dim DB As OleDb.OleDbConnection = New OleDb.OleDbConnection(CONEXIONMDB)
        Dim DA As New OleDb.OleDbDataAdapter
        Dim DS As New DataSet
        Dim Row As DataRow
        Dim Codigo, Codigo_Site, Comando_Leer, Comando, Sitio_Encriptado, Memoria As String
        Dim SQL As String
        Dim Result() As Byte
        ' On any error control jumps to ErrorHandler; the normal path leaves through Return before
        ' reaching that label.
        On Error GoTo ErrorHandler
        '**********************************************
        '*** Sacar el Codigo del Site del MDB GOOSE ***
        '**********************************************
        DB.Open()
        SQL = "Select * from FSites Where xSite = " & Sitio
        DA = New OleDb.OleDbDataAdapter(SQL, DB)
        DS.Clear()
        DA.SelectCommand.CommandText = SQL
        DA.Fill(DS)
        DB.Close()
        ' With the result set to "" here, an unknown site or any later error yields an empty
        ' string; an error before this line returns Nothing, the default value of a String
        ' function.
        Leer_Estado_Reles = ""
        If DS.Tables(0).Rows.Count = 0 Then Exit Function
        ' If xSite matches more than one row, only the first is used.
        Row = DS.Tables(0).Rows(0)
        Codigo = Trim(Validar(Row.Item("xCodC")))
        Codigo_Site = Trim(Validar(Row.Item("xCodS")))
        Comando_Leer = ""
        Memoria = ""
        '*******************************************************
        '*** Sacar el codigo de comando encriptado para leer ***
        '*******************************************************
        Sitio_Encriptado = Encriptar_Comunicacion(Codigo_Site, Codigo)
        ' Each pair of characters of the encrypted site code is turned into bit strings, joined
        ' and read back as one number whose Chr is one character, so the first eight characters
        ' give the four characters of Memoria.
        Memoria = Chr(Pasar_Bits_A_Numero(Pasar_A_Binario(Mid(Sitio_Encriptado, 1, 1)) & Pasar_A_Binario(Mid(Sitio_Encriptado, 2, 1))))
        Memoria = Memoria & Chr(Pasar_Bits_A_Numero(Pasar_A_Binario(Mid(Sitio_Encriptado, 3, 1)) & Pasar_A_Binario(Mid(Sitio_Encriptado, 4, 1))))
        Memoria = Memoria & Chr(Pasar_Bits_A_Numero(Pasar_A_Binario(Mid(Sitio_Encriptado, 5, 1)) & Pasar_A_Binario(Mid(Sitio_Encriptado, 6, 1))))
        Memoria = Memoria & Chr(Pasar_Bits_A_Numero(Pasar_A_Binario(Mid(Sitio_Encriptado, 7, 1)) & Pasar_A_Binario(Mid(Sitio_Encriptado, 8, 1))))
        ' The same pairing over the first four characters of the plain xCodC code yields two
        ' characters.
        Comando_Leer = Chr(Pasar_Bits_A_Numero(Pasar_A_Binario(Mid(Codigo, 1, 1)) & Pasar_A_Binario(Mid(Codigo, 2, 1))))
        Comando_Leer = Comando_Leer & Chr(Pasar_Bits_A_Numero(Pasar_A_Binario(Mid(Codigo, 3, 1)) & Pasar_A_Binario(Mid(Codigo, 4, 1))))
        ' Command layout is a three-letter prefix, four Memoria characters, two Comando_Leer
        ' characters and two Chr(0), 11 characters in all; Leer_Bloque puts the block number bytes
        ' where these zeros are.
        Comando = "@RO" & Memoria & Comando_Leer & Chr(0) & Chr(0)
        Result = Leer_Datos(Sitio, Comando)
        ' The reply is not parsed; Encoding.Default decides how byte values above 127 become
        ' characters.
        Return System.Text.Encoding.Default.GetString(Result)
ErrorHandler:
        ' Reached only on an error, possibly with the connection already closed.
        DB.Close()
        Call Visualizar_Error("LorviVelF Leer_Estado_Reles")
        Return Leer_Estado_Reles
    End Function


    '*****************************************************************************************************
    '*** Funcion para Pedirle el estado de todas las Entradas de la Central al Sistema de Seguridad ******
    '*****************************************************************************************************
    Function Leer_Estado_Entradas(ByVal Sitio As Integer) As String
        Dim DB As OleDb.OleDbConnection = New OleDb.OleDbConnection(CONEXIONMDB)
        Dim DA As New OleDb.OleDbDataAdapter
        Dim DS As New DataSet
        Dim Row As DataRow
        Dim Codigo, Codigo_Site, Comando_Leer, Comando, Sitio_Encriptado, Memoria As String
        Dim SQL As String
        Dim Result() As Byte
        On Error GoTo ErrorHandler
        '**********************************************
        '*** Sacar el Codigo del Site del MDB GOOSE ***
        '**********************************************
        DB.Open()
        SQL = "Select * from FSites Where xSite = " & Sitio
        DA = New OleDb.OleDbDataAdapter(SQL, DB)
        DS.Clear()
        DA.SelectCommand.CommandText = SQL
        DA.Fill(DS)
        DB.Close()
        Leer_Estado_Entradas = ""
        If DS.Tables(0).Rows.Count = 0 Then Exit Function
        Row = DS.Tables(0).Rows(0)
        Codigo = Trim(Validar(Row.Item("xCodC")))
        Codigo_Site = Trim(Validar(Row.Item("xCodS")))
        Comando_Leer = ""
        Memoria = ""
        '*******************************************************
        '*** Sacar el codigo de comando encriptado para leer ***
        '*******************************************************
        Sitio_Encriptado = Encriptar_Comunicacion(Codigo_Site, Codigo)
        Memoria = Chr(Pasar_Bits_A_Numero(Pasar_A_Binario(Mid(Sitio_Encriptado, 1, 1)) & Pasar_A_Binario(Mid(Sitio_Encriptado, 2, 1))))
        Memoria = Memoria & Chr(Pasar_Bits_A_Numero(Pasar_A_Binario(Mid(Sitio_Encriptado, 3, 1)) & Pasar_A_Binario(Mid(Sitio_Encriptado, 4, 1))))
        Memoria = Memoria & Chr(Pasar_Bits_A_Numero(Pasar_A_Binario(Mid(Sitio_Encriptado, 5, 1)) & Pasar_A_Binario(Mid(Sitio_Encriptado, 6, 1))))
        Memoria = Memoria & Chr(Pasar_Bits_A_Numero(Pasar_A_Binario(Mid(Sitio_Encriptado, 7, 1)) & Pasar_A_Binario(Mid(Sitio_Encriptado, 8, 1))))
        Comando_Leer = Chr(Pasar_Bits_A_Numero(Pasar_A_Binario(Mid(Codigo, 1, 1)) & Pasar_A_Binario(Mid(Codigo, 2, 1))))
        Comando_Leer = Comando_Leer & Chr(Pasar_Bits_A_Numero(Pasar_A_Binario(Mid(Codigo, 3, 1)) & Pasar_A_Binario(Mid(Codigo, 4, 1))))
        ' Same lookup and command layout as Leer_Estado_Reles, with only the @RI prefix differing;
        ' the reply is likewise returned raw.
        Comando = "@RI" & Memoria & Comando_Leer & Chr(0) & Chr(0)
        Result = Leer_Datos(Sitio, Comando)
        Return System.Text.Encoding.Default.GetString(Result)
ErrorHandler:
        DB.Close()
        Call Visualizar_Error("LorviVelF Leer_Estado_Entradas")
        Return Leer_Estado_Entradas
    End Function


    '******************************************************************************************************
    '*** Funcion para Pedirle la Fecha y Hora de la Central al Sistema de Seguridad de la Central *********
    '******************************************************************************************************
    Function Leer_Fecha_Hora(ByVal Sitio As Integer) As String
        Dim DB As OleDb.OleDbConnection = New OleDb.OleDbConnection(CONEXIONMDB)
        Dim DA As New OleDb.OleDbDataAdapter
        Dim DS As New DataSet
        Dim Row As DataRow
        Dim Codigo, Codigo_Site, Comando_Leer, Comando, Sitio_Encriptado, Memoria, Resultado As String
        Dim SQL As String
        Dim Result() As Byte
        On Error GoTo ErrorHandler
        '**********************************************
        '*** Sacar el Codigo del Site del MDB GOOSE ***
        '**********************************************
        DB.Open()
        SQL = "Select * from FSites Where xSite = " & Sitio
        DA = New OleDb.OleDbDataAdapter(SQL, DB)
        DS.Clear()
        DA.SelectCommand.CommandText = SQL
        DA.Fill(DS)
        DB.Close()
        Leer_Fecha_Hora = ""
        If DS.Tables(0).Rows.Count = 0 Then Exit Function
        Row = DS.Tables(0).Rows(0)
        Codigo = Trim(Validar(Row.Item("xCodC")))
        Codigo_Site = Trim(Validar(Row.Item("xCodS")))
        Comando_Leer = ""
        Memoria = ""
        '*******************************************************
        '*** Sacar el codigo de comando encriptado para leer ***
        '*******************************************************
        Sitio_Encriptado = Encriptar_Comunicacion(Codigo_Site, Codigo)
        Memoria = Chr(Pasar_Bits_A_Numero(Pasar_A_Binario(Mid(Sitio_Encriptado, 1, 1)) & Pasar_A_Binario(Mid(Sitio_Encriptado, 2, 1))))
        Memoria = Memoria & Chr(Pasar_Bits_A_Numero(Pasar_A_Binario(Mid(Sitio_Encriptado, 3, 1)) & Pasar_A_Binario(Mid(Sitio_Encriptado, 4, 1))))
        Memoria = Memoria & Chr(Pasar_Bits_A_Numero(Pasar_A_Binario(Mid(Sitio_Encriptado, 5, 1)) & Pasar_A_Binario(Mid(Sitio_Encriptado, 6, 1))))
        Memoria = Memoria & Chr(Pasar_Bits_A_Numero(Pasar_A_Binario(Mid(Sitio_Encriptado, 7, 1)) & Pasar_A_Binario(Mid(Sitio_Encriptado, 8, 1))))
        Comando_Leer = Chr(Pasar_Bits_A_Numero(Pasar_A_Binario(Mid(Codigo, 1, 1)) & Pasar_A_Binario(Mid(Codigo, 2, 1))))
        Comando_Leer = Comando_Leer & Chr(Pasar_Bits_A_Numero(Pasar_A_Binario(Mid(Codigo, 3, 1)) & Pasar_A_Binario(Mid(Codigo, 4, 1))))
        Comando = "@EE" & Memoria & Comando_Leer & Chr(0) & Chr(0)
        Result = Leer_Datos(Sitio, Comando)
        ' A reply that starts with @EE carries the date and time from byte 11 on; a reply shorter
        ' than 17 bytes raises an index error that lands in ErrorHandler and returns "".
        If Chr(Result(0)) & Chr(Result(1)) & Chr(Result(2)) = "@EE" Then
            ' Each byte is shown by its hex digits, passed through Valor and given the "00"
            ' format: Hex(&H25) is "25" and Hex(&H07) is "7". Bytes 11 to 13 form the
            ' slash-separated part and 14 to 16 the colon-separated part.
            Resultado = Format(Valor(Hex(Result(11))), "00") & "/" & Format(Valor(Hex(Result(12))), "00") & "/" & Format(Valor(Hex(Result(13))), "00")
            Resultado = Resultado & " " & Format(Valor(Hex(Result(14))), "00") & ":" & Format(Valor(Hex(Result(15))), "00") & ":" & Format(Valor(Hex(Result(16))), "00")
            Leer_Fecha_Hora = Resultado
        End If
        ' The @E1 and @E2 replies show a message and leave the result as ""; any other prefix also
        ' returns "", with no message.
        If Chr(Result(0)) & Chr(Result(1)) & Chr(Result(2)) = "@E1" Then MsgBox(Mensaje("USB", 5))
        If Chr(Result(0)) & Chr(Result(1)) & Chr(Result(2)) = "@E2" Then MsgBox(Mensaje("USB", 22))
        ' Needed because this function has no Return on its normal path, which would otherwise
        ' fall into ErrorHandler.
        Exit Function
ErrorHandler:
        DB.Close()
        Call Visualizar_Error("LorviVelF Leer_Fecha_Hora")
        Return Leer_Fecha_Hora
    End Function


    '****************************************************************************************************
    '*** Funcion para Pedirle al Sistema de Seguridad un Bloque de la Memoria Persistente de la Central
    '***   Número_Bloque : de 0000 - 1023 (Hex)
    '***   Bloque : de 64 Bytes
    '****************************************************************************************************
    Sub Leer_Bloque(ByVal Sitio As Double, ByVal Numero_Bloque As Double, ByRef Bloque As String)
        Dim DB As OleDb.OleDbConnection = New OleDb.OleDbConnection(CONEXIONMDB)
        Dim DA As New OleDb.OleDbDataAdapter
        Dim DS As New DataSet
        Dim Row As DataRow
        Dim Codigo, Codigo_Site, Comando_Leer As String
        Dim SQL As String
        Dim CtrlError, Sitio_Encriptado, Memoria, Comando As String
        ' Contador_Errores counts failures for the retry in ErrorHandler, while Proceso records
        ' the last step reached so a traced error can be located.
        Dim Contador_Errores As Integer
        Dim Result() As Byte
        Dim Proceso As String
        On Error GoTo ErrorHandler
        '**********************************************
        '*** Sacar el Codigo del Site del MDB GOOSE ***
        '**********************************************
        Contador_Errores = 0
        Proceso = "01"
        DB.Open()
        Proceso = "02"
        SQL = "Select * from FSites Where xSite = " & Sitio
        DA = New OleDb.OleDbDataAdapter(SQL, DB)
        Proceso = "03"
        DS.Clear()
        DA.SelectCommand.CommandText = SQL
        DA.Fill(DS)
        DB.Close()
        Proceso = "04"
        ' A site missing from FSites leaves "ERROR" in Bloque for the caller; after this Bloque is
        ' reused for the block number text and then for the reply.
        Bloque = "ERROR"
        If DS.Tables(0).Rows.Count = 0 Then Exit Sub
        Row = DS.Tables(0).Rows(0)
        Codigo = Trim(Validar(Row.Item("xCodC")))
        Codigo_Site = Trim(Validar(Row.Item("xCodS")))
        Proceso = "05"
        ' Resetting the count here keeps failures during the lookup from using up the retries left
        ' for the exchange with the unit.
        Contador_Errores = 0
        Comando_Leer = ""
        Memoria = ""
        '*******************************************************
        '*** Sacar el codigo de comando encriptado para leer ***
        '*******************************************************
        Sitio_Encriptado = Encriptar_Comunicacion(Codigo_Site, Codigo)
        Memoria = Chr(Pasar_Bits_A_Numero(Pasar_A_Binario(Mid(Sitio_Encriptado, 1, 1)) & Pasar_A_Binario(Mid(Sitio_Encriptado, 2, 1))))
        Memoria = Memoria & Chr(Pasar_Bits_A_Numero(Pasar_A_Binario(Mid(Sitio_Encriptado, 3, 1)) & Pasar_A_Binario(Mid(Sitio_Encriptado, 4, 1))))
        Memoria = Memoria & Chr(Pasar_Bits_A_Numero(Pasar_A_Binario(Mid(Sitio_Encriptado, 5, 1)) & Pasar_A_Binario(Mid(Sitio_Encriptado, 6, 1))))
        Memoria = Memoria & Chr(Pasar_Bits_A_Numero(Pasar_A_Binario(Mid(Sitio_Encriptado, 7, 1)) & Pasar_A_Binario(Mid(Sitio_Encriptado, 8, 1))))
        Comando_Leer = Chr(Pasar_Bits_A_Numero(Pasar_A_Binario(Mid(Codigo, 1, 1)) & Pasar_A_Binario(Mid(Codigo, 2, 1))))
        Comando_Leer = Comando_Leer & Chr(Pasar_Bits_A_Numero(Pasar_A_Binario(Mid(Codigo, 3, 1)) & Pasar_A_Binario(Mid(Codigo, 4, 1))))
        ' Numero_Bloque is written as text and cut to its last four characters: 12 gives "0012"
        ' and 1023 gives "1023"; a number with more than four digits keeps only its last four.
        Bloque = Microsoft.VisualBasic.Right("0000" & Numero_Bloque, 4)
        ' Val with the &H prefix reads each two-character half as hex, so "1023" gives bytes &H10
        ' and &H23 (16 and 35) and "0012" gives 0 and 18; these fill the last two places of the
        ' 11-character command.
        CtrlError = Chr(Val("&H" & Valor(Mid(Bloque, 1, 2)))) & Chr(Val("&H" & Valor(Mid(Bloque, 3, 2))))
        Proceso = "06"
        Comando = "@RB" & Memoria & Comando_Leer & CtrlError
        Result = Leer_Datos(Sitio, Comando)
        Proceso = "07"
        ' Decoding the reply to text lets the error prefixes and the block data be sliced with
        ' Mid.
        Bloque = System.Text.Encoding.Default.GetString(Result)
        Proceso = "08"
        ' For @E1 to @E6 a message titled with the site number is shown, and the sub ends with
        ' Bloque still holding the raw reply rather than "ERROR", so callers must check for an @E
        ' prefix as well.
        If Mid(Bloque, 1, 3) = "@E1" Then MsgBox(Mensaje("Ctrl032", 51), vbInformation, Mensaje("General", 5005) & " " & Sitio) : Exit Sub
        If Mid(Bloque, 1, 3) = "@E2" Then MsgBox(Mensaje("Ctrl032", 52), vbInformation, Mensaje("General", 5005) & " " & Sitio) : Exit Sub
        If Mid(Bloque, 1, 3) = "@E3" Then MsgBox(Mensaje("Ctrl032", 53), vbInformation, Mensaje("General", 5005) & " " & Sitio) : Exit Sub
        If Mid(Bloque, 1, 3) = "@E4" Then MsgBox(Mensaje("Ctrl032", 56), vbInformation, Mensaje("General", 5005) & " " & Sitio) : Exit Sub
        If Mid(Bloque, 1, 3) = "@E5" Then MsgBox(Mensaje("Ctrl032", 57), vbInformation, Mensaje("General", 5005) & " " & Sitio) : Exit Sub
        If Mid(Bloque, 1, 3) = "@E6" Then MsgBox(Mensaje("Ctrl032", 58), vbInformation, Mensaje("General", 5005) & " " & Sitio) : Exit Sub
        ' NOIP shows the same message as @E1 but, unlike the @E codes, replaces Bloque with
        ' "ERROR".
        If Mid(Bloque, 1, 4) = "NOIP" Then MsgBox(Mensaje("Ctrl032", 51), vbInformation, Mensaje("General", 5005) & " " & Sitio) : Bloque = "ERROR" : Exit Sub
        Proceso = "09"
        ' The block data starts after the first 11 characters, the same offset Leer_Fecha_Hora
        ' uses for byte 11; a shorter reply gives fewer than 64 characters, or "".
        Bloque = Mid(Bloque, 12, 64)
        Proceso = "10"
        Exit Sub
ErrorHandler:
        ' Resume runs the failed statement again, with a wait before each retry, until the count
        ' reaches 15. After that Bloque is set to "ERROR".
        Contador_Errores = Contador_Errores + 1
        ' Errors 1 to 14 are traced with the step, count and error text and then retried after
        ' Esperar(1); the fifteenth ends the attempts.
        If Contador_Errores < 15 Then
            Call Traza("LorviVelF Leer_Bloque: Error Proceso: " & Proceso & " Contador_Errores: " & Contador_Errores & " Err: " & Err.Number & "  " & Err.Description)
            Call Esperar(1)
            Resume
        Else
            ' On giving up, the connection is closed in case the failure left it open, and the
            ' error is shown with the last Proceso step.
            DB.Close()
            Bloque = "ERROR"
            Call Visualizar_Error("LorviVelF Leer_Bloque. Proceso: " & Proceso)
        End If
    End Sub


End Module
