' Reads a reader device's configuration over the network and loads it into this form's controls.
' It takes the address and the two codes from the internal fields, the external fields, or the
' stored IP_Ant/CodC_Ant/CodS_Ant values, and pings the address. It then sends an "@RC" request
' through LorviVelF.Leer_Datos_Lector and parses the reply, which is either an "@E" error code or
' a block of fields at fixed offsets. Sw_Lector_Conectado records the outcome, and only a fully
' parsed reply calls Leer_Ultima_Matricula and enables Timer3.
Imports System.IO.FileStream
Imports System.ComponentModel
Imports System.Security.Cryptography
Imports System.Net.NetworkInformation
Imports System.Net
Imports System.Text
Imports System.Drawing.Imaging
Imports System.Threading

Partial Friend Class Ctrl008
    Inherits System.Windows.Forms.Form

#Region "Variables"
#End Region

    Private Sub Leer_Configuracion_Lector()
        Dim Puerto As String
        Dim ARR_Datos As DataSet
        Dim CBD As OleDb.OleDbConnection
        Dim DA As OleDb.OleDbDataAdapter
        Dim Pin As String
        Dim Cod_S As String
        Dim Trama_Envio As String
        CBD = New OleDb.OleDbConnection(LorviVel.CONEXIONMDB)
        DA = New OleDb.OleDbDataAdapter
        ARR_Datos = New DataSet
        Dim Txt_IP As String
        Dim Txt_Cod_C As String
        Dim Txt_Cod_S As String
        Dim IPAddress As IPAddress

        Dim Sender As System.Net.NetworkInformation.Ping
        Sender = New Ping
        ' Any runtime error jumps to L0. This includes a malformed address in IPAddress.Parse, a
        ' Ping exception, or Asc on an empty Mid$ result when the reply is shorter than the
        ' offsets read below.
        On Error GoTo L0
        Txt_IP = Trim(TextBox5.Text)
        Txt_Cod_C = Trim(TextBox7.Text)
        Txt_Cod_S = Trim(TextBox8.Text)
        ' When chkExterna is checked, the external field set replaces all three values.
        If chkExterna.Checked = True Then
            Txt_IP = Trim(TextBox6.Text)
            Txt_Cod_C = Trim(TextBox11.Text)
            Txt_Cod_S = Trim(TextBox10.Text)
        End If

        ' A non-blank IP_Ant overrides both field sets, so stored values take precedence over
        ' anything typed on the form.
        If Trim(IP_Ant) <> "" Then
            Txt_IP = IP_Ant
            Txt_Cod_C = CodC_Ant
            Txt_Cod_S = CodS_Ant
        End If
        IconoConexion.Enabled = True
        Txt_IP = LorviVelF.Convertir_IP(Txt_IP)
        IPAddress = IPAddress.Parse(Txt_IP)
        Dim Sender_Send As PingReply
        Sender_Send = Sender.Send(IPAddress)

        ' A failed ping clears the flag and returns silently, with no message and no change to the
        ' timers.
        If Sender_Send.Status <> IPStatus.Success Then
            Sw_Lector_Conectado = False
            Exit Sub
        End If
        Dim DatosLeidos() As Byte
        Dim Trama_Entrada As String
        Trama_Entrada = ""
        Pin = ""
        Puerto = ""
        ' Each pair of characters below is packed into one character. The first eight characters
        ' of Cod_S therefore give a four-character Pin, and the first four of Txt_Cod_C give a
        ' two-character code.
        Cod_S = LorviVel.Encriptar_Comunicacion(Txt_Cod_S, Txt_Cod_C)
        'Empezando con el codigo clave
        Pin = Chr(LorviVel.Pasar_Bits_A_Numero(LorviVel.Pasar_A_Binario(Mid$(Cod_S, 1, 1)) & LorviVel.Pasar_A_Binario(Mid$(Cod_S, 2, 1))))
        Pin = Pin & Chr(LorviVel.Pasar_Bits_A_Numero(LorviVel.Pasar_A_Binario(Mid$(Cod_S, 3, 1)) & LorviVel.Pasar_A_Binario(Mid$(Cod_S, 4, 1))))
        Pin = Pin & Chr(LorviVel.Pasar_Bits_A_Numero(LorviVel.Pasar_A_Binario(Mid$(Cod_S, 5, 1)) & LorviVel.Pasar_A_Binario(Mid$(Cod_S, 6, 1))))
        Pin = Pin & Chr(LorviVel.Pasar_Bits_A_Numero(LorviVel.Pasar_A_Binario(Mid$(Cod_S, 7, 1)) & LorviVel.Pasar_A_Binario(Mid$(Cod_S, 8, 1))))
        'codigo de lector
        Puerto = Chr(LorviVel.Pasar_Bits_A_Numero(LorviVel.Pasar_A_Binario(Mid$(Txt_Cod_C, 1, 1)) & LorviVel.Pasar_A_Binario(Mid$(Txt_Cod_C, 2, 1))))
        Puerto = Puerto & Chr(LorviVel.Pasar_Bits_A_Numero(LorviVel.Pasar_A_Binario(Mid$(Txt_Cod_C, 3, 1)) & LorviVel.Pasar_A_Binario(Mid$(Txt_Cod_C, 4, 1))))
        ' The request frame is 11 characters: "@RC", four Pin characters, two code characters and
        ' two null characters.
        Trama_Envio = "@RC" & Pin & Puerto & vbNullChar & vbNullChar
        DatosLeidos = LorviVelF.Leer_Datos_Lector(LorviVel.Valor(ComboBox1.Text), LorviVel.Valor(ComboBox2.Text), Trama_Envio)
        ' The client is closed right after the read, whatever the reply contains.
        LorviVelF.tcpClient901.Close()
        Trama_Entrada = System.Text.Encoding.Default.GetString(DatosLeidos)
        ' Each known "@E" subcode shows its own message and clears the flag. Any other "@E" reply
        ' returns with no message and leaves Sw_Lector_Conectado unchanged.
        If Mid$(Trama_Entrada, 1, 2) = "@E" Then
            If Mid$(Trama_Entrada, 1, 3) = "@E1" Then
                MsgBox(Global.LorviVel.LorviVel.Mensaje("Ctrl032", 51), MsgBoxStyle.Information, Global.LorviVel.LorviVel.Mensaje("General", 5005))
                Sw_Lector_Conectado = False
                Exit Sub
            ElseIf Mid$(Trama_Entrada, 1, 3) = "@E2" Then
                MsgBox(Global.LorviVel.LorviVel.Mensaje("Ctrl032", 52), MsgBoxStyle.Information, Global.LorviVel.LorviVel.Mensaje("General", 5005))
                Sw_Lector_Conectado = False
                Exit Sub
            ElseIf Mid$(Trama_Entrada, 1, 3) = "@E3" Then
                MsgBox(Global.LorviVel.LorviVel.Mensaje("Ctrl032", 53), MsgBoxStyle.Information, Global.LorviVel.LorviVel.Mensaje("General", 5005))
                Sw_Lector_Conectado = False
                Exit Sub
            ElseIf Mid$(Trama_Entrada, 1, 3) = "@E4" Then
                MsgBox(Global.LorviVel.LorviVel.Mensaje("Ctrl032", 56), MsgBoxStyle.Information, Global.LorviVel.LorviVel.Mensaje("General", 5005))
                Sw_Lector_Conectado = False
                Exit Sub
            ElseIf Mid$(Trama_Entrada, 1, 3) = "@E5" Then
                MsgBox(Global.LorviVel.LorviVel.Mensaje("Ctrl032", 57), MsgBoxStyle.Information, Global.LorviVel.LorviVel.Mensaje("General", 5005))
                Sw_Lector_Conectado = False
                Exit Sub
            ElseIf Mid$(Trama_Entrada, 1, 3) = "@E6" Then
                MsgBox(Global.LorviVel.LorviVel.Mensaje("Ctrl008", 58), MsgBoxStyle.Information, Global.LorviVel.LorviVel.Mensaje("General", 5005))
                Sw_Lector_Conectado = False
                Exit Sub
            ElseIf Mid$(Trama_Entrada, 1, 4) = "NOIP" Then
                MsgBox(Global.LorviVel.LorviVel.Mensaje("Ctrl032", 51), MsgBoxStyle.Information, Global.LorviVel.LorviVel.Mensaje("General", 5005))
                Sw_Lector_Conectado = False
                Exit Sub
            End If
            Exit Sub
        End If
        ' Everything below reads this substring, so position 1 here is character 12 of the reply.
        ' Mid$ returns fewer characters if the reply is short.
        Trama_Entrada = Mid$(Trama_Entrada, 12, 64)
        ' A blank payload returns without touching the flag.
        If Trim(Trama_Entrada) = "" Then
            Exit Sub
        Else
            Sw_Lector_Conectado = True
        End If
        TextBox5.Text = Asc(Mid$(Trama_Entrada, 1, 1)) & "." & Asc(Mid$(Trama_Entrada, 2, 1)) & "." & Asc(Mid$(Trama_Entrada, 3, 1)) & "." & Asc(Mid$(Trama_Entrada, 4, 1))
        ' Puerto is a String, so a character code of 5 is stored as "18705". The loop selects each
        ' item in turn, which fires SelectedIndexChanged every time, and stops on a match. If no
        ' item matches, the last item stays selected.
        Puerto = 18700 + Asc(Mid$(Trama_Entrada, 5, 1))
        For I = 0 To ComboBox8.Items.Count - 1
            ComboBox8.SelectedIndex = I
            If LorviVel.Valor(ComboBox8.Text) = Puerto Then
                Exit For
            End If
        Next I
        chkModo.Checked = False
        ' Character 9 only sets chkModo; any non-zero code checks it.
        Puerto = Asc(Mid$(Trama_Entrada, 9, 1))
        If Not LorviVel.Valor(Puerto) = 0 Then
            chkModo.Checked = True
        End If
        ' Character 10 selects the ComboBox7 item the same way that ComboBox8 is matched above.
        Puerto = Asc(Mid$(Trama_Entrada, 10, 1))
        For I = 0 To ComboBox7.Items.Count - 1
            ComboBox7.SelectedIndex = I
            If LorviVel.Valor(ComboBox7.Text) = Puerto Then
                Exit For
            End If
        Next I
        ' Each byte is split into the first and last four characters of its eight-character bit
        ' string, and each half is converted to a number and appended. Characters 11 and 12 thus
        ' give four values in TextBox7, which overwrites the code this method read at the start.
        TextBox7.Text = LorviVel.Pasar_Bits_A_Numero(Mid$(LorviVel.Pasar_Ascii_a_8_Bits(Asc(Mid$(Trama_Entrada, 11, 1))), 1, 4))
        TextBox7.Text = TextBox7.Text & LorviVel.Pasar_Bits_A_Numero(Mid$(LorviVel.Pasar_Ascii_a_8_Bits(Asc(Mid$(Trama_Entrada, 11, 1))), 5, 4))
        TextBox7.Text = TextBox7.Text & LorviVel.Pasar_Bits_A_Numero(Mid$(LorviVel.Pasar_Ascii_a_8_Bits(Asc(Mid$(Trama_Entrada, 12, 1))), 1, 4))
        TextBox7.Text = TextBox7.Text & LorviVel.Pasar_Bits_A_Numero(Mid$(LorviVel.Pasar_Ascii_a_8_Bits(Asc(Mid$(Trama_Entrada, 12, 1))), 5, 4))

        ' Characters 13 to 16 give eight values for TextBox8, split in the same nibble order as
        ' above.
        TextBox8.Text = LorviVel.Pasar_Bits_A_Numero(Mid$(LorviVel.Pasar_Ascii_a_8_Bits(Asc(Mid$(Trama_Entrada, 13, 1))), 1, 4))
        TextBox8.Text = TextBox8.Text & LorviVel.Pasar_Bits_A_Numero(Mid$(LorviVel.Pasar_Ascii_a_8_Bits(Asc(Mid$(Trama_Entrada, 13, 1))), 5, 4))
        TextBox8.Text = TextBox8.Text & LorviVel.Pasar_Bits_A_Numero(Mid$(LorviVel.Pasar_Ascii_a_8_Bits(Asc(Mid$(Trama_Entrada, 14, 1))), 1, 4))
        TextBox8.Text = TextBox8.Text & LorviVel.Pasar_Bits_A_Numero(Mid$(LorviVel.Pasar_Ascii_a_8_Bits(Asc(Mid$(Trama_Entrada, 14, 1))), 5, 4))
        TextBox8.Text = TextBox8.Text & LorviVel.Pasar_Bits_A_Numero(Mid$(LorviVel.Pasar_Ascii_a_8_Bits(Asc(Mid$(Trama_Entrada, 15, 1))), 1, 4))
        TextBox8.Text = TextBox8.Text & LorviVel.Pasar_Bits_A_Numero(Mid$(LorviVel.Pasar_Ascii_a_8_Bits(Asc(Mid$(Trama_Entrada, 15, 1))), 5, 4))
        TextBox8.Text = TextBox8.Text & LorviVel.Pasar_Bits_A_Numero(Mid$(LorviVel.Pasar_Ascii_a_8_Bits(Asc(Mid$(Trama_Entrada, 16, 1))), 1, 4))
        TextBox8.Text = TextBox8.Text & LorviVel.Pasar_Bits_A_Numero(Mid$(LorviVel.Pasar_Ascii_a_8_Bits(Asc(Mid$(Trama_Entrada, 16, 1))), 5, 4))
        ' Characters 17 to 32 form a 16-character text field, trimmed of padding.
        TextBox9.Text = Trim(Mid$(Trama_Entrada, 17, 16))
        lblMACx.Text = ""
        ' Characters 33 to 38 are written as hex joined with "-". The blank check keeps a dash off
        ' the front.
        For I = 1 To 6
            If Not Trim(lblMACx.Text) = "" Then
                lblMACx.Text = lblMACx.Text & "-"
            End If
            lblMACx.Text = lblMACx.Text & LorviVel.Pasar_A_Hex(LorviVel.Pasar_Ascii_a_8_Bits(Asc(Mid$(Trama_Entrada, 32 + I, 1))))
        Next I
        Sw_Lector_Conectado = True
        lblSinError.Text = ""
        lblConError.Text = ""
        ' Two bytes are concatenated into 16 bits with the first as the high byte; for example,
        ' codes 1 and 2 give 256 + 2 = 258. Characters 41 and 42 are read the same way.
        lblSinError.Text = LorviVel.Pasar_Bits_A_Numero(LorviVel.Pasar_Ascii_a_8_Bits(Asc(Mid$(Trama_Entrada, 39, 1))) & LorviVel.Pasar_Ascii_a_8_Bits(Asc(Mid$(Trama_Entrada, 40, 1))))
        lblConError.Text = LorviVel.Pasar_Bits_A_Numero(LorviVel.Pasar_Ascii_a_8_Bits(Asc(Mid$(Trama_Entrada, 41, 1))) & LorviVel.Pasar_Ascii_a_8_Bits(Asc(Mid$(Trama_Entrada, 42, 1))))

        Sw_Lector_Conectado = True
        ' Only a reply parsed to this point loads the last record and enables Timer3.
        Leer_Ultima_Matricula()
        Timer3.Enabled = True
        Exit Sub

' The error handler stops all three timers and clears the flag before showing the error
' description and number.
L0:     Timer1.Enabled = False
        Timer2.Enabled = False
        Timer3.Enabled = False
        Sw_Lector_Conectado = False
        MsgBox(Err().Description & " " & Err().Number, , "Ctrl008 - Read configuration")
    End Sub

End Class
