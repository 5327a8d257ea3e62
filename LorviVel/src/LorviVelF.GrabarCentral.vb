Option Strict Off
Option Explicit On
Imports System.Security.AccessControl
Imports Excel = Microsoft.Office.Interop.Excel
Partial Module LorviVelF

    Public Sub Grabar_Central(ByVal Tipo As String, ByVal Sitio As Double, ByVal Numero_Tag As Double)
        ' One connection serves every query. Each section opens it just before its reads and
        ' closes it before the next Open, because opening an OleDbConnection that is already open
        ' raises an error.
        Dim Cnn As New OleDb.OleDbConnection(CONEXIONMDB)
        Dim Command As OleDb.OleDbCommand
        Dim Adapter As New OleDb.OleDbDataAdapter
        Dim DS As New DataSet
        Dim DS1 As New DataSet
        Dim DS2 As New DataSet
        Dim DS3 As New DataSet
        Dim DS4 As New DataSet
        Dim DS5 As New DataSet
        Dim DS6 As New DataSet
        Dim DS7 As New DataSet
        Dim DS8 As New DataSet
        Dim DS9 As New DataSet
        Dim DS10 As New DataSet
        Dim DS11 As New DataSet
        Dim DS12 As New DataSet
        Dim DS13 As New DataSet
        Dim Row As DataRow
        Dim Row1 As DataRow
        Dim Row10 As DataRow
        Dim Row11 As DataRow
        Dim Row12 As DataRow
        Dim Row16 As DataRow
        Dim Row17 As DataRow
        Dim Row20 As DataRow
        Dim Row21 As DataRow
        Dim Row31 As DataRow
        Dim Row40 As DataRow
        Dim Row41 As DataRow
        Dim Row42 As DataRow
        Dim Row43 As DataRow
        Dim Row44 As DataRow
        Dim Row45 As DataRow
        Dim Row46 As DataRow
        Dim Row50 As DataRow
        Dim Records As Long
        Dim NumError As Long
        Dim Registro As String
        Dim SQL As String
        Dim Contador_Errores As Integer
        Dim Proceso As String
        Dim DR_PlanS As DataSet

        ' Any runtime error below jumps to Error_, which logs it and resumes the same statement up
        ' to fourteen times per section before giving up.
        On Error GoTo Error_
        Dim Contador_Buscar As Long
        Dim Tagb, Tagc, Tagd As String
        Dim Contador_Prf As Double
        Dim Contador2 As Double
        Dim NumTag As Integer
        Dim NumG(5) As Integer
        Dim Hora_Inicio As String
        Dim Hora_Fin As String
        Dim Numero_Relay As Double
        Dim TagN As Double
        Dim TagN1 As Double
        Dim H_Inicio1 As String
        Dim H_Inicio1M As String
        Dim H_Fin1 As String
        Dim H_Fin1M As String
        Dim H_Inicio2 As String
        Dim H_Inicio2M As String
        Dim H_Fin2 As String
        Dim H_Fin2M As String
        Dim Sql1 As String
        Dim Tabla As String
        Dim Tabla1 As String
        Dim Perfil_Ast As String
        Dim SqlX As String
        Dim SqlY As String
        Dim TagDez As String
        Dim TagZZ As String
        Dim TagDeS As String
        Dim Group_Ent As String
        Dim Group_Sal As String
        Dim Dec_int As String
        Dim Dec_PLC As Double
        Dim BU1 As String
        Dim BU2 As String
        Dim BU3 As String
        Dim BU4 As String
        Dim Voltaje As Integer
        Dim Contador As Integer
        Dim Sql_temp As String
        Dim Sql_Tag As String
        Dim Date_Expiration As String
        Dim Configuration_Space As String
        Dim Code_plant_USB As String
        Dim Date1a As String
        Dim Date2a As String
        Dim Date3a As String
        Dim NumeroG As Double
        Dim Mensaje1 As String
        Dim Mensaje2 As String
        Dim Heart_Beat1 As String
        Dim Heart_Beat2 As String
        Dim Command1 As OleDb.OleDbCommand
        Dim Adapter1 As New OleDb.OleDbDataAdapter
        Dim Nb_Valid_User As Double
        Dim Horario_Code As String
        Dim Error_Grabar_Datos1 As Boolean = False
        Dim Nb_Intentos As Integer
        Dim Lugar_Error As String
        Dim Numero_Registro As Integer
        Dim Comando_sql As String
        Dim Comando_vector() As String
        Dim DS14 As New DataSet
        Dim I1 As Long
        Dim I2 As Long
        Dim NumRows As Long
        Dim NumIN As Long
        Dim NumOut As Long
        Dim Date1 As String
        Dim Date2 As String
        Dim Bloque_Active_Doors As String
        Dim Bloque_DF As String
        Dim Bloque_FF As String
        Dim PRF_DEContra As Double
        Dim PRF_DEExterior As Double
        Dim PRF_DEPredef1 As Double
        Dim PRF_DEPredef2 As Double

        ' Lugar_Error is a breadcrumb updated before each risky step: a section prefix plus the
        ' current loop value. The handler puts it into the trace, message box or history entry, so
        ' new steps should set their own code.
        Contador_Errores = 0
        Lugar_Error = "01"
        '==============================================================
        '= Bloque de horarios 1
        '==============================================================

        If Tipo = "HORARIO" Or Tipo = "TODO" Then
            ' Each section resets the error count, so every section gets its own retry budget
            ' instead of inheriting errors from the previous one.
            Contador_Errores = 0
            Traza("Inicio Exportar Horarios")
            Leyenda1_Exportar = Sitio & " / " & Mensaje("USB", 10) & " ..."
            If IMPOREXPOR_AUTOMATICA Then
                Ctrl001.NotifyIconEx.Text = Leyenda1_Exportar
            End If
            ' DoEvents lets pending UI input run, which is how a cancel sets Anular_Exportacion.
            ' Exiting here leaves blocks already written by earlier sections in place on the
            ' device.
            DoEvents()
            If Anular_Exportacion Then
                Exit Sub
            End If
            Lugar_Error = "H-01"
            '======================
            '= Ponemos a 0 el bloque
            '======================
            For I2 = 0 To 4
                ' Blocks 0 to 4 are bytes 0 to 319. Thirty schedules of nine bytes use bytes 0 to
                ' 269, so bytes 270 to 319 always go out as zero.
                For I1 = 0 To 63
                    Bloque_MemoriaUSB(I1 + (I2 * 64)) = 0
                Next I1
            Next I2
            DoEvents()
            If Anular_Exportacion Then
                Exit Sub
            End If
            For Contador = 1 To 30
                ' Valor_Barra_Exportar is the shared progress counter. It advances once per
                ' schedule read and once per block sent.
                Valor_Barra_Exportar = Valor_Barra_Exportar + 1
                Lugar_Error = "H-02 H:" & Contador
                DoEvents()
                If Anular_Exportacion Then
                    Exit Sub
                End If
                ' Configuration_Space is the two-digit schedule number, so schedule 7 matches
                ' xHour values beginning with "H07".
                Configuration_Space = Format(Contador, "00")
                ' The same query runs twice on a reopened connection. DS is cleared before each
                ' Fill, so it holds a single copy of the rows. The connection stays open until the
                ' row has been decoded and is closed at the end of each iteration.
                Cnn.Open()
                Sql = "Select * from FHour where Left(xHour,3) = 'H" & Configuration_Space & "' and xSite = " & Sitio
                Adapter = New OleDb.OleDbDataAdapter(Sql, Cnn)
                DS.Clear()
                Adapter.SelectCommand.CommandText = Sql
                Adapter.Fill(DS)
                Cnn.Close()
                Cnn.Open()
                Sql = "Select * from FHour where Left(xHour,3) = 'H" & Configuration_Space & "' and xSite = " & Sitio
                Adapter = New OleDb.OleDbDataAdapter(Sql, Cnn)
                DS.Clear()
                Adapter.SelectCommand.CommandText = Sql
                Adapter.Fill(DS)
                Lugar_Error = "H-03 H:" & Contador
                ' A nonzero row count counts as True here. A schedule with no row keeps its nine
                ' bytes at zero from the clearing loop, and only the first matching row is used.
                If DS.Tables(0).Rows.Count Then
                    Lugar_Error = "H-04 H:" & Contador
                    ' The four times are stored as HHMM numbers. Format "0000" pads them so Left
                    ' gives hours and Right gives minutes: 830 becomes "0830", then "08" and "30".
                    ' Date1a, Date2a and Date3a hold hours here, not dates.
                    Date1a = Microsoft.VisualBasic.Left(Format(Valor(Validar(DS.Tables(0).Rows(0).Item("xHourI1"))), "0000"), 2)
                    H_Inicio1M = Microsoft.VisualBasic.Right(Format(Valor(Validar(DS.Tables(0).Rows(0).Item("xHourI1"))), "0000"), 2)
                    Date2a = Microsoft.VisualBasic.Left(Format(Valor(Validar(DS.Tables(0).Rows(0).Item("xHourF1"))), "0000"), 2)
                    H_Fin1M = Microsoft.VisualBasic.Right(Format(Valor(Validar(DS.Tables(0).Rows(0).Item("xHourF1"))), "0000"), 2)
                    Date3a = Microsoft.VisualBasic.Left(Format(Valor(Validar(DS.Tables(0).Rows(0).Item("xHourI2"))), "0000"), 2)
                    H_Inicio2M = Microsoft.VisualBasic.Right(Format(Valor(Validar(DS.Tables(0).Rows(0).Item("xHourI2"))), "0000"), 2)
                    H_Fin2 = Microsoft.VisualBasic.Left(Format(Valor(Validar(DS.Tables(0).Rows(0).Item("xHourF2"))), "0000"), 2)
                    H_Fin2M = Microsoft.VisualBasic.Right(Format(Valor(Validar(DS.Tables(0).Rows(0).Item("xHourF2"))), "0000"), 2)
                    ' Byte 0 of a schedule is the xDayOK bit string with "0" appended as its
                    ' lowest bit. A seven-flag string therefore fills the upper seven bits.
                    Bloque_MemoriaUSB(((Contador - 1) * 9)) = Pasar_Bits_A_Numero(Trim(Validar(DS.Tables(0).Rows(0).Item("xDayOK"))) & "0")
                    ' Each two-digit part becomes one byte with a digit per nibble. Each digit's
                    ' bit string is cut to its last four characters and the two halves are joined.
                    ' "08" gives "0000"&"1000" = 8 and "30" gives "0011"&"0000" = 48, i.e. 0x30.
                    ' Bytes 1 to 8 are start1 hour/minute, end1, start2 and end2, at (n-1)*9
                    ' onward, so schedule 3 fills bytes 18 to 26.
                    Bloque_MemoriaUSB(1 + ((Contador - 1) * 9)) = Pasar_Bits_A_Numero(Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits(Valor(Microsoft.VisualBasic.Left(Date1a, 1))), 4) & (Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits(Valor(Microsoft.VisualBasic.Right(Date1a, 1))), 4)))
                    Bloque_MemoriaUSB(2 + ((Contador - 1) * 9)) = Pasar_Bits_A_Numero(Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits(Valor(Microsoft.VisualBasic.Left(H_Inicio1M, 1))), 4) & (Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits(Valor(Microsoft.VisualBasic.Right(H_Inicio1M, 1))), 4)))
                    Bloque_MemoriaUSB(3 + ((Contador - 1) * 9)) = Pasar_Bits_A_Numero(Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits(Valor(Microsoft.VisualBasic.Left(Date2a, 1))), 4) & (Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits(Valor(Microsoft.VisualBasic.Right(Date2a, 1))), 4)))
                    Bloque_MemoriaUSB(4 + ((Contador - 1) * 9)) = Pasar_Bits_A_Numero(Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits(Valor(Microsoft.VisualBasic.Left(H_Fin1M, 1))), 4) & (Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits(Valor(Microsoft.VisualBasic.Right(H_Fin1M, 1))), 4)))
                    Bloque_MemoriaUSB(5 + ((Contador - 1) * 9)) = Pasar_Bits_A_Numero(Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits(Valor(Microsoft.VisualBasic.Left(Date3a, 1))), 4) & (Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits(Valor(Microsoft.VisualBasic.Right(Date3a, 1))), 4)))
                    Bloque_MemoriaUSB(6 + ((Contador - 1) * 9)) = Pasar_Bits_A_Numero(Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits(Valor(Microsoft.VisualBasic.Left(H_Inicio2M, 1))), 4) & (Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits(Valor(Microsoft.VisualBasic.Right(H_Inicio2M, 1))), 4)))
                    Bloque_MemoriaUSB(7 + ((Contador - 1) * 9)) = Pasar_Bits_A_Numero(Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits(Valor(Microsoft.VisualBasic.Left(H_Fin2, 1))), 4) & (Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits(Valor(Microsoft.VisualBasic.Right(H_Fin2, 1))), 4)))
                    Bloque_MemoriaUSB(8 + ((Contador - 1) * 9)) = Pasar_Bits_A_Numero(Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits(Valor(Microsoft.VisualBasic.Left(H_Fin2M, 1))), 4) & (Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits(Valor(Microsoft.VisualBasic.Right(H_Fin2M, 1))), 4)))
                End If
                Lugar_Error = "H-05 H:" & Contador
                Cnn.Close()
            Next
            Lugar_Error = "H-06"

            ' Each of the five blocks is turned into a 64-character string and passed to
            ' Grabar_Bloque with its block number.
            For I1 = 0 To 4
                Valor_Barra_Exportar = Valor_Barra_Exportar + 1
                Lugar_Error = "H-07 H:" & I1
                DoEvents()
                If Anular_Exportacion Then
                    Exit Sub
                End If
                Mensaje1 = ""
                Lugar_Error = "H-08 H:" & I1
                ' DoEvents runs once per byte so a cancel is noticed even in the middle of
                ' building a block's string.
                For I2 = 0 To 63
                    DoEvents()
                    If Anular_Exportacion Then
                        Exit Sub
                    End If
                    ' Chr maps each stored value to one character, so the string carries the
                    ' block's 64 byte values in order.
                    Mensaje1 = Mensaje1 & Chr(Bloque_MemoriaUSB(I2 + (I1 * 64)))
                Next
                If Tipo = "TODO" Then
                    Leyenda2_Exportar = Sitio & " / " & Mensaje("Ctrl032", 50) & " " & I1
                End If
                Lugar_Error = "H-09 H:" & I1
                Grabar_Bloque(Sitio, I1, Mensaje1)
                Lugar_Error = "H-10 H:" & I1

                ' Error_Grabar_Datos is shared state read after every write. When it is set, the
                ' whole export stops, including all later sections.
                If Error_Grabar_Datos Then
                    Exit Sub
                End If
            Next
            Traza("Fin Exportar Horarios")
        End If
        '==============================================================
        '= Bloque de Tag
        '==============================================================
        Lugar_Error = "H-11"
        ' Tag data spans two ranges. Blocks 152 to 339 hold four ID bytes per tag, 3008 tags in
        ' all; blocks 340 to 386 hold one relay/group byte per tag. Both ranges are preset before
        ' the database is read, so tag numbers with no row keep those preset bytes.
        If Tipo = "TAG" Or Tipo = "TODO" Then
            Contador_Errores = 0
            Traza("Inicio Exportar Tag")
            Lugar_Error = "T-01"
            Leyenda1_Exportar = Sitio & " / " & Mensaje("USB", 11) & " ..."
            If IMPOREXPOR_AUTOMATICA Then
                Ctrl001.NotifyIconEx.Text = Leyenda1_Exportar
            End If
            DoEvents()
            If Anular_Exportacion Then
                Exit Sub
            End If
            Lugar_Error = "T-02"
            '======================
            '= Ponemos a 1 el bloque
            '======================
            For I2 = 152 To 339
                For I1 = 0 To 63
                    ' Block 152 starts at byte 9728, so this range is bytes 9728 to 21759. Every
                    ' ID byte of an absent tag is the value of the bit string "11111111".
                    Bloque_MemoriaUSB(I1 + (I2 * 64)) = Pasar_Bits_A_Numero("11111111")
                Next I1
            Next I2
            '===============================================
            Lugar_Error = "T-03"
            For I2 = 340 To 386
                For I1 = 0 To 63
                    ' Bytes 21760 to 24767, one per tag, default to 1 for tags that have no row.
                    Bloque_MemoriaUSB(I1 + (I2 * 64)) = 1
                Next I1
            Next I2

            If Tipo = "TODO" Then
                Valor_Barra_Exportar = 30
            End If
            Lugar_Error = "T-04"
            DoEvents()
            If Anular_Exportacion Then
                Exit Sub
            End If
            Cnn.Open()
            Lugar_Error = "T-05"
            ' Tags are read for all sites, not filtered by Sitio; rows with xTag 0 are skipped. As
            ' with schedules, the query is repeated and the second Fill replaces the first result.
            Sql = "Select * from FTag where xTag <> 0 order by xTag"
            Adapter = New OleDb.OleDbDataAdapter(Sql, Cnn)
            DS9.Clear()
            Adapter.SelectCommand.CommandText = Sql
            Lugar_Error = "T-06"
            Adapter.Fill(DS9)
            Cnn.Close()
            Cnn.Open()
            Lugar_Error = "T-05"
            Sql = "Select * from FTag where xTag <> 0 order by xTag"
            Adapter = New OleDb.OleDbDataAdapter(Sql, Cnn)
            DS9.Clear()
            Adapter.SelectCommand.CommandText = Sql
            Lugar_Error = "T-06"
            Adapter.Fill(DS9)
            ' The connection stays open for the whole loop because the per-tag FRelOut lookup
            ' below reuses it through Adapter1.
            For NumRows = 0 To DS9.Tables(0).Rows.Count - 1
                Lugar_Error = "T-07 T:" & NumRows
                Row = DS9.Tables(0).Rows(NumRows)
                ' xId is trimmed and padded with F to exactly eight characters, or cut to eight if
                ' longer. "12AB" becomes "12ABFFFF", giving the pairs "12", "AB", "FF" and "FF".
                TagDez = Microsoft.VisualBasic.Left(Trim(Validar(Row.Item("xId"))) & "FFFFFFFF", 8)
                '=============================
                '= Niveles
                '=============================
                Group_Sal = "00000000"
                Lugar_Error = "T-08 T:" & NumRows
                ' Only the first FRelOut row for this tag and site is used. Without one, Group_Sal
                ' stays "00000000".
                Sql1 = "Select * from FRelOut Where xTag = " & Row.Item("xTag") & " and xSite = " & Sitio
                Adapter1 = New OleDb.OleDbDataAdapter(Sql1, Cnn)
                Lugar_Error = "T-09 T:" & NumRows
                DS13.Clear()
                Adapter1.SelectCommand.CommandText = Sql1
                Adapter1.Fill(DS13)
                Lugar_Error = "T-10 T:" & NumRows
                If DS13.Tables(0).Rows.Count Then
                    Row40 = DS13.Tables(0).Rows(0)
                    ' The output byte is three bits of xNbOut minus one followed by five bits of
                    ' xCardOut. xNbOut 3 and xCardOut 12 give "010"&"01100" = "01001100", which is
                    ' 76.
                    Group_Sal = Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits(Valor(Validar(Row40.Item("xNbOut"))) - 1), 3) & (Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits(Valor(Validar(Row40.Item("xCardOut")))), 5))
                End If
                Lugar_Error = "T-11 T:" & NumRows
                ' Tagd is the group as two digits. Perfil_Ast is the first two characters of
                ' xActiveRelay, padded with zeros when shorter.
                Tagd = Format(Valor(Validar(Row.Item("xGroups"))), "00")
                Perfil_Ast = Microsoft.VisualBasic.Left(Trim(Validar(Row.Item("xActiveRelay"))) & "00", 2)
                ' xTag is the tag's slot number. Its four ID bytes start at 9728 + (xTag-1)*4, so
                ' tag 1 uses 9728 to 9731 and tag 3008 uses 21756 to 21759, the end of block 339.
                TagN1 = Valor(Validar(Row.Item("xTag")))
                Lugar_Error = "T-12 T:" & TagN1
                ' Each pair of the padded ID goes through Pasar_A_Binario and Pasar_Bits_A_Numero
                ' to become one byte, first pair first.
                Bloque_MemoriaUSB(9728 + ((TagN1 - 1) * 4)) = Pasar_Bits_A_Numero(Pasar_A_Binario(Microsoft.VisualBasic.Right(Microsoft.VisualBasic.Left(TagDez, 2), 2)))
                Bloque_MemoriaUSB(9729 + ((TagN1 - 1) * 4)) = Pasar_Bits_A_Numero(Pasar_A_Binario(Microsoft.VisualBasic.Right(Microsoft.VisualBasic.Left(TagDez, 4), 2)))
                Bloque_MemoriaUSB(9730 + ((TagN1 - 1) * 4)) = Pasar_Bits_A_Numero(Pasar_A_Binario(Microsoft.VisualBasic.Right(Microsoft.VisualBasic.Left(TagDez, 6), 2)))
                Bloque_MemoriaUSB(9731 + ((TagN1 - 1) * 4)) = Pasar_Bits_A_Numero(Pasar_A_Binario(Microsoft.VisualBasic.Right(Microsoft.VisualBasic.Left(TagDez, 8), 2)))
                ' This byte lands in the output area of blocks 388 to 434. The TAG section does
                ' not send those blocks; only the RELOUT section writes them out.
                Bloque_MemoriaUSB(24832 + TagN1 - 1) = Pasar_Bits_A_Numero(Group_Sal)
                ' The two relay characters become the top two bits and the group its low six bits.
                ' xActiveRelay "1" and group 5 give "10"&"000101" = "10000101", which is 133.
                Bloque_MemoriaUSB(21760 + TagN1 - 1) = Pasar_Bits_A_Numero(Perfil_Ast & Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits(Valor(Tagd)), 6))
                Lugar_Error = "T-13 T:" & TagN1
            Next
            Cnn.Close()
            Lugar_Error = "T-14"
            ' Contador_Grabar_Usuarios rises by 10 per ID block sent, alongside the usual progress
            ' tick.
            For I2 = 152 To 339
                Contador_Grabar_Usuarios = Contador_Grabar_Usuarios + 10
                Valor_Barra_Exportar = Valor_Barra_Exportar + 1
                Lugar_Error = "T-15 T:" & I2
                DoEvents()
                If Anular_Exportacion Then
                    Exit Sub
                End If
                ' With Tipo TAG and Numero_Tag 9999, only blocks that Bloques_Tag_Grabar marks
                ' True are written. The whole image is still rebuilt first, so unsent blocks
                ' simply keep their device contents.
                If Tipo = "TAG" And Numero_Tag = 9999 Then
                    If Bloques_Tag_Grabar(I2) = False Then
                        GoTo Siguiente_T1
                    End If
                End If
                Mensaje1 = ""
                For I1 = 0 To 63
                    DoEvents()
                    If Anular_Exportacion Then
                        Exit Sub
                    End If
                    Mensaje1 = Mensaje1 & Chr(Bloque_MemoriaUSB(I1 + (I2 * 64)))
                Next
                Lugar_Error = "T-16 T:" & I2
                If Tipo = "TODO" Then
                    Leyenda2_Exportar = Sitio & " / " & Mensaje("Ctrl032", 50) & " " & I2
                End If
                Lugar_Error = "T-17 T:" & I2
                Grabar_Bloque(Sitio, I2, Mensaje1)
                Lugar_Error = "T-18 T:" & I2
                If Error_Grabar_Datos Then
                    Exit Sub
                End If
Siguiente_T1:
            Next

            ' The relay/group blocks follow the same send and selective-skip rules as the ID
            ' blocks.
            For I2 = 340 To 386
                Valor_Barra_Exportar = Valor_Barra_Exportar + 1
                Lugar_Error = "T-24 T:" & I2
                DoEvents()
                If Anular_Exportacion Then
                    Exit Sub
                End If
                If Tipo = "TAG" And Numero_Tag = 9999 Then
                    If Bloques_Tag_Grabar(I2) = False Then
                        GoTo Siguiente_T
                    End If
                End If
                Mensaje1 = ""
                For I1 = 0 To 63
                    DoEvents()
                    If Anular_Exportacion Then
                        Exit Sub
                    End If
                    Mensaje1 = Mensaje1 & Chr(Bloque_MemoriaUSB(I1 + (I2 * 64)))
                Next
                Lugar_Error = "T-25 T:" & I2
                If Tipo = "TODO" Then
                    Leyenda2_Exportar = Sitio & " / " & Mensaje("Ctrl032", 50) & " " & I2
                End If
                Lugar_Error = "T-26 T:" & I2
                Grabar_Bloque(Sitio, I2, Mensaje1)
                Lugar_Error = "T-27 T:" & I2
                If Error_Grabar_Datos Then
                    Exit Sub
                End If
Siguiente_T:
            Next

            Lugar_Error = "T-41 "
            Traza("Fin Exportar Tag")
        End If
        '==============================================================
        '= Bloque de Relaciones de Salida
        '==============================================================
        Lugar_Error = "T-42"
        ' The output section rebuilds blocks 388 to 434, bytes 24832 to 27839, from this site's
        ' FRelOut rows plus the four plan profiles, then sends them.
        If Tipo = "RELOUT" Or Tipo = "TODO" Then
            Contador_Errores = 0
            Traza("Inicio Exportar Relaciones de salida")
            Lugar_Error = "RO-01"
            Leyenda1_Exportar = Sitio & " / " & Mensaje("USB", 12) & " ..."
            If IMPOREXPOR_AUTOMATICA Then
                Ctrl001.NotifyIconEx.Text = Leyenda1_Exportar
            End If
            '======================
            '= Ponemos a 0 el bloque
            '======================
            Lugar_Error = "RO-02"
            For I2 = 388 To 434
                For I1 = 0 To 63
                    Bloque_MemoriaUSB(I1 + (I2 * 64)) = 0
                Next I1
            Next I2

            DoEvents()
            If Anular_Exportacion Then
                Exit Sub
            End If
            Cnn.Open()
            Lugar_Error = "RO-05"
            ' Unlike the TAG section's lookup, this query is filtered by site and takes every row,
            ' one output byte per row.
            Sql = "Select * from FRelOut where xSite = " & Sitio & " order by xTag"
            Adapter = New OleDb.OleDbDataAdapter(Sql, Cnn)
            DS13.Clear()
            Adapter.SelectCommand.CommandText = Sql
            Lugar_Error = "RO-06"
            Adapter.Fill(DS13)
            For NumRows = 0 To DS13.Tables(0).Rows.Count - 1
                Lugar_Error = "RO-07 T:" & NumRows
                Row40 = DS13.Tables(0).Rows(NumRows)
                Group_Sal = "00000000"
                Lugar_Error = "RO-08 T:" & NumRows
                Group_Sal = Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits(Valor(Validar(Row40.Item("xNbOut"))) - 1), 3) & (Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits(Valor(Validar(Row40.Item("xCardOut")))), 5))
                Lugar_Error = "RO-11 T:" & NumRows
                TagN1 = Valor(Validar(Row40.Item("xTag")))
                Lugar_Error = "RO-12 T:" & TagN1
                ' The index is 24832 + xTag, so tag 1 goes to byte 24833, which is offset 1 of
                ' block 388.
                Bloque_MemoriaUSB(24832 + TagN1) = Pasar_Bits_A_Numero(Group_Sal)
                Lugar_Error = "RO-13 T:" & TagN1
            Next
            Cnn.Close()
            Lugar_Error = "RO-14"
            Cnn.Open()
            Lugar_Error = "ROx-05"
            ' Only the first FPlan row of the site is used. Its four xPrf values are stored as
            ' whole bytes at 27833 to 27836, offsets 57 to 60 of block 434. Those are the slots
            ' the loop above uses for xTag 3001 to 3004; being written later, the plan values
            ' replace them.
            Sql = "Select * from FPlan where xSite = " & Sitio
            Adapter = New OleDb.OleDbDataAdapter(Sql, Cnn)
            DS14.Clear()
            Adapter.SelectCommand.CommandText = Sql
            Lugar_Error = "ROx-06"
            Adapter.Fill(DS14)
            If DS14.Tables(0).Rows.Count Then
                Lugar_Error = "ROx-07 T:" & NumRows
                Row45 = DS14.Tables(0).Rows(0)
                Lugar_Error = "ROx-08"
                Group_Sal = Pasar_Ascii_a_8_Bits(Valor(Validar(Row45.Item("xPrf1"))))
                Bloque_MemoriaUSB(27833) = Pasar_Bits_A_Numero(Group_Sal)
                Lugar_Error = "ROx-11"
                Group_Sal = Pasar_Ascii_a_8_Bits(Valor(Validar(Row45.Item("xPrf2"))))
                Bloque_MemoriaUSB(27834) = Pasar_Bits_A_Numero(Group_Sal)
                Lugar_Error = "ROx-12"
                Group_Sal = Pasar_Ascii_a_8_Bits(Valor(Validar(Row45.Item("xPrf3"))))
                Bloque_MemoriaUSB(27835) = Pasar_Bits_A_Numero(Group_Sal)
                Lugar_Error = "ROx-13"
                Group_Sal = Pasar_Ascii_a_8_Bits(Valor(Validar(Row45.Item("xPrf4"))))
                Bloque_MemoriaUSB(27836) = Pasar_Bits_A_Numero(Group_Sal)
                Lugar_Error = "ROx-14"
            End If
            Cnn.Close()
            Lugar_Error = "RO-15"
            Lugar_Error = "RO-19"

            ' All 47 output blocks are sent unconditionally; there is no selective mode here.
            For I2 = 388 To 434
                Valor_Barra_Exportar = Valor_Barra_Exportar + 1
                Lugar_Error = "RO-20 B:" & I2
                DoEvents()
                If Anular_Exportacion Then
                    Exit Sub
                End If
                Mensaje1 = ""
                For I1 = 0 To 63
                    DoEvents()
                    If Anular_Exportacion Then
                        Exit Sub
                    End If
                    Mensaje1 = Mensaje1 & Chr(Bloque_MemoriaUSB(I1 + (I2 * 64)))
                Next
                Lugar_Error = "RO-21 B:" & I2
                If Tipo = "TODO" Then
                    Leyenda2_Exportar = Sitio & " / " & Mensaje("Ctrl032", 50) & " " & I2
                End If
                Lugar_Error = "RO-22 B:" & I2
                Grabar_Bloque(Sitio, I2, Mensaje1)
                Lugar_Error = "RO-23 B:" & I2
                If Error_Grabar_Datos Then
                    Exit Sub
                End If
            Next
            Traza("Fin Exportar Relaciones de salida")
        End If
        '================================================================
        '= Relaciones de entrada
        '================================================================
        If Tipo = "RELENT" Or Tipo = "TODO" Then
            ' The input section fills blocks 8 to 15, bytes 512 to 1023. It covers 32 doors,
            ' numbered 0 to 31, with 8 inputs each, and writes two bytes per input holding a
            ' four-digit tag number.
            Contador_Errores = 0
            Traza("Inicio Exportar Relaciones de entrada")
            Lugar_Error = "RE-01"
            Leyenda1_Exportar = Sitio & " / " & Mensaje("USB", 12) & " ..."
            If IMPOREXPOR_AUTOMATICA Then
                Ctrl001.NotifyIconEx.Text = Leyenda1_Exportar
            End If
            '======================
            '= Ponemos a 0 el bloque
            '======================
            Lugar_Error = "RE-02"
            DoEvents()
            If Anular_Exportacion Then
                Exit Sub
            End If
            '====================================
            '= Exportar RelEnt
            '====================================
            For I2 = 8 To 15
                For I1 = 0 To 63
                    Bloque_MemoriaUSB(I1 + (I2 * 64)) = 0
                Next I1
            Next I2

            Lugar_Error = "RE-03"
            DoEvents()
            If Anular_Exportacion Then
                Exit Sub
            End If
            ' Every door/input pair runs its own query and opens and closes the connection, so one
            ' run of this loop issues 256 queries.
            For I2 = 0 To 31
                Valor_Barra_Exportar = Valor_Barra_Exportar + 1
                Lugar_Error = "RE-04 RE:" & I2
                Contador = I2
                For I1 = 1 To 8
                    Numero_Registro = I1
                    Lugar_Error = "RE-05 RE:" & I2
                    Cnn.Open()
                    Sql = "Select * from FInput where xSite = " & Sitio & " and xDoor = " & Contador & " and xInput = " & Numero_Registro
                    Adapter = New OleDb.OleDbDataAdapter(Sql, Cnn)
                    DS7.Clear()
                    Adapter.SelectCommand.CommandText = Sql
                    Adapter.Fill(DS7)
                    Lugar_Error = "RE-06 RE:" & I2
                    If DS7.Tables(0).Rows.Count Then
                        Row10 = DS7.Tables(0).Rows(0)
                        H_Inicio1 = ""
                        H_Fin1 = ""
                        ' The tag number is padded to four digits and split into two
                        ' digit-per-nibble bytes: 1234 gives 0x12 and 0x34.
                        Tabla = Format(Valor(Validar(Row10.Item("xTag"))), "0000")
                        H_Inicio1 = Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits((Microsoft.VisualBasic.Mid(Tabla, 1, 1))), 4)
                        H_Inicio1 = H_Inicio1 & (Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits(Microsoft.VisualBasic.Right((Microsoft.VisualBasic.Mid(Tabla, 2, 1)), 1)), 4))
                        H_Fin1 = Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits((Microsoft.VisualBasic.Mid(Tabla, 3, 1))), 4)
                        H_Fin1 = H_Fin1 & (Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits(Microsoft.VisualBasic.Right((Microsoft.VisualBasic.Mid(Tabla, 4, 1)), 1)), 4))
                    Else
                        ' An input with no FInput row is written as a zero pair, not left
                        ' untouched.
                        H_Inicio1 = "00000000"
                        H_Fin1 = "00000000"
                    End If
                    Cnn.Close()

                    ' The slot is 512 + door*16 + (input-1)*2, so door 2, input 3 uses bytes 548
                    ' and 549.
                    Bloque_MemoriaUSB(((I2 * 16) + ((I1 - 1) * 2)) + 512) = Pasar_Bits_A_Numero(H_Inicio1)
                    Bloque_MemoriaUSB(((I2 * 16) + ((I1 - 1) * 2)) + 513) = Pasar_Bits_A_Numero(H_Fin1)
                Next
            Next
            ' After the per-input table, the first FPlan row of the site places eight fixed
            ' numbers, 3001 to 3008, at door/input positions it names. Being written last, they
            ' replace whatever FInput put in those slots.
            Cnn.Open()
            Sql = "Select * from FPlan where xSite = " & Sitio
            Adapter = New OleDb.OleDbDataAdapter(Sql, Cnn)
            DS14.Clear()
            Adapter.SelectCommand.CommandText = Sql
            Adapter.Fill(DS14)
            Lugar_Error = "RE-06x RE:" & I2
            If DS14.Tables(0).Rows.Count Then
                Row45 = DS14.Tables(0).Rows(0)
                H_Inicio1 = ""
                H_Fin1 = ""
                ' "3001" encodes to 0x30 and 0x01, i.e. 48 and 1. The four start positions get
                ' 3001 to 3004 and the four end positions 3005 to 3008.
                Tabla = Format(3001, "0000")
                Contador = Valor(Validar(Row45.Item("xDoorStart1")))
                I1 = Valor(Validar(Row45.Item("xInStart1")))
                H_Inicio1 = Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits((Microsoft.VisualBasic.Mid(Tabla, 1, 1))), 4)
                H_Inicio1 = H_Inicio1 & (Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits(Microsoft.VisualBasic.Right((Microsoft.VisualBasic.Mid(Tabla, 2, 1)), 1)), 4))
                H_Fin1 = Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits((Microsoft.VisualBasic.Mid(Tabla, 3, 1))), 4)
                H_Fin1 = H_Fin1 & (Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits(Microsoft.VisualBasic.Right((Microsoft.VisualBasic.Mid(Tabla, 4, 1)), 1)), 4))
                ' The same slot formula as above applies. An input value of 0 makes (I1-1)*2 equal
                ' -2, so the pair lands two bytes before that door's first slot.
                Bloque_MemoriaUSB(((Contador * 16) + ((I1 - 1) * 2)) + 512) = Pasar_Bits_A_Numero(H_Inicio1)
                Bloque_MemoriaUSB(((Contador * 16) + ((I1 - 1) * 2)) + 513) = Pasar_Bits_A_Numero(H_Fin1)

                Tabla = Format(3002, "0000")
                Contador = Valor(Validar(Row45.Item("xDoorStart2")))
                I1 = Valor(Validar(Row45.Item("xInStart2")))
                H_Inicio1 = Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits((Microsoft.VisualBasic.Mid(Tabla, 1, 1))), 4)
                H_Inicio1 = H_Inicio1 & (Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits(Microsoft.VisualBasic.Right((Microsoft.VisualBasic.Mid(Tabla, 2, 1)), 1)), 4))
                H_Fin1 = Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits((Microsoft.VisualBasic.Mid(Tabla, 3, 1))), 4)
                H_Fin1 = H_Fin1 & (Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits(Microsoft.VisualBasic.Right((Microsoft.VisualBasic.Mid(Tabla, 4, 1)), 1)), 4))
                Bloque_MemoriaUSB(((Contador * 16) + ((I1 - 1) * 2)) + 512) = Pasar_Bits_A_Numero(H_Inicio1)
                Bloque_MemoriaUSB(((Contador * 16) + ((I1 - 1) * 2)) + 513) = Pasar_Bits_A_Numero(H_Fin1)

                Tabla = Format(3003, "0000")
                Contador = Valor(Validar(Row45.Item("xDoorStart3")))
                I1 = Valor(Validar(Row45.Item("xInStart3")))
                H_Inicio1 = Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits((Microsoft.VisualBasic.Mid(Tabla, 1, 1))), 4)
                H_Inicio1 = H_Inicio1 & (Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits(Microsoft.VisualBasic.Right((Microsoft.VisualBasic.Mid(Tabla, 2, 1)), 1)), 4))
                H_Fin1 = Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits((Microsoft.VisualBasic.Mid(Tabla, 3, 1))), 4)
                H_Fin1 = H_Fin1 & (Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits(Microsoft.VisualBasic.Right((Microsoft.VisualBasic.Mid(Tabla, 4, 1)), 1)), 4))
                Bloque_MemoriaUSB(((Contador * 16) + ((I1 - 1) * 2)) + 512) = Pasar_Bits_A_Numero(H_Inicio1)
                Bloque_MemoriaUSB(((Contador * 16) + ((I1 - 1) * 2)) + 513) = Pasar_Bits_A_Numero(H_Fin1)

                Tabla = Format(3004, "0000")
                Contador = Valor(Validar(Row45.Item("xDoorStart4")))
                I1 = Valor(Validar(Row45.Item("xInStart4")))
                H_Inicio1 = Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits(Microsoft.VisualBasic.Mid(Tabla, 1, 1)), 4)
                H_Inicio1 = H_Inicio1 & (Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits(Microsoft.VisualBasic.Right((Microsoft.VisualBasic.Mid(Tabla, 2, 1)), 1)), 4))
                H_Fin1 = Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits(Microsoft.VisualBasic.Mid(Tabla, 3, 1)), 4)
                H_Fin1 = H_Fin1 & (Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits(Microsoft.VisualBasic.Right((Microsoft.VisualBasic.Mid(Tabla, 4, 1)), 1)), 4))
                Bloque_MemoriaUSB(((Contador * 16) + ((I1 - 1) * 2)) + 512) = Pasar_Bits_A_Numero(H_Inicio1)
                Bloque_MemoriaUSB(((Contador * 16) + ((I1 - 1) * 2)) + 513) = Pasar_Bits_A_Numero(H_Fin1)

                Tabla = Format(3005, "0000")
                ' From here the door and input come from the xDoorFin/xInFin columns instead of
                ' the start columns.
                Contador = Valor(Validar(Row45.Item("xDoorFin1")))
                I1 = Valor(Validar(Row45.Item("xInFin1")))
                H_Inicio1 = Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits((Microsoft.VisualBasic.Mid(Tabla, 1, 1))), 4)
                H_Inicio1 = H_Inicio1 & (Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits(Microsoft.VisualBasic.Right((Microsoft.VisualBasic.Mid(Tabla, 2, 1)), 1)), 4))
                H_Fin1 = Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits((Microsoft.VisualBasic.Mid(Tabla, 3, 1))), 4)
                H_Fin1 = H_Fin1 & (Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits(Microsoft.VisualBasic.Right((Microsoft.VisualBasic.Mid(Tabla, 4, 1)), 1)), 4))
                Bloque_MemoriaUSB(((Contador * 16) + ((I1 - 1) * 2)) + 512) = Pasar_Bits_A_Numero(H_Inicio1)
                Bloque_MemoriaUSB(((Contador * 16) + ((I1 - 1) * 2)) + 513) = Pasar_Bits_A_Numero(H_Fin1)

                Tabla = Format(3006, "0000")
                Contador = Valor(Validar(Row45.Item("xDoorFin2")))
                I1 = Valor(Validar(Row45.Item("xInFin2")))
                H_Inicio1 = Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits((Microsoft.VisualBasic.Mid(Tabla, 1, 1))), 4)
                H_Inicio1 = H_Inicio1 & (Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits(Microsoft.VisualBasic.Right((Microsoft.VisualBasic.Mid(Tabla, 2, 1)), 1)), 4))
                H_Fin1 = Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits((Microsoft.VisualBasic.Mid(Tabla, 3, 1))), 4)
                H_Fin1 = H_Fin1 & (Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits(Microsoft.VisualBasic.Right((Microsoft.VisualBasic.Mid(Tabla, 4, 1)), 1)), 4))
                Bloque_MemoriaUSB(((Contador * 16) + ((I1 - 1) * 2)) + 512) = Pasar_Bits_A_Numero(H_Inicio1)
                Bloque_MemoriaUSB(((Contador * 16) + ((I1 - 1) * 2)) + 513) = Pasar_Bits_A_Numero(H_Fin1)

                Tabla = Format(3007, "0000")
                Contador = Valor(Validar(Row45.Item("xDoorFin3")))
                I1 = Valor(Validar(Row45.Item("xInFin3")))
                H_Inicio1 = Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits((Microsoft.VisualBasic.Mid(Tabla, 1, 1))), 4)
                H_Inicio1 = H_Inicio1 & (Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits(Microsoft.VisualBasic.Right((Microsoft.VisualBasic.Mid(Tabla, 2, 1)), 1)), 4))
                H_Fin1 = Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits((Microsoft.VisualBasic.Mid(Tabla, 3, 1))), 4)
                H_Fin1 = H_Fin1 & (Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits(Microsoft.VisualBasic.Right((Microsoft.VisualBasic.Mid(Tabla, 4, 1)), 1)), 4))
                Bloque_MemoriaUSB(((Contador * 16) + ((I1 - 1) * 2)) + 512) = Pasar_Bits_A_Numero(H_Inicio1)
                Bloque_MemoriaUSB(((Contador * 16) + ((I1 - 1) * 2)) + 513) = Pasar_Bits_A_Numero(H_Fin1)

                Tabla = Format(3008, "0000")
                Contador = Valor(Validar(Row45.Item("xDoorFin4")))
                I1 = Valor(Validar(Row45.Item("xInFin4")))
                H_Inicio1 = Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits((Microsoft.VisualBasic.Mid(Tabla, 1, 1))), 4)
                H_Inicio1 = H_Inicio1 & (Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits(Microsoft.VisualBasic.Right((Microsoft.VisualBasic.Mid(Tabla, 2, 1)), 1)), 4))
                H_Fin1 = Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits((Microsoft.VisualBasic.Mid(Tabla, 3, 1))), 4)
                H_Fin1 = H_Fin1 & (Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits(Microsoft.VisualBasic.Right((Microsoft.VisualBasic.Mid(Tabla, 4, 1)), 1)), 4))
                Bloque_MemoriaUSB(((Contador * 16) + ((I1 - 1) * 2)) + 512) = Pasar_Bits_A_Numero(H_Inicio1)
                Bloque_MemoriaUSB(((Contador * 16) + ((I1 - 1) * 2)) + 513) = Pasar_Bits_A_Numero(H_Fin1)
            End If

            Cnn.Close()
            Lugar_Error = "RE-10"
            ' The eight input blocks are sent after both the FInput table and the plan numbers are
            ' in place.
            For I2 = 8 To 15
                Valor_Barra_Exportar = Valor_Barra_Exportar + 1
                Lugar_Error = "RE-11 RE:" & I2
                DoEvents()
                If Anular_Exportacion Then
                    Exit Sub
                End If
                Lugar_Error = "RE-12 RE:" & I2
                Mensaje1 = ""
                For I1 = 0 To 63
                    DoEvents()
                    If Anular_Exportacion Then
                        Exit Sub
                    End If
                    Mensaje1 = Mensaje1 & Chr(Bloque_MemoriaUSB(I1 + (I2 * 64)))
                Next
                Lugar_Error = "RE-13 RE:" & I2
                If Tipo = "TODO" Then
                    Leyenda2_Exportar = Sitio & " / " & Mensaje("Ctrl032", 50) & " " & I2
                End If
                Lugar_Error = "RE-14 RE:" & I2
                Grabar_Bloque(Sitio, I2, Mensaje1)
                Lugar_Error = "RE-15 RE:" & I2
                If Error_Grabar_Datos Then
                    Exit Sub
                End If
                Lugar_Error = "RE-16 RE:" & I2
            Next
            Traza("Fin Exportar Relaciones de entrada")
        End If

        ' Libre Access
        '==============================================================
        '= Bloque de Libre Acceso
        '==============================================================
        If Tipo = "LIBRE" Or Tipo = "TODO" Then
            ' The free-access section rewrites block 7, bytes 448 to 511, in place. It reads the
            ' block from the device, replaces only its first byte from FPassGroupEx, and writes it
            ' back, so the other 63 bytes keep the device's values.
            Contador_Errores = 0
            Traza("Inicio Exportar Libre acceso")
            Lugar_Error = "L-01"
            Leyenda1_Exportar = Sitio & " / " & Mensaje("USB", 13) & " ..."
            If IMPOREXPOR_AUTOMATICA Then
                Ctrl001.NotifyIconEx.Text = Leyenda1_Exportar
            End If
            DoEvents()
            If Anular_Exportacion Then
                Exit Sub
            End If
            Lugar_Error = "L-02"
            '======================
            '= Ponemos a 0 el bloque
            '======================
            For I2 = 7 To 7
                For I1 = 0 To 63
                    Bloque_MemoriaUSB(I1 + (I2 * 64)) = 0
                Next I1
            Next I2
            '==================================
            '= Copiamos bloque 7
            '==================================
            Lugar_Error = "L-02x"
            Mensaje1 = ""
            ' Leer_Bloque returns the block's current content in Mensaje1. If it returns fewer
            ' than 64 characters, Mid yields an empty string and Asc raises an error, which sends
            ' control to Error_.
            Leer_Bloque(Sitio, 7, Mensaje1)
            For I1 = 0 To 63
                ' The copy overwrites the zeros written just before, so the clearing loop only
                ' matters when the read cannot be used.
                Bloque_MemoriaUSB(I1 + 448) = Asc(Microsoft.VisualBasic.Mid(Mensaje1, I1 + 1, 1))
            Next

            Lugar_Error = "L-03"
            DoEvents()
            If Anular_Exportacion Then
                Exit Sub
            End If

            Lugar_Error = "L-04"
            Cnn.Open()
            Lugar_Error = "L-05"
            Sql = "Select * from FPassGroupEx Where xSite = " & Sitio
            Adapter = New OleDb.OleDbDataAdapter(Sql, Cnn)
            DS4.Clear()
            Adapter.SelectCommand.CommandText = Sql
            Lugar_Error = "L-06"
            Adapter.Fill(DS4)
            Code_plant_USB = "0000"
            ' With no FPassGroupEx row for the site, the block goes back exactly as it was read.
            If DS4.Tables(0).Rows.Count Then
                Row11 = DS4.Tables(0).Rows(0)
                Lugar_Error = "L-07"
                Horario_Code = "00"
                Code_plant_USB = "0000"
                ' The group number becomes two zero bits, two bits of its tens digit and four of
                ' its units digit. 27 gives "00"&"10"&"0111" = 0x27, so groups up to 39 fit.
                Horario_Code = Horario_Code & (Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits(Valor((Left(Format(Valor(Validar(Row11.Item("xGroup1"))), "00"), 1)))), 2))
                Horario_Code = Horario_Code & (Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits(Valor((Microsoft.VisualBasic.Right(Format(Valor(Validar(Row11.Item("xGroup1"))), "00"), 1)))), 4))
                Bloque_MemoriaUSB(448) = Pasar_Bits_A_Numero(Horario_Code)
            End If
            Cnn.Close()
            Lugar_Error = "L-08"
            For I2 = 7 To 7
                Valor_Barra_Exportar = Valor_Barra_Exportar + 1
                Lugar_Error = "L-09"
                DoEvents()
                If Anular_Exportacion Then
                    Exit Sub
                End If
                Mensaje1 = ""
                Lugar_Error = "L-10"
                For I1 = 0 To 63
                    DoEvents()
                    If Anular_Exportacion Then
                        Exit Sub
                    End If
                    Mensaje1 = Mensaje1 & Chr(Bloque_MemoriaUSB(I1 + (I2 * 64)))
                Next
                If Tipo = "TODO" Then
                    Leyenda2_Exportar = Sitio & " / " & Mensaje("Ctrl032", 50) & " " & I2
                End If
                Lugar_Error = "L-11"
                Grabar_Bloque(Sitio, I2, Mensaje1)
                Lugar_Error = "L-21"
                If Error_Grabar_Datos Then
                    Exit Sub
                End If
            Next
            Traza("Fin Exportar Libre acceso")
        End If

        ' VISITAS 
        '==============================================================
        '= Bloque de Visitas
        '==============================================================
        If Tipo = "VISITAS" Or Tipo = "TODO" Then
            ' The visitor section fills blocks 20 to 95 for users 2000 to 2599, eight bytes each
            ' starting at byte 1280. The last visitor ends at byte 6079 in block 94, so block 95
            ' is always sent as zeros.
            Contador_Errores = 0
            Traza("Inicio Exportar Visitas")
            Lugar_Error = "V-01"
            Leyenda1_Exportar = Sitio & " / " & Mensaje("USB", 14) & " ..."
            If IMPOREXPOR_AUTOMATICA Then
                Ctrl001.NotifyIconEx.Text = Leyenda1_Exportar
            End If
            DoEvents()
            Lugar_Error = "V-02"
            If Anular_Exportacion Then
                Exit Sub
            End If
            Lugar_Error = "V-03"
            '======================
            '= Ponemos a 0 el bloque
            '======================
            For I2 = 20 To 95
                For I1 = 0 To 63
                    Bloque_MemoriaUSB(I1 + (I2 * 64)) = 0
                Next I1
            Next I2
            DoEvents()
            Lugar_Error = "V-04"
            If Anular_Exportacion Then
                Exit Sub
            End If
            Lugar_Error = "V-05"
            ' One query and one open/close per user number, 600 in all. xUsr is compared with the
            ' four-digit formatted number.
            For I2 = 2000 To 2599
                Valor_Barra_Exportar = Valor_Barra_Exportar + 1
                Lugar_Error = "V-06 V:" & I2
                DoEvents()
                If Anular_Exportacion Then
                    Exit Sub
                End If
                Lugar_Error = "V-07 V:" & I2
                Sql = "Select * from FVisitEx where xSite = " & Sitio & " and xUsr = " & Format(I2, "0000")
                Cnn.Open()
                Adapter = New OleDb.OleDbDataAdapter(Sql, Cnn)
                Lugar_Error = "V-08 V:" & I2
                DS11.Clear()
                Adapter.SelectCommand.CommandText = Sql
                Lugar_Error = "V-09 V:" & I2
                Adapter.Fill(DS11)
                Lugar_Error = "V-10 V:" & I2
                If DS11.Tables(0).Rows.Count Then
                    Row17 = DS11.Tables(0).Rows(0)
                    Lugar_Error = "V-11 V:" & I2
                    ' When a stored date is empty or not a date, its string stays "000000" and its
                    ' two date bytes encode as zero.
                    Date1 = "000000"
                    Date2 = "000000"
                    Lugar_Error = "V-12 V:" & I2
                    ' yyMMdd gives two-digit year, month and day that the packing below slices by
                    ' position.
                    If IsDate(Validar(Row17.Item("xDate1"))) Then
                        Date1 = Format(Row17.Item("xDate1"), "yyMMdd")
                    End If
                    If IsDate(Validar(Row17.Item("xDate2"))) Then
                        Date2 = Format(Row17.Item("xDate2"), "yyMMdd")
                    End If
                    Lugar_Error = "V-13 V:" & I2
                    ' The times are HHMM numbers split into hours and minutes exactly as in the
                    ' schedule section.
                    Date1a = Microsoft.VisualBasic.Left(Format(Valor(Validar(Row17.Item("xHour1"))), "0000"), 2)
                    H_Inicio1M = Microsoft.VisualBasic.Right(Format(Valor(Validar(Row17.Item("xHour1"))), "0000"), 2)
                    Date2a = Microsoft.VisualBasic.Left(Format(Valor(Validar(Row17.Item("xHour2"))), "0000"), 2)
                    H_Fin1M = Microsoft.VisualBasic.Right(Format(Valor(Validar(Row17.Item("xHour2"))), "0000"), 2)

                    Lugar_Error = "V-14 V:" & I2
                    ' A date is packed into two bytes: seven bits of year, four of month and five
                    ' of day. The month's top bit ends the first byte and its other three bits
                    ' start the second. Month 12, bits "1100", puts 1 at the bottom of the first
                    ' byte and "100" ahead of the five day bits.
                    Bloque_MemoriaUSB(1280 + ((I2 - 2000) * 8)) = Pasar_Bits_A_Numero((Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits(Valor((Microsoft.VisualBasic.Left(Date1, 2)))), 7)) & (Microsoft.VisualBasic.Left(Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits(Valor((Microsoft.VisualBasic.Right(Microsoft.VisualBasic.Left(Date1, 4), 2)))), 4), 1)))
                    Bloque_MemoriaUSB(1281 + ((I2 - 2000) * 8)) = Pasar_Bits_A_Numero((Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits(Valor((Microsoft.VisualBasic.Right(Microsoft.VisualBasic.Left(Date1, 4), 2)))), 3)) & (Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits(Valor((Microsoft.VisualBasic.Right(Date1, 2)))), 5)))
                    Lugar_Error = "V-15 V:" & I2
                    ' Bytes 2 and 3 hold the first time as digit-per-nibble hour and minute. Bytes
                    ' 6 and 7 do the same for the second time after the second date.
                    Bloque_MemoriaUSB(1282 + ((I2 - 2000) * 8)) = Pasar_Bits_A_Numero((Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits(Valor((Microsoft.VisualBasic.Left(Date1a, 1)))), 4) & (Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits(Valor((Microsoft.VisualBasic.Right(Date1a, 1)))), 4))))
                    Bloque_MemoriaUSB(1283 + ((I2 - 2000) * 8)) = Pasar_Bits_A_Numero((Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits(Valor((Microsoft.VisualBasic.Left(H_Inicio1M, 1)))), 4) & (Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits(Valor((Microsoft.VisualBasic.Right(H_Inicio1M, 1)))), 4))))
                    Lugar_Error = "V-16 V:" & I2
                    Bloque_MemoriaUSB(1284 + ((I2 - 2000) * 8)) = Pasar_Bits_A_Numero((Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits(Valor((Microsoft.VisualBasic.Left(Date2, 2)))), 7)) & (Microsoft.VisualBasic.Left(Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits(Valor((Microsoft.VisualBasic.Right(Microsoft.VisualBasic.Left(Date2, 4), 2)))), 4), 1)))
                    Bloque_MemoriaUSB(1285 + ((I2 - 2000) * 8)) = Pasar_Bits_A_Numero((Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits(Valor((Microsoft.VisualBasic.Right(Microsoft.VisualBasic.Left(Date2, 4), 2)))), 3)) & (Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits(Valor((Microsoft.VisualBasic.Right(Date2, 2)))), 5)))
                    Lugar_Error = "V-17 V:" & I2
                    Bloque_MemoriaUSB(1286 + ((I2 - 2000) * 8)) = Pasar_Bits_A_Numero((Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits(Valor((Microsoft.VisualBasic.Left(Date2a, 1)))), 4) & (Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits(Valor((Microsoft.VisualBasic.Right(Date2a, 1)))), 4))))
                    Bloque_MemoriaUSB(1287 + ((I2 - 2000) * 8)) = Pasar_Bits_A_Numero((Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits(Valor((Microsoft.VisualBasic.Left(H_Fin1M, 1)))), 4) & (Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits(Valor((Microsoft.VisualBasic.Right(H_Fin1M, 1)))), 4))))
                End If
                ' The connection is closed every iteration whether or not a row was found, keeping
                ' each Open matched.
                Cnn.Close()
            Next

            Lugar_Error = "V-18 "

            ' All 76 visitor blocks are sent, including those whose records stayed zero.
            For I2 = 20 To 95
                Valor_Barra_Exportar = Valor_Barra_Exportar + 1
                Lugar_Error = "V-19 V:" & I2
                DoEvents()
                If Anular_Exportacion Then
                    Exit Sub
                End If
                Mensaje1 = ""
                Lugar_Error = "V-20 V:" & I2
                For I1 = 0 To 63
                    DoEvents()
                    If Anular_Exportacion Then
                        Exit Sub
                    End If
                    Mensaje1 = Mensaje1 & Chr(Bloque_MemoriaUSB(I1 + (I2 * 64)))
                Next
                Lugar_Error = "V-21 V:" & I2
                If Tipo = "TODO" Then
                    Leyenda2_Exportar = Sitio & " / " & Mensaje("Ctrl032", 50) & " " & I2
                End If
                Lugar_Error = "V-22 V:" & I2
                Grabar_Bloque(Sitio, I2, Mensaje1)
                Lugar_Error = "V-23 V:" & I2
                If Error_Grabar_Datos Then
                    Exit Sub
                End If
            Next
            Traza("Fin Exportar Visitas")
        End If

        ' Grupos
        '==============================================================
        '= Bloques de Grupos
        '==============================================================
        If Tipo = "GRUPOS" Or Tipo = "TODO" Then
            ' Each of the 32 groups gets a five-byte header at 1024 + g*5 in blocks 16 to 18, plus
            ' a full 64-byte block at 96 + g. The headers use 160 of the 192 bytes in blocks 16 to
            ' 18; the rest stay zero.
            Contador_Errores = 0
            Traza("Inicio Exportar Grupos")
            Lugar_Error = "G-01"
            Leyenda1_Exportar = Sitio & " / " & Mensaje("USB", 15) & " ..."
            If IMPOREXPOR_AUTOMATICA Then
                Ctrl001.NotifyIconEx.Text = Leyenda1_Exportar
            End If
            Lugar_Error = "G-02"
            DoEvents()
            If Anular_Exportacion Then
                Exit Sub
            End If
            '======================
            '= Ponemos a 0 el bloque
            '======================
            Lugar_Error = "G-03"
            For I2 = 16 To 18
                For I1 = 0 To 63
                    Bloque_MemoriaUSB(I1 + (I2 * 64)) = 0
                Next I1
            Next I2
            For I2 = 96 To 127
                For I1 = 0 To 63
                    Bloque_MemoriaUSB(I1 + (I2 * 64)) = 0
                Next I1
            Next I2

            Lugar_Error = "G-04"
            DoEvents()
            If Anular_Exportacion Then
                Exit Sub
            End If
            For I2 = 0 To 31
                Valor_Barra_Exportar = Valor_Barra_Exportar + 1
                Lugar_Error = "G-05 G:" & I2
                DoEvents()
                If Anular_Exportacion Then
                    Exit Sub
                End If
                Lugar_Error = "G-06 G:" & I2
                Cnn.Open()
                ' Loop index 0 maps to group 1, so index and stored number always differ by one.
                Sql = "Select * from FGroupS where xGroups = " & I2 + 1 & " and xSite = " & Sitio
                Adapter = New OleDb.OleDbDataAdapter(Sql, Cnn)
                DS2.Clear()
                Adapter.SelectCommand.CommandText = Sql
                Adapter.Fill(DS2)
                Lugar_Error = "G-07 G:" & I2
                If DS2.Tables(0).Rows.Count Then
                    Lugar_Error = "G-08 G:" & I2
                    Row = DS2.Tables(0).Rows(0)
                    PRF_DEContra = Valor(Validar(Row.Item("xPrf1")))
                    PRF_DEExterior = Valor(Validar(Row.Item("xPrf2")))
                    PRF_DEPredef1 = Valor(Validar(Row.Item("xPrf3")))
                    PRF_DEPredef2 = Valor(Validar(Row.Item("xPrf4")))
                    Dec_PLC = 0
                    ' Only an exact "S" in xAntipass sets the flag to 1; anything else leaves 0.
                    If Trim(Validar(Row.Item("xAntipass"))) = "S" Then
                        Dec_PLC = 1
                    End If
                    Bloque_Active_Doors = Microsoft.VisualBasic.Left(Trim(Validar(Row.Item("xActiveDoors"))) & New String("0", 30), 30)
                    Lugar_Error = "G-10 G:" & I2
                    ' xDF is padded or cut to 96 digits and xFF to 32. A missing group row gives
                    ' all-zero strings, so its block still goes out, filled with zeros.
                    Bloque_DF = Microsoft.VisualBasic.Left(Trim(Validar(Row.Item("xDF"))) & New String("0", 96), 96)
                    Bloque_FF = Microsoft.VisualBasic.Left(Trim(Validar(Row.Item("xFF"))) & New String("0", 32), 32)
                Else
                    Lugar_Error = "G-11 G:" & I2
                    Bloque_Active_Doors = New String("0", 30)
                    Bloque_DF = New String("0", 96)
                    Bloque_FF = New String("0", 32)
                    PRF_DEContra = 0
                    PRF_DEExterior = 0
                    PRF_DEPredef1 = 0
                    PRF_DEPredef2 = 0
                    Dec_PLC = 0
                End If
                Cnn.Close()

                Lugar_Error = "G-15 G:" & I2
                ' The four profile numbers and the antipass flag are stored as whole bytes, in
                ' this order.
                Bloque_MemoriaUSB(1024 + (I2 * 5)) = Pasar_Bits_A_Numero(Pasar_Ascii_a_8_Bits(PRF_DEContra))
                Bloque_MemoriaUSB(1025 + (I2 * 5)) = Pasar_Bits_A_Numero(Pasar_Ascii_a_8_Bits(PRF_DEExterior))
                Bloque_MemoriaUSB(1026 + (I2 * 5)) = Pasar_Bits_A_Numero(Pasar_Ascii_a_8_Bits(PRF_DEPredef1))
                Bloque_MemoriaUSB(1027 + (I2 * 5)) = Pasar_Bits_A_Numero(Pasar_Ascii_a_8_Bits(PRF_DEPredef2))
                Bloque_MemoriaUSB(1028 + (I2 * 5)) = Pasar_Bits_A_Numero(Pasar_Ascii_a_8_Bits(Dec_PLC))
                ' xDF is read as 24 four-digit entries: two digits for a schedule code, then two
                ' for a group. Each pair becomes one digit-per-nibble byte, so "0512" gives 0x05
                ' and 0x12 at offsets 0 and 1 of the group's block.
                For I1 = 1 To 24
                    Horario_Code = Format(Valor(Microsoft.VisualBasic.Mid(Bloque_DF, 1 + ((I1 - 1) * 4), 2)), "00")
                    Group_Ent = Format(Valor(Microsoft.VisualBasic.Mid(Bloque_DF, 3 + ((I1 - 1) * 4), 2)), "00")
                    ' Group g's block starts at 6144 + g*64, i.e. block 96+g. The 24 entries fill
                    ' its offsets 0 to 47.
                    Bloque_MemoriaUSB((((I2 * 64) + (((I1 - 1) * 2)) + 6144))) = Pasar_Bits_A_Numero(Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits(Valor(Microsoft.VisualBasic.Left(Horario_Code, 1))), 4) & (Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits(Valor(Microsoft.VisualBasic.Right(Horario_Code, 1))), 4)))
                    Bloque_MemoriaUSB((((I2 * 64) + (((I1 - 1) * 2)) + 6145))) = Pasar_Bits_A_Numero(Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits(Valor(Microsoft.VisualBasic.Left(Group_Ent, 1))), 4) & (Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits(Valor(Microsoft.VisualBasic.Right(Group_Ent, 1))), 4)))
                Next

                ' The 32 xFF digits are paired into 16 digit-per-nibble bytes at offsets 48 to 63,
                ' completing the group's block.
                Bloque_MemoriaUSB((((I2 * 64) + 6192))) = Pasar_Bits_A_Numero(Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits(Valor(Microsoft.VisualBasic.Mid(Bloque_FF, 1, 1))), 4) & (Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits(Valor(Microsoft.VisualBasic.Mid(Bloque_FF, 2, 1))), 4)))
                Bloque_MemoriaUSB((((I2 * 64) + 6193))) = Pasar_Bits_A_Numero(Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits(Valor(Microsoft.VisualBasic.Mid(Bloque_FF, 3, 1))), 4) & (Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits(Valor(Microsoft.VisualBasic.Mid(Bloque_FF, 4, 1))), 4)))
                Bloque_MemoriaUSB((((I2 * 64) + 6194))) = Pasar_Bits_A_Numero(Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits(Valor(Microsoft.VisualBasic.Mid(Bloque_FF, 5, 1))), 4) & (Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits(Valor(Microsoft.VisualBasic.Mid(Bloque_FF, 6, 1))), 4)))
                Bloque_MemoriaUSB((((I2 * 64) + 6195))) = Pasar_Bits_A_Numero(Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits(Valor(Microsoft.VisualBasic.Mid(Bloque_FF, 7, 1))), 4) & (Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits(Valor(Microsoft.VisualBasic.Mid(Bloque_FF, 8, 1))), 4)))
                Bloque_MemoriaUSB((((I2 * 64) + 6196))) = Pasar_Bits_A_Numero(Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits(Valor(Microsoft.VisualBasic.Mid(Bloque_FF, 9, 1))), 4) & (Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits(Valor(Microsoft.VisualBasic.Mid(Bloque_FF, 10, 1))), 4)))
                Bloque_MemoriaUSB((((I2 * 64) + 6197))) = Pasar_Bits_A_Numero(Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits(Valor(Microsoft.VisualBasic.Mid(Bloque_FF, 11, 1))), 4) & (Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits(Valor(Microsoft.VisualBasic.Mid(Bloque_FF, 12, 1))), 4)))
                Bloque_MemoriaUSB((((I2 * 64) + 6198))) = Pasar_Bits_A_Numero(Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits(Valor(Microsoft.VisualBasic.Mid(Bloque_FF, 13, 1))), 4) & (Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits(Valor(Microsoft.VisualBasic.Mid(Bloque_FF, 14, 1))), 4)))
                Bloque_MemoriaUSB((((I2 * 64) + 6199))) = Pasar_Bits_A_Numero(Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits(Valor(Microsoft.VisualBasic.Mid(Bloque_FF, 15, 1))), 4) & (Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits(Valor(Microsoft.VisualBasic.Mid(Bloque_FF, 16, 1))), 4)))
                Bloque_MemoriaUSB((((I2 * 64) + 6200))) = Pasar_Bits_A_Numero(Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits(Valor(Microsoft.VisualBasic.Mid(Bloque_FF, 17, 1))), 4) & (Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits(Valor(Microsoft.VisualBasic.Mid(Bloque_FF, 18, 1))), 4)))
                Bloque_MemoriaUSB((((I2 * 64) + 6201))) = Pasar_Bits_A_Numero(Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits(Valor(Microsoft.VisualBasic.Mid(Bloque_FF, 19, 1))), 4) & (Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits(Valor(Microsoft.VisualBasic.Mid(Bloque_FF, 20, 1))), 4)))
                Bloque_MemoriaUSB((((I2 * 64) + 6202))) = Pasar_Bits_A_Numero(Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits(Valor(Microsoft.VisualBasic.Mid(Bloque_FF, 21, 1))), 4) & (Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits(Valor(Microsoft.VisualBasic.Mid(Bloque_FF, 22, 1))), 4)))
                Bloque_MemoriaUSB((((I2 * 64) + 6203))) = Pasar_Bits_A_Numero(Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits(Valor(Microsoft.VisualBasic.Mid(Bloque_FF, 23, 1))), 4) & (Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits(Valor(Microsoft.VisualBasic.Mid(Bloque_FF, 24, 1))), 4)))
                Bloque_MemoriaUSB((((I2 * 64) + 6204))) = Pasar_Bits_A_Numero(Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits(Valor(Microsoft.VisualBasic.Mid(Bloque_FF, 25, 1))), 4) & (Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits(Valor(Microsoft.VisualBasic.Mid(Bloque_FF, 26, 1))), 4)))
                Bloque_MemoriaUSB((((I2 * 64) + 6205))) = Pasar_Bits_A_Numero(Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits(Valor(Microsoft.VisualBasic.Mid(Bloque_FF, 27, 1))), 4) & (Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits(Valor(Microsoft.VisualBasic.Mid(Bloque_FF, 28, 1))), 4)))
                Bloque_MemoriaUSB((((I2 * 64) + 6206))) = Pasar_Bits_A_Numero(Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits(Valor(Microsoft.VisualBasic.Mid(Bloque_FF, 29, 1))), 4) & (Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits(Valor(Microsoft.VisualBasic.Mid(Bloque_FF, 30, 1))), 4)))
                Bloque_MemoriaUSB((((I2 * 64) + 6207))) = Pasar_Bits_A_Numero(Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits(Valor(Microsoft.VisualBasic.Mid(Bloque_FF, 31, 1))), 4) & (Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits(Valor(Microsoft.VisualBasic.Mid(Bloque_FF, 32, 1))), 4)))
            Next
            Lugar_Error = "G-16"
            ' Header blocks go out first, then the 32 group blocks.
            For I2 = 16 To 18
                Valor_Barra_Exportar = Valor_Barra_Exportar + 1
                DoEvents()
                If Anular_Exportacion Then
                    Exit Sub
                End If
                Mensaje1 = ""
                For I1 = 0 To 63
                    DoEvents()
                    If Anular_Exportacion Then
                        Exit Sub
                    End If
                    Mensaje1 = Mensaje1 & Chr(Bloque_MemoriaUSB(I1 + (I2 * 64)))
                Next
                If Tipo = "TODO" Then
                    Leyenda2_Exportar = Sitio & " / " & Mensaje("Ctrl032", 50) & " " & I2
                End If
                Lugar_Error = "G-17 G:" & I2
                Grabar_Bloque(Sitio, I2, Mensaje1)
                Lugar_Error = "G-18 G:" & I2
                If Error_Grabar_Datos Then
                    Exit Sub
                End If
            Next
            Lugar_Error = "G-19"
            For I2 = 96 To 127
                Valor_Barra_Exportar = Valor_Barra_Exportar + 1
                DoEvents()
                If Anular_Exportacion Then
                    Exit Sub
                End If
                Mensaje1 = ""
                Lugar_Error = "G-20 G:" & I2
                For I1 = 0 To 63
                    DoEvents()
                    If Anular_Exportacion Then
                        Exit Sub
                    End If
                    Mensaje1 = Mensaje1 & Chr(Bloque_MemoriaUSB(I1 + (I2 * 64)))
                Next
                Lugar_Error = "G-21 G:" & I2
                If Tipo = "TODO" Then
                    Leyenda2_Exportar = Sitio & " / " & Mensaje("Ctrl032", 50) & " " & I2
                End If
                Lugar_Error = "G-22 G:" & I2
                Grabar_Bloque(Sitio, I2, Mensaje1)
                Lugar_Error = "G-23 G:" & I2
                If Error_Grabar_Datos Then
                    Exit Sub
                End If

            Next
            Traza("Fin Exportar Grupos")
        End If
        ' Zone
        '==============================================================
        '= Exportar Zones
        '==============================================================
        If Tipo = "ZONAS" Or Tipo = "TODO" Then
            ' The zone section rebuilds block 387, bytes 24768 to 24831, with a 16-byte area per
            ' zone. It sends the block with offset 58 taken from the copy read back from the
            ' device.
            Contador_Errores = 0
            Traza("Inicio Exportar Zonas")
            Lugar_Error = "ZO-01"
            Leyenda1_Exportar = Sitio & " / " & Mensaje("USB", 16) & " ..."
            If IMPOREXPOR_AUTOMATICA Then
                Ctrl001.NotifyIconEx.Text = Leyenda1_Exportar
            End If
            Lugar_Error = "ZO-02"
            DoEvents()
            If Anular_Exportacion Then
                Exit Sub
            End If
            '======================
            '= Ponemos a 0 el bloque
            '======================
            For I2 = 387 To 387
                For I1 = 0 To 63
                    Bloque_MemoriaUSB(I1 + (I2 * 64)) = 0
                Next I1
            Next I2
            Lugar_Error = "ZO-03"
            Tagb = ""
            ' The device copy is read before building. A reply of "ERROR" ends the whole export,
            ' skipping this and every later section.
            Leer_Bloque(Sitio, 387, Tagb)

            Traza("Z-03 Block: " & I2)
            If Trim(Tagb) = "ERROR" Then
                Exit Sub
            End If
            DoEvents()
            If Anular_Exportacion Then
                Exit Sub
            End If
            Lugar_Error = "ZO-04"
            For I2 = 1 To 4
                Valor_Barra_Exportar = Valor_Barra_Exportar + 1
                Lugar_Error = "ZO-05 I:" & I2
                DoEvents()
                If Anular_Exportacion Then
                    Exit Sub
                End If
                ' TagDez starts as 30 zero characters and gets a "1" for every door assigned to
                ' the zone.
                TagDez = New String("0", 30)
                Cnn.Open()
                Lugar_Error = "ZO-06 I:" & I2
                ' Only doors 1 to 30 are considered, which matches the 30 positions of the mask.
                Sql = "Select * from FDoor where xSite = " & Sitio & " and xDoor > 0 and xDoor < 31 and xZone = " & I2
                Adapter = New OleDb.OleDbDataAdapter(Sql, Cnn)
                DS6.Clear()
                Adapter.SelectCommand.CommandText = Sql
                Adapter.Fill(DS6)
                Lugar_Error = "ZO-07 I:" & I2
                For NumRows = 0 To DS6.Tables(0).Rows.Count - 1
                    Lugar_Error = "ZO-08 I:" & I2 & " J:" & NumRows
                    Row1 = DS6.Tables(0).Rows(NumRows)
                    ' The character at position xDoor is replaced with "1". For door 5 the result
                    ' keeps the first four characters, puts "1" fifth and keeps the last 25.
                    TagDez = Microsoft.VisualBasic.Left(TagDez, Valor(Validar(Row1.Item("xDoor"))) - 1) & _
                             "1" & _
                              Microsoft.VisualBasic.Right(TagDez, 30 - Valor(Validar(Row1.Item("xDoor"))))
                Next
                Cnn.Close()
                Lugar_Error = "ZO-09 I:" & I2
                ' The 30-character mask is cut into four bytes with "00" filling the last two
                ' bits, at 24768 + (zone-1)*16. Door 5 alone gives a first byte of "00001000",
                ' which is 8.
                Bloque_MemoriaUSB(24768 + ((I2 - 1) * 16)) = Pasar_Bits_A_Numero(Microsoft.VisualBasic.Left(TagDez, 8))
                Bloque_MemoriaUSB(24769 + ((I2 - 1) * 16)) = Pasar_Bits_A_Numero(Microsoft.VisualBasic.Right(Microsoft.VisualBasic.Left(TagDez, 16), 8))
                Bloque_MemoriaUSB(24770 + ((I2 - 1) * 16)) = Pasar_Bits_A_Numero(Microsoft.VisualBasic.Right(Microsoft.VisualBasic.Left(TagDez, 24), 8))
                Bloque_MemoriaUSB(24771 + ((I2 - 1) * 16)) = Pasar_Bits_A_Numero(Microsoft.VisualBasic.Right(Microsoft.VisualBasic.Left(TagDez, 30), 6) & "00")
                Lugar_Error = "ZO-10 I:" & I2
            Next
            Lugar_Error = "ZO-11"
            Lugar_Error = "ZO-12"
            Cnn.Open()
            ' Only the first FZones row of the site is used. Without one, the label, control,
            ' group and grade bytes stay zero.
            Sql = "Select * from FZones where xSite = " & Sitio
            Adapter = New OleDb.OleDbDataAdapter(Sql, Cnn)
            Lugar_Error = "ZO-13"
            DS12.Clear()
            Adapter.SelectCommand.CommandText = Sql
            Adapter.Fill(DS12)
            Lugar_Error = "ZO-14"
            If DS12.Tables(0).Rows.Count Then
                Lugar_Error = "ZO-15"
                Row16 = DS12.Tables(0).Rows(0)
                Lugar_Error = "ZO-16"
                ' Label, control and grade values are stored as plain numbers without bit
                ' conversion. Labels go to offsets 4, 20, 36 and 52, controls to 8, 10, 12 and 14,
                ' and xGrade to offset 58.
                Bloque_MemoriaUSB(24772) = Valor(Validar(Row16.Item("xLebelZone1")))
                Bloque_MemoriaUSB(24788) = Valor(Validar(Row16.Item("xLebelZone2")))
                Bloque_MemoriaUSB(24804) = Valor(Validar(Row16.Item("xLebelZone3")))
                Bloque_MemoriaUSB(24820) = Valor(Validar(Row16.Item("xLebelZone4")))
                Bloque_MemoriaUSB(24776) = Valor(Validar(Row16.Item("xCtrlZone1")))
                Bloque_MemoriaUSB(24778) = Valor(Validar(Row16.Item("xCtrlZone2")))
                Bloque_MemoriaUSB(24780) = Valor(Validar(Row16.Item("xCtrlZone3")))
                Bloque_MemoriaUSB(24782) = Valor(Validar(Row16.Item("xCtrlZone4")))
                Group_Ent = Format(Valor(Validar(Row16.Item("xGroup1"))), "00")
                ' Zone groups are written as digit-per-nibble bytes at offsets 9, 11, 13 and 15,
                ' right after each control byte.
                Bloque_MemoriaUSB(24777) = Pasar_Bits_A_Numero((Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits(Valor(Microsoft.VisualBasic.Left(Group_Ent, 1))), 4)) & (Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits(Valor(Microsoft.VisualBasic.Right(Group_Ent, 1))), 4)))
                Group_Ent = Format(Valor(Validar(Row16.Item("xGroup2"))), "00")
                Bloque_MemoriaUSB(24779) = Pasar_Bits_A_Numero((Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits(Valor(Microsoft.VisualBasic.Left(Group_Ent, 1))), 4)) & (Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits(Valor(Microsoft.VisualBasic.Right(Group_Ent, 1))), 4)))
                Group_Ent = Format(Valor(Validar(Row16.Item("xGroup3"))), "00")
                Bloque_MemoriaUSB(24781) = Pasar_Bits_A_Numero((Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits(Valor(Microsoft.VisualBasic.Left(Group_Ent, 1))), 4)) & (Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits(Valor(Microsoft.VisualBasic.Right(Group_Ent, 1))), 4)))
                Group_Ent = Format(Valor(Validar(Row16.Item("xGroup4"))), "00")
                Bloque_MemoriaUSB(24783) = Pasar_Bits_A_Numero((Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits(Valor(Microsoft.VisualBasic.Left(Group_Ent, 1))), 4)) & (Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits(Valor(Microsoft.VisualBasic.Right(Group_Ent, 1))), 4)))
                Bloque_MemoriaUSB(24826) = Valor(Validar(Row16.Item("xGrade")))
            End If
            Cnn.Close()

            For I2 = 387 To 387
                DoEvents()
                If Anular_Exportacion Then
                    Exit Sub
                End If
                Mensaje1 = ""
                For I1 = 0 To 63
                    DoEvents()
                    If Anular_Exportacion Then
                        Exit Sub
                    End If
                    Mensaje1 = Mensaje1 & Chr(Bloque_MemoriaUSB(I1 + (I2 * 64)))
                Next
                ' Characters 1 to 58 come from the rebuilt block, character 59 (offset 58) from
                ' the device copy, and 60 to 64 from the rebuilt block. The device's byte at
                ' offset 58 is therefore what gets sent there, not xGrade.
                Mensaje1 = Microsoft.VisualBasic.Mid(Mensaje1, 1, 58) & _
                            Microsoft.VisualBasic.Mid(Tagb, 59, 1) & _
                            Microsoft.VisualBasic.Mid(Mensaje1, 60, 5)
                If Tipo = "TODO" Then
                    Leyenda2_Exportar = Sitio & " / " & Mensaje("Ctrl032", 50) & " " & I2
                End If
                Lugar_Error = "ZO-18"
                Grabar_Bloque(Sitio, I2, Mensaje1)
                Lugar_Error = "ZO-19"
                If Error_Grabar_Datos Then
                    Exit Sub
                End If
            Next
            Traza("Fin Exportar Zonas")
        End If
        'Evento
        '==============================================================
        '= Exportar Eventos
        '==============================================================
        If Tipo = "EVENTOS" Or Tipo = "TODO" Then
            ' The event section fills block 144, bytes 9216 to 9279, from the first FZones row. It
            ' writes eight four-byte entries, in the order 1, 2, 3, 4, A, B, C, D, and leaves
            ' offsets 32 to 63 at zero.
            Contador_Errores = 0
            Traza("Inicio Exportar Eventos")
            Lugar_Error = "EV-01"
            Leyenda1_Exportar = Sitio & " / " & Mensaje("USB", 16) & " ..."
            If IMPOREXPOR_AUTOMATICA Then
                Ctrl001.NotifyIconEx.Text = Leyenda1_Exportar
            End If
            Lugar_Error = "EV-02"
            DoEvents()
            If Anular_Exportacion Then
                Exit Sub
            End If
            '======================
            '= Ponemos a 0 el bloque
            '======================
            Lugar_Error = "EV-03"
            For I2 = 144 To 144
                For I1 = 0 To 63
                    Bloque_MemoriaUSB(I1 + (I2 * 64)) = 0
                Next I1
            Next I2
            Lugar_Error = "EV-04"
            DoEvents()
            If Anular_Exportacion Then
                Exit Sub
            End If

            Lugar_Error = "EV-05"
            Cnn.Open()
            Sql = "Select * from FZones where xSite = " & Sitio
            Adapter = New OleDb.OleDbDataAdapter(Sql, Cnn)
            DS12.Clear()
            Adapter.SelectCommand.CommandText = Sql
            Adapter.Fill(DS12)
            Lugar_Error = "EV-06"
            If DS12.Tables(0).Rows.Count Then
                Lugar_Error = "EV-07"
                Row16 = DS12.Tables(0).Rows(0)
                Lugar_Error = "EV-08"
                ' Each count is split into a high byte then a low byte of its 16-bit form: 300
                ' gives "00000001" and "00101100", i.e. 1 and 44. Contador is an Integer, so a
                ' count above 32767 overflows and goes to the error handler.
                Contador = Valor(Validar(Row16.Item("xCount1")))
                Bloque_MemoriaUSB(9216) = Pasar_Bits_A_Numero(Microsoft.VisualBasic.Mid(Pasar_Ascii_a_16_Bits(Contador), 1, 8))
                Bloque_MemoriaUSB(9217) = Pasar_Bits_A_Numero(Microsoft.VisualBasic.Mid(Pasar_Ascii_a_16_Bits(Contador), 9, 8))
                Group_Sal = "00000000"
                ' The third and fourth bytes of each entry are output bytes, three bits of output
                ' minus one and five bits of card number. The "null" columns fill the fourth byte.
                Group_Sal = Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits(Valor(Validar(Row16.Item("xNbOut1"))) - 1), 3) & (Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits(Valor(Validar(Row16.Item("xCardOut1")))), 5))
                Bloque_MemoriaUSB(9218) = Pasar_Bits_A_Numero(Group_Sal)
                Group_Sal = "00000000"
                Group_Sal = Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits(Valor(Validar(Row16.Item("xNbOut1null"))) - 1), 3) & (Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits(Valor(Validar(Row16.Item("xCardOut1null")))), 5))
                Bloque_MemoriaUSB(9219) = Pasar_Bits_A_Numero(Group_Sal)
                Lugar_Error = "EV-09"
                Contador = Valor(Validar(Row16.Item("xCount2")))
                Bloque_MemoriaUSB(9220) = Pasar_Bits_A_Numero(Microsoft.VisualBasic.Mid(Pasar_Ascii_a_16_Bits(Contador), 1, 8))
                Bloque_MemoriaUSB(9221) = Pasar_Bits_A_Numero(Microsoft.VisualBasic.Mid(Pasar_Ascii_a_16_Bits(Contador), 9, 8))
                Group_Sal = "00000000"
                Group_Sal = Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits(Valor(Validar(Row16.Item("xNbOut2"))) - 1), 3) & (Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits(Valor(Validar(Row16.Item("xCardOut2")))), 5))
                Bloque_MemoriaUSB(9222) = Pasar_Bits_A_Numero(Group_Sal)
                Group_Sal = "00000000"
                Group_Sal = Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits(Valor(Validar(Row16.Item("xNbOut2null"))) - 1), 3) & (Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits(Valor(Validar(Row16.Item("xCardOut2null")))), 5))
                Bloque_MemoriaUSB(9223) = Pasar_Bits_A_Numero(Group_Sal)
                Lugar_Error = "EV-10"
                Contador = Valor(Validar(Row16.Item("xCount3")))
                Bloque_MemoriaUSB(9224) = Pasar_Bits_A_Numero(Microsoft.VisualBasic.Mid(Pasar_Ascii_a_16_Bits(Contador), 1, 8))
                Bloque_MemoriaUSB(9225) = Pasar_Bits_A_Numero(Microsoft.VisualBasic.Mid(Pasar_Ascii_a_16_Bits(Contador), 9, 8))
                Group_Sal = "00000000"
                Group_Sal = Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits(Valor(Validar(Row16.Item("xNbOut3"))) - 1), 3) & (Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits(Valor(Validar(Row16.Item("xCardOut3")))), 5))
                Bloque_MemoriaUSB(9226) = Pasar_Bits_A_Numero(Group_Sal)
                Group_Sal = "00000000"
                Group_Sal = Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits(Valor(Validar(Row16.Item("xNbOut3null"))) - 1), 3) & (Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits(Valor(Validar(Row16.Item("xCardOut3null")))), 5))
                Bloque_MemoriaUSB(9227) = Pasar_Bits_A_Numero(Group_Sal)
                Lugar_Error = "EV-11"
                Contador = Valor(Validar(Row16.Item("xCount4")))
                Bloque_MemoriaUSB(9228) = Pasar_Bits_A_Numero(Microsoft.VisualBasic.Mid(Pasar_Ascii_a_16_Bits(Contador), 1, 8))
                Bloque_MemoriaUSB(9229) = Pasar_Bits_A_Numero(Microsoft.VisualBasic.Mid(Pasar_Ascii_a_16_Bits(Contador), 9, 8))
                Group_Sal = "00000000"
                Group_Sal = Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits(Valor(Validar(Row16.Item("xNbOut4"))) - 1), 3) & (Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits(Valor(Validar(Row16.Item("xCardOut4")))), 5))
                Bloque_MemoriaUSB(9230) = Pasar_Bits_A_Numero(Group_Sal)
                Group_Sal = "00000000"
                Group_Sal = Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits(Valor(Validar(Row16.Item("xNbOut4null"))) - 1), 3) & (Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits(Valor(Validar(Row16.Item("xCardOut4null")))), 5))
                Bloque_MemoriaUSB(9231) = Pasar_Bits_A_Numero(Group_Sal)
                Lugar_Error = "EV-12"
                Contador = Valor(Validar(Row16.Item("xCountA")))
                Bloque_MemoriaUSB(9232) = Pasar_Bits_A_Numero(Microsoft.VisualBasic.Mid(Pasar_Ascii_a_16_Bits(Contador), 1, 8))
                Bloque_MemoriaUSB(9233) = Pasar_Bits_A_Numero(Microsoft.VisualBasic.Mid(Pasar_Ascii_a_16_Bits(Contador), 9, 8))
                Group_Sal = "00000000"
                Group_Sal = Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits(Valor(Validar(Row16.Item("xNbOutA"))) - 1), 3) & (Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits(Valor(Validar(Row16.Item("xCardOutA")))), 5))
                Bloque_MemoriaUSB(9234) = Pasar_Bits_A_Numero(Group_Sal)
                Group_Sal = "00000000"
                Group_Sal = Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits(Valor(Validar(Row16.Item("xNbOutAnull"))) - 1), 3) & (Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits(Valor(Validar(Row16.Item("xCardOutAnull")))), 5))
                Bloque_MemoriaUSB(9235) = Pasar_Bits_A_Numero(Group_Sal)
                Lugar_Error = "EV-13"
                Contador = Valor(Validar(Row16.Item("xCountB")))
                Bloque_MemoriaUSB(9236) = Pasar_Bits_A_Numero(Microsoft.VisualBasic.Mid(Pasar_Ascii_a_16_Bits(Contador), 1, 8))
                Bloque_MemoriaUSB(9237) = Pasar_Bits_A_Numero(Microsoft.VisualBasic.Mid(Pasar_Ascii_a_16_Bits(Contador), 9, 8))
                Group_Sal = "00000000"
                Group_Sal = Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits(Valor(Validar(Row16.Item("xNbOutB"))) - 1), 3) & (Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits(Valor(Validar(Row16.Item("xCardOutB")))), 5))
                Bloque_MemoriaUSB(9238) = Pasar_Bits_A_Numero(Group_Sal)
                Group_Sal = "00000000"
                Group_Sal = Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits(Valor(Validar(Row16.Item("xNbOutBnull"))) - 1), 3) & (Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits(Valor(Validar(Row16.Item("xCardOutBnull")))), 5))
                Bloque_MemoriaUSB(9239) = Pasar_Bits_A_Numero(Group_Sal)

                Lugar_Error = "EV-14"
                Contador = Valor(Validar(Row16.Item("xCountC")))
                Bloque_MemoriaUSB(9240) = Pasar_Bits_A_Numero(Microsoft.VisualBasic.Mid(Pasar_Ascii_a_16_Bits(Contador), 1, 8))
                Bloque_MemoriaUSB(9241) = Pasar_Bits_A_Numero(Microsoft.VisualBasic.Mid(Pasar_Ascii_a_16_Bits(Contador), 9, 8))
                Group_Sal = "00000000"
                Group_Sal = Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits(Valor(Validar(Row16.Item("xNbOutC"))) - 1), 3) & (Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits(Valor(Validar(Row16.Item("xCardOutC")))), 5))
                Bloque_MemoriaUSB(9242) = Pasar_Bits_A_Numero(Group_Sal)
                Group_Sal = "00000000"
                Group_Sal = Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits(Valor(Validar(Row16.Item("xNbOutCnull"))) - 1), 3) & (Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits(Valor(Validar(Row16.Item("xCardOutCnull")))), 5))
                Bloque_MemoriaUSB(9243) = Pasar_Bits_A_Numero(Group_Sal)

                Lugar_Error = "EV-15"
                Contador = Valor(Validar(Row16.Item("xCountD")))
                Bloque_MemoriaUSB(9244) = Pasar_Bits_A_Numero(Microsoft.VisualBasic.Mid(Pasar_Ascii_a_16_Bits(Contador), 1, 8))
                Bloque_MemoriaUSB(9245) = Pasar_Bits_A_Numero(Microsoft.VisualBasic.Mid(Pasar_Ascii_a_16_Bits(Contador), 9, 8))
                Group_Sal = "00000000"
                Group_Sal = Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits(Valor(Validar(Row16.Item("xNbOutD"))) - 1), 3) & (Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits(Valor(Validar(Row16.Item("xCardOutD")))), 5))
                Bloque_MemoriaUSB(9246) = Pasar_Bits_A_Numero(Group_Sal)
                Group_Sal = "00000000"
                Group_Sal = Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits(Valor(Validar(Row16.Item("xNbOutDnull"))) - 1), 3) & (Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits(Valor(Validar(Row16.Item("xCardOutDnull")))), 5))
                Bloque_MemoriaUSB(9247) = Pasar_Bits_A_Numero(Group_Sal)
            End If
            Cnn.Close()
            Lugar_Error = "EV-16"
            ' Only block 144 is sent; the profile section does not write it.
            For I2 = 144 To 144
                Valor_Barra_Exportar = Valor_Barra_Exportar + 1
                DoEvents()
                If Anular_Exportacion Then
                    Exit Sub
                End If
                Mensaje1 = ""
                For I1 = 0 To 63
                    DoEvents()
                    If Anular_Exportacion Then
                        Exit Sub
                    End If
                    Mensaje1 = Mensaje1 & Chr(Bloque_MemoriaUSB(I1 + (I2 * 64)))
                Next
                Lugar_Error = "EV-17"
                If Tipo = "TODO" Then
                    Leyenda2_Exportar = Sitio & " / " & Mensaje("Ctrl032", 50) & " " & I2
                End If
                Lugar_Error = "EV-18"
                Grabar_Bloque(Sitio, I2, Mensaje1)
                Lugar_Error = "EV-19"
                If Error_Grabar_Datos Then
                    Exit Sub
                End If
            Next
            Lugar_Error = "EV-20"
            Traza("Fin Exportar Eventos")
        End If

        '==============================================================
        '= Bloque de Profiles
        '==============================================================
        If Tipo = "PERFILES" Or Tipo = "TODO" Then
            ' Profiles use 128 eight-byte records at 8192 (blocks 128 to 143), output bytes at
            ' 9280 + xPrf and two-byte input entries from 9440. Blocks 145 to 147 hold both of the
            ' latter. Block 144 lies between these ranges and is left to the event section.
            Contador_Errores = 0
            Traza("Inicio Exportar Perfiles")
            Lugar_Error = "PRF-01"
            Leyenda1_Exportar = Sitio & " / " & Mensaje("USB", 15) & " ..."
            If IMPOREXPOR_AUTOMATICA Then
                Ctrl001.NotifyIconEx.Text = Leyenda1_Exportar
            End If
            DoEvents()
            Lugar_Error = "PRF-02"
            If Anular_Exportacion Then
                Exit Sub
            End If
            '======================
            '= Ponemos a 0 el bloque
            '======================
            Lugar_Error = "PRF-03"
            For I2 = 128 To 143
                For I1 = 0 To 63
                    Bloque_MemoriaUSB(I1 + (I2 * 64)) = 0
                Next I1
            Next I2
            Lugar_Error = "PRF-04"
            For I2 = 145 To 147
                For I1 = 0 To 63
                    Bloque_MemoriaUSB(I1 + (I2 * 64)) = 0
                Next I1
            Next I2

            DoEvents()
            Lugar_Error = "PRF-05"
            If Anular_Exportacion Then
                Exit Sub
            End If
            Lugar_Error = "PRF-06"
            For I2 = 0 To 127
                Valor_Barra_Exportar = Valor_Barra_Exportar + 1
                Lugar_Error = "PRF-07 PRF:" & I2
                DoEvents()
                If Anular_Exportacion Then
                    Exit Sub
                End If
                Cnn.Open()

                ' Loop index 0 maps to profile 1; a profile with no row is still written as eight
                ' zero bytes.
                Sql = "Select * from FPrf where xPrf = " & I2 + 1 & " and xSite = " & Sitio
                Adapter = New OleDb.OleDbDataAdapter(Sql, Cnn)
                DS8.Clear()
                Adapter.SelectCommand.CommandText = Sql
                Adapter.Fill(DS8)
                Lugar_Error = "PRF-08 PRF:" & I2
                If DS8.Tables(0).Rows.Count Then
                    Lugar_Error = "PRF-14 I:" & I2
                    Row12 = DS8.Tables(0).Rows(0)
                    ' The door mask is xActiveDoors padded or cut to 30 characters, one per door.
                    TagDez = Microsoft.VisualBasic.Left(Trim(Validar(Row12.Item("xActiveDoors"))) & New String("0", 30), 30)
                    TagZZ = New String("0", 30)
                    ' For each column xH01 to xH30, a value equal to "Hnn" with nn from 01 to 30
                    ' sets position nn of the schedule mask. If xH05 holds "H12", bit 12 is set;
                    ' values outside that form set nothing.
                    For NumIN = 1 To 30
                        For NumOut = 1 To 30
                            If Trim(Validar(Row12.Item("xH" & Format(NumIN, "00")))) = "H" & Format(NumOut, "00") Then
                                TagZZ = Microsoft.VisualBasic.Left(TagZZ, NumOut - 1) & "1" & Microsoft.VisualBasic.Right(TagZZ, 30 - NumOut)
                            End If
                        Next
                    Next
                    ' The two relay characters are swapped: xActiveRelay "10" gives "01". The pair
                    ' then fills the last two bits of the schedule mask's fourth byte.
                    Group_Ent = Microsoft.VisualBasic.Mid(Trim(Validar(Row12.Item("xActiveRelay"))) & "00", 2, 1) & _
                                Microsoft.VisualBasic.Mid(Trim(Validar(Row12.Item("xActiveRelay"))) & "00", 1, 1)
                Else
                    Lugar_Error = "PRF-15 I:" & I2
                    TagDez = New String("0", 30)
                    TagZZ = New String("0", 30)
                    Group_Ent = "00"
                End If
                Cnn.Close()
                Lugar_Error = "PRF-16 I:" & I2
                ' Bytes 0 to 3 of the record are the door mask, with "00" padding its last two
                ' bits. Bytes 4 to 7 are the schedule mask, whose last two bits carry the relay
                ' pair.
                Bloque_MemoriaUSB(8192 + (I2 * 8)) = Pasar_Bits_A_Numero(Microsoft.VisualBasic.Left(TagDez, 8))
                Bloque_MemoriaUSB(8193 + (I2 * 8)) = Pasar_Bits_A_Numero(Microsoft.VisualBasic.Right(Microsoft.VisualBasic.Left(TagDez, 16), 8))
                Bloque_MemoriaUSB(8194 + (I2 * 8)) = Pasar_Bits_A_Numero(Microsoft.VisualBasic.Right(Microsoft.VisualBasic.Left(TagDez, 24), 8))
                Bloque_MemoriaUSB(8195 + (I2 * 8)) = Pasar_Bits_A_Numero(Microsoft.VisualBasic.Right(Microsoft.VisualBasic.Left(TagDez, 30), 6) & "00")
                Bloque_MemoriaUSB(8196 + (I2 * 8)) = Pasar_Bits_A_Numero(Microsoft.VisualBasic.Left(TagZZ, 8))
                Bloque_MemoriaUSB(8197 + (I2 * 8)) = Pasar_Bits_A_Numero(Microsoft.VisualBasic.Right(Microsoft.VisualBasic.Left(TagZZ, 16), 8))
                Bloque_MemoriaUSB(8198 + (I2 * 8)) = Pasar_Bits_A_Numero(Microsoft.VisualBasic.Right(Microsoft.VisualBasic.Left(TagZZ, 24), 8))
                Bloque_MemoriaUSB(8199 + (I2 * 8)) = Pasar_Bits_A_Numero(Microsoft.VisualBasic.Right(Microsoft.VisualBasic.Left(TagZZ, 30), 6) & Group_Ent)
            Next

            Cnn.Open()
            Lugar_Error = "PRF-17A"
            ' Each FPrfRO row stores an output byte at 9280 + xPrf, so profile 1 lands on offset 1
            ' of block 145.
            Sql = "Select * from FPrfRO where xSite = " & Sitio & " order by xPrf"
            Adapter = New OleDb.OleDbDataAdapter(Sql, Cnn)
            DS5.Clear()
            Adapter.SelectCommand.CommandText = Sql
            Lugar_Error = "PRF-17C"
            Adapter.Fill(DS5)
            For NumRows = 0 To DS5.Tables(0).Rows.Count - 1
                Lugar_Error = "PRF-17D P:" & NumRows
                Row31 = DS5.Tables(0).Rows(NumRows)
                Group_Sal = "00000000"
                Lugar_Error = "PRF-17E P:" & NumRows
                Group_Sal = Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits(Valor(Validar(Row31.Item("xNbOut"))) - 1), 3) & (Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits(Valor(Validar(Row31.Item("xCardOut")))), 5))
                Lugar_Error = "PRF-17F P:" & NumRows
                ' I2 is reused as a scratch index here; the send loops below reset it with their
                ' own For statements.
                I2 = Valor(Validar(Row31.Item("xPrf")))
                Lugar_Error = "PRF- 17G P:" & I2
                Bloque_MemoriaUSB(9280 + I2) = Pasar_Bits_A_Numero(Group_Sal)
                Lugar_Error = "PRF-17H P:" & I2
            Next
            Cnn.Close()
            Lugar_Error = "PRF-17X"
            Cnn.Open()
            Lugar_Error = "PRF-18A"
            ' Each FPrfIN row fills a two-byte entry chosen by xNb, not by its position in the
            ' result.
            Sql = "Select * from FPrfIN where xSite = " & Sitio & " order by xNb"
            Adapter = New OleDb.OleDbDataAdapter(Sql, Cnn)
            DS10.Clear()
            Adapter.SelectCommand.CommandText = Sql
            Lugar_Error = "PRF-18C"
            Adapter.Fill(DS10)
            For NumRows = 0 To DS10.Tables(0).Rows.Count - 1
                Lugar_Error = "PRF-18D P:" & NumRows
                Row20 = DS10.Tables(0).Rows(NumRows)
                Dec_Int = "00000000"
                Group_Sal = "00000000"
                ' The first entry byte is the profile number as a whole byte. The second is three
                ' bits of input minus one and five bits of door, the same layout as the output
                ' bytes.
                Dec_Int = Pasar_Ascii_a_8_Bits(Valor(Validar(Row20.Item("xPrf"))))
                Lugar_Error = "PRF-18E P:" & NumRows
                Group_Sal = Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits(Valor(Validar(Row20.Item("xIn"))) - 1), 3) & (Microsoft.VisualBasic.Right(Pasar_Ascii_a_8_Bits(Valor(Validar(Row20.Item("xDoor")))), 5))
                Lugar_Error = "PRF-18F P:" & NumRows
                I2 = Valor(Validar(Row20.Item("xNb")))
                Lugar_Error = "PRF- 18G P:" & I2
                ' Entry xNb starts at 9440 + (xNb-1)*2, offset 32 of block 147, so entries 1 to 16
                ' use 9440 to 9471.
                Bloque_MemoriaUSB(9440 + ((I2 - 1) * 2)) = Pasar_Bits_A_Numero(Dec_Int)
                Bloque_MemoriaUSB(9441 + ((I2 - 1) * 2)) = Pasar_Bits_A_Numero(Group_Sal)
                Lugar_Error = "PRF-18H P:" & I2
            Next
            Cnn.Close()
            Lugar_Error = "PRF-18X"

            ' Profile records go out first, then blocks 145 to 147 with the output and input
            ' entries.
            For I2 = 128 To 143
                Valor_Barra_Exportar = Valor_Barra_Exportar + 1
                Lugar_Error = "PRF-17 B:" & I2
                DoEvents()
                If Anular_Exportacion Then
                    Exit Sub
                End If
                Mensaje1 = ""
                For I1 = 0 To 63
                    DoEvents()
                    If Anular_Exportacion Then
                        Exit Sub
                    End If
                    Mensaje1 = Mensaje1 & Chr(Bloque_MemoriaUSB(I1 + (I2 * 64)))
                Next
                If Tipo = "TODO" Then
                    Leyenda2_Exportar = Sitio & " / " & Mensaje("Ctrl032", 50) & " " & I2
                End If
                Lugar_Error = "PRF-18 B:" & I2
                Grabar_Bloque(Sitio, I2, Mensaje1)
                Lugar_Error = "PRF-19 B:" & I2
                If Error_Grabar_Datos Then
                    Exit Sub
                End If
            Next
            Lugar_Error = "PRF-20"
            For I2 = 145 To 147
                Valor_Barra_Exportar = Valor_Barra_Exportar + 1
                DoEvents()
                If Anular_Exportacion Then
                    Exit Sub
                End If
                Mensaje1 = ""
                Lugar_Error = "PRF-21 B:" & I2
                For I1 = 0 To 63
                    DoEvents()
                    If Anular_Exportacion Then
                        Exit Sub
                    End If
                    Mensaje1 = Mensaje1 & Chr(Bloque_MemoriaUSB(I1 + (I2 * 64)))
                Next
                If Tipo = "TODO" Then
                    Leyenda2_Exportar = Sitio & " / " & Mensaje("Ctrl032", 50) & " " & I2
                End If
                Lugar_Error = "PRF-22 B:" & I2
                Grabar_Bloque(Sitio, I2, Mensaje1)
                Lugar_Error = "PRF-23 B:" & I2
                If Error_Grabar_Datos Then
                    Exit Sub
                End If
            Next
            Traza("Fin Exportar Perfiles")
        End If

        Lugar_Error = "PRF-30"
        ' Exit Sub keeps the normal path from running into the error handler below.
        Exit Sub

Error_:
        ' The counter is never reset after a successful retry. It therefore counts every error in
        ' the current section, not consecutive ones.
        Contador_Errores = Contador_Errores + 1

        ' Below fifteen errors, the failure is traced, Esperar(1) pauses, and Resume re-executes
        ' the very statement that failed, such as a Fill or a Grabar_Bloque call.
        If Contador_Errores < 15 Then
            Traza("W Jalnotor: Error Proceso: " & Lugar_Error & " Contador_Errores: " & Contador_Errores & " Err: " & Err.Number & "  " & Err.Description)
            Esperar(1)
            Resume
        End If
        Error_Grabar_Datos1 = True
        ' Closing an already closed OleDbConnection raises no error, so this is called whether or
        ' not the failure happened with the connection open.
        Cnn.Close()
        ' Interactive runs show a message box with the breadcrumb and last record number.
        ' Automatic runs log to the history instead. The sub then ends, so no later section runs.
        If Not IMPOREXPOR_AUTOMATICA Then
            MsgBox("W Jalnotor: " & Err.Description & " Process: " & Lugar_Error, MsgBoxStyle.Information, Err.Number & " " & Numero_Registro)
        Else
            Grabar_Historico("W Jalnotor: " & Err.Description & " Process: " & Lugar_Error, "")
        End If
    End Sub
End Module
