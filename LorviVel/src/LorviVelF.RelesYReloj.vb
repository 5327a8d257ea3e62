' Builds short command strings for a site (relay switching, setting its date, setting its time)
' and passes each one to Grabar_Datos. The three command builders share the same steps. They read
' the site's FSites row and close the connection. If there is no row they return quietly.
' Otherwise they derive a credential string with Encriptar_Comunicacion, pack pairs of characters
' into single characters, and append the bytes for that command. The module also maps an address
' to a block index and runs Grabar_Central for each filled row of a grid.
Imports System.Data.OleDb

Partial Module LorviVelF
    ''' <summary>
    ''' Sends one relay command for a single relay on one peripheral. ActivarDesactivar selects the
    ''' command prefix and Rele selects which bit is set.
    ''' </summary>
    Public Sub Manipular_Rele(ByVal Sitio As String, ByVal Periferico As Integer, ByVal Rele As Integer, ByVal ActivarDesactivar As String)

        Dim cn As New OleDbConnection(CONEXIONMDB)
        Dim dp As New OleDbDataAdapter
        Dim ds As New DataSet
        Dim r As DataRow
        ' Two-digit text so it can be packed like the credential pairs. For example, 7 becomes
        ' "07". From 100 upward the text has three digits and only the first two are used.
        Dim ID_Perif As String = Format(Periferico, "00")

        ' The connection is closed in Finally before the rows are read, because the filled DataSet
        ' keeps its rows after closing. A failing Fill still raises its error after the close, and
        ' CInt raises one if Sitio is not numeric.
        Try
            cn.Open()
            Dim sel As String = "Select * from FSites Where xSite = ?"
            dp = New OleDbDataAdapter(sel, cn)
            ds.Clear()
            dp.SelectCommand.CommandText = sel
            dp.SelectCommand.Parameters.AddWithValue("@xSite", CInt(Sitio))
            dp.Fill(ds)
        Finally
            cn.Close()
        End Try
        ' When no site matches, nothing is sent and no error is raised.
        If ds.Tables(0).Rows.Count = 0 Then
        Else
            r = ds.Tables(0).Rows(0)
            Dim Codigo_Usuario As String = Trim(Validar(r!xCodC))
            Dim Codigo_Sitio As String = Trim(Validar(r!xCodS))
            Dim Usuario_Sitio As String = ""
            Dim Paq As String = ""
            Dim Usuario As String

            Usuario = Encriptar_Comunicacion(Codigo_Sitio, Codigo_Usuario)

            ' Each pair of characters is joined through Pasar_A_Binario and collapsed into one
            ' character by Pasar_Bits_A_Numero. Characters 1 to 8 of Usuario therefore give four
            ' characters.
            Paq = Chr(Pasar_Bits_A_Numero(Pasar_A_Binario(Mid$(Usuario, 1, 1)) & Pasar_A_Binario(Mid$(Usuario, 2, 1))))
            Paq = Paq & Chr(Pasar_Bits_A_Numero(Pasar_A_Binario(Mid$(Usuario, 3, 1)) & Pasar_A_Binario(Mid$(Usuario, 4, 1))))
            Paq = Paq & Chr(Pasar_Bits_A_Numero(Pasar_A_Binario(Mid$(Usuario, 5, 1)) & Pasar_A_Binario(Mid$(Usuario, 6, 1))))
            Paq = Paq & Chr(Pasar_Bits_A_Numero(Pasar_A_Binario(Mid$(Usuario, 7, 1)) & Pasar_A_Binario(Mid$(Usuario, 8, 1))))

            ' Only the first four characters of the stored xCodC value are packed, giving two
            ' characters.
            Usuario_Sitio = Chr(Pasar_Bits_A_Numero(Pasar_A_Binario(Mid$(Codigo_Usuario, 1, 1)) & Pasar_A_Binario(Mid$(Codigo_Usuario, 2, 1))))
            Usuario_Sitio = Usuario_Sitio & Chr(Pasar_Bits_A_Numero(Pasar_A_Binario(Mid$(Codigo_Usuario, 3, 1)) & Pasar_A_Binario(Mid$(Codigo_Usuario, 4, 1))))

            ' Any other code leaves the prefix empty, but the rest of the packet is still built
            ' and sent.
            Dim Comando As String = ""
            If ActivarDesactivar = "AR" Then
                Comando = "@AR"
            End If
            If ActivarDesactivar = "AP" Then
                Comando = "@SR"
            End If
            If ActivarDesactivar = "AN" Then
                Comando = "@RR"
            End If
            ' The relay number becomes a single set bit, so Rele 3 gives "00000100". Values
            ' outside 1 to 8 keep all zeros.
            Dim Rel As String = "00000000"
            If Rele = 1 Then
                Rel = "00000001"
            End If
            If Rele = 2 Then
                Rel = "00000010"
            End If
            If Rele = 3 Then
                Rel = "00000100"
            End If
            If Rele = 4 Then
                Rel = "00001000"
            End If
            If Rele = 5 Then
                Rel = "00010000"
            End If
            If Rele = 6 Then
                Rel = "00100000"
            End If
            If Rele = 7 Then
                Rel = "01000000"
            End If
            If Rele = 8 Then
                Rel = "10000000"
            End If

            ' Packet layout is the prefix, four credential characters, two customer characters,
            ' one peripheral character and one relay character, in that order.
            Comando = Comando & Paq & Usuario_Sitio & Chr(Pasar_Bits_A_Numero(Pasar_A_Binario(Mid$(ID_Perif, 1, 1)) & Pasar_A_Binario(Mid$(ID_Perif, 2, 1)))) & Chr(Pasar_Bits_A_Numero(Rel))

            Grabar_Datos(Sitio, Comando)

        End If

    End Sub
    Public Sub Grabar_Fecha(ByVal Sitio As String, ByVal Dia As Integer, ByVal Mes As Integer, ByVal Anno As Integer)

        Dim cn As New OleDbConnection(CONEXIONMDB)
        Dim dp As New OleDbDataAdapter
        Dim ds As New DataSet

        Try
            cn.Open()
            Dim sel As String = "Select * from FSites Where xSite = ?"
            dp = New OleDbDataAdapter(sel, cn)
            ds.Clear()
            dp.SelectCommand.CommandText = sel
            dp.SelectCommand.Parameters.AddWithValue("@xSite", CInt(Sitio))
            dp.Fill(ds)
        Finally
            cn.Close()
        End Try
        If ds.Tables(0).Rows.Count = 0 Then
        Else
            Dim r As DataRow = ds.Tables(0).Rows(0)
            Dim Codigo_Usuario As String = Trim(Validar(r!xCodC))
            Dim Codigo_Sitio As String = Trim(Validar(r!xCodS))
            Dim Usuario_Sitio As String = ""
            Dim Paq As String = ""
            Dim Usuario As String

            Usuario = Encriptar_Comunicacion(Codigo_Sitio, Codigo_Usuario)

            Paq = Chr(Pasar_Bits_A_Numero(Pasar_A_Binario(Mid$(Usuario, 1, 1)) & Pasar_A_Binario(Mid$(Usuario, 2, 1))))
            Paq = Paq & Chr(Pasar_Bits_A_Numero(Pasar_A_Binario(Mid$(Usuario, 3, 1)) & Pasar_A_Binario(Mid$(Usuario, 4, 1))))
            Paq = Paq & Chr(Pasar_Bits_A_Numero(Pasar_A_Binario(Mid$(Usuario, 5, 1)) & Pasar_A_Binario(Mid$(Usuario, 6, 1))))
            Paq = Paq & Chr(Pasar_Bits_A_Numero(Pasar_A_Binario(Mid$(Usuario, 7, 1)) & Pasar_A_Binario(Mid$(Usuario, 8, 1))))

            Usuario_Sitio = Chr(Pasar_Bits_A_Numero(Pasar_A_Binario(Mid$(Codigo_Usuario, 1, 1)) & Pasar_A_Binario(Mid$(Codigo_Usuario, 2, 1))))
            Usuario_Sitio = Usuario_Sitio & Chr(Pasar_Bits_A_Numero(Pasar_A_Binario(Mid$(Codigo_Usuario, 3, 1)) & Pasar_A_Binario(Mid$(Codigo_Usuario, 4, 1))))

            ' The decimal digits are read as hexadecimal, so each value's digits fill one byte.
            ' For example, Dia 25 gives "&H25" = 37 and Mes 12 gives 18. Anno is expected as two
            ' digits, so 24 gives 36.
            Dim Comando As String = "@F" & Chr(CInt("&H" & Dia)) & Paq & Usuario_Sitio & Chr(CInt("&H" & Mes)) & Chr(CInt("&H" & Anno))

            Grabar_Datos(Sitio, Comando)

        End If

    End Sub
    Public Sub Grabar_Hora(ByVal Sitio As Integer, ByVal Hora As Integer, ByVal Minuto As Integer, ByVal Segundo As Integer)

        Dim cn As New OleDbConnection(CONEXIONMDB)
        Dim dp As New OleDbDataAdapter
        Dim ds As New DataSet

        Try
            cn.Open()
            ' The integer is concatenated into the query text instead of being added as a
            ' parameter.
            Dim sel As String = "Select * from FSites Where xSite = " & Sitio
            dp = New OleDbDataAdapter(sel, cn)
            ds.Clear()
            dp.SelectCommand.CommandText = sel
            dp.Fill(ds)
        Finally
            cn.Close()
        End Try
        If ds.Tables(0).Rows.Count = 0 Then
        Else
            Dim r As DataRow = ds.Tables(0).Rows(0)
            Dim Codigo_Usuario As String = Trim(Validar(r!xCodC))
            Dim Codigo_Sitio As String = Trim(Validar(r!xCodS))
            Dim Usuario_Sitio As String = ""
            Dim Paq As String = ""
            Dim Usuario As String

            Usuario = Encriptar_Comunicacion(Codigo_Sitio, Codigo_Usuario)

            Paq = Chr(Pasar_Bits_A_Numero(Pasar_A_Binario(Mid$(Usuario, 1, 1)) & Pasar_A_Binario(Mid$(Usuario, 2, 1))))
            Paq = Paq & Chr(Pasar_Bits_A_Numero(Pasar_A_Binario(Mid$(Usuario, 3, 1)) & Pasar_A_Binario(Mid$(Usuario, 4, 1))))
            Paq = Paq & Chr(Pasar_Bits_A_Numero(Pasar_A_Binario(Mid$(Usuario, 5, 1)) & Pasar_A_Binario(Mid$(Usuario, 6, 1))))
            Paq = Paq & Chr(Pasar_Bits_A_Numero(Pasar_A_Binario(Mid$(Usuario, 7, 1)) & Pasar_A_Binario(Mid$(Usuario, 8, 1))))

            Usuario_Sitio = Chr(Pasar_Bits_A_Numero(Pasar_A_Binario(Mid$(Codigo_Usuario, 1, 1)) & Pasar_A_Binario(Mid$(Codigo_Usuario, 2, 1))))
            Usuario_Sitio = Usuario_Sitio & Chr(Pasar_Bits_A_Numero(Pasar_A_Binario(Mid$(Codigo_Usuario, 3, 1)) & Pasar_A_Binario(Mid$(Codigo_Usuario, 4, 1))))

            ' Hour follows "@D", and minute and second follow the credentials. Each uses the same
            ' hex reading, so Hora 13 gives "&H13" = 19.
            Dim Comando As String = "@D" & Chr(CInt("&H" & Hora)) & Paq & Usuario_Sitio & Chr(CInt("&H" & Minuto)) & Chr(CInt("&H" & Segundo))

            Grabar_Datos(Sitio, Comando)

        End If

    End Sub
    ''' <summary>
    ''' Integer division by 64 gives the block containing the address. For example, 130 gives 2 and
    ''' 63 gives 0.
    ''' </summary>
    Public Function Convertir_A_Bloque(ByVal Direccion As Long) As Long

        Convertir_A_Bloque = Direccion \ 64

    End Function
    Public Sub Grabar_Multicentral(ByVal Tipo As String, ByVal Numero_Tag As Double)

        Dim cn As New OleDbConnection(CONEXIONMDB)
        Dim dp As New OleDbDataAdapter
        Dim ds As New DataSet
        Dim Final_Grid As Integer
        Dim Inicial_Grid As Integer
        Dim Buscar_Grid As Integer
        Dim Url As String

        Inicial_Grid = 0
        ' With an empty grid, Final_Grid is -1 and the loop does not run.
        Final_Grid = My.Forms.Ctrl001.DataGrid1.RowCount - 1
        For Buscar_Grid = Inicial_Grid To Final_Grid
            ' Rows whose column 1 is blank after Validar and Trim are skipped.
            If Trim(Validar(My.Forms.Ctrl001.DataGrid1.Item(1, Buscar_Grid).Value)) <> "" Then
                ' Valor_Barra_Exportar is not local, so it is reset to 0 before each call to
                ' Grabar_Central.
                Valor_Barra_Exportar = 0
                ' Column 0 is converted with Valor and passed with the same Tipo and Numero_Tag
                ' for every row.
                Call Grabar_Central(Tipo, Valor(Validar(My.Forms.Ctrl001.DataGrid1.Item(0, Buscar_Grid).Value)), Numero_Tag)
            End If
        Next

    End Sub
End Module
