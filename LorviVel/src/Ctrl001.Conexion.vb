' Connection handling for the main form. A button toggles between connected and disconnected and
' checks the configured link (USB, IP by ping, or USB HID by device enumeration) against the first
' FSites row. The shared SW_CONECTADO flag is what the timers read: IconoConexion blinks the
' status icon from it, TimerchkIp re-checks the USB HID device and lowers it on loss, and
' MvtosTimer polls movements for each listed device while it is set. After connecting, block 5 of
' each device is read and a code taken from it is checked against a fixed range. Helpers load and
' save the company text in FConfig row 3, record the session's start and end in FAccess, offer
' conversion of an older .mdb database and remove tree nodes by text.
Imports System.IO.Ports
Imports System.Threading
Imports System.Net.Dns
Imports HIDLibrary
Imports System.Net.NetworkInformation
Imports System.Net


Partial Friend Class Ctrl001
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Depth-first search from n that removes a node whose Text equals Texto. Texto is ByVal, so
    ''' the "NOBUSCARMAS" marker set after a removal changes only this call's copy, and the caller's
    ''' loop goes on with the original text for the remaining siblings.
    ''' </summary>
    Private Sub EliminaNodos(ByVal n As TreeNode, ByVal Texto As String)

        Dim nodo As TreeNode
        If n.Text = Texto Then
            n.Remove()
            Texto = "NOBUSCARMAS"
        ElseIf Texto = "NOBUSCARMAS" Then
            Exit Sub
        Else
            For Each nodo In n.Nodes
                Call EliminaNodos(nodo, Texto)
            Next
        End If


    End Sub


    Private Sub IconoConexion_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IconoConexion.Tick

        ' The button shows the connect caption (message 201 plus "...") while disconnected. Seeing
        ' it here forces the flag off and resets the blink state, the label and the grid columns
        ' on every tick.
        If btnConectar.Text = Mensaje("Ctrl032", 201) & "..." Then
            SW_CONECTADO = False
            Iniciar_Parpadeos()
            lblExpbloques.Text = ""
            Configurar_Columnas()
        End If

        If SW_CONECTADO = True Then  ' Conectado
            ' Sw_Icono cycles 1, 2, 1, 2: from 2 it becomes 3 and is reset to 1. Each tick
            ' therefore swaps panel 4 between the icons in sts2 panels 1 and 2, which makes it
            ' blink while connected.
            Sw_Icono = Sw_Icono + 1
            If Sw_Icono = 3 Then
                Sw_Icono = 1
            End If

            If Sw_Icono = 1 Then
                sts1.Panels(4).Icon = sts2.Panels(1).Icon
            End If

            If Sw_Icono = 2 Then
                sts1.Panels(4).Icon = sts2.Panels(2).Icon
            End If

            sts1.Panels(3).Text = Mensaje("Ctrl001", 33)

        Else   ' Desconectado
            ' Disconnected: panel 3 shows message 34 and panel 4 holds the steady icon from sts2
            ' panel 0.
            sts1.Panels(3).Text = Mensaje("Ctrl001", 34)

            sts1.Panels(4).Icon = sts2.Panels(0).Icon
        End If



    End Sub
    ''' <summary>
    ''' Saves the session record in FAccess for Usuario_Aplicacion and Fecha_Inicio. It updates the
    ''' row matched on user and start time, or inserts a new one, and stamps the end time.
    ''' </summary>
    Private Sub Grabar_Movimiento(ByVal Usuario As String)


        Dim MiConexion As New OleDb.OleDbConnection(CONEXIONMDB)
        Dim Sql As String
        Dim MiDataAdapter As New OleDb.OleDbDataAdapter
        Dim MiDataSet As New DataSet
        Dim MiConstructor As OleDb.OleDbCommandBuilder
        Dim Datos As DataRow
        Dim mensaje_paso As String

        On Error GoTo Salir
        ' mensaje_paso records the last step reached, so the error box at Salir names where the
        ' failure happened; for example, "LOG-EV1 09" means the failure came while filling.
        mensaje_paso = "01"

        MiConexion.Open()
        mensaje_paso = "02"

        Sql = "Select * from FAccess where XUsr = ? and XDateI = #" & Format(Fecha_Inicio, "dd/MM/yyyy HH:mm:ss") & "# "

        ' Access reads date literals between # signs month-first, so the start time is formatted
        ' MM-dd-yyyy; this is the query text the adapter runs.
        Sql = "Select * from FAccess where XUsr = ? and XDateI = #" & Format(Fecha_Inicio, "MM-dd-yyyy HH:mm:ss") & "# "


        mensaje_paso = "03"

        MiDataAdapter = New OleDb.OleDbDataAdapter(Sql, MiConexion)
        ' The ? placeholder is positional in OleDb and the parameter name is only a label.
        ' Appending "" turns a Nothing user into an empty string.
        MiDataAdapter.SelectCommand.Parameters.AddWithValue("XUsr", Usuario_Aplicacion & "")
        mensaje_paso = "04"

        MiDataSet.Clear()
        mensaje_paso = "05"

        MiDataAdapter.SelectCommand.CommandText = Sql
        mensaje_paso = "06"


        ' The command builder derives the UPDATE and INSERT statements from the SELECT. Building
        ' the update needs the table to return key information; if it cannot, GetUpdateCommand
        ' raises an error and control jumps to Salir.
        MiConstructor = New OleDb.OleDbCommandBuilder(MiDataAdapter)
        mensaje_paso = "07"

        MiDataAdapter.UpdateCommand = MiConstructor.GetUpdateCommand()
        mensaje_paso = "08"

        MiDataAdapter.InsertCommand = MiConstructor.GetInsertCommand()
        mensaje_paso = "09"

        MiDataAdapter.Fill(MiDataSet)
        mensaje_paso = "10"
        ' An existing row for this user and start time is reused, so repeated calls only move
        ' XDate and XDateF forward. Otherwise a fresh row is built here and added at step 15.
        If MiDataSet.Tables(0).Rows.Count <> 0 Then
            mensaje_paso = "11"
            Datos = MiDataSet.Tables(0).Rows(0)
        Else
            mensaje_paso = "12"
            Datos = MiDataSet.Tables(0).NewRow
        End If


        mensaje_paso = "13"
        Datos("XUsr") = Usuario_Aplicacion

        mensaje_paso = "14"
        Datos("XDate") = Now
        Datos("XDateI") = Fecha_Inicio
        ' The end time is also kept in the shared Fecha_Fin, so other code can read the value that
        ' was written.
        Fecha_Fin = Now
        Datos("XDateF") = Fecha_Fin
        Datos("XType") = ""

        mensaje_paso = "15"
        If MiDataSet.Tables(0).Rows.Count = 0 Then MiDataSet.Tables(0).Rows.Add(Datos)

        mensaje_paso = "16"
        MiDataAdapter.Update(MiDataSet)

        mensaje_paso = "17"
        MiConexion.Close()

        mensaje_paso = "18"
        Exit Sub

Salir:
        ' The connection is closed on any error, but only error 5 is reported: it shows message 3
        ' with the step code, and End stops the whole application. Any other error leaves the sub
        ' without a message.
        MiConexion.Close()

        If Err.Number = 5 Then
            MsgBox(Mensaje("General", 3), MsgBoxStyle.Information, "LOG-EV1 " & mensaje_paso)
            End
        End If

    End Sub

    ''' <summary>
    ''' Loads configuration row xCode = 3. xText1 is the name shown in the form title, in lblEmpresa
    ''' and in Nombre_Empresa, and xText11 to xText14 are joined into TextBox1.
    ''' </summary>
    Private Sub Cargar_Empresa()
        Dim MiConexion As New OleDb.OleDbConnection(CONEXIONMDB)
        Dim Sql As String
        Dim MiDataAdapter As New OleDb.OleDbDataAdapter
        Dim MiDataSet As New DataSet


        MiConexion.Open()

        Sql = "Select * from FConfig where xCode = 3"
        MiDataAdapter = New OleDb.OleDbDataAdapter(Sql, MiConexion)
        MiDataSet.Clear()
        MiDataAdapter.SelectCommand.CommandText = Sql
        MiDataAdapter.Fill(MiDataSet)

        TextBox1.Text = ""
        Nombre_Empresa = ""
        ' Rows.Count is used as a Boolean, so any nonzero count is True. When the row is missing,
        ' TextBox1 and Nombre_Empresa stay empty.
        If MiDataSet.Tables(0).Rows.Count Then
            ' The name is put in front of the current caption, giving "name - previous caption".
            Me.Text = Trim(Validar(MiDataSet.Tables(0).Rows(0).Item("xText1"))) & " - " & Me.Text
            lblEmpresa.Text = Trim(Validar(MiDataSet.Tables(0).Rows(0).Item("xText1")))
            Nombre_Empresa = Trim(Validar(MiDataSet.Tables(0).Rows(0).Item("xText1")))
            TextBox1.Text = Trim(Validar(MiDataSet.Tables(0).Rows(0).Item("xText11")))
            TextBox1.Text = TextBox1.Text & Trim(Validar(MiDataSet.Tables(0).Rows(0).Item("xText12")))
            TextBox1.Text = TextBox1.Text & Trim(Validar(MiDataSet.Tables(0).Rows(0).Item("xText13")))
            TextBox1.Text = TextBox1.Text & Trim(Validar(MiDataSet.Tables(0).Rows(0).Item("xText14")))
        End If

        MiConexion.Close()

    End Sub

    ''' <summary>
    ''' Writes TextBox1 back to row xCode = 3 in four 200-character chunks, the reverse of the join
    ''' in Cargar_Empresa.
    ''' </summary>
    Private Sub Grabar_Texto_Empresa()
        Dim MiConexion As New OleDb.OleDbConnection(CONEXIONMDB)
        Dim Sql As String
        Dim MiDataAdapter As New OleDb.OleDbDataAdapter
        Dim MiDataSet As New DataSet
        Dim MiConstructor As OleDb.OleDbCommandBuilder
        Dim Datos As DataRow

        ' With Resume Next, a failed step is skipped and execution goes on, so a failed open or
        ' fill leaves the row unsaved with no message.
        On Error Resume Next
        MiConexion.Open()

        Sql = "Select * from FConfig where xCode = 3"

        MiDataAdapter = New OleDb.OleDbDataAdapter(Sql, MiConexion)
        MiDataSet.Clear()
        MiDataAdapter.SelectCommand.CommandText = Sql

        MiConstructor = New OleDb.OleDbCommandBuilder(MiDataAdapter)

        MiDataAdapter.UpdateCommand = MiConstructor.GetUpdateCommand()
        MiDataAdapter.InsertCommand = MiConstructor.GetInsertCommand()

        MiDataAdapter.Fill(MiDataSet)


        If MiDataSet.Tables(0).Rows.Count <> 0 Then
            Datos = MiDataSet.Tables(0).Rows(0)
        Else
            Datos = MiDataSet.Tables(0).NewRow
        End If

        ' xCode is set so that a newly inserted row is the one Cargar_Empresa selects.
        Datos("xCode") = 3
        ' Example with a 450-character text: xText11 gets characters 1–200, xText12 201–400 and
        ' xText13 401–450. xText14 gets "" because Mid past the end returns an empty string, and
        ' characters past 800 are not stored.
        Datos("xText11") = Mid(TextBox1.Text, 1, 200)
        Datos("xText12") = Mid(TextBox1.Text, 201, 200)
        Datos("xText13") = Mid(TextBox1.Text, 401, 200)
        Datos("xText14") = Mid(TextBox1.Text, 601, 200)

        If MiDataSet.Tables(0).Rows.Count = 0 Then MiDataSet.Tables(0).Rows.Add(Datos)
        MiDataAdapter.Update(MiDataSet)

        MiConexion.Close()
    End Sub

    ''' <summary>
    ''' Opens Ctrl064 as a modal dialog only when the derived .mdb file exists and has a nonzero
    ''' length.
    ''' </summary>
    Private Sub Convertir_BD()

        On Error Resume Next
        Dim NombreANT, file As String
        Dim longitud As Double = 0.0
        ' The .mdb name comes from dropping the last seven characters of BASE_DATOS and appending
        ' ".mdb"; a 20-character path keeps its first 13 characters.
        NombreANT = Mid(BASE_DATOS, 1, Len(BASE_DATOS) - 7) & ".mdb"
        ' If the file is missing, FileLen raises an error and Resume Next skips the assignment.
        ' longitud then keeps 0 and the sub exits.
        longitud = FileLen(NombreANT)

        If longitud = 0 Then
            Exit Sub
        End If

        Dim Conversion As New Ctrl064
        Conversion.ShowDialog()

    End Sub

    ''' <summary>
    ''' Periodic movement polling; it runs only after Sw_Inicio is set, while connected and with a
    ''' nonzero interval.
    ''' </summary>
    Private Sub MvtosTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MvtosTimer.Tick

        Dim MiConexion As New OleDb.OleDbConnection(CONEXIONMDB)
        Dim Mi_DataAdapter As New OleDb.OleDbDataAdapter
        Dim Mi_Dataset As New DataSet

        Dim j, n As Integer
        If Sw_Inicio = False Then Exit Sub
        If SW_CONECTADO = False Then Exit Sub
        If MvtosTimer.Interval = 0 Then
            Exit Sub
        End If

        ' The timer is stopped while the devices are read and restarted at the end, so a tick
        ' cannot start another poll while this one is still reading.
        MvtosTimer.Enabled = False


        ' Only rows with a non-blank column 1 are read, and the disconnect paths blank that
        ' column. Column 0 holds the device number passed to Leer_Movimientos.
        For j = 0 To DataGrid1.RowCount() - 1
            If Trim(Validar(DataGrid1.Item(1, j).Value)) <> "" Then
                Call Leer_Movimientos("CENTRAL", Valor(Validar(DataGrid1.Item(0, j).Value)))
            End If
        Next

        ' Plans and free-access data are refreshed once per tick, after all the devices.
        Call Leer_Planes_Y_Libre_Acceso()

        MvtosTimer.Enabled = True


    End Sub

    ''' <summary>
    ''' Re-checks whether the configured device is still present. IP returns at once and USB also
    ''' switches this timer off, so the enumeration below serves the USB HID case.
    ''' </summary>
    Private Sub TimerchkIp_Tick(ByVal sender As System.Object, _
            ByVal e As System.EventArgs) Handles TimerchkIp.Tick

        Dim Sql As String
        Dim Datos As DataRow
        Dim Ip As String
        Dim Puerto As Integer
        Dim iplocal As IPAddress
        Dim pingSender As New Ping

        Dim MiConexion As New OleDb.OleDbConnection(CONEXIONMDB)
        Dim MiDataAdapter As New OleDb.OleDbDataAdapter
        Dim MiDataSet As New DataSet

        ' A database or parse error jumps to Salir, and the tick ends without changing the
        ' connection state.
        On Error GoTo Salir

        If TIPO_CONEXION = "IP" Then Exit Sub
        If TIPO_CONEXION = "USB" Then
            TimerchkIp.Enabled = False
            Exit Sub
        End If
        ' No check is made while the connect caption shows, that is, while disconnected.
        If btnConectar.Text = Mensaje("Ctrl032", 201) & "..." Then Exit Sub

        MiConexion.Open()

        Sql = "Select * from FSites order by xSite "
        MiDataAdapter = New OleDb.OleDbDataAdapter(Sql, MiConexion)
        MiDataSet.Clear()
        MiDataAdapter.SelectCommand.CommandText = Sql
        MiDataAdapter.Fill(MiDataSet)

        MiConexion.Close()
        If MiDataSet.Tables(0).Rows.Count = 0 Then Exit Sub

        If TIPO_CONEXION = "IP" Then
            Datos = MiDataSet.Tables(0).Rows(0)
            Puerto = Valor(Validar(Datos("xPortIP")))
            Ip = LorviVelF.Convertir_IP(Trim(Validar(Datos("xIP"))))
            iplocal = IPAddress.Parse(Ip)

            If pingSender.Send(iplocal).Status = IPStatus.Success Then

                SW_CONECTADO = True
            Else
                SW_CONECTADO = False
                Iniciar_Parpadeos()
                lblExpbloques.Text = ""
                Configurar_Columnas()
                TimerchkIp.Enabled = False
            End If

        End If
        If TIPO_CONEXION = "USBHID" Then
            ' Only the first FSites row, ordered by xSite, is used as the device definition.
            Datos = MiDataSet.Tables(0).Rows(0)
            Dim pidhex As String
            pidhex = Trim(Validar(Datos("xIden")))
            ' From here an error resumes at the next statement. If xIden is not valid hex, CInt
            ' fails, the Enumerate call is skipped and HidDeviceList keeps whatever it held
            ' before.
            On Error Resume Next
            ' CInt reads strings prefixed with "&H" as hexadecimal. The vendor id is fixed, and
            ' the product id comes from xIden as hex text; for example, "1A" gives 26.
            HidDeviceList = HidDevices.Enumerate(CInt("&H04D8"), CInt("&H" & pidhex))
            ' Any matching device counts as present. When none is found, the flag, blink state,
            ' label and grid columns are reset, and the timer keeps running.
            If HidDeviceList.Length > 0 Then
                SW_CONECTADO = True
            Else
                SW_CONECTADO = False
                Iniciar_Parpadeos()
                lblExpbloques.Text = ""
                Configurar_Columnas()
            End If
        End If

Salir:

    End Sub

    ''' <summary>
    ''' Toggles the connection. With the connect caption shown, it switches the caption to message
    ''' 202, stops the polling timers, hides the indicators, sets SW_CONECTADO and then checks the
    ''' link for TIPO_CONEXION; any failed check restores the disconnected state and shows message
    ''' 58. Otherwise it disconnects and clears the grid and Fecha_Conexion.
    ''' </summary>
    Private Sub btnConectar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConectar.Click
        Dim MiConexion As New OleDb.OleDbConnection(CONEXIONMDB)
        Dim MiDataAdapter As New OleDb.OleDbDataAdapter
        Dim MiDataSet As New DataSet
        Dim Sql As String
        Dim Datos As DataRow
        Dim i, n, j As Integer
        Dim h, m As Long
        Dim Dato As String
        Dim id_hex As String
        Dim Puerto As Integer

        Dim iplocal As IPAddress
        Dim Ip As String

        Dim PingLocal As Ping
        Dim PingReply As PingReply


        Dim Msg, K, Acc As String

        If btnConectar.Text = Mensaje("Ctrl032", 201) & "..." Then
            btnConectar.Text = Mensaje("Ctrl032", 202) & "..."
            IconoConexion.Enabled = True
            MvtosTimer.Enabled = False
            TimerControlAcceso.Enabled = False
            TimerParpadeo.Enabled = False

            CuadroRojo.Visible = False
            CuadroVerde.Visible = False
            Button1.Visible = False
            Button2.Visible = False
            Button3.Visible = False
            Button4.Visible = False

            ButtonG1.Visible = False
            ButtonG2.Visible = False
            ButtonG3.Visible = False
            ButtonG4.Visible = False


            ' The flag is raised before any check. Each failure path below lowers it again, and
            ' nothing in this method lowers it on the USB path.
            SW_CONECTADO = True

            If TIPO_CONEXION = "USB" Then
                BuscarDispositivo()
                TimerchkIp.Enabled = False
            End If

            If TIPO_CONEXION = "IP" Then
                PingLocal = New Ping

                MiConexion.Open()

                Sql = "Select * from FSites order by xSite "
                MiDataAdapter = New OleDb.OleDbDataAdapter(Sql, MiConexion)
                MiDataSet.Clear()
                MiDataAdapter.SelectCommand.CommandText = Sql
                MiDataAdapter.Fill(MiDataSet)
                MiConexion.Close()

                ' With no FSites row there is no address to check, so the connection fails.
                If MiDataSet.Tables(0).Rows.Count = 0 Then GoTo ERROR_IP

                Datos = MiDataSet.Tables(0).Rows(0)
                Puerto = Valor(Validar(Datos("xPortIP")))


                If Trim(Validar(Datos("xIP"))) = "" Then
                    SW_CONECTADO = False
                    Iniciar_Parpadeos()
                    btnConectar.Text = Mensaje("Ctrl032", 201) & "..."
                    IconoConexion.Enabled = False
                    sts1.Panels(3).Text = Mensaje("Ctrl001", 34)
                    sts1.Panels(4).Icon = sts2.Panels(0).Icon
                    sts1.Panels(6).Text = ""
                    lblExpbloques.Text = ""
                    For j = 0 To DataGrid1.RowCount() - 1
                        DataGrid1.Item(1, j).Value = ""
                        DataGrid1.Item(2, j).Value = ""
                    Next
                    MsgBox(Mensaje("Ctrl032", 58)) 'Error de Conexion'
                    Exit Sub
                End If
                ' A blank result from Convertir_IP is treated as a failed connection, the same as
                ' a failed ping.
                Ip = LorviVelF.Convertir_IP(Trim(Validar(Datos("xIP"))))

                If Trim(Ip) = "" Then
                    GoTo ERROR_IP
                Else

                    iplocal = IPAddress.Parse(Ip)

                    PingReply = PingLocal.Send(iplocal)

                    ' Only a Success status counts as reachable; any other status jumps to
                    ' ERROR_IP.
                    If PingReply.Status = IPStatus.Success Then


                    Else
                        GoTo ERROR_IP
                    End If

                End If

                ' Jumps past the ERROR_IP block, which is reached only by GoTo.
                GoTo FIN_EXEC

ERROR_IP:
                ' Failure cleanup shared by the IP checks: it restores the connect caption, stops
                ' the icon timer, shows the disconnected status and blanks grid columns 1 and 2.
                SW_CONECTADO = False
                Iniciar_Parpadeos()
                btnConectar.Text = Mensaje("Ctrl032", 201) & "..."
                IconoConexion.Enabled = False
                sts1.Panels(3).Text = Mensaje("Ctrl001", 34)
                sts1.Panels(4).Icon = sts2.Panels(0).Icon
                sts1.Panels(6).Text = ""
                lblExpbloques.Text = ""
                For j = 0 To DataGrid1.RowCount() - 1
                    DataGrid1.Item(1, j).Value = ""
                    DataGrid1.Item(2, j).Value = ""
                Next
                MsgBox(Mensaje("Ctrl032", 58)) 'Error de Conexion'

                Exit Sub
            End If

FIN_EXEC:

            If TIPO_CONEXION = "USBHID" Then
                MiConexion.Open()

                Sql = "Select * from FSites order by xSite "
                MiDataAdapter = New OleDb.OleDbDataAdapter(Sql, MiConexion)
                MiDataSet.Clear()
                MiDataAdapter.SelectCommand.CommandText = Sql
                MiDataAdapter.Fill(MiDataSet)
                MiConexion.Close()

                If MiDataSet.Tables(0).Rows.Count = 0 Then GoTo Error_USBHID

                Datos = MiDataSet.Tables(0).Rows(0)
                id_hex = Trim(Validar(Datos("XIden")))


                If id_hex = "" Then
                    GoTo Error_USBHID
                Else

                    ' Uses the same vendor id as TimerchkIp. A found device also enables
                    ' TimerchkIp, so a later removal is noticed.
                    HidDeviceList = HidDevices.Enumerate(CInt("&H04D8"), CInt("&H" & id_hex))


                    If HidDeviceList.Length > 0 Then
                        SW_CONECTADO = True
                        TimerchkIp.Enabled = True
                    Else
                        GoTo Error_USBHID
                    End If
                End If

                GoTo Fin_usbhid

Error_USBHID:
                SW_CONECTADO = False
                Iniciar_Parpadeos()
                btnConectar.Text = Mensaje("Ctrl032", 201) & "..."
                IconoConexion.Enabled = False
                sts1.Panels(3).Text = Mensaje("Ctrl001", 34)
                sts1.Panels(4).Icon = sts2.Panels(0).Icon
                sts1.Panels(6).Text = ""
                lblExpbloques.Text = ""
                For j = 0 To DataGrid1.RowCount() - 1
                    DataGrid1.Item(1, j).Value = ""
                    DataGrid1.Item(2, j).Value = ""
                Next
                MsgBox(Mensaje("Ctrl032", 58)) 'Error de Conexion'
                Exit Sub


Fin_usbhid:
            End If

            ' Entries 0 to 50 of Fecha_Conexion, 51 in all, are cleared, so each session starts
            ' with them empty.
            For i = 0 To 50
                Fecha_Conexion(i) = ""
            Next

            ' Access types are loaded before MvtosTimer is enabled. Plans are read once here, and
            ' then the access-control and blink timers start.
            Leer_Tipo_Acceso()
            MvtosTimer.Enabled = True

            Leer_Planes_Y_Libre_Acceso()
            TimerControlAcceso.Enabled = True
            TimerParpadeo.Enabled = True
        Else

            ' Disconnect: restores the connect caption and the disconnected status, hides the
            ' indicators and clears the grid and Fecha_Conexion. Only IP connections have ports to
            ' close.
            btnConectar.Text = Mensaje("Ctrl032", 201) & "..."
            IconoConexion.Enabled = False
            sts1.Panels(3).Text = Mensaje("Ctrl001", 34)
            sts1.Panels(4).Icon = sts2.Panels(0).Icon

            SW_CONECTADO = False
            Iniciar_Parpadeos()
            sts1.Panels(6).Text = ""
            lblExpbloques.Text = ""
            TimerParpadeo.Enabled = False

            CuadroRojo.Visible = False
            CuadroVerde.Visible = False
            Button1.Visible = False
            Button2.Visible = False
            Button3.Visible = False
            Button4.Visible = False

            ButtonG1.Visible = False
            ButtonG2.Visible = False
            ButtonG3.Visible = False
            ButtonG4.Visible = False


            For j = 0 To DataGrid1.RowCount() - 1
                DataGrid1.Item(1, j).Value = ""
                DataGrid1.Item(2, j).Value = ""
            Next

            For i = 0 To 50
                Fecha_Conexion(i) = ""
            Next

            lblExpbloques.Text = ""


            If TIPO_CONEXION = "IP" Then
                Cerrar_Puertos_Ip()
            End If

        End If

        ' After a successful connect, block 5 is read into Dato for each grid row with a nonzero
        ' device number. A row that returns "ERROR" is skipped and the next row is tried.
        If SW_CONECTADO = True Then
            Dato = ""
            m = 5
            For j = 0 To DataGrid1.RowCount() - 1
                If Valor(DataGrid1.Item(0, j).Value) <> 0 Then
                    Call LorviVelF.Leer_Bloque(Valor(DataGrid1.Item(0, j).Value), m, Dato)

                    If Trim(Dato) = "ERROR" Then

                        Continue For
                    End If

                    ' Characters 35 to 38 of the block each become a bit string. The slices below
                    ' assume eight characters per byte, which gives 32 characters in Msg.
                    Msg = LorviVel.Pasar_Ascii_a_8_Bits(Asc(Mid(Dato, 35, 1)))
                    Msg = Msg & LorviVel.Pasar_Ascii_a_8_Bits(Asc(Mid(Dato, 36, 1)))
                    Msg = Msg & LorviVel.Pasar_Ascii_a_8_Bits(Asc(Mid(Dato, 37, 1)))
                    Msg = Msg & LorviVel.Pasar_Ascii_a_8_Bits(Asc(Mid(Dato, 38, 1)))

                    ' Msg is cut into eight 4-character groups, starting from the bits of
                    ' character 35. Each group is converted and appended as text, so K keeps the
                    ' byte order.
                    K = LorviVel.Pasar_Bits_A_Numero(Mid(Msg, 1, 4))
                    K = K & LorviVel.Pasar_Bits_A_Numero(Mid(Msg, 5, 4))
                    K = K & LorviVel.Pasar_Bits_A_Numero(Mid(Msg, 9, 4))
                    K = K & LorviVel.Pasar_Bits_A_Numero(Mid(Msg, 13, 4))

                    K = K & LorviVel.Pasar_Bits_A_Numero(Mid(Msg, 17, 4))
                    K = K & LorviVel.Pasar_Bits_A_Numero(Mid(Msg, 21, 4))
                    K = K & LorviVel.Pasar_Bits_A_Numero(Mid(Msg, 25, 4))
                    K = K & LorviVel.Pasar_Bits_A_Numero(Mid(Msg, 29, 4))

                    ' K is a String, so both bounds are compared as text, character by character.
                    ' A value outside the range rejects the device and restores the disconnected
                    ' state.
                    If K < "12061301" Or K > "40123101" Then
                        MsgBox(Mensaje("Ctrl001", 99)) 'El equipo no esta configurado actualizado o no corresponde al software que tiene instalado.'
                        SW_CONECTADO = False
                        Iniciar_Parpadeos()
                        btnConectar.Text = Mensaje("Ctrl032", 201) & "..."
                        IconoConexion.Enabled = False
                        sts1.Panels(3).Text = Mensaje("Ctrl001", 34)
                        sts1.Panels(4).Icon = sts2.Panels(0).Icon
                        sts1.Panels(6).Text = ""
                        lblExpbloques.Text = ""
                        For n = 0 To DataGrid1.RowCount() - 1
                            DataGrid1.Item(1, n).Value = ""
                            DataGrid1.Item(2, n).Value = ""
                        Next

                        For i = 0 To 50
                            Fecha_Conexion(i) = ""
                        Next
                        ' Exit For stops at the first rejected device, so the remaining rows are
                        ' not checked.
                        Exit For

                    End If


                End If

            Next
        End If

    End Sub

End Class
