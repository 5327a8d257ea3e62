Imports System.Data.OleDb

Partial Class Ctrl018
    Inherits System.Windows.Forms.Form

    Private Sub Ctrl018_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Stops the refresh so a tick cannot reload the grid while the form is closing.
        Timer1.Enabled = False
    End Sub

    Private Sub Ctrl018_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Me.Text = Cargar_Idioma("Ctrl001", "MTR")
        ToolTip1.SetToolTip(Command3, Cargar_Idioma("Ctrl020", "Command3"))
        ToolTip1.SetToolTip(Command2, Cargar_Idioma("Ctrl020", "Command2"))
        ToolTip1.SetToolTip(Button8, Cargar_Idioma("Ctrl020", "Command1"))
        ToolTip1.SetToolTip(Button4, Cargar_Idioma(Me.Name, "Button4"))
        ToolTip1.SetToolTip(btnImprimirOk, Cargar_Idioma("Ctrl063", "Command1"))
        ToolTip1.SetToolTip(btnImprimirSalir, Cargar_Idioma("Ctrl063", "Command2"))
        ToolTip1.SetToolTip(btnAceptar, Cargar_Idioma("Ctrl001", "ME2"))
        ToolTip1.SetToolTip(Button6, Cargar_Idioma("Ctrl001", "MAS"))
        ToolTip1.SetToolTip(Button7, Cargar_Idioma(Me.Name, "Button7"))

        ' The filter captions are the texts the report prints beside the same filters.
        Label1.Text = Mensaje(Me.Name, 2)
        Label2.Text = Mensaje(Me.Name, 3)
        Label3.Text = Mensaje(Me.Name, 4)
        Label4.Text = Mensaje(Me.Name, 5)
        Label5.Text = Cargar_Idioma(Me.Name, "label2(10)")
        Label6.Text = Cargar_Idioma(Me.Name, "label2(9)")
        Label7.Text = Mensaje(Me.Name, 6)
        Label8.Text = Mensaje(Me.Name, 7)
        Label9.Text = Mensaje(Me.Name, 20)
        Label10.Text = Mensaje(Me.Name, 21)
        Label15.Text = Cargar_Idioma(Me.Name, "Label15")
        Label16.Text = Cargar_Idioma(Me.Name, "Label16")
        Label18.Text = Cargar_Idioma(Me.Name, "Label18")
        chkFotoVisible.Text = Cargar_Idioma(Me.Name, "chkFotoVisible")
        chkVideoVisible.Text = Cargar_Idioma(Me.Name, "chkVideoVisible")
        Label17.Text = Cargar_Idioma("Ctrl063", "label2(0)")
        M1.Text = Cargar_Idioma(Me.Name, "M1")

        ' The photo and video pop-ups are LOG-EV1Pop's (Cargar_PopUp), so their panels stay
        ' hidden. The form keeps the width of the grid; the two dialog panels open over its centre.
        PanelFoto.Visible = False
        Panel3.Visible = False
        Panel1.Visible = False
        Me.ClientSize = New Size(DataGrid1.Left * 2 + DataGrid1.Width, Me.ClientSize.Height)
        ' Barra is anchored on both sides, so the narrower form would shrink it: it keeps the grid's width.
        Barra.Width = DataGrid1.Width
        panelConfig.Visible = False
        panelConfig.Top = Me.ClientSize.Height / 2 - panelConfig.Height / 2
        panelConfig.Left = Me.ClientSize.Width / 2 - panelConfig.Width / 2
        PanelImprimir.Visible = False
        PanelImprimir.Top = Me.ClientSize.Height / 2 - PanelImprimir.Height / 2
        PanelImprimir.Left = Me.ClientSize.Width / 2 - PanelImprimir.Width / 2

        Timer1.Enabled = False
        Timer1.Interval = SEGUNDOS_REFRESCO_GRID * 1000

        ' Default range: from one month before today at 00:00:00 to today at 23:59:59.
        Dim aux As Date = Now
        DateTimePicker3.Value = aux
        DateTimePicker2.Text = "00:00:00"
        DateTimePicker1.Value = DateAdd("m", -1, aux)
        DateTimePicker4.Text = "23:59:59"

        ' Year 2000 marks a site with no movement seen yet; the refresh asks only for sites seen.
        For I = 0 To 99
            FechaAntx(I) = New Date(2000, 1, 1)
            LineaAntx(I) = 0
        Next I
        Sw_Añadir = False

        Cargar_Configuracion()
        ' The seconds are the list index (Button4_Click), so the items run from 0 in steps of one.
        ComboBox9.Items.Clear()
        For I = 0 To 60
            ComboBox9.Items.Add(I)
        Next I

        Cargar_Combos()
        Configurar_Columnas()
    End Sub

    ''' <summary>
    ''' Reads the pop-up settings from FConfig 50, the row that btnAceptar_Click_1 writes. With no
    ''' row the pop-up shows for 5 seconds with no sound, photo or video.
    ''' </summary>
    Private Sub Cargar_Configuracion()
        Segundos_Foto = 5
        Archivo_Sonido = ""
        Archivo_Sonido_Rechazo = ""
        Foto_Visible = False
        Video_Visible = False
        Db.Open()
        Criterio = "Select * from FConfig Where xCode = 50"
        Da = New OleDbDataAdapter(Criterio, Db)
        FConfig.Clear()
        Da.SelectCommand.CommandText = Criterio
        Da.Fill(FConfig)
        Db.Close()
        If FConfig.Tables(0).Rows.Count = 0 Then Exit Sub
        FilaC = FConfig.Tables(0).Rows(0)
        Segundos_Foto = Valor(Validar(FilaC("xVal1")))
        Archivo_Sonido = Trim(Validar(FilaC("xText1")))
        Archivo_Sonido_Rechazo = Trim(Validar(FilaC("xText3")))
        If Trim(Validar(FilaC("xText2"))) = "S" Then Foto_Visible = True
        If Trim(Validar(FilaC("xText14"))) = "S" Then Video_Visible = True
    End Sub

    ''' <summary>
    ''' Tags and sites are listed behind a blank first item, which means "no bound". The door and
    ''' group lists get their blank item here; Comprobar_Combos fills them for a single site.
    ''' </summary>
    Private Sub Cargar_Combos()
        Combobox1.Items.Clear()
        ComboBox2.Items.Clear()
        ComboBox3.Items.Clear()
        ComboBox4.Items.Clear()
        Combobox1.Items.Add("")
        ComboBox2.Items.Add("")
        ComboBox3.Items.Add("")
        ComboBox4.Items.Add("")
        ComboBox5.Items.Clear()
        ComboBox6.Items.Clear()
        ComboBox7.Items.Clear()
        ComboBox8.Items.Clear()
        ComboBox5.Items.Add("")
        ComboBox6.Items.Add("")
        ComboBox7.Items.Add("")
        ComboBox8.Items.Add("")

        Db.Open()
        Criterio = "Select xTag, xName from FTag Order by xTag "
        Da = New OleDbDataAdapter(Criterio, Db)
        FTag.Clear()
        Da.SelectCommand.CommandText = Criterio
        Da.Fill(FTag)
        For I = 0 To FTag.Tables(0).Rows.Count - 1
            Combobox1.Items.Add(Valor(Validar(FTag.Tables(0).Rows(I).Item("xTag"))) & " - " & Trim(Validar(FTag.Tables(0).Rows(I).Item("xName"))))
            ComboBox2.Items.Add(Valor(Validar(FTag.Tables(0).Rows(I).Item("xTag"))) & " - " & Trim(Validar(FTag.Tables(0).Rows(I).Item("xName"))))
        Next I

        Criterio = "Select xSite, xName from FSites Order by xSite "
        Da = New OleDbDataAdapter(Criterio, Db)
        FSites.Clear()
        Da.SelectCommand.CommandText = Criterio
        Da.Fill(FSites)
        For I = 0 To FSites.Tables(0).Rows.Count - 1
            ComboBox3.Items.Add(Valor(Validar(FSites.Tables(0).Rows(I).Item("xSite"))) & " - " & Trim(Validar(FSites.Tables(0).Rows(I).Item("xName"))))
            ComboBox4.Items.Add(Valor(Validar(FSites.Tables(0).Rows(I).Item("xSite"))) & " - " & Trim(Validar(FSites.Tables(0).Rows(I).Item("xName"))))
        Next I
        ' Db must be closed here: selecting a site runs Comprobar_Combos, which opens it again.
        Db.Close()

        ComboBox5.SelectedIndex = 0
        ComboBox6.SelectedIndex = 0
        ComboBox7.SelectedIndex = 0
        ComboBox8.SelectedIndex = 0
        Combobox1.SelectedIndex = 0
        ComboBox2.SelectedIndex = 0
        ComboBox3.SelectedIndex = 0
        ComboBox4.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Cargar_Grid and the exports address the columns by position: 0 date, 1 tag, 2 name, 3
    ''' entry/exit, 4 site, 5 door, 6 door name, 7 event, 8 cardholder icon, 9 camera icon, 10
    ''' event code, 11 recorder and 12 camera (hidden, read by the video click).
    ''' </summary>
    Private Sub Configurar_Columnas()
        On Error GoTo Err_Config
        Reloj(Me)
        With DataGrid1
            .Columns.Clear()
            .Columns.Add("Fecha", Mensaje(Me.Name, 9))
            .Columns.Add("Tag", Mensaje(Me.Name, 10))
            .Columns.Add("Nombre", Mensaje(Me.Name, 11))
            .Columns.Add("ES", Mensaje(Me.Name, 12))
            .Columns.Add("Sitio", Mensaje(Me.Name, 15))
            .Columns.Add("Puerta", Mensaje("Ctrl010", 4))
            .Columns.Add("Periferico", Mensaje(Me.Name, 13))
            .Columns.Add("Evento", Mensaje(Me.Name, 14))
            Dim Ficha As New DataGridViewImageColumn
            Ficha.Name = "Ficha"
            Ficha.DefaultCellStyle.NullValue = Nothing
            .Columns.Add(Ficha)
            Dim Video As New DataGridViewImageColumn
            Video.Name = "Video"
            Video.DefaultCellStyle.NullValue = Nothing
            .Columns.Add(Video)
            .Columns.Add("Codigo", "")
            .Columns.Add("Grabador", "")
            .Columns.Add("Camara", "")
            .Columns.Item(0).Width = 105
            .Columns.Item(1).Width = 40
            .Columns.Item(2).Width = 140
            .Columns.Item(3).Width = 35
            .Columns.Item(4).Width = 35
            .Columns.Item(5).Width = 35
            .Columns.Item(6).Width = 110
            .Columns.Item(7).Width = 120
            .Columns.Item(8).Width = 20
            .Columns.Item(9).Width = 20
            .Columns.Item(10).Width = 35
            .Columns.Item(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns.Item(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns.Item(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns.Item(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns.Item(10).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns.Item(11).Visible = False
            .Columns.Item(12).Visible = False
            ' Rows are written by position in load order, so sorting is off.
            For I = 0 To .Columns.Count - 1
                .Columns.Item(I).SortMode = DataGridViewColumnSortMode.NotSortable
            Next I
            .RowHeadersVisible = False
            .RowCount = 50
        End With
        Flecha(Me)
        Exit Sub
Err_Config:
        Habilitar_Controles()
        Visualizar_Error("Ctrl018 - Config. Cols.")
    End Sub

End Class
