' Reads a site's movement memory line by line, starting at the site's stored pointer, and copies
' each decoded movement into the FMvtos table. Leer_Movimientos first loads popup settings from
' FConfig and the pointer from FSites. It then walks up to 4681 seven-byte lines, assembling each
' from 64-byte blocks fetched with Leer_Bloque and turning it into a bit string. Lines flagged at
' bit 49 arrive in pairs that together build one record keyed by an eight-character hex id; the
' other lines are annotations keyed by tag, peripheral and line. A line that starts with the end
' pattern writes its position back to FSites.xPointer, and the global SW_CONECTADO is checked
' throughout so that clearing it stops the run.
Partial Module LorviVelF
    Public Sub Leer_Movimientos(ByVal Origen As String, ByVal Sitio As Double)

        Dim dato1 As String
        Dim dato2 As String
        Dim BloqueIndex As Long
        Dim Tipoxx As String
        Dim BloqueIn As Long
        Dim Comando As String
        Dim dataAdapter As OleDb.OleDbDataAdapter
        Dim dataAdapter2 As OleDb.OleDbDataAdapter
        Dim dataAdapter4 As New OleDb.OleDbDataAdapter
        Dim DataSet As New DataSet
        Dim llamadas As Long
        Dim TelefonoXX As String
        Dim dataRow As DataRow
        Dim ArchivoMsg As String
        Dim Tclave As String
        Dim dataSetX2 As New DataSet
        Dim dataSetF As New DataSet
        Dim dataSetX As New DataSet
        Dim dataAdapter1 As OleDb.OleDbDataAdapter
        Dim ArchivoSonido As String
        Dim dataSetX1 As New DataSet
        Dim ArchivoSonidoRechazo As String
        Dim Filas1 As String
        Dim TipoMovimiento As String
        Dim contArchMvtos As Double
        Dim contFotos As Integer
        Dim SwFoto As Boolean
        Dim SwVideo As Boolean
        Dim cmd As OleDb.OleDbCommand
        Dim i1 As Double

        Dim Ano As Integer
        Dim Mes As Integer
        Dim dia As Integer
        Dim Horas As Integer
        Dim Minutos As Integer
        Dim Segundos As Integer
        Dim Tag As Long
        Dim TagName As String
        Dim Periferico As Long
        Dim PerifericoFoto As Double
        Dim Tipo_Movimiento As Long
        Dim Linea As Long
        Dim Bloque_Inicio As Long
        Dim Puntero As Long
        Dim Bloque_Sitio As Long
        Dim Nombre_Sitio As String
        Dim Nombre_Periferico As String
        Dim FechaXX As String
        Dim Byte1 As Long
        Dim ValorAcumulado As Double
        Dim BloqueXXX As String
        Dim Partes_Linea As String

        ' Origen is used only here: it is stored in the shared ORIGEN_GENERAL before any other
        ' work.
        Global.LorviVel.LorviVel.ORIGEN_GENERAL = Origen

        Dim Cnx As New OleDb.OleDbConnection(LorviVel.conexionMDB)
        dataAdapter = New OleDb.OleDbDataAdapter
        dataAdapter2 = New OleDb.OleDbDataAdapter

        contArchMvtos = 0

        ' Cleared on entry and set only by the L2 handler, so after the call returns it tells the
        ' caller whether this run ended through an unexpected error.
        SwErrorMvtos = False
        '-----------------------------------------------------------------------------------
        On Error Resume Next
        ' Errors are ignored until the configuration has been read. If one of the column additions
        ' below fails, for example because the column already exists, the run continues.
        On Error Resume Next
        Cnx.Open()


        ' The xSite and xId columns are written for every movement further down, so they are added
        ' here before any row is filled.
        Comando = "ALTER TABLE FMVTOS ADD xSite double "
        Cmd = New OleDb.OleDbCommand(Comando, Cnx)
        Filas1 = Cmd.ExecuteNonQuery()

        Comando = "ALTER TABLE FMVTOS ADD xId Char(10) "
        Cmd = New OleDb.OleDbCommand(Comando, Cnx)
        Filas1 = Cmd.ExecuteNonQuery()

        ArchivoSonido = ""
        ArchivoSonidoRechazo = ""

        SwFoto = False
        SwVideo = False

        ' Reads the configuration row with xCode 50: xText1 and xText3 give the two sound file
        ' names, and an "S" in xText2 or xText14 turns on SwFoto or SwVideo. Without that row all
        ' four keep the empty or False values set just above.
        Comando = "Select * from FConfig Where xCode = 50"
        dataAdapter = New OleDb.OleDbDataAdapter(Comando, Cnx)

        dataSetF.Clear()
        dataAdapter.SelectCommand.CommandText = Comando
        dataAdapter.Fill(dataSetF)

        If dataSetF.Tables(0).Rows.Count <> 0 Then
            ArchivoSonido = Trim(LorviVel.Validar(dataSetF.Tables(0).Rows(0).Item("xText1")))
            ArchivoSonidoRechazo = Trim(LorviVel.Validar(dataSetF.Tables(0).Rows(0).Item("xText3")))
            If Trim(LorviVel.Validar(dataSetF.Tables(0).Rows(0).Item("xText2"))) = "S" Then
                SwFoto = True
            End If
            If Trim(LorviVel.Validar(dataSetF.Tables(0).Rows(0).Item("xText14"))) = "S" Then
                SwVideo = True
            End If
        End If

        Cnx.Close()

        ' From here on any runtime error jumps to L2, which reports the failing step through
        ' Tipoxx.
        On Error GoTo L2

        If SW_CONECTADO = False Then
            Exit Sub
        End If


        contFotos = 0
        TagName = ""
        PerifericoFoto = 0
        llamadas = 0

        '-----------------------------------------------------------------------------

        'Aquí empieza a leer los movimientos.

        Partes_Linea = ""

        ' Tipoxx is only a step marker. Each stage overwrites it so that the message at L2 names
        ' where the error happened, often together with the block number.
        Tipoxx = "M-01"

        Ctrl001.sts1.Panels(6).Text = ""
        Ctrl001.lblExpbloques.Text = ""

        ' A site number of 0 is read as site 1.
        If Sitio = 0 Then
            Sitio = 1
        End If

        Puntero = 0
        Cnx.Open()


        Tipoxx = "M-02"
        Comando = "Select xPointer from FSites Where xSite = " & Sitio
        dataAdapter1 = New OleDb.OleDbDataAdapter(Comando, Cnx)

        dataSetX1.Clear()
        Tipoxx = "M-03"
        dataAdapter1.SelectCommand.CommandText = Comando
        dataAdapter1.Fill(dataSetX1)
        If dataSetX1.Tables(0).Rows.Count <> 0 Then
            Puntero = LorviVel.Valor(LorviVel.Validar(dataSetX1.Tables(0).Rows(0).Item("xPointer")))
        End If

        Tipoxx = "M-04"

        Cnx.Close()

        If SW_CONECTADO = False Then
            Exit Sub
        End If

        Tipoxx = "M-05"

        Bloque_Sitio = 32768

        ' A negative pointer is clamped to 0, so the first line address is never below
        ' Bloque_Sitio.
        If Puntero < 0 Then
            Puntero = 0
        End If

        'Colocar el extremo de la memoria superior
        BloqueIn = 999999999

        ' This first read is only a reachability check: its result is tested for "ERROR" and then
        ' replaced, because BloqueIn still holds the start value and the loop reads the block
        ' again.
        BloqueIndex = Convertir_A_Bloque(Bloque_Sitio + (Puntero * 7))


        If SW_CONECTADO = False Then
            Exit Sub
        End If

        Tipoxx = "M-06 Block: " & BloqueIndex

        BloqueXXX = ""
        ' Leer_Bloque is expected to leave the block text in BloqueXXX. The code treats the text
        ' "ERROR" as a failed read and ends the method quietly, without going through L2.
        Leer_Bloque(Sitio, BloqueIndex, BloqueXXX)

        Tipoxx = "M-07 Block: " & BloqueIndex

        If Trim(BloqueXXX) = "ERROR" Then
            Exit Sub
        End If

        If SW_CONECTADO = False Then
            Exit Sub
        End If

        Cnx.Open()



        ' Each line is 7 bytes. Line n starts at byte address 32768 + 7n, and that address divided
        ' by 64 gives its block.
        Bloque_Sitio = 32768
        ValorAcumulado = 0

        ' Each pass decodes one line. ValorAcumulado counts passes from 0, so the loop stops after
        ' at most 4681 lines, which is one full lap of line numbers 0 to 4680.
        Do

            If SW_CONECTADO = False Then
                Cnx.Close()
                Exit Sub
            End If
            ' DoEvents lets queued UI events run during the long read. The SW_CONECTADO checks
            ' after it let a cleared flag stop the run, and the connection is always closed before
            ' such an exit.
            DoEvents()

            Ano = 0
            Mes = 0
            Tag = 0
            Dia = 0
            Tipo_Movimiento = 0
            Minutos = 0
            Horas = 0
            Segundos = 0
            Linea = 0
            Periferico = 0


            ' Line numbers wrap within 0..4680. For example, with Puntero 4000 and ValorAcumulado
            ' 1000 the sum is 5000, which becomes 5000 - 4681 = 319.
            Linea = Puntero + ValorAcumulado
            If Linea > 4680 Then
                Linea = Linea - 4681
            End If
            Bloque_Inicio = Bloque_Sitio + (Linea * 7)


            BloqueIndex = Bloque_Inicio \ 64

            Ctrl001.sts1.Panels(6).Text = LorviVel.Mensaje("Ctrl001", 201) & " " & Sitio & " / " & BloqueIndex

            Ctrl001.lblExpbloques.Text = LorviVel.Mensaje("Ctrl001", 201) & " " & Sitio & " / " & BloqueIndex

            If IMPOREXPOR_AUTOMATICA Then
                Ctrl001.NotifyIconIm.Text = LorviVel.Mensaje("Ctrl001", 201) & " " & Sitio & " / " & BloqueIndex
            End If

            If SW_CONECTADO = False Then
                Cnx.Close()
                Exit Sub
            End If

            ' Consecutive lines often share a block. When the index matches the block already
            ' loaded, the read is skipped.
            If BloqueIndex = BloqueIn Then
                GoTo Sig00
            End If

            Tipoxx = "M-08 Block: " & BloqueIndex


            Leer_Bloque(Sitio, BloqueIndex, BloqueXXX)

            Tipoxx = "M-09 Block: " & BloqueIndex


            If Trim(BloqueXXX) = "ERROR" Then
                Cnx.Close()
                Exit Sub
            End If

            ' An empty block ends the loop without saving the pointer, so the next run starts
            ' again from the old FSites.xPointer.
            If Trim(BloqueXXX) = "" Then
                Exit Do
            End If


Sig00:

            BloqueIn = BloqueIndex
            Byte1 = (((Linea * 7) Mod 64) + 1)

            ' The seven bytes are appended in order as 8-character groups. All the Mid positions
            ' further down, from 1 to 56, count bits within this string.
            Partes_Linea = ""

            'Pasar cada byte de la línea a binario 8 bits.
            Partes_Linea = Partes_Linea & LorviVel.Pasar_Ascii_a_8_Bits(Asc(Mid(BloqueXXX, Byte1, 1)))
            Byte1 = Byte1 + 1
            ' A line can run past byte 64 of its block. The rest of the line is then read from the
            ' following block, BloqueIndex + 1, and reading continues at position 1. The same step
            ' is repeated after each of the first six bytes.
            If Byte1 > 64 Then
                If SW_CONECTADO = False Then
                    Cnx.Close()
                    Exit Sub
                End If

                Tipoxx = "M-10 Block: " & BloqueIndex + 1

                Leer_Bloque(Sitio, BloqueIndex + 1, BloqueXXX)

                Tipoxx = "M-11 Block: " & BloqueIndex + 1

                If Trim(BloqueXXX) = "ERROR" Then
                    Cnx.Close()
                    Exit Sub
                End If

                ' BloqueIn stays at the index the line started in, even though BloqueXXX now holds
                ' the next block. The next line's block therefore differs from BloqueIn and is
                ' read again.
                BloqueIn = BloqueIndex
                Byte1 = 1

            End If

            Partes_Linea = Partes_Linea & LorviVel.Pasar_Ascii_a_8_Bits(Asc(Mid(BloqueXXX, Byte1, 1)))
            Byte1 = Byte1 + 1
            If Byte1 > 64 Then
                If SW_CONECTADO = False Then
                    Cnx.Close()
                    Exit Sub
                End If

                Tipoxx = "M-12 Block: " & BloqueIndex + 1

                Leer_Bloque(Sitio, BloqueIndex + 1, BloqueXXX)

                Tipoxx = "M-13 Block: " & BloqueIndex + 1

                If Trim(BloqueXXX) = "ERROR" Then
                    Cnx.Close()
                    Exit Sub
                End If

                BloqueIn = BloqueIndex
                Byte1 = 1

            End If

            Partes_Linea = Partes_Linea & LorviVel.Pasar_Ascii_a_8_Bits(Asc(Mid(BloqueXXX, Byte1, 1)))
            Byte1 = Byte1 + 1
            If Byte1 > 64 Then
                If SW_CONECTADO = False Then
                    Cnx.Close()
                    Exit Sub
                End If

                Tipoxx = "M-14 Block: " & BloqueIndex + 1

                Leer_Bloque(Sitio, BloqueIndex + 1, BloqueXXX)

                Tipoxx = "M-15 Block: " & BloqueIndex + 1

                If Trim(BloqueXXX) = "ERROR" Then
                    Cnx.Close()
                    Exit Sub
                End If

                BloqueIn = BloqueIndex
                Byte1 = 1

            End If

            Partes_Linea = Partes_Linea & LorviVel.Pasar_Ascii_a_8_Bits(Asc(Mid(BloqueXXX, Byte1, 1)))
            Byte1 = Byte1 + 1
            If Byte1 > 64 Then
                If SW_CONECTADO = False Then
                    Cnx.Close()
                    Exit Sub
                End If

                Tipoxx = "M-16 Block: " & BloqueIndex + 1

                Leer_Bloque(Sitio, BloqueIndex + 1, BloqueXXX)

                Tipoxx = "M-17 Block: " & BloqueIndex + 1

                If Trim(BloqueXXX) = "ERROR" Then
                    Cnx.Close()
                    Exit Sub
                End If

                BloqueIn = BloqueIndex
                Byte1 = 1

            End If

            Partes_Linea = Partes_Linea & LorviVel.Pasar_Ascii_a_8_Bits(Asc(Mid(BloqueXXX, Byte1, 1)))
            Byte1 = Byte1 + 1
            If Byte1 > 64 Then
                If SW_CONECTADO = False Then
                    Cnx.Close()
                    Exit Sub
                End If

                Tipoxx = "M-18 Block: " & BloqueIndex + 1

                Leer_Bloque(Sitio, BloqueIndex + 1, BloqueXXX)

                Tipoxx = "M-19 Block: " & BloqueIndex + 1

                If Trim(BloqueXXX) = "ERROR" Then
                    Cnx.Close()
                    Exit Sub
                End If

                BloqueIn = BloqueIndex
                Byte1 = 1

            End If

            Partes_Linea = Partes_Linea & LorviVel.Pasar_Ascii_a_8_Bits(Asc(Mid(BloqueXXX, Byte1, 1)))
            Byte1 = Byte1 + 1
            If Byte1 > 64 Then
                If SW_CONECTADO = False Then
                    Cnx.Close()
                    Exit Sub
                End If

                Tipoxx = "M-20 Block: " & BloqueIndex + 1

                Leer_Bloque(Sitio, BloqueIndex + 1, BloqueXXX)

                Tipoxx = "M-21 Block: " & BloqueIndex + 1

                If Trim(BloqueXXX) = "ERROR" Then
                    Cnx.Close()
                    Exit Sub
                End If

                BloqueIn = BloqueIndex
                Byte1 = 1

            End If

            ' The seventh byte is the last one in the line, so no block boundary check follows it.
            Partes_Linea = Partes_Linea & LorviVel.Pasar_Ascii_a_8_Bits(Asc(Mid(BloqueXXX, Byte1, 1)))

            If SW_CONECTADO = False Then
                Cnx.Close()
                Exit Sub
            End If

            Tipoxx = "M-22" & Partes_Linea

            ' A line whose first eight bits are 11111010 marks the end of the recorded data. Its
            ' line number is saved as the site's new pointer, and the loop stops before the line
            ' is decoded.
            If Left(Partes_Linea, 8) = "11111010" Then
                'Actualizar el puntero del sitio
                Tipoxx = "UPD-90"
                Comando = "Update FSites Set xPointer = " & Linea & " Where xSite = " & Sitio
                Cmd = New OleDb.OleDbCommand(Comando, Cnx)
                Filas1 = Cmd.ExecuteNonQuery()
                Exit Do
            End If

            Tipoxx = "M-23"

            contArchMvtos = contArchMvtos + 1

            If contArchMvtos > 20 Then

            End If

            Tipoxx = "M-24"


            ' The raw 56-bit string of every line is logged before it is decoded.
            Grabar_Anotacion(Partes_Linea)

            ' The bits hold a packed timestamp: year in bits 1-7 (added to 2000, so 2000 to 2127),
            ' month 8-11, day 12-16, hour 17-21, minute 22-27 and second 28-32.
            Ano = Pasar_Bits_A_Numero(Mid$(Partes_Linea, 1, 7))
            Mes = Pasar_Bits_A_Numero(Mid$(Partes_Linea, 8, 4))
            dia = Pasar_Bits_A_Numero(Mid$(Partes_Linea, 12, 5))
            Horas = Pasar_Bits_A_Numero(Mid$(Partes_Linea, 17, 5))
            Minutos = Pasar_Bits_A_Numero(Mid$(Partes_Linea, 22, 6))
            ' Seconds are stored in 5 bits at two-second steps. A field value of 18 gives Segundos
            ' 36, and the largest value, 62, comes from a field value of 31.
            Segundos = Pasar_Bits_A_Numero(Mid$(Partes_Linea, 28, 5)) * 2

            'Foto
            If Mid$(Partes_Linea, 49, 1) = "1" Then

                'Es una foto
                contFotos = contFotos + 1


                Tipoxx = "Mx-01 Process: " & contFotos

                Tag = 0
                If contFotos = 1 Then
                    Tipoxx = "Mx-02 Process: " & contFotos
                    TagName = ""
                    ' Bits 33-48 are converted in four 4-bit groups, one hex character each. The
                    ' first line of the pair supplies the first four characters of TagName, and
                    ' its peripheral comes from bits 51-56, giving 0 to 63.
                    TagName = LorviVel.Pasar_A_Hex(Mid$(Partes_Linea, 33, 4))
                    TagName = TagName & LorviVel.Pasar_A_Hex(Mid$(Partes_Linea, 37, 4))
                    TagName = TagName & LorviVel.Pasar_A_Hex(Mid$(Partes_Linea, 41, 4))
                    TagName = TagName & LorviVel.Pasar_A_Hex(Mid$(Partes_Linea, 45, 4))
                    FechaXX = ""
                    PerifericoFoto = LorviVel.Pasar_Bits_A_Numero(Mid$(Partes_Linea, 51, 6))
                End If

                If contFotos = 2 Then
                    Tipoxx = "Mx-10 Process: " & contFotos
                    ' The second line adds four more hex characters, giving an eight-character id.
                    ' Its own timestamp is the one stored.
                    TagName = TagName & LorviVel.Pasar_A_Hex(Mid$(Partes_Linea, 33, 4))
                    TagName = TagName & LorviVel.Pasar_A_Hex(Mid$(Partes_Linea, 37, 4))
                    TagName = TagName & LorviVel.Pasar_A_Hex(Mid$(Partes_Linea, 41, 4))
                    TagName = TagName & LorviVel.Pasar_A_Hex(Mid$(Partes_Linea, 45, 4))
                    contFotos = 0

                    ' The date is built as dd/MM/yyyy HH:mm:ss. For example, day 5, month 3, year
                    ' 24, 14:07:36 gives "05/03/2024 14:07:36", and IsDate below must accept that
                    ' form for the row to be written.
                    FechaXX = Format(dia, "00") & "/" & Format(Mes, "00") & "/" & Format(Ano + 2000, "0000") & " " & Format(Horas, "00") & ":" & Format(Minutos, "00") & ":" & Format(Segundos, "00")

                    ' Out-of-range day or month values, an empty id, or text that IsDate rejects
                    ' drop the pair without writing anything.
                    If IsDate(FechaXX) And TagName <> "" And _
                    dia > 0 And dia < 32 And Mes > 0 And Mes < 13 And Periferico < 32 Then


                        Tipoxx = "Mx-28"

                        ' The lookup matches the exact second, tag 0, the hex id and the
                        ' peripheral, so reading the same pair again updates the existing row and
                        ' does not add a second one.
                        Comando = "Select * from FMvtos where " & _
                        "Year(xDate) = " & Year(FechaXX)

                        Comando = Comando & " And Month(xDate) = " & Month(FechaXX)
                        Comando = Comando & " And Day(xDate) = " & DateAndTime.Day(FechaXX)
                        Comando = Comando & " And Hour(xDate) = " & Hour(FechaXX)
                        Comando = Comando & " And Minute(xDate) = " & Minute(FechaXX)
                        Comando = Comando & " And Second(xDate) = " & Second(FechaXX)
                        Comando = Comando & " and xTag = 0"
                        Comando = Comando & " and xId = '" & TagName & "'" & " and xDoor = " & PerifericoFoto


                        dataAdapter = New OleDb.OleDbDataAdapter(Comando, cnx)

                        dataSetX.Clear()

                        Tipoxx = "Mx-29"

                        dataAdapter.SelectCommand.CommandText = Comando
                        ' The command builder creates the INSERT and UPDATE statements from this
                        ' SELECT. dataAdapter.Update at L3 uses them to write the new or changed
                        ' row.
                        Dim Builder1 As OleDb.OleDbCommandBuilder = New OleDb.OleDbCommandBuilder(dataAdapter)
                        dataAdapter.UpdateCommand = Builder1.GetUpdateCommand()
                        dataAdapter.InsertCommand = Builder1.GetInsertCommand()

                        Tipoxx = "Mx-30"


                        dataAdapter.Fill(dataSetX)
                        ' An existing match is reused and overwritten, and a new row is created
                        ' only when none was found.
                        If dataSetX.Tables(0).Rows.Count = 0 Then
                            dataRow = dataSetX.Tables(0).NewRow
                        Else
                            dataRow = dataSetX.Tables(0).Rows(0)
                        End If
                        Tipoxx = "Mx-31"

                        dataRow.Item("xDate") = FechaXX
                        dataRow.Item("xTag") = 0
                        dataRow.Item("xId") = TagName
                        dataRow.Item("xDoor") = PerifericoFoto
                        dataRow.Item("xLine") = Linea
                        ' Records built from a pair are always stored with type 15 and an empty
                        ' name.
                        dataRow.Item("xType") = 15
                        dataRow.Item("xName") = ""
                        dataRow.Item("xSite") = Sitio
                        Tipoxx = "Mx-31-1"
                        dataRow.Item("xIO") = ""
                        ' xIO is copied from the FDoor entry for this site and door. If there is
                        ' no such entry it stays empty.
                        Comando = "Select xIO from FDoor Where " & _
                        "xSite = " & dataRow.Item("xSite") & " and " & _
                        "xDoor = " & dataRow.Item("xDoor")
                        Tipoxx = "Mx-31-2"
                        dataAdapter4 = New OleDb.OleDbDataAdapter(Comando, Cnx)
                        Tipoxx = "Mx-31-3"
                        dataSet.Clear()
                        Tipoxx = "Mx-31-4"
                        dataAdapter4.SelectCommand.CommandText = Comando
                        Tipoxx = "Mx-31-5"
                        dataAdapter4.Fill(dataSet)
                        Tipoxx = "Mx-31-6"
                        If dataSet.Tables(0).Rows.Count <> 0 Then
                            dataRow.Item("xIO") = Trim(LorviVel.Validar(dataSet.Tables(0).Rows(0).Item("xIO")))
                        End If
                        Tipoxx = "Mx-31-7"
                        Tipoxx = "Mx-35"
                        ' A new row is added to the table only after all its fields are set. A
                        ' reused row is already part of the table.
                        If dataSetX.Tables(0).Rows.Count = 0 Then

                            dataSetX.Tables(0).Rows.Add(dataRow)
                        End If

                        ' The popup file is written only when photo or video is enabled in
                        ' FConfig, and both skip paths still reach L3, where the row is saved.
                        If SwFoto = False And SwVideo = False Then GoTo L3
                        ' From here until L3, failures while writing the popup file are skipped so
                        ' that they cannot stop the database update.
                        On Error Resume Next

                        ' FechaXX is rearranged by character position into yyyyMMddHHmmss. For
                        ' example, "05/03/2024 14:07:36" becomes 20240305140736. Movements older
                        ' than the value from Fecha_Conexion for the site produce no popup file.
                        If LorviVel.Valor(LorviVel.Fecha_Conexion(Sitio)) > LorviVel.Valor(Mid$(FechaXX, 7, 4) & Mid$(FechaXX, 4, 2) & Mid$(FechaXX, 1, 2) & Mid$(FechaXX, 12, 2) & Mid$(FechaXX, 15, 2) & Mid$(FechaXX, 18, 2)) Then
                            GoTo L3
                        End If


                        If Sw_No_Mostrar_Popup Then GoTo L3

                        llamadas = llamadas + 1

                        Tclave = 15

                        ' The file name is the current time followed by a six-digit call counter,
                        ' for example 20240305140736000001. The counter keeps the names distinct
                        ' when several files are written in the same second.
                        ArchivoMsg = Format(Now, "yyyyMMddHHmmss") & Format(llamadas, "000000")


                        ' Each popup is an INI-style file in .\Mvtos with all keys in the section
                        ' "Movimiento", starting with the database connection string.
                        GrabaINI(".\Mvtos\" & ArchivoMsg & ".Jalnotor", "Movimiento", "CONEXIONMDB", conexionMDB)

                        ' This record type has no picture file, so the Foto key is written empty.
                        GrabaINI(".\Mvtos\" & ArchivoMsg & ".Jalnotor", "Movimiento", "Foto", "")

                        GrabaINI(".\Mvtos\" & ArchivoMsg & ".Jalnotor", "Movimiento", "Tag", Global.LorviVel.LorviVel.Cargar_Idioma("Ctrl053", "label2(0)") & " " & LorviVel.Mensaje("Ctrl001", 120))

                        GrabaINI(".\Mvtos\" & ArchivoMsg & ".Jalnotor", "Movimiento", "Tipo_Movimiento", Tclave)

                        GrabaINI(".\Mvtos\" & ArchivoMsg & ".Jalnotor", "Movimiento", "Periferico", Global.LorviVel.LorviVel.Cargar_Idioma("Ctrl042", "label2(0)") & " " & PerifericoFoto)

                        GrabaINI(".\Mvtos\" & ArchivoMsg & ".Jalnotor", "Movimiento", "Nombre", Global.LorviVel.LorviVel.Cargar_Idioma("Ctrl050", "label1(0)") & " " & TagName)

                        GrabaINI(".\Mvtos\" & ArchivoMsg & ".Jalnotor", "Movimiento", "FechaHora", FechaXX)

                        GrabaINI(".\Mvtos\" & ArchivoMsg & ".Jalnotor", "Movimiento", "Archivo_Sonido", ArchivoSonido)

                        GrabaINI(".\Mvtos\" & ArchivoMsg & ".Jalnotor", "Movimiento", "Archivo_Sonido_Rechazo", ArchivoSonidoRechazo)


                        ' Message 117 is the access-type text for these paired records, whatever
                        ' the stored type.
                        TipoMovimiento = LorviVel.Mensaje("Ctrl001", 117)

                        GrabaINI(".\Mvtos\" & ArchivoMsg & ".Jalnotor", "Movimiento", "Tipo_Acceso", TipoMovimiento)


                        If SwFoto = True Then
                            GrabaINI(".\Mvtos\" & ArchivoMsg & ".Jalnotor", "Movimiento", "SwFoto", "S")
                        End If

                        If SwVideo = True Then
                            GrabaINI(".\Mvtos\" & ArchivoMsg & ".Jalnotor", "Movimiento", "Video", "S")
                        End If

                        GrabaINI(".\Mvtos\" & ArchivoMsg & ".Jalnotor", "Movimiento", "Sitio", Sitio)

                        GrabaINI(".\Mvtos\" & ArchivoMsg & ".Jalnotor", "Movimiento", "xPeriferico", PerifericoFoto)


                        Nombre_Sitio = ""

                        Nombre_Periferico = ""

                        ' The site name and the peripheral description are looked up only to fill
                        ' the popup file. If either row is missing, the value stays empty.
                        Comando = "Select xName from FSites Where " & _
                        "xSite = " & Sitio

                        dataAdapter4 = New OleDb.OleDbDataAdapter(Comando, Cnx)

                        dataSet.Clear()
                        dataAdapter4.SelectCommand.CommandText = Comando

                        dataAdapter4.Fill(dataSet)
                        If dataSet.Tables(0).Rows.Count <> 0 Then
                            Nombre_Sitio = Trim(LorviVel.Validar(dataSet.Tables(0).Rows(0).Item("xName")))
                        End If

                        Comando = "Select xDescription from FDoor Where " & _
                        "xSite = " & Sitio & " and xDoor = " & PerifericoFoto


                        dataAdapter4 = New OleDb.OleDbDataAdapter(Comando, Cnx)
                        dataSet.Clear()
                        dataAdapter4.SelectCommand.CommandText = Comando
                        dataAdapter4.Fill(dataSet)
                        If dataSet.Tables(0).Rows.Count <> 0 Then
                            Nombre_Periferico = Trim(LorviVel.Validar(dataSet.Tables(0).Rows(0).Item("xDescription")))
                        End If

                        GrabaINI(".\Mvtos\" & ArchivoMsg & ".Jalnotor", "Movimiento", "Nombre_Periferico", Nombre_Periferico)


                        GrabaINI(".\Mvtos\" & ArchivoMsg & ".Jalnotor", "Movimiento", "Sitiox", "" & LorviVel.Mensaje("General", 5005) & ": " & Sitio)

                        GrabaINI(".\Mvtos\" & ArchivoMsg & ".Jalnotor", "Movimiento", "Nombre_Sitio", Nombre_Sitio)


                        ' This check runs after the Video key may have been set to "S". When
                        ' Grabador_Sin_Video is True for this site and peripheral, the key is
                        ' rewritten as "N".
                        If Grabador_Sin_Video(Sitio, PerifericoFoto) = True Then
                            GrabaINI(".\Mvtos\" & ArchivoMsg & ".Jalnotor", "Movimiento", "Video", "N")
                        End If

                        On Error GoTo L2

' Both the normal path and the skip jumps land here, and error handling goes back to L2 before the
' database update.
L3:
                        On Error GoTo L2

                        Tipoxx = "Mx-36"
                        dataAdapter.Update(dataSetX)

                    End If
                End If

            Else
                'Es una anotación

                Tipo_Movimiento = Pasar_Bits_A_Numero(Mid$(Partes_Linea, 33, 4))
                ' Tipo_Movimiento above comes from bits 33-36. The tag is 12 bits (37-48), so 0 to
                ' 4095, and the peripheral is the last 8 bits. Since this branch only runs when
                ' bit 49 is 0, Periferico is at most 127.
                Tag = Pasar_Bits_A_Numero(Mid$(Partes_Linea, 37, 12))
                Periferico = Pasar_Bits_A_Numero(Mid$(Partes_Linea, 49, 8))


                Tipoxx = "M-25"

                ' A readable form of the decoded fields goes to the same log as the raw bits.
                Grabar_Anotacion("Fecha: " & Ano & "/" & Mes & "/" & dia & " " & Horas & ":" & Minutos & ":" & Segundos & " - Tag: " & Tag & " - Periférico: " & Periferico & " - Tipo Mov: " & Tipo_Movimiento)

                If SW_CONECTADO = False Then
                    Cnx.Close()
                    Exit Sub
                End If

                Tipoxx = "M-26"

                FechaXX = Format(dia, "00") & "/" & Format(Mes, "00") & "/" & Format(Ano + 2000, "0000") & " " & Format(Horas, "00") & ":" & Format(Minutos, "00") & ":" & Format(Segundos, "00")

                Tipoxx = "M-27"

                ' For a non-empty line with tag 0 or above 10, the whole current block is written
                ' to the trace as dot-separated two-digit hex pairs. For example, character codes
                ' 10 and 255 give "0A.FF".
                If (Tag = 0 Or Tag > 10) And LorviVel.Valor(Partes_Linea) <> 0 Then
                    dato2 = ""
                    For i1 = 0 To BloqueXXX.Length - 1
                        If Trim(dato2) <> "" Then
                            dato2 = dato2 & "."
                        End If
                        dato1 = Hex$(Asc(Mid$(BloqueXXX, i1 + 1, 1)))
                        ' Hex$ gives a single digit for codes below 16, so a 0 is added in front
                        ' to keep every pair two characters wide.
                        If Len(dato1) = 1 Then
                            dato1 = "0" & dato1
                        End If
                        dato2 = dato2 & dato1
                    Next i1
                    LorviVel.Traza_Read("Error: " & dato2)
                    LorviVel.Traza_Read("" & Partes_Linea)
                End If

                ' Only lines with tag below 3012, a valid day, month and date, and peripheral
                ' below 32 are stored. Any other line is skipped silently, but the loop still
                ' moves on.
                If IsDate(FechaXX) And Tag < 3012 And _
                dia > 0 And dia < 32 And Mes > 0 And Mes < 13 And Periferico < 32 Then


                    Tipoxx = "M-28"

                    Comando = "Select * from FMvtos where " & _
                    "Year(xDate) = " & Year(FechaXX)

                    Comando = Comando & " And Month(xDate) = " & Month(FechaXX)
                    Comando = Comando & " And Day(xDate) = " & DateAndTime.Day(FechaXX)
                    Comando = Comando & " And Hour(xDate) = " & Hour(FechaXX)
                    Comando = Comando & " And Minute(xDate) = " & Minute(FechaXX)
                    Comando = Comando & " And Second(xDate) = " & Second(FechaXX)

                    ' Here the match also includes the line number, so two annotations with the
                    ' same second, tag and door at different lines are kept as separate rows.
                    Comando = Comando & " and xTag = " & Tag & " and xDoor = " & Periferico & " and xLine = " & Linea

                    dataAdapter = New OleDb.OleDbDataAdapter(Comando, cnx)


                    dataSetX.Clear()

                    Tipoxx = "M-29"

                    dataAdapter.SelectCommand.CommandText = Comando
                    Dim Builder As OleDb.OleDbCommandBuilder = New OleDb.OleDbCommandBuilder(dataAdapter)
                    dataAdapter.UpdateCommand = Builder.GetUpdateCommand()
                    dataAdapter.InsertCommand = Builder.GetInsertCommand()

                    Tipoxx = "M-30"


                    dataAdapter.Fill(dataSetX)
                    If dataSetX.Tables(0).Rows.Count = 0 Then
                        dataRow = dataSetX.Tables(0).NewRow
                    Else
                        dataRow = dataSetX.Tables(0).Rows(0)
                    End If
                    Tipoxx = "M-31"


                    dataRow.Item("xDate") = FechaXX
                    dataRow.Item("xTag") = Tag
                    dataRow.Item("xDoor") = Periferico
                    dataRow.Item("xLine") = Linea
                    ' xType stores the decoded 4-bit movement type, 0 to 15. The popup text below
                    ' is chosen from this stored value.
                    dataRow.Item("xType") = Tipo_Movimiento
                    dataRow.Item("xName") = ""
                    dataRow.Item("xSite") = Sitio

                    Tipoxx = "M-31-1"
                    dataRow.Item("xIO") = ""
                    Comando = "Select xIO from FDoor Where " & _
                    "xSite = " & dataRow.Item("xSite") & " and " & _
                    "xDoor = " & dataRow.Item("xDoor")
                    Tipoxx = "M-31-2"
                    dataAdapter4 = New OleDb.OleDbDataAdapter(Comando, Cnx)
                    Tipoxx = "M-31-3"
                    dataSet.Clear()
                    Tipoxx = "M-31-4"
                    dataAdapter4.SelectCommand.CommandText = Comando
                    Tipoxx = "M-31-5"
                    dataAdapter4.Fill(dataSet)
                    Tipoxx = "M-31-6"
                    If dataSet.Tables(0).Rows.Count <> 0 Then
                        dataRow.Item("xIO") = Trim(LorviVel.Validar(dataSet.Tables(0).Rows(0).Item("xIO")))
                    End If
                    Tipoxx = "M-31-7"

                    Tipoxx = "M-32"

                    ' The holder's name from FTag becomes the row's xName, and xPhoto is kept in
                    ' TelefonoXX for the popup's Foto key. If the tag is unknown, both stay empty.
                    Comando = "Select xName, xPhoto from FTag Where " & _
                    "xTag = " & Tag

                    dataAdapter2 = New OleDb.OleDbDataAdapter(Comando, Cnx)

                    dataSetX2.Clear()

                    Tipoxx = "M-33"

                    dataAdapter2.SelectCommand.CommandText = Comando

                    dataAdapter2.Fill(dataSetX2)

                    Tipoxx = "M-34"

                    TelefonoXX = ""
                    If dataSetX2.Tables(0).Rows.Count <> 0 Then
                        dataRow.Item("xName") = Trim(LorviVel.Validar(dataSetX2.Tables(0).Rows(0).Item("xName")))
                        TelefonoXX = Trim(LorviVel.Validar(dataSetX2.Tables(0).Rows(0).Item("xPhoto")))
                    End If

                    Tipoxx = "M-35"

                    ' Tags 3001-3011 get fixed names from the message tables in place of the FTag
                    ' name, each cut to 35 characters. Tags 3001-3008 use Mensaje 11-18, and
                    ' 3009-3011 use Cargar_Idioma keys M1-M3.
                    If Tag = 3001 Then
                        dataRow.Item("xName") = Mid(LorviVel.Mensaje("Ctrl069", 11), 1, 35)
                    End If
                    If Tag = 3002 Then
                        dataRow.Item("xName") = Mid(LorviVel.Mensaje("Ctrl069", 12), 1, 35)
                    End If
                    If Tag = 3003 Then
                        dataRow.Item("xName") = Mid(LorviVel.Mensaje("Ctrl069", 13), 1, 35)
                    End If
                    If Tag = 3004 Then
                        dataRow.Item("xName") = Mid(LorviVel.Mensaje("Ctrl069", 14), 1, 35)
                    End If
                    If Tag = 3005 Then
                        dataRow.Item("xName") = Mid(LorviVel.Mensaje("Ctrl069", 15), 1, 35)
                    End If
                    If Tag = 3006 Then
                        dataRow.Item("xName") = Mid(LorviVel.Mensaje("Ctrl069", 16), 1, 35)
                    End If
                    If Tag = 3007 Then
                        dataRow.Item("xName") = Mid(LorviVel.Mensaje("Ctrl069", 17), 1, 35)
                    End If
                    If Tag = 3008 Then
                        dataRow.Item("xName") = Mid(LorviVel.Mensaje("Ctrl069", 18), 1, 35)
                    End If
                    If Tag = 3009 Then
                        dataRow.Item("xName") = Mid(LorviVel.Cargar_Idioma("Ctrl069", "M1"), 1, 35)
                    End If
                    If Tag = 3010 Then
                        dataRow.Item("xName") = Mid(LorviVel.Cargar_Idioma("Ctrl069", "M2"), 1, 35)
                    End If
                    If Tag = 3011 Then
                        dataRow.Item("xName") = Mid(LorviVel.Cargar_Idioma("Ctrl069", "M3"), 1, 35)
                    End If


                    If dataSetX.Tables(0).Rows.Count = 0 Then
                        dataSetX.Tables(0).Rows.Add(dataRow)
                    End If

                    ' As for the paired records, no popup file is written unless photo or video is
                    ' enabled, the movement is not older than the connection value, and popups are
                    ' not turned off. The row itself is still saved at L4.
                    If SwFoto = False And SwVideo = False Then GoTo L4

                    On Error Resume Next

                    If LorviVel.Valor(LorviVel.Fecha_Conexion(Sitio)) > LorviVel.Valor(Mid$(FechaXX, 7, 4) & Mid$(FechaXX, 4, 2) & Mid$(FechaXX, 1, 2) & Mid$(FechaXX, 12, 2) & Mid$(FechaXX, 15, 2) & Mid$(FechaXX, 18, 2)) Then
                        GoTo L4
                    End If
                    If Sw_No_Mostrar_Popup = True Then
                        GoTo L4
                    End If

                    llamadas = llamadas + 1

                    ' The counter llamadas is shared with the paired-record branch, so file names
                    ' stay distinct across both kinds of line in one run.
                    ArchivoMsg = Format(Now, "yyyyMMddHHmmss") & Format(llamadas, "000000")

                    GrabaINI(".\Mvtos\" & ArchivoMsg & ".Jalnotor", "Movimiento", "CONEXIONMDB", conexionMDB)
                    GrabaINI(".\Mvtos\" & ArchivoMsg & ".Jalnotor", "Movimiento", "Foto", TelefonoXX)
                    GrabaINI(".\Mvtos\" & ArchivoMsg & ".Jalnotor", "Movimiento", "Tag", Global.LorviVel.LorviVel.Cargar_Idioma("Ctrl053", "label2(0)") & " " & Tag)

                    ' For tag 0 the file's Tipo_Movimiento key is forced to 0. The row keeps its
                    ' decoded xType, and that value still drives the Tipo_Acceso text below.
                    If Tag = 0 Then Tipo_Movimiento = 0

                    GrabaINI(".\Mvtos\" & ArchivoMsg & ".Jalnotor", "Movimiento", "Tipo_Movimiento", Tipo_Movimiento)
                    GrabaINI(".\Mvtos\" & ArchivoMsg & ".Jalnotor", "Movimiento", "Periferico", Global.LorviVel.LorviVel.Cargar_Idioma("Ctrl042", "label2(0)") & " " & Periferico)
                    GrabaINI(".\Mvtos\" & ArchivoMsg & ".Jalnotor", "Movimiento", "Nombre", Trim(LorviVel.Validar(dataRow.Item("xName"))))
                    GrabaINI(".\Mvtos\" & ArchivoMsg & ".Jalnotor", "Movimiento", "FechaHora", FechaXX)

                    GrabaINI(".\Mvtos\" & ArchivoMsg & ".Jalnotor", "Movimiento", "Archivo_Sonido", ArchivoSonido)
                    GrabaINI(".\Mvtos\" & ArchivoMsg & ".Jalnotor", "Movimiento", "Archivo_Sonido_Rechazo", ArchivoSonidoRechazo)

                    ' Stored types 0-8 map to messages 101-109, 9 and 10 to 118 and 119, and 12 to
                    ' 121. For any other type, TipoMovimiento keeps whatever it last held.
                    If LorviVel.Valor(LorviVel.Validar(dataRow.Item("xType"))) = 0 Then
                        TipoMovimiento = LorviVel.Mensaje("Ctrl001", 101)
                    End If
                    If LorviVel.Valor(LorviVel.Validar(dataRow.Item("xType"))) = 1 Then
                        TipoMovimiento = LorviVel.Mensaje("Ctrl001", 102)
                    End If
                    If LorviVel.Valor(LorviVel.Validar(dataRow.Item("xType"))) = 2 Then
                        TipoMovimiento = LorviVel.Mensaje("Ctrl001", 103)
                    End If
                    If LorviVel.Valor(LorviVel.Validar(dataRow.Item("xType"))) = 3 Then
                        TipoMovimiento = LorviVel.Mensaje("Ctrl001", 104)
                    End If
                    If LorviVel.Valor(LorviVel.Validar(dataRow.Item("xType"))) = 4 Then
                        TipoMovimiento = LorviVel.Mensaje("Ctrl001", 105)
                    End If
                    If LorviVel.Valor(LorviVel.Validar(dataRow.Item("xType"))) = 5 Then
                        TipoMovimiento = LorviVel.Mensaje("Ctrl001", 106)
                    End If
                    If LorviVel.Valor(LorviVel.Validar(dataRow.Item("xType"))) = 6 Then
                        TipoMovimiento = LorviVel.Mensaje("Ctrl001", 107)
                    End If
                    If LorviVel.Valor(LorviVel.Validar(dataRow.Item("xType"))) = 7 Then
                        TipoMovimiento = LorviVel.Mensaje("Ctrl001", 108)
                    End If
                    If LorviVel.Valor(LorviVel.Validar(dataRow.Item("xType"))) = 8 Then
                        TipoMovimiento = LorviVel.Mensaje("Ctrl001", 109)
                    End If

                    If LorviVel.Valor(LorviVel.Validar(dataRow.Item("xType"))) = 9 Then
                        TipoMovimiento = LorviVel.Mensaje("Ctrl001", 118)
                    End If
                    If LorviVel.Valor(LorviVel.Validar(dataRow.Item("xType"))) = 10 Then
                        TipoMovimiento = LorviVel.Mensaje("Ctrl001", 119)
                    End If
                    If LorviVel.Valor(LorviVel.Validar(dataRow.Item("xType"))) = 12 Then
                        TipoMovimiento = LorviVel.Mensaje("Ctrl001", 121)
                    End If


                    ' With tag 0, types 0-4 use messages 111-115 in place of the texts chosen just
                    ' above.
                    If Tag = 0 Then
                        If LorviVel.Valor(LorviVel.Validar(dataRow.Item("xType"))) = 0 Then
                            TipoMovimiento = LorviVel.Mensaje("Ctrl001", 111)
                        End If
                        If LorviVel.Valor(LorviVel.Validar(dataRow.Item("xType"))) = 1 Then
                            TipoMovimiento = LorviVel.Mensaje("Ctrl001", 112)
                        End If
                        If LorviVel.Valor(LorviVel.Validar(dataRow.Item("xType"))) = 2 Then
                            TipoMovimiento = LorviVel.Mensaje("Ctrl001", 113)
                        End If
                        If LorviVel.Valor(LorviVel.Validar(dataRow.Item("xType"))) = 3 Then
                            TipoMovimiento = LorviVel.Mensaje("Ctrl001", 114)
                        End If
                        If LorviVel.Valor(LorviVel.Validar(dataRow.Item("xType"))) = 4 Then
                            TipoMovimiento = LorviVel.Mensaje("Ctrl001", 115)
                        End If
                    End If

                    GrabaINI(".\Mvtos\" & ArchivoMsg & ".Jalnotor", "Movimiento", "Tipo_Acceso", TipoMovimiento)

                    If SwFoto = True Then
                        GrabaINI(".\Mvtos\" & ArchivoMsg & ".Jalnotor", "Movimiento", "SwFoto", "S")
                    End If

                    If SwVideo = True Then
                        GrabaINI(".\Mvtos\" & ArchivoMsg & ".Jalnotor", "Movimiento", "Video", "S")
                    End If

                    GrabaINI(".\Mvtos\" & ArchivoMsg & ".Jalnotor", "Movimiento", "Sitio", Sitio)
                    GrabaINI(".\Mvtos\" & ArchivoMsg & ".Jalnotor", "Movimiento", "xPeriferico", Periferico)

                    Nombre_Sitio = ""

                    Nombre_Periferico = ""

                    Comando = "Select xName from FSites Where " & _
                    "xSite = " & Sitio

                    dataAdapter4 = New OleDb.OleDbDataAdapter(Comando, Cnx)

                    dataSet.Clear()
                    dataAdapter4.SelectCommand.CommandText = Comando

                    dataAdapter4.Fill(dataSet)
                    If dataSet.Tables(0).Rows.Count <> 0 Then
                        Nombre_Sitio = Trim(LorviVel.Validar(dataSet.Tables(0).Rows(0).Item("xName")))
                    End If

                    Comando = "Select xDescription from FDoor Where " & _
                    "xSite = " & Sitio & " and xDoor = " & Periferico


                    dataAdapter4 = New OleDb.OleDbDataAdapter(Comando, Cnx)
                    dataSet.Clear()
                    dataAdapter4.SelectCommand.CommandText = Comando
                    dataAdapter4.Fill(dataSet)
                    If dataSet.Tables(0).Rows.Count <> 0 Then
                        Nombre_Periferico = Trim(LorviVel.Validar(dataSet.Tables(0).Rows(0).Item("xDescription")))
                    End If


                    GrabaINI(".\Mvtos\" & ArchivoMsg & ".Jalnotor", "Movimiento", "Nombre_Periferico", Nombre_Periferico)


                    GrabaINI(".\Mvtos\" & ArchivoMsg & ".Jalnotor", "Movimiento", "Sitiox", "" & LorviVel.Mensaje("General", 5005) & ": " & Sitio)

                    GrabaINI(".\Mvtos\" & ArchivoMsg & ".Jalnotor", "Movimiento", "Nombre_Sitio", Nombre_Sitio)

                    ' Written last so that it overrides the "S" set for SwVideo when this site and
                    ' peripheral have no video.
                    If Grabador_Sin_Video(Sitio, Periferico) = True Then
                        GrabaINI(".\Mvtos\" & ArchivoMsg & ".Jalnotor", "Movimiento", "Video", "N")
                    End If

                    On Error GoTo L2

                    'Fin de la grabación del archivo ini

L4:
                    ' Error handling is restored before the row is written back, so a failed
                    ' INSERT or UPDATE goes to L2.
                    On Error GoTo L2

                    Tipoxx = "M-36"
                    dataAdapter.Update(dataSetX)

                End If
            End If
            Tipoxx = "M-40"

            DoEvents()
            Tipoxx = "M-41"

            If SW_CONECTADO = False Then
                Cnx.Close()
                Exit Sub
            End If

            Tipoxx = "M-42"
            ' Lines that were skipped or failed validation still count, so the loop never covers
            ' more than one lap of the memory.
            ValorAcumulado = ValorAcumulado + 1
        Loop Until ValorAcumulado > 4680

        ' Reaching here means the whole lap was read, an empty block was met, or the end pattern
        ' was found and the pointer saved.
        Cnx.Close()

        If SW_CONECTADO = False Then
            Exit Sub
        End If

        Tipoxx = "M-43"
        DoEvents()

        Tipoxx = "M-44"


        Ctrl001.sts1.Panels(6).Text = ""
        Ctrl001.lblExpbloques.Text = ""

        Tipoxx = "M-45"

        ' Stops the normal path from falling through into the error handler below.
        Exit Sub

' Reached for any runtime error not covered by Resume Next. It marks the run as failed, closes the
' connection and shows the error with the site and the last Tipoxx step. It does not update the
' pointer.
L2:
        SwErrorMvtos = True
        Cnx.Close()

        MsgBox(Err.Description & " Site: " & Sitio & " Mvtos Process: " & Tipoxx, MsgBoxStyle.Information, Err.Number)
        Exit Sub


    End Sub

End Module
