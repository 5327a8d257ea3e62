' Finds readers on the network and rewrites a reader's configuration from this form. Edits to most
' text boxes and combos only set SwCambio, while choosing in ComboBox1 or ComboBox2 reloads
' peripherals or the record. Discovery runs as a loop of two timers: Timer1 broadcasts a UDP query
' and hands over to Timer2, which drains replies into ListBox1 for ten ticks before handing back
' to Timer1. Grabar_Configuracion_Lector reads the reader's 64-character block with an @RC frame,
' patches fields in it from the form and sends it back in an @WC frame. Both frames authenticate
' with the previously written IP and codes held in IP_Ant, CodC_Ant and CodS_Ant.
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.FileIO
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.html
Imports System.Net
Imports System.Text
Imports WUSBIO_Library
Partial Class Ctrl008
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each edit handler here only marks the form as changed through SwCambio.
    ''' </summary>
    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged
        SwCambio = True
    End Sub

    Private Sub TextBox4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged
        SwCambio = True
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        SwCambio = True
    End Sub

    Private Sub TextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged
        SwCambio = True
    End Sub

    Private Sub ComboBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.TextChanged
        SwCambio = True
    End Sub

    ''' <summary>
    ''' Choosing in ComboBox1 reloads the peripheral list, while typing in it only sets SwCambio
    ''' through its TextChanged handler.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        Cargar_Perifericos()
    End Sub

    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
        Leer_Registro()
    End Sub

    Private Sub ComboBox3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox3.SelectedIndexChanged
        SwCambio = True
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' If the send fails, control jumps past Timer2's start, so Timer1 stays disabled and the
        ' discovery cycle stops until something re-enables it.
        On Error GoTo Salir

        ' Stopped before sending; Timer2 turns it back on when its polling window ends.
        Timer1.Enabled = False

        'Iniciamos el proceso para ver que lectores hay disponibles
        Dim DatosEnviar As [Byte]() = System.Text.Encoding.ASCII.GetBytes("Discovery: IPLOGIKA Who is out there?")
        udpClient.Send(DatosEnviar, DatosEnviar.Length, RemoteIpEndPointB)

        ' The list and the counter are reset for each broadcast, so ListBox1 shows only readers
        ' answering the latest query.
        ListBox1.Items.Clear()
        Contador_Ciclo = 0

        Timer2.Enabled = True

Salir:  'Esperamos que todos están disponibles o error
    End Sub

    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        Contador_Ciclo = Contador_Ciclo + 1
        ' Ticks 1 to 10 each poll for replies; the 11th stops polling and restarts Timer1, which
        ' clears the list and broadcasts again.
        If Contador_Ciclo > 10 Then
            'Ya salimos porque  ya hemos pasado por el bucle 10 Veces -->Contador_Ciclo > 10
            Timer2.Enabled = False
            Timer1.Enabled = True
        Else
            Leer_Respuesta()
        End If
    End Sub

    Private Sub Visualizar_Lectores_Disponibles()
        ' Starts the discovery loop, which keeps running because Timer2 re-enables Timer1 at the
        ' end of each window.
        Timer1.Enabled = True
    End Sub

    Private Sub Leer_Respuesta()

        Try
            'Influimos el modo de recepción del UDP
            Dim anyIP As IPEndPoint = New IPEndPoint(IPAddress.Any, 30303)
            Dim Fichero_Control = LorviVel.UNIDAD_WINDOWS & ":\MyTest.txt"
            Dim Anyo_Actual As Integer = Date.Now.Year
            Dim Datos_Recibidos_array() As Byte
            ReDim Datos_Recibidos_array(50)
            Dim DatosRecibidos As String = ""
            Dim fromAddress As String
            Dim DatosRecibidosTrc As String
            Dim DatosRecibidos2 As String

            ' Drains every datagram already queued, so one tick consumes all replies that arrived
            ' since the last one; with none queued nothing happens.
            Do While udpClient.Available > 0
                Datos_Recibidos_array = udpClient.Receive(anyIP)
                DatosRecibidos = System.Text.Encoding.ASCII.GetString(Datos_Recibidos_array)
                fromAddress = anyIP.Address.ToString()
                DatosRecibidos2 = DatosRecibidos
                ' Only replies whose text contains PORT->187 anywhere count as readers, since Like
                ' treats the asterisks as wildcards; a reader answering twice in one window is
                ' listed twice.
                If DatosRecibidos2 Like "*PORT->187*" Then
                    ListBox1.Items.Add("IP: " & fromAddress)
                End If
                DatosRecibidosTrc = DatosRecibidosTrc & DatosRecibidos2

            Loop

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Every runtime error in this method lands at Salir, which reports the Paso value, so Paso is
    ''' updated before each stage to show where it failed.
    ''' </summary>
    Private Sub Grabar_Configuracion_Lector()

        Dim Byte11 As String
        Dim Byte12 As String
        Dim Byte13 As String
        Dim Byte14 As String
        Dim Byte15 As String
        Dim Byte16 As String
        Dim DatosRecibidos As String
        Dim DatosGrabar_Array() As Byte
        Dim IP_Lector As String
        Dim DatosEnviar As String
        Dim Puerto_Lector As Integer
        Dim Byte_0 As Integer
        Dim Byte_1 As Integer
        Dim Byte_2 As Integer
        Dim Byte_3 As Integer
        Dim IpAddress_Lector As System.Net.IPAddress
        Dim pingSender As New System.Net.NetworkInformation.Ping

        'Para que no de error
        On Error GoTo Salir

        If chkExterna.Checked = True Then
            'No se puede modificar un lector que tiene asignada una dirección IP
            Exit Sub
        End If

        'Mientras no esté seleccionado el puerto no se puede hacer nada
        If Sw_Lector_Conectado = False Then Exit Sub

        'Grabar IP
        Dim Paso As String = "01"
        Dim IP_Lector_Y_Codigo As String = Trim(TextBox5.Text)
        ' The previous IP wins over TextBox5 because the reader answers at the address last
        ' written to it, not the one being typed.
        If Trim(IP_Ant) <> "" Then
            IP_Lector_Y_Codigo = IP_Ant
        End If
        IP_Lector_Y_Codigo = LorviVelF.Convertir_IP(IP_Lector_Y_Codigo)
        ' Parse raises an error for a malformed address, which sends control to Salir; an
        ' unreachable reader instead exits silently at the ping below.
        IpAddress_Lector = System.Net.IPAddress.Parse(IP_Lector_Y_Codigo)

        If pingSender.Send(IpAddress_Lector).Status <> Net.NetworkInformation.IPStatus.Success Then
            Exit Sub
        End If

        Paso = "02"
        DatosRecibidos = ""

        Dim Codigo_Usuario As String = Trim(TextBox7.Text)
        Dim Codigo_Seguridad As String = Trim(TextBox8.Text)
        ' Previous codes likewise win, because the reader still checks the codes it holds until
        ' the write below is accepted.
        If CodC_Ant <> "" Then
            Codigo_Usuario = CodC_Ant
        End If
        If CodS_Ant <> "" Then
            Codigo_Seguridad = CodS_Ant
        End If
        Paso = "03"

        Dim Codigo_0 As String = ""
        Dim Prueba As String = ""
        Dim Prueba_Encriptada As String = LorviVel.Encriptar_Comunicacion(Codigo_Seguridad, Codigo_Usuario)
        ' Packs the first eight characters of the encrypted value into four: each pair's binary
        ' strings are joined and turned back into one number, so Prueba is four characters.
        Prueba = Chr(LorviVel.Pasar_Bits_A_Numero(LorviVel.Pasar_A_Binario(Mid(Prueba_Encriptada, 1, 1)) & LorviVel.Pasar_A_Binario(Mid(Prueba_Encriptada, 2, 1))))
        Prueba = Prueba & Chr(LorviVel.Pasar_Bits_A_Numero(LorviVel.Pasar_A_Binario(Mid(Prueba_Encriptada, 3, 1)) & LorviVel.Pasar_A_Binario(Mid(Prueba_Encriptada, 4, 1))))
        Prueba = Prueba & Chr(LorviVel.Pasar_Bits_A_Numero(LorviVel.Pasar_A_Binario(Mid(Prueba_Encriptada, 5, 1)) & LorviVel.Pasar_A_Binario(Mid(Prueba_Encriptada, 6, 1))))
        Prueba = Prueba & Chr(LorviVel.Pasar_Bits_A_Numero(LorviVel.Pasar_A_Binario(Mid(Prueba_Encriptada, 7, 1)) & LorviVel.Pasar_A_Binario(Mid(Prueba_Encriptada, 8, 1))))

        ' The first four user code characters are packed the same way into two.
        Codigo_0 = Chr(LorviVel.Pasar_Bits_A_Numero(LorviVel.Pasar_A_Binario(Mid(Codigo_Usuario, 1, 1)) & LorviVel.Pasar_A_Binario(Mid(Codigo_Usuario, 2, 1))))
        Codigo_0 = Codigo_0 & Chr(LorviVel.Pasar_Bits_A_Numero(LorviVel.Pasar_A_Binario(Mid(Codigo_Usuario, 3, 1)) & LorviVel.Pasar_A_Binario(Mid(Codigo_Usuario, 4, 1))))
        Paso = "04"

        ' Read request: @RC, four packed check characters, two packed user code characters and two
        ' zero characters, eleven characters in all.
        Dim DatosEnviar_Password As String = "@RC" & Prueba & Codigo_0 & Chr(0) & Chr(0)
        Paso = "05"

        DatosGrabar_Array = LorviVelF.Leer_Datos_Lector(LorviVel.Valor(ComboBox1.Text), LorviVel.Valor(ComboBox2.Text), DatosEnviar_Password)
        'Separa los datos de la cadena que se escriben en la variable
        Paso = "06"
        DatosRecibidos = System.Text.Encoding.Default.GetString(DatosGrabar_Array)
        Paso = "07"

        ' Any reply starting with @E aborts the write; the listed codes show a message, and any
        ' other @E code exits without one.
        If Mid(DatosRecibidos, 1, 2) = "@E" Then
            If Mid(DatosRecibidos, 1, 3) = "@E1" Then
                MsgBox(LorviVel.Mensaje("Ctrl032", 51), MsgBoxStyle.Information, LorviVel.Mensaje("General", 5005))
                Exit Sub
            End If
            If Mid(DatosRecibidos, 1, 3) = "@E2" Then
                MsgBox(LorviVel.Mensaje("Ctrl032", 52), MsgBoxStyle.Information, LorviVel.Mensaje("General", 5005))
                Exit Sub
            End If
            If Mid(DatosRecibidos, 1, 3) = "@E3" Then
                MsgBox(LorviVel.Mensaje("Ctrl032", 53), MsgBoxStyle.Information, LorviVel.Mensaje("General", 5005))
                Exit Sub
            End If
            If Mid(DatosRecibidos, 1, 3) = "@E4" Then 'codigo no válido
                MsgBox(LorviVel.Mensaje("Ctrl032", 56), MsgBoxStyle.Information, LorviVel.Mensaje("General", 5005))
                Exit Sub
            End If

            If Mid(DatosRecibidos, 1, 3) = "@E5" Then 'Lector bloqueado
                MsgBox(LorviVel.Mensaje("Ctrl032", 57), MsgBoxStyle.Information, LorviVel.Mensaje("General", 5005))
                Exit Sub
            End If

            If Mid(DatosRecibidos, 1, 3) = "@E6" Then 'Código de seguridad incorrecto
                MsgBox(LorviVel.Mensaje("Ctrl008", 58), MsgBoxStyle.Information, LorviVel.Mensaje("General", 5005))
                Exit Sub
            End If
            If Mid(DatosRecibidos, 1, 4) = "NOIP" Then 'Lector no conectado
                MsgBox(LorviVel.Mensaje("Ctrl032", 51), MsgBoxStyle.Information, LorviVel.Mensaje("General", 5005))
                Exit Sub
            End If
            Exit Sub
        End If

        Paso = "08"
        ' Skips the 11-character reply header and keeps the 64-character configuration block;
        ' every position below counts from 1 within this block.
        DatosRecibidos = Mid(DatosRecibidos, 12, 64)
        If Trim(DatosRecibidos) = "" Then Exit Sub

        'Grabar IP Lector en ASCII
        Paso = "09"
        IP_Lector = Trim(TextBox5.Text)
        Paso = "10"

        Byte_0 = 0
        Byte_1 = 0
        Byte_2 = 0
        Byte_3 = 0
        Paso = "11"
        If InStr(1, IP_Lector, ".") Then
            Byte_0 = Mid(IP_Lector, 1, InStr(1, IP_Lector, ".") - 1)
            IP_Lector = Mid(IP_Lector, InStr(1, IP_Lector, ".") + 1, Len(IP_Lector))
        End If
        Paso = "12"
        If InStr(1, IP_Lector, ".") Then
            Byte_1 = Mid(IP_Lector, 1, InStr(1, IP_Lector, ".") - 1)
            IP_Lector = Mid(IP_Lector, InStr(1, IP_Lector, ".") + 1, Len(IP_Lector))
        End If
        Paso = "13"
        If InStr(1, IP_Lector, ".") Then
            Byte_2 = Mid(IP_Lector, 1, InStr(1, IP_Lector, ".") - 1)
            IP_Lector = Mid(IP_Lector, InStr(1, IP_Lector, ".") + 1, Len(IP_Lector))
            Byte_3 = IP_Lector
        End If

        Paso = "14"
        ' Positions 1 to 4 take the IP bytes; the Mid counts here and below keep the block at 64
        ' characters.
        DatosRecibidos = Chr(Byte_0) & Chr(Byte_1) & Chr(Byte_2) & Chr(Byte_3) & Mid(DatosRecibidos, 5, 60)

        'Coger el puerto del COM-300 y CB-300
        Paso = "15"
        ' Position 5 holds the port as an offset from 18700, so 18705 in ComboBox8 is written as
        ' 5.
        Puerto_Lector = LorviVel.Valor(ComboBox8.Text) - 18700
        Paso = "16"
        DatosRecibidos = Mid(DatosRecibidos, 1, 4) & Chr(Puerto_Lector) & Mid(DatosRecibidos, 6, 59)

        Paso = "17"
        ' Position 9 selects the standalone mode: 0 when chkModo is clear, 16 when it is set.
        If chkModo.Checked = False Then
            'Modo Standalone largo
            DatosRecibidos = Mid(DatosRecibidos, 1, 8) & Chr(0) & Mid(DatosRecibidos, 10, 55)
        Else
            'Modo Standalone corto
            DatosRecibidos = Mid(DatosRecibidos, 1, 8) & Chr(16) & Mid(DatosRecibidos, 10, 55)
        End If

        ' Position 10 takes the ratio chosen in ComboBox7.
        DatosRecibidos = Mid(DatosRecibidos, 1, 9) & Chr(LorviVel.Valor(ComboBox7.Text)) & Mid(DatosRecibidos, 11, 54)

        'Grabar código de usuario
        Paso = "18"
        ' Unlike the authentication above, the stored codes come from the text boxes, so this is
        ' where a new code is written; the four user code digits fill positions 11 and 12, two
        ' digits per character.
        Dim Byte11_Binario As String = Mid(TextBox7.Text, 1, 1)
        Dim Byte12_Binario As String = Mid(TextBox7.Text, 2, 1)
        Dim Byte13_Binario As String = Mid(TextBox7.Text, 3, 1)
        Dim Byte14_Binario As String = Mid(TextBox7.Text, 4, 1)
        Byte11 = LorviVel.Pasar_Ascii_a_4_Bits(LorviVel.Valor(Byte11_Binario)) & LorviVel.Pasar_Ascii_a_4_Bits(LorviVel.Valor(Byte12_Binario))
        Byte12 = LorviVel.Pasar_Ascii_a_4_Bits(LorviVel.Valor(Byte13_Binario)) & LorviVel.Pasar_Ascii_a_4_Bits(LorviVel.Valor(Byte14_Binario))
        DatosRecibidos = Mid(DatosRecibidos, 1, 10) & Chr(LorviVel.Pasar_Bits_A_Numero(Byte11)) & Chr(LorviVel.Pasar_Bits_A_Numero(Byte12)) & Mid(DatosRecibidos, 13, 52)

        Paso = "19"

        'Grabar código de seguridad
        Paso = "20"
        ' The eight security code digits fill positions 13 to 16 in digit order: digits 1 and 2 go
        ' to position 13 and digits 7 and 8 to position 16.
        Dim Byte17_Binario As String = Mid(TextBox8.Text, 1, 1)
        Dim Byte18_Binario As String = Mid(TextBox8.Text, 2, 1)
        Dim Byte19_Binario As String = Mid(TextBox8.Text, 3, 1)
        Dim Byte20_Binario As String = Mid(TextBox8.Text, 4, 1)
        Dim Byte21_Binario As String = Mid(TextBox8.Text, 5, 1)
        Dim Byte22_Binario As String = Mid(TextBox8.Text, 6, 1)
        Dim Byte23_Binario As String = Mid(TextBox8.Text, 7, 1)
        Dim Byte24_Binario As String = Mid(TextBox8.Text, 8, 1)
        Byte16 = LorviVel.Pasar_Ascii_a_4_Bits(LorviVel.Valor(Byte17_Binario)) & LorviVel.Pasar_Ascii_a_4_Bits(LorviVel.Valor(Byte18_Binario))
        Byte15 = LorviVel.Pasar_Ascii_a_4_Bits(LorviVel.Valor(Byte19_Binario)) & LorviVel.Pasar_Ascii_a_4_Bits(LorviVel.Valor(Byte20_Binario))
        Byte14 = LorviVel.Pasar_Ascii_a_4_Bits(LorviVel.Valor(Byte21_Binario)) & LorviVel.Pasar_Ascii_a_4_Bits(LorviVel.Valor(Byte22_Binario))
        Byte13 = LorviVel.Pasar_Ascii_a_4_Bits(LorviVel.Valor(Byte23_Binario)) & LorviVel.Pasar_Ascii_a_4_Bits(LorviVel.Valor(Byte24_Binario))
        DatosRecibidos = Mid(DatosRecibidos, 1, 12) & Chr(LorviVel.Pasar_Bits_A_Numero(Byte16)) & Chr(LorviVel.Pasar_Bits_A_Numero(Byte15)) & Chr(LorviVel.Pasar_Bits_A_Numero(Byte14)) & Chr(LorviVel.Pasar_Bits_A_Numero(Byte13)) & Mid(DatosRecibidos, 17, 48)

        'No modificar si no se modifica el ratio
        Paso = "21"

        ' A changed ratio clears positions 39 to 42; with the ratio unchanged those four
        ' characters are sent back as they were read.
        If LorviVel.Valor(Ratio_Ant) <> LorviVel.Valor(ComboBox7.Text) Then
            DatosRecibidos = Mid(DatosRecibidos, 1, 38) & Chr(0) & Chr(0) & Chr(0) & Chr(0) & Mid(DatosRecibidos, 43, Len(DatosRecibidos))
        End If

        ' The label is padded with spaces or cut to exactly 16 characters. The 32 characters after
        ' it keep the block at 64: with 31 the @WC frame was a byte short of its 75.
        DatosRecibidos = Mid(DatosRecibidos, 1, 16) & Mid(TextBox9.Text & Space(16), 1, 16) & Mid(DatosRecibidos, 33, 32)
        Paso = "22"

        ' Write frame: the same 11-character header as the read, still built from the previous
        ' codes, followed by the patched 64-character block.
        DatosEnviar = "@WC" & Prueba & Codigo_0 & Chr(0) & Chr(0) & Mid(DatosRecibidos, 1, 64)

        Paso = "23"
        ' Goes to the reader selected by the ComboBox1 and ComboBox2 values, as the read did.
        DatosGrabar_Array = LorviVelF.Grabar_Datos_Lector(LorviVel.Valor(ComboBox1.Text), LorviVel.Valor(ComboBox2.Text), DatosEnviar)
        Paso = "24"

        ' The TCP client on LorviVelF is closed once the reply array has been returned.
        LorviVelF.tcpClient901.Close()
        Paso = "25"
        'Separa los datos de la cadena que se escriben en la variable
        DatosRecibidos = System.Text.Encoding.Default.GetString(DatosGrabar_Array)
        ' A refused write keeps the codes the reader still has.
        If Mid(DatosRecibidos, 1, 2) = "@E" Then MsgBox(LorviVel.Mensaje("Ctrl032", 58), MsgBoxStyle.Information, LorviVel.Mensaje("General", 5005)) : Exit Sub
        Paso = "26"
        DatosRecibidos = Mid(DatosRecibidos, 12, 64)

        ' Only after an accepted write do the typed values become the previous ones, so the next
        ' read and write authenticate with the new IP, port and codes.
        CodC_Ant = TextBox7.Text
        CodS_Ant = TextBox8.Text
        IP_Ant = TextBox5.Text
        Puerto_Ant = LorviVel.Valor(ComboBox8.Text)
        If chkExterna.Checked = True Then
            IP_Ant = TextBox6.Text
            CodC_Ant = TextBox11.Text
            CodS_Ant = TextBox10.Text
            Puerto_Ant = LorviVel.Valor(ComboBox4.Text)
        End If
        ' Updating Ratio_Ant means positions 39 to 42 are cleared again only when the ratio later
        ' moves away from this one.
        Ratio_Ant = Trim(ComboBox7.Text)

        ' Timer3 is started only on this success path, after Esperar returns; every error path
        ' stops it at Salir instead.
        LorviVel.Esperar(5)
        Timer3.Enabled = True

        Exit Sub

Salir:
        ' Any runtime error stops all three timers, so discovery does not resume by itself, and
        ' the message shows the last Paso reached, such as 14 when building the IP characters
        ' fails.
        Timer1.Enabled = False
        Timer2.Enabled = False
        Timer3.Enabled = False
        MsgBox(Err.Description & " " & Err.Number, 0, "Ctrl008 - Write Configuration Process: " & Paso)

    End Sub


End Class
