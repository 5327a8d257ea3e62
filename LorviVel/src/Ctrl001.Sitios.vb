' Lists the sites from the FSites table in a grid and two site pickers, then reads each site's
' blocks to show plan and free-access state and an access type, and lets a right-click menu
' rewrite that type. Configurar_Columnas builds the grid and calls Cargar_Sitios, which puts site
' numbers in column 0 and addresses in hidden column 3. The reading methods then walk the grid
' rows and skip those whose site value gives 0. Leer_Tipo_Acceso stores a type from 1 to 3 in
' hidden column 4, which DataGrid1_MouseDown needs before it opens the menu. Each menu handler
' writes one character of block 6 back and calls Leer_Tipo_Acceso again, and a lost connection
' clears SW_CONECTADO and rebuilds the grid through Configurar_Columnas.
Imports System
Imports System.Drawing.Color
Imports System.Net.Sockets
Imports System.Net
Imports System.Net.NetworkInformation
Imports System.Data.OleDb
Imports System.Data

Partial Class Ctrl001
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Closes the sixteen TCP clients; On Error Resume Next lets the remaining closes run when
    ''' closing one of them raises an error.
    ''' </summary>
    Private Sub Cerrar_Puertos_Ip()

        On Error Resume Next

        tcpClient01.Close()
        tcpClient02.Close()
        tcpClient03.Close()
        tcpClient04.Close()
        tcpClient05.Close()
        tcpClient06.Close()
        tcpClient07.Close()
        tcpClient08.Close()
        tcpClient09.Close()
        tcpClient10.Close()
        tcpClient11.Close()
        tcpClient12.Close()
        tcpClient13.Close()
        tcpClient14.Close()
        tcpClient15.Close()
        tcpClient16.Close()

    End Sub
    ''' <summary>
    ''' Rebuilds the grid columns and reloads the sites; Leer_Tipo_Acceso also calls it after losing
    ''' the connection, so the rows are filled again from FSites.
    ''' </summary>
    Private Sub Configurar_Columnas()

        ' Any error jumps to error01, which reports it and skips making the grid visible.
        On Error GoTo error01

        With Me.DataGrid1

            .Columns.Clear()

            ' Columns 0 to 2 are shown (site, date-time, access label); columns 3 and 4 carry the
            ' site's IP and its access type code for the other methods and stay hidden.
            .Columns.Add("Sitio", Mensaje("Ctrl063", 21))
            .Columns.Add("Fecha", Mensaje("Ctrl020", 9))            'Select * from Mensajes Where Formu_Id = "Ctrl020" and IdioMa_Id = Leer_Idioma AND Mensa_Número = 9
            .Columns.Add("Acceso", Mensaje("Ctrl001", 501))

            .Columns.Add("IP", "")
            .Columns.Add("TipoAcceso", "")

            .Columns.Item(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns.Item(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns.Item(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

            .Columns.Item(0).Width = 50
            .Columns.Item(1).Width = 130
            .Columns.Item(2).Width = 230

            ' A width under MinimumWidth gives MinimumWidth in .NET but throws in Mono, so the
            ' hidden columns take MinimumWidth itself.
            .Columns.Item(3).Width = .Columns.Item(3).MinimumWidth
            .Columns.Item(3).Visible = False
            .Columns.Item(4).Width = .Columns.Item(4).MinimumWidth
            .Columns.Item(4).Visible = False

            .RowHeadersVisible = False

            ' Sixteen rows to start; Cargar_Sitios adds rows in steps of five as sites fill them.
            .RowCount = 16

        End With

        ' Rows are filled before the grid is shown.
        Cargar_Sitios()

        Me.DataGrid1.Visible = True

        Exit Sub

error01:
        Call Visualizar_Error("Main - Config. Cols.")

    End Sub

    ''' <summary>
    ''' Reads every FSites row ordered by xSite and adds "site - name" to both pickers, while the
    ''' grid gets the trimmed site in column 0 and its xIP in hidden column 3, one site per row from
    ''' row 0.
    ''' </summary>
    Private Sub Cargar_Sitios()

        Dim oConexion As New OleDbConnection(CONEXIONMDB)
        Dim DA As New OleDbDataAdapter
        Dim DS As New DataSet
        Dim sSQL As String
        Dim i, x As Integer

        Me.CentralPlan.Items.Clear()
        Me.CentralLibreAcceso.Items.Clear()

        oConexion.Open()
        Try

        sSQL = "Select * from FSites order by xSite"

        DA = New OleDbDataAdapter(sSQL, oConexion)
        DS.Clear()

        DA.SelectCommand.CommandText = sSQL
        DA.Fill(DS)

        x = 0

        For i = 0 To DS.Tables(0).Rows.Count - 1
            Me.CentralPlan.Items.Add(Valor(Validar(DS.Tables(0).Rows(i).Item("xSite"))) & " - " & Trim(Validar(DS.Tables(0).Rows(i).Item("xName"))))
            Me.CentralLibreAcceso.Items.Add(Valor(Validar(DS.Tables(0).Rows(i).Item("xSite"))) & " - " & Trim(Validar(DS.Tables(0).Rows(i).Item("xName"))))

            ' Keeps at least four spare rows below the row being written: with 16 rows, writing x
            ' = 12 (12 > 11) raises RowCount to 21, and x = 17 raises it to 26.
            If x > Me.DataGrid1.RowCount - 5 Then Me.DataGrid1.RowCount = Me.DataGrid1.RowCount + 5

            Me.DataGrid1.Item(0, x).Value = Trim(Validar(DS.Tables(0).Rows(i).Item("xSite")))
            Me.DataGrid1.Item(3, x).Value = Trim(Validar(DS.Tables(0).Rows(i).Item("xIP")))
            x = x + 1

        Next

        Finally
            ' The connection is closed even when the fill or a row read throws.
            oConexion.Close()
        End Try

        ' Both pickers start on the first site, and Leer_Planes_Y_Libre_Acceso compares the grid's
        ' site numbers against their text.
        Me.CentralPlan.SelectedIndex = 0
        Me.CentralLibreAcceso.SelectedIndex = 0

        Me.Panel2.Visible = True
        Me.Panel3.Visible = True
        Me.lblTitPlanes.Visible = True
        Me.lblTitEstado.Visible = True

    End Sub
    ''' <summary>
    ''' Gathers, per site row, the live plan and free-access bits and the stored plan bits, then
    ''' sets the blink flags, the G buttons and the free-access picture for the sites chosen in
    ''' CentralPlan and CentralLibreAcceso, and finally enables TimerParpadeo.
    ''' </summary>
    Public Sub Leer_Planes_Y_Libre_Acceso()

        Dim Bloque As String
        Dim Estado_Reles As String
        ' Both arrays are indexed by grid row and by plan number 1 to 4.
        Dim Estado_Estados(Me.DataGrid1.RowCount, 5) As String
        Dim Estados(Me.DataGrid1.RowCount, 5) As String
        Dim Grupo_Libre_Acceso(Me.DataGrid1.RowCount) As String

        Dim i, ii, iii, f, c, r, uc, ur As Integer

        '******************************
        '*** Borro todas las marcas ***
        '******************************
        For i = 1 To Me.DataGrid1.RowCount

            For ii = 1 To 5
                Estado_Estados(i, ii) = ""
                Estados(i, ii) = ""
            Next

            Grupo_Libre_Acceso(i) = ""

        Next
        '******************************

        If SW_CONECTADO = False Then

            ' Without a connection the blinking is restarted with every button and square flag
            ' cleared, so nothing is flagged to blink.
            Call Iniciar_Parpadeos()

            Sw_Button1_Parpadeando = False
            Sw_Button2_Parpadeando = False
            Sw_Button3_Parpadeando = False
            Sw_Button4_Parpadeando = False
            Sw_Cuadro_Rojo_Parpadeando = False
            Sw_Cuadro_Verde_Parpadeando = False

            Exit Sub

        End If

        '*******************************************************************************************************
        '*** Recorro todas las centrales que aparecen en el Grid leyendo Estados y Estados Estados guardados ***
        '*******************************************************************************************************
        For i = 0 To Me.DataGrid1.RowCount - 1

            ' Rows whose site value gives 0 are skipped.
            If Valor(Me.DataGrid1.Item(0, i).Value) <> 0 Then

                Estado_Reles = "00000000"

                ' The first source is Leer_Estado_Reles; its reply is used only when the character
                ' at position 63 has code 11, and then the character at 64 becomes the
                ' eight-character bit string.
                Bloque = Leer_Estado_Reles(Valor(Me.DataGrid1.Item(0, i).Value))

                If Bloque <> "" Then

                    If Asc(Mid(Bloque, 63, 1)) = 11 Then

                        Estado_Reles = Pasar_Ascii_a_8_Bits(Asc(Mid(Bloque, 64, 1)))

                        'Pongo en 0 los Bytes, BIT a BIT, de READ y RELE en todos los sitios, segun corresponda.
                        If Mid(Estado_Reles, 4, 1) = "1" Then Grupo_Libre_Acceso(i) = "1"

                        ' Positions 8, 7, 6 and 5 mark plans 1 to 4 and position 4 marks a
                        ' free-access group; for example "00010001" sets Grupo_Libre_Acceso(i) and
                        ' Estados(i, 1).
                        If Mid(Estado_Reles, 5, 1) = "1" Then Estados(i, 4) = "1"
                        If Mid(Estado_Reles, 6, 1) = "1" Then Estados(i, 3) = "1"
                        If Mid(Estado_Reles, 7, 1) = "1" Then Estados(i, 2) = "1"
                        If Mid(Estado_Reles, 8, 1) = "1" Then Estados(i, 1) = "1"

                    End If

                End If

                ' The second source is the site's stored block 5; with at least 39 characters its
                ' character 39 gives a bit string read the same way into Estado_Estados, otherwise
                ' all those marks stay empty.
                Estado_Reles = "00000000"

                Bloque = ""

                Call Leer_Bloque(Valor(Me.DataGrid1.Item(0, i).Value), 5, Bloque)

                If Len(Bloque) >= 39 Then Estado_Reles = Pasar_Ascii_a_8_Bits(Asc(Mid(Bloque, 39, 1)))

                If Mid(Estado_Reles, 5, 1) = "1" Then Estado_Estados(i, 4) = "1"
                If Mid(Estado_Reles, 6, 1) = "1" Then Estado_Estados(i, 3) = "1"
                If Mid(Estado_Reles, 7, 1) = "1" Then Estado_Estados(i, 2) = "1"
                If Mid(Estado_Reles, 8, 1) = "1" Then Estado_Estados(i, 1) = "1"

                ' The connection flag is checked again after the reads; once it is false the
                ' method ends without touching buttons, picture or timer.
                If SW_CONECTADO = False Then

                    Exit Sub

                End If

                ' This reset runs for every site row: it hides all plan and G buttons, clears the
                ' button blink flags and empties the free-access picture, so the loops below set
                ' them only for the chosen sites.
                Me.Button1.Visible = False
                Me.Button2.Visible = False
                Me.Button3.Visible = False
                Me.Button4.Visible = False

                Me.ButtonG1.Visible = False
                Me.ButtonG2.Visible = False
                Me.ButtonG3.Visible = False
                Me.ButtonG4.Visible = False

                Sw_Button1_Parpadeando = False
                Sw_Button2_Parpadeando = False
                Sw_Button3_Parpadeando = False
                Sw_Button4_Parpadeando = False
                Me.PicLibreAcceso.Image = Me.PictureVacio.Image

            End If

        Next
        '*************************************************************************************************************
        '*** Recorro todas las centrales que aparecen en el Grid leyendo Estados y Estados Estados guardados para ***
        '***************************    la central del Panel PLANES        *******************************************
        For i = 0 To Me.DataGrid1.RowCount - 1

            ' Only the first row whose site matches the number in CentralPlan sets the four button
            ' flags, and a live plan makes its button blink.
            If Valor(Me.DataGrid1.Item(0, i).Value) = Valor(Me.CentralPlan.Text) Then

                '******************************************
                '***  Button1 = Programación horaria - #
                '***  Button2 = Liberación
                '***  Button3 = Liberación restringida
                '***  Button4 = Liberación universal
                '******************************************

                If Estados(i, 1) = "1" Then Sw_Button1_Parpadeando = True Else Sw_Button1_Parpadeando = False
                If Estados(i, 2) = "1" Then Sw_Button2_Parpadeando = True Else Sw_Button2_Parpadeando = False
                If Estados(i, 3) = "1" Then Sw_Button3_Parpadeando = True Else Sw_Button3_Parpadeando = False
                If Estados(i, 4) = "1" Then Sw_Button4_Parpadeando = True Else Sw_Button4_Parpadeando = False

                ' A G button appears for a plan that is stored in block 5 but not live, e.g.
                ' Estados(i, 2) empty and Estado_Estados(i, 2) = "1" shows ButtonG2.
                If Estados(i, 1) <> "1" And Estado_Estados(i, 1) = "1" Then ButtonG1.Visible = True
                If Estados(i, 2) <> "1" And Estado_Estados(i, 2) = "1" Then ButtonG2.Visible = True
                If Estados(i, 3) <> "1" And Estado_Estados(i, 3) = "1" Then ButtonG3.Visible = True
                If Estados(i, 4) <> "1" And Estado_Estados(i, 4) = "1" Then ButtonG4.Visible = True

                Exit For

            End If

        Next
        '************************************************************************************
        '*** Recorro todas las centrales que aparecen en el Grid determinando el
        '*** color del PICTEBOX "Libre_Acceso" (verde si tiene grupo de libre acceso o rojo si NO 
        '*** el LED "CuadroRojo" o "CuadroVerde" NO parpadean si cualquier planta tiene grupos o NO
        '************************************************************************************
        For i = 0 To Me.DataGrid1.RowCount - 1

            If Valor(Me.DataGrid1.Item(0, i).Value) = Valor(Me.CentralLibreAcceso.Text) Then

                'Si la central "no tiene grupos sin acceso".... determine si es ROJO o VERDE
                If Sw_Sin_Grupo_Libre_Acceso = False Then
                    If Grupo_Libre_Acceso(i) = "1" Then

                        Me.PicLibreAcceso.Image = Me.PictureVerde.Image

                    Else

                        Me.PicLibreAcceso.Image = Me.PictureRojo.Image

                    End If
                End If

                Exit For

            End If

        Next

        '*********************************************************************************************************
        '*** Recorro todas las centrales que aparecen en el Grid para determinar si debe o no parpadear
        '*** el LED  "CuadroVerde" o "CuadroRojo" ... si alguna parpadea o NO "Central Libre Acceso tiene Plan"
        '*********************************************************************************************************
        Sw_Cuadro_Verde_Parpadeando = False
        ' The green square blinks when any site other than the CentralPlan one has at least one
        ' live plan bit; the search stops at the first such row.
        For i = 0 To Me.DataGrid1.RowCount - 1

            If Valor(Validar(Me.DataGrid1.Item(0, i).Value)) <> Valor(Me.CentralPlan.Text) Then

                If Estados(i, 1) = "1" Or Estados(i, 2) = "1" Or Estados(i, 3) = "1" Or Estados(i, 4) = "1" Then
                    Sw_Cuadro_Verde_Parpadeando = True
                    Exit For
                End If

            End If

        Next

        '*********************************************************************************************************
        '*** Recorro todas las centrales que aparecen en el Grid para determinar si debe o no parpadear
        '*** el LED  "CuadroRojo" ... si alguna parpadea o NO
        '*********************************************************************************************************
        Sw_Cuadro_Rojo_Parpadeando = False
        ' The red square blinks when any site other than the CentralLibreAcceso one has its
        ' free-access bit set.
        For i = 0 To Me.DataGrid1.RowCount - 1

            If Valor(Validar(Me.DataGrid1.Item(0, i).Value)) <> Valor(Me.CentralLibreAcceso.Text) Then

                If Grupo_Libre_Acceso(i) = "1" Then
                    Sw_Cuadro_Rojo_Parpadeando = True
                    Exit For
                End If

            End If

        Next

        ' A square that is not flagged is hidden; a flagged one is left as it is for
        ' TimerParpadeo.
        If Sw_Cuadro_Verde_Parpadeando = False Then Me.CuadroVerde.Visible = False
        If Sw_Cuadro_Rojo_Parpadeando = False Then Me.CuadroRojo.Visible = False

        Me.TimerParpadeo.Enabled = True

    End Sub
    ''' <summary>
    ''' For each site row, checks with a ping when TIPO_CONEXION is "IP", reads block 6, writes the
    ''' site's date-time into column 1, and writes the access type into hidden column 4 with a
    ''' coloured label in column 2.
    ''' </summary>
    Public Sub Leer_Tipo_Acceso()

        Dim Bloque As String
        Dim Estados(20, 5) As String
        Dim Grupo_Libre_Acceso(20) As String

        Dim i, ii, r, c, h, u As Integer
        Dim Tipo_Acceso As Integer
        Dim Dias As Long
        Dim dfecha As Long
        Dim IP As IPAddress
        Dim oColor As Color
        Dim oPing As Ping = New Ping

        If SW_CONECTADO = False Then

            Exit Sub

        End If
        '***************************************************
        '*** Leo "Tipo de acceso" de todas las centrales ***
        '***************************************************
        For c = 0 To Me.DataGrid1.RowCount - 1

            If Valor(Me.DataGrid1.Item(0, c).Value) <> 0 Then

                Bloque = ""
                ' dfecha is the block number handed to Leer_Bloque; M1, M2 and M3 rewrite this
                ' same block 6.
                dfecha = 6 ' Fecha y hora
                Tipo_Acceso = 0
                ' Columns 1 and 2 are blanked first, so a row whose read fails shows no earlier
                ' date or label.
                Me.DataGrid1.Item(1, c).Value = ""
                Me.DataGrid1.Item(2, c).Value = ""

                If TIPO_CONEXION = "IP" Then

                    ' Column 3 holds the address loaded from xIP; Parse throws when the converted
                    ' text is not a valid address.
                    IP = Net.IPAddress.Parse(Convertir_IP(Trim(Validar(Me.DataGrid1.Item(3, c).Value))))

                    '#########################################################################################
                    '*** Si NO hace ping antes de continuar, comproeba que tiene CONEXIÓN. Si NO hase ping
                    '*** significa que NO tiene CONETIVIDAD con el Servidor y sale del proceso de conexión
                    'ping la direccion
                    Dim ip_status As IPStatus
                    ' Send waits with the Ping class's default timeout, and any status other than
                    ' Success is handled as a lost connection.
                    ip_status = oPing.Send(IP).Status
                    '#########################################################################################

                    If ip_status = IPStatus.Success Then

                    Else

                        ' No reply marks the whole connection as lost and rebuilds the grid, then
                        ' jumps to sin_conexion. Bloque is still empty there, so the row is
                        ' labelled disconnected and the pass ends.
                        Me.btnConectar.Text = Mensaje("Ctrl032", 201) & "..."
                        Me.IconoConexion.Enabled = False
                        Me.sts1.Panels(3).Text = Mensaje("Ctrl001", 34)
                        Me.sts1.Panels(4).Icon = sts2.Panels(0).Icon
                        SW_CONECTADO = False

                        Call Iniciar_Parpadeos()
                        Call Configurar_Columnas()

                        sts1.Panels(6).Text = ""
                        Me.lblExpbloques.Text = ""
                        GoTo sin_conexion

                    End If

                End If

                Call Leer_Bloque(Valor(Me.DataGrid1.Item(0, c).Value), dfecha, Bloque)

                ' An empty or "ERROR" read also drops the connection and reloads the grid. It then
                ' ends the pass, so this row gets no disconnected label.
                If Trim(Bloque) = "ERROR" Or Trim(Bloque) = "" Then
                    MsgBox(Mensaje("Ctrl032", 58))
                    Me.btnConectar.Text = Mensaje("Ctrl032", 201) & "..."
                    Me.IconoConexion.Enabled = False
                    Me.sts1.Panels(3).Text = Mensaje("Ctrl001", 34)
                    Me.sts1.Panels(4).Icon = sts2.Panels(0).Icon
                    SW_CONECTADO = False

                    Call Iniciar_Parpadeos()
                    Call Configurar_Columnas()

                    sts1.Panels(6).Text = ""
                    Me.lblExpbloques.Text = ""

                    Exit Sub

                End If

                ' A reply beginning with "@E" drops the connection the same way, but without the
                ' message box.
                If Mid(Bloque, 1, 2) = "@E" Then
                    Me.btnConectar.Text = Mensaje("Ctrl032", 201) & "..."
                    Me.IconoConexion.Enabled = False
                    Me.sts1.Panels(3).Text = Mensaje("Ctrl001", 34)
                    Me.sts1.Panels(4).Icon = sts2.Panels(0).Icon
                    SW_CONECTADO = False

                    Call Iniciar_Parpadeos()
                    Call Configurar_Columnas()

                    sts1.Panels(6).Text = ""
                    Me.lblExpbloques.Text = ""

                    Exit Sub

                End If

                ' Leer_Fecha_Hora supplies the column 1 text; a non-empty value keeps the row from
                ' getting the disconnected label below.
                Me.DataGrid1.Item(1, c).Value = Leer_Fecha_Hora(Valor(Me.DataGrid1.Item(0, c).Value))

                If Fecha_Conexion(Valor(Me.DataGrid1.Item(0, c).Value)) = "" Then

                    ' Fecha_Conexion is set only the first time for each site: characters 7-8,
                    ' 4-5, 1-2, 10-11, 13-14 and 16-17 of the column 1 text follow "20", so text
                    ' laid out as dd/mm/yy hh:mm:ss becomes 20yymmddhhmmss.
                    Fecha_Conexion(Valor(Me.DataGrid1.Item(0, c).Value)) = "20" & Mid(CStr(Me.DataGrid1.Item(1, c).Value), 7, 2) & Mid(CStr(Me.DataGrid1.Item(1, c).Value), 4, 2) & Mid(CStr(Me.DataGrid1.Item(1, c).Value), 1, 2) _
                            & Mid(CStr(Me.DataGrid1.Item(1, c).Value), 10, 2) & Mid(CStr(Me.DataGrid1.Item(1, c).Value), 13, 2) & Mid(CStr(Me.DataGrid1.Item(1, c).Value), 16, 2)

                End If

sin_conexion:
                If Trim(Validar(Me.DataGrid1.Item(1, c).Value)) = "" Then
                    Me.DataGrid1.Item(2, c).Value = Mensaje(Me.Name, 34)
                    Me.DataGrid1.Item(2, c).Style.ForeColor = Me.lblDesconectado.ForeColor
                End If

                ' An empty block reaches this point only through the failed ping, and it ends the
                ' whole pass.
                If Trim(Bloque) = "" Then Exit Sub

                ' Character 43 sets the type: code 0 gives 1, code 2 gives 2 and code 1 gives 3;
                ' any other code leaves 0, so column 2 gets no label and DataGrid1_MouseDown opens
                ' no menu for that row.
                If Asc(Mid(Bloque, 43, 1)) = 0 Then Tipo_Acceso = 1
                If Asc(Mid(Bloque, 43, 1)) = 2 Then Tipo_Acceso = 2
                If Asc(Mid(Bloque, 43, 1)) = 1 Then Tipo_Acceso = 3
                Me.DataGrid1.Item(4, c).Value = Tipo_Acceso

                If Tipo_Acceso = 1 Then
                    Me.DataGrid1.Item(2, c).Value = Mensaje(Me.Name, 502)
                    Me.DataGrid1.Item(2, c).Style.ForeColor = Me.lblNormal.ForeColor
                End If
                If Tipo_Acceso = 2 Then
                    Me.DataGrid1.Item(2, c).Value = Mensaje(Me.Name, 503)
                    Me.DataGrid1.Item(2, c).Style.ForeColor = Me.lblProhibido.ForeColor
                End If
                If Tipo_Acceso = 3 Then
                    Me.DataGrid1.Item(2, c).Value = Mensaje(Me.Name, 504)
                    Me.DataGrid1.Item(2, c).Style.ForeColor = Me.lblUniversal.ForeColor
                End If

            End If

cambio_de_central:
        Next

    End Sub
    ''' <summary>
    ''' A right-click opens the Mnu menu for a site whose access type is known, unless Nivel_Usuario
    ''' gives 2.
    ''' </summary>
    Private Sub DataGrid1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGrid1.MouseDown

        If e.Button = System.Windows.Forms.MouseButtons.Right Then

            If Valor(Nivel_Usuario) = 2 Then Exit Sub

            ' The current cell is first moved to the clicked row, and that row is used.
            Dim hti As DataGridView.HitTestInfo = Me.DataGrid1.HitTest(e.X, e.Y)
            If hti.RowIndex >= 0 And hti.ColumnIndex >= 0 Then Me.DataGrid1.CurrentCell = Me.DataGrid1.Item(hti.ColumnIndex, hti.RowIndex)
            ' A click outside the cells leaves the current cell unchanged, so the menu then acts
            ' on the previously selected row.
            If Valor(Validar(Me.DataGrid1.Item(0, Me.DataGrid1.CurrentCellAddress.Y).Value)) <> 0 Then

                If Valor(Validar(Me.DataGrid1.Item(4, Me.DataGrid1.CurrentCellAddress.Y).Value)) > 0 Then

                    ' Central_Seleccionada passes the site number to the M1, M2 and M3 handlers.
                    Me.Central_Seleccionada = Valor(Validar(Me.DataGrid1.Item(0, Me.DataGrid1.CurrentCellAddress.Y).Value))

                    Me.M1.Enabled = True
                    Me.M2.Enabled = True
                    Me.M3.Enabled = True

                    ' The item that would set the type the site already has is disabled: M1 writes
                    ' code 0 (type 1), M3 writes code 2 (type 2) and M2 writes code 1 (type 3).
                    If Me.DataGrid1.Item(4, Me.DataGrid1.CurrentCellAddress.Y).Value = 1 Then Me.M1.Enabled = False
                    If Me.DataGrid1.Item(4, Me.DataGrid1.CurrentCellAddress.Y).Value = 2 Then Me.M3.Enabled = False
                    If Me.DataGrid1.Item(4, Me.DataGrid1.CurrentCellAddress.Y).Value = 3 Then Me.M2.Enabled = False

                    Me.Mnu.Show(Me.DataGrid1, New Point(e.X, e.Y))

                End If

            End If

        End If

    End Sub
    ''' <summary>
    ''' Sets the selected site's access type to 1 by rewriting character 43 of block 6, then rereads
    ''' all sites so the grid shows the new label.
    ''' </summary>
    Private Sub M1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles M1.Click

        Dim Bloque As String
        Dim dfecha As Long

        ' 0 means no site has been picked from the grid yet.
        If Central_Seleccionada = 0 Then Exit Sub

        Bloque = ""
        dfecha = 6

        Call Leer_Bloque(Central_Seleccionada, dfecha, Bloque)

        ' Nothing is written when the read returns nothing or fails.
        If Trim(Bloque) = "" Or Trim(Bloque) = "ERROR" Then Exit Sub

        ' Chr("0") converts the string to the number 0, so character 43 becomes code 0, which
        ' Leer_Tipo_Acceso reads as type 1; the characters before and after it are kept.
        Bloque = Mid(Bloque, 1, 42) & Chr("0") & Mid(Bloque, 44, Len(Bloque))

        Call Grabar_Bloque(Central_Seleccionada, dfecha, Bloque)

        ' The reread refreshes every row and can itself drop the connection if a site fails to
        ' answer.
        Call Leer_Tipo_Acceso()

    End Sub
    ''' <summary>
    ''' Same read, modify and write sequence as M1_Click, setting the access type to 3.
    ''' </summary>
    Private Sub M2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles M2.Click

        Dim Bloque As String
        Dim dfecha As Long

        If Central_Seleccionada = 0 Then Exit Sub

        Bloque = ""
        dfecha = 6

        Call Leer_Bloque(Central_Seleccionada, dfecha, Bloque)

        If Trim(Bloque) = "" Or Trim(Bloque) = "ERROR" Then Exit Sub

        ' Chr("1") gives character code 1, which Leer_Tipo_Acceso maps to type 3.
        Bloque = Mid(Bloque, 1, 42) & Chr("1") & Mid(Bloque, 44, Len(Bloque))

        Call Grabar_Bloque(Central_Seleccionada, dfecha, Bloque)

        Call Leer_Tipo_Acceso()

    End Sub
    ''' <summary>
    ''' Same read, modify and write sequence as M1_Click, setting the access type to 2.
    ''' </summary>
    Private Sub M3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles M3.Click

        Dim Bloque As String
        Dim dfecha As Long

        If Central_Seleccionada = 0 Then Exit Sub

        Bloque = ""
        dfecha = 6

        Call Leer_Bloque(Central_Seleccionada, dfecha, Bloque)

        If Trim(Bloque) = "" Or Trim(Bloque) = "ERROR" Then Exit Sub

        ' Chr("2") gives character code 2, which Leer_Tipo_Acceso maps to type 2.
        Bloque = Mid(Bloque, 1, 42) & Chr("2") & Mid(Bloque, 44, Len(Bloque))

        Call Grabar_Bloque(Central_Seleccionada, dfecha, Bloque)

        Call Leer_Tipo_Acceso()

    End Sub
End Class
