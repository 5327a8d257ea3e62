Partial Class Ctrl001
    Inherits System.Windows.Forms.Form

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Ctrl001))
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.picSalir = New System.Windows.Forms.Panel
        Me.Label16 = New System.Windows.Forms.Label
        Me.Picture4 = New System.Windows.Forms.Panel
        Me.Label15 = New System.Windows.Forms.Label
        Me.fr1 = New System.Windows.Forms.Panel
        Me.lblLicencia = New System.Windows.Forms.Label
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblEmpresa = New System.Windows.Forms.Label
        Me.Line4 = New System.Windows.Forms.Label
        Me.Line6 = New System.Windows.Forms.Label
        Me.Versiones = New System.Windows.Forms.Label
        Me.Line3 = New System.Windows.Forms.Label
        Me.Line2 = New System.Windows.Forms.Label
        Me.Line1 = New System.Windows.Forms.Label
        Me.Line7 = New System.Windows.Forms.Label
        Me.Line5 = New System.Windows.Forms.Label
        Me.Image2 = New System.Windows.Forms.PictureBox
        Me.frm1 = New System.Windows.Forms.Panel
        Me.lblFondoBotones = New System.Windows.Forms.Label
        Me.MainMenu1 = New System.Windows.Forms.MainMenu(Me.components)
        Me.mnuArchivo = New System.Windows.Forms.MenuItem
        Me.a = New System.Windows.Forms.MenuItem
        Me.mnuSalir = New System.Windows.Forms.MenuItem
        Me.mnutvw1 = New System.Windows.Forms.MenuItem
        Me.mnuEjecutarx = New System.Windows.Forms.MenuItem
        Me.mnuJAGx = New System.Windows.Forms.MenuItem
        Me.mnukk = New System.Windows.Forms.MenuItem
        Me.mnuSalir_tvw1 = New System.Windows.Forms.MenuItem
        Me.MY = New System.Windows.Forms.MenuItem
        Me.MYA = New System.Windows.Forms.MenuItem
        Me.MYC = New System.Windows.Forms.MenuItem
        Me.Tvw1 = New System.Windows.Forms.TreeView
        Me.cmnuTvw1 = New System.Windows.Forms.ContextMenu
        Me.mnuFavorito = New System.Windows.Forms.MenuItem
        Me.mnuEjecutar = New System.Windows.Forms.MenuItem
        Me.mnuJAG = New System.Windows.Forms.MenuItem
        Me.MenuItem4 = New System.Windows.Forms.MenuItem
        Me.MenuItem5 = New System.Windows.Forms.MenuItem
        Me.sts1 = New System.Windows.Forms.StatusBar
        Me.st1 = New System.Windows.Forms.StatusBarPanel
        Me.st2 = New System.Windows.Forms.StatusBarPanel
        Me.st3 = New System.Windows.Forms.StatusBarPanel
        Me.st4 = New System.Windows.Forms.StatusBarPanel
        Me.st5 = New System.Windows.Forms.StatusBarPanel
        Me.st6 = New System.Windows.Forms.StatusBarPanel
        Me.st7 = New System.Windows.Forms.StatusBarPanel
        Me.cmnuLvw1 = New System.Windows.Forms.ContextMenu
        Me.mnuEliminar = New System.Windows.Forms.MenuItem
        Me.mnuCambiar = New System.Windows.Forms.MenuItem
        Me.mnukk3 = New System.Windows.Forms.MenuItem
        Me.mnuOrganizar = New System.Windows.Forms.MenuItem
        Me.mnukk2 = New System.Windows.Forms.MenuItem
        Me.mnuSalir_lvw1 = New System.Windows.Forms.MenuItem
        Me.imgl1 = New System.Windows.Forms.ImageList(Me.components)
        Me.Label2 = New System.Windows.Forms.Label
        Me.ModeloGrid = New System.Windows.Forms.DataGrid
        Me.IconoConexion = New System.Windows.Forms.Timer(Me.components)
        Me.sts2 = New System.Windows.Forms.StatusBar
        Me.st21 = New System.Windows.Forms.StatusBarPanel
        Me.st22 = New System.Windows.Forms.StatusBarPanel
        Me.st23 = New System.Windows.Forms.StatusBarPanel
        Me.MvtosTimer = New System.Windows.Forms.Timer(Me.components)
        Me.TimerchkIp = New System.Windows.Forms.Timer(Me.components)
        Me.btnConectar = New System.Windows.Forms.Button
        Me.DataGrid1 = New System.Windows.Forms.DataGridView
        Me.Inst = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.lblDesconectado = New System.Windows.Forms.Label
        Me.lblUniversal = New System.Windows.Forms.Label
        Me.lblProhibido = New System.Windows.Forms.Label
        Me.lblNormal = New System.Windows.Forms.Label
        Me.Mnu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.M1 = New System.Windows.Forms.ToolStripMenuItem
        Me.M2 = New System.Windows.Forms.ToolStripMenuItem
        Me.M3 = New System.Windows.Forms.ToolStripMenuItem
        Me.lblExpbloques = New System.Windows.Forms.Label
        Me.TimerControlAcceso = New System.Windows.Forms.Timer(Me.components)
        Me.NotifyIconEx = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.NotifyIconIm = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.PicLibreAcceso = New System.Windows.Forms.PictureBox
        Me.CentralLibreAcceso = New System.Windows.Forms.ComboBox
        Me.PictureRojo = New System.Windows.Forms.PictureBox
        Me.PictureVerde = New System.Windows.Forms.PictureBox
        Me.TimerParpadeo = New System.Windows.Forms.Timer(Me.components)
        Me.CuadroRojo = New System.Windows.Forms.Label
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.ButtonG4 = New System.Windows.Forms.Label
        Me.ButtonG3 = New System.Windows.Forms.Label
        Me.ButtonG2 = New System.Windows.Forms.Label
        Me.ButtonG1 = New System.Windows.Forms.Label
        Me.Button4 = New System.Windows.Forms.Label
        Me.Button3 = New System.Windows.Forms.Label
        Me.Button2 = New System.Windows.Forms.Label
        Me.Button1 = New System.Windows.Forms.Label
        Me.CentralPlan = New System.Windows.Forms.ComboBox
        Me.Plan4 = New System.Windows.Forms.Label
        Me.Plan3 = New System.Windows.Forms.Label
        Me.Plan2 = New System.Windows.Forms.Label
        Me.Plan1 = New System.Windows.Forms.Label
        Me.CuadroVerde = New System.Windows.Forms.Label
        Me.PictureVacio = New System.Windows.Forms.PictureBox
        Me.lblTitPlanes = New System.Windows.Forms.Label
        Me.lblTitEstado = New System.Windows.Forms.Label
        Me.picSalir.SuspendLayout()
        Me.Picture4.SuspendLayout()
        Me.fr1.SuspendLayout()
        CType(Me.Image2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.st1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.st2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.st3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.st4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.st5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.st6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.st7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ModeloGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.st21, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.st22, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.st23, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.Mnu.SuspendLayout()
        Me.Panel3.SuspendLayout()
        CType(Me.PicLibreAcceso, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureRojo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureVerde, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        CType(Me.PictureVacio, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'picSalir
        '
        Me.picSalir.BackColor = System.Drawing.SystemColors.Control
        Me.picSalir.BackgroundImage = CType(resources.GetObject("picSalir.BackgroundImage"), System.Drawing.Image)
        Me.picSalir.Controls.Add(Me.Label16)
        Me.picSalir.Cursor = System.Windows.Forms.Cursors.Default
        Me.picSalir.ForeColor = System.Drawing.SystemColors.ControlText
        Me.picSalir.Location = New System.Drawing.Point(1193, 2)
        Me.picSalir.Name = "picSalir"
        Me.picSalir.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.picSalir.Size = New System.Drawing.Size(141, 19)
        Me.picSalir.TabIndex = 13
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label16.ForeColor = System.Drawing.Color.Blue
        Me.Label16.Location = New System.Drawing.Point(57, 3)
        Me.Label16.Name = "Label16"
        Me.Label16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label16.Size = New System.Drawing.Size(27, 13)
        Me.Label16.TabIndex = 31
        Me.Label16.Text = "Salir"
        '
        'Picture4
        '
        Me.Picture4.BackColor = System.Drawing.Color.Red
        Me.Picture4.BackgroundImage = CType(resources.GetObject("Picture4.BackgroundImage"), System.Drawing.Image)
        Me.Picture4.Controls.Add(Me.Label15)
        Me.Picture4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Picture4.Location = New System.Drawing.Point(1052, 2)
        Me.Picture4.Name = "Picture4"
        Me.Picture4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture4.Size = New System.Drawing.Size(141, 19)
        Me.Picture4.TabIndex = 12
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label15.ForeColor = System.Drawing.Color.Blue
        Me.Label15.Location = New System.Drawing.Point(66, 3)
        Me.Label15.Name = "Label15"
        Me.Label15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label15.Size = New System.Drawing.Size(13, 13)
        Me.Label15.TabIndex = 30
        Me.Label15.Text = "?"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'fr1
        '
        Me.fr1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Int32), CType(CType(224, Byte), Int32), CType(CType(224, Byte), Int32))
        Me.fr1.Controls.Add(Me.lblLicencia)
        Me.fr1.Controls.Add(Me.TextBox1)
        Me.fr1.Controls.Add(Me.Label1)
        Me.fr1.Controls.Add(Me.lblEmpresa)
        Me.fr1.Controls.Add(Me.Line4)
        Me.fr1.Controls.Add(Me.Line6)
        Me.fr1.Controls.Add(Me.Versiones)
        Me.fr1.Controls.Add(Me.Line3)
        Me.fr1.Controls.Add(Me.Line2)
        Me.fr1.Controls.Add(Me.Line1)
        Me.fr1.Controls.Add(Me.Line7)
        Me.fr1.Controls.Add(Me.Line5)
        Me.fr1.Controls.Add(Me.Image2)
        Me.fr1.Cursor = System.Windows.Forms.Cursors.Default
        Me.fr1.ForeColor = System.Drawing.Color.Blue
        Me.fr1.Location = New System.Drawing.Point(1054, 27)
        Me.fr1.Name = "fr1"
        Me.fr1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fr1.Size = New System.Drawing.Size(283, 195)
        Me.fr1.TabIndex = 14
        Me.fr1.Text = "Tfno:"
        '
        'lblLicencia
        '
        Me.lblLicencia.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblLicencia.BackColor = System.Drawing.Color.Transparent
        Me.lblLicencia.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblLicencia.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblLicencia.Location = New System.Drawing.Point(95, 51)
        Me.lblLicencia.Name = "lblLicencia"
        Me.lblLicencia.Size = New System.Drawing.Size(175, 16)
        Me.lblLicencia.TabIndex = 48
        Me.lblLicencia.Text = "Versión"
        Me.lblLicencia.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(10, 67)
        Me.TextBox1.MaxLength = 800
        Me.TextBox1.Multiline = True
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBox1.Size = New System.Drawing.Size(263, 107)
        Me.TextBox1.TabIndex = 47
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(11, 51)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(69, 13)
        Me.Label1.TabIndex = 35
        Me.Label1.Text = "Anotaciones:"
        '
        'lblEmpresa
        '
        Me.lblEmpresa.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblEmpresa.AutoSize = True
        Me.lblEmpresa.BackColor = System.Drawing.Color.Transparent
        Me.lblEmpresa.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblEmpresa.ForeColor = System.Drawing.Color.Blue
        Me.lblEmpresa.Location = New System.Drawing.Point(38, 8)
        Me.lblEmpresa.Name = "lblEmpresa"
        Me.lblEmpresa.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblEmpresa.Size = New System.Drawing.Size(62, 13)
        Me.lblEmpresa.TabIndex = 32
        Me.lblEmpresa.Text = "Distribución"
        Me.lblEmpresa.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Line4
        '
        Me.Line4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Int32), CType(CType(128, Byte), Int32), CType(CType(0, Byte), Int32))
        Me.Line4.Location = New System.Drawing.Point(280, 0)
        Me.Line4.Name = "Line4"
        Me.Line4.Size = New System.Drawing.Size(1, 190)
        Me.Line4.TabIndex = 38
        '
        'Line6
        '
        Me.Line6.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Int32), CType(CType(128, Byte), Int32), CType(CType(128, Byte), Int32))
        Me.Line6.Location = New System.Drawing.Point(282, 3)
        Me.Line6.Name = "Line6"
        Me.Line6.Size = New System.Drawing.Size(1, 186)
        Me.Line6.TabIndex = 39
        '
        'Versiones
        '
        Me.Versiones.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Versiones.BackColor = System.Drawing.Color.Transparent
        Me.Versiones.Cursor = System.Windows.Forms.Cursors.Default
        Me.Versiones.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Versiones.Location = New System.Drawing.Point(95, 33)
        Me.Versiones.Name = "Versiones"
        Me.Versiones.Size = New System.Drawing.Size(175, 16)
        Me.Versiones.TabIndex = 15
        Me.Versiones.Text = "Versión"
        Me.Versiones.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Line3
        '
        Me.Line3.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Int32), CType(CType(192, Byte), Int32), CType(CType(192, Byte), Int32))
        Me.Line3.Location = New System.Drawing.Point(0, 185)
        Me.Line3.Name = "Line3"
        Me.Line3.Size = New System.Drawing.Size(286, 1)
        Me.Line3.TabIndex = 40
        '
        'Line2
        '
        Me.Line2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Int32), CType(CType(128, Byte), Int32), CType(CType(0, Byte), Int32))
        Me.Line2.Location = New System.Drawing.Point(0, 0)
        Me.Line2.Name = "Line2"
        Me.Line2.Size = New System.Drawing.Size(1, 191)
        Me.Line2.TabIndex = 41
        '
        'Line1
        '
        Me.Line1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Int32), CType(CType(128, Byte), Int32), CType(CType(0, Byte), Int32))
        Me.Line1.Location = New System.Drawing.Point(0, 0)
        Me.Line1.Name = "Line1"
        Me.Line1.Size = New System.Drawing.Size(280, 1)
        Me.Line1.TabIndex = 42
        '
        'Line7
        '
        Me.Line7.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Int32), CType(CType(128, Byte), Int32), CType(CType(0, Byte), Int32))
        Me.Line7.Location = New System.Drawing.Point(0, 191)
        Me.Line7.Name = "Line7"
        Me.Line7.Size = New System.Drawing.Size(282, 1)
        Me.Line7.TabIndex = 43
        '
        'Line5
        '
        Me.Line5.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Int32), CType(CType(128, Byte), Int32), CType(CType(128, Byte), Int32))
        Me.Line5.Location = New System.Drawing.Point(3, 189)
        Me.Line5.Name = "Line5"
        Me.Line5.Size = New System.Drawing.Size(283, 1)
        Me.Line5.TabIndex = 44
        '
        'Image2
        '
        Me.Image2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Image2.Image = CType(resources.GetObject("Image2.Image"), System.Drawing.Image)
        Me.Image2.Location = New System.Drawing.Point(3, 3)
        Me.Image2.Name = "Image2"
        Me.Image2.Size = New System.Drawing.Size(280, 29)
        Me.Image2.TabIndex = 46
        Me.Image2.TabStop = False
        '
        'frm1
        '
        Me.frm1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.frm1.BackColor = System.Drawing.Color.Red
        Me.frm1.Cursor = System.Windows.Forms.Cursors.SizeWE
        Me.frm1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frm1.Location = New System.Drawing.Point(297, 26)
        Me.frm1.Name = "frm1"
        Me.frm1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frm1.Size = New System.Drawing.Size(10, 669)
        Me.frm1.TabIndex = 4
        Me.frm1.Text = "Frame1"
        Me.frm1.Visible = False
        '
        'lblFondoBotones
        '
        Me.lblFondoBotones.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblFondoBotones.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Int32), CType(CType(128, Byte), Int32), CType(CType(255, Byte), Int32))
        Me.lblFondoBotones.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblFondoBotones.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFondoBotones.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblFondoBotones.Location = New System.Drawing.Point(0, 2)
        Me.lblFondoBotones.Name = "lblFondoBotones"
        Me.lblFondoBotones.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFondoBotones.Size = New System.Drawing.Size(1479, 19)
        Me.lblFondoBotones.TabIndex = 16
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuArchivo, Me.mnutvw1, Me.MY})
        '
        'mnuArchivo
        '
        Me.mnuArchivo.Index = 0
        Me.mnuArchivo.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.a, Me.mnuSalir})
        Me.mnuArchivo.Text = "&Archivo"
        Me.mnuArchivo.Visible = False
        '
        'a
        '
        Me.a.Index = 0
        Me.a.Text = "-"
        '
        'mnuSalir
        '
        Me.mnuSalir.Index = 1
        Me.mnuSalir.Shortcut = System.Windows.Forms.Shortcut.F3
        Me.mnuSalir.Text = "Salir"
        '
        'mnutvw1
        '
        Me.mnutvw1.Index = 1
        Me.mnutvw1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuEjecutarx, Me.mnuJAGx, Me.mnukk, Me.mnuSalir_tvw1})
        Me.mnutvw1.Text = "tvw1"
        Me.mnutvw1.Visible = False
        '
        'mnuEjecutarx
        '
        Me.mnuEjecutarx.Index = 0
        Me.mnuEjecutarx.Text = "Ejecutar"
        '
        'mnuJAGx
        '
        Me.mnuJAGx.Index = 1
        Me.mnuJAGx.Text = "Ver ejecutable"
        '
        'mnukk
        '
        Me.mnukk.Index = 2
        Me.mnukk.Text = "-"
        '
        'mnuSalir_tvw1
        '
        Me.mnuSalir_tvw1.Index = 3
        Me.mnuSalir_tvw1.Text = "Salir"
        '
        'MY
        '
        Me.MY.Index = 2
        Me.MY.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MYA, Me.MYC})
        Me.MY.Text = "?"
        Me.MY.Visible = False
        '
        'MYA
        '
        Me.MYA.Index = 0
        Me.MYA.Text = "Ayuda"
        Me.MYA.Visible = False
        '
        'MYC
        '
        Me.MYC.Index = 1
        Me.MYC.Text = "Acerca de ..."
        '
        'Tvw1
        '
        Me.Tvw1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Tvw1.FullRowSelect = True
        Me.Tvw1.HotTracking = True
        Me.Tvw1.Location = New System.Drawing.Point(0, 27)
        Me.Tvw1.Name = "Tvw1"
        Me.Tvw1.Size = New System.Drawing.Size(285, 668)
        Me.Tvw1.TabIndex = 34
        '
        'cmnuTvw1
        '
        Me.cmnuTvw1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuFavorito, Me.mnuEjecutar, Me.mnuJAG, Me.MenuItem4, Me.MenuItem5})
        '
        'mnuFavorito
        '
        Me.mnuFavorito.Index = 0
        Me.mnuFavorito.Text = "Marcar como Favorito"
        '
        'mnuEjecutar
        '
        Me.mnuEjecutar.Index = 1
        Me.mnuEjecutar.Text = "Ejecutar"
        '
        'mnuJAG
        '
        Me.mnuJAG.Index = 2
        Me.mnuJAG.Text = "Ver Ejecutable"
        '
        'MenuItem4
        '
        Me.MenuItem4.Index = 3
        Me.MenuItem4.Text = "-"
        '
        'MenuItem5
        '
        Me.MenuItem5.Index = 4
        Me.MenuItem5.Text = "Cerrar"
        '
        'sts1
        '
        Me.sts1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.sts1.Dock = System.Windows.Forms.DockStyle.None
        Me.sts1.Location = New System.Drawing.Point(0, 719)
        Me.sts1.Name = "sts1"
        Me.sts1.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.st1, Me.st2, Me.st3, Me.st4, Me.st5, Me.st6, Me.st7})
        Me.sts1.ShowPanels = True
        Me.sts1.Size = New System.Drawing.Size(1479, 22)
        Me.sts1.TabIndex = 35
        Me.sts1.Text = "StatusBar1"
        '
        'st1
        '
        Me.st1.Name = "st1"
        Me.st1.Width = 10
        '
        'st2
        '
        Me.st2.Name = "st2"
        Me.st2.Width = 200
        '
        'st3
        '
        Me.st3.Name = "st3"
        Me.st3.Width = 10
        '
        'st4
        '
        Me.st4.Name = "st4"
        Me.st4.Width = 200
        '
        'st5
        '
        Me.st5.Icon = CType(resources.GetObject("st5.Icon"), System.Drawing.Icon)
        Me.st5.Name = "st5"
        Me.st5.Width = 160
        '
        'st6
        '
        Me.st6.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.st6.Name = "st6"
        '
        'st7
        '
        Me.st7.Name = "st7"
        Me.st7.Width = 800
        '
        'cmnuLvw1
        '
        Me.cmnuLvw1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuEliminar, Me.mnuCambiar, Me.mnukk3, Me.mnuOrganizar, Me.mnukk2, Me.mnuSalir_lvw1})
        '
        'mnuEliminar
        '
        Me.mnuEliminar.Index = 0
        Me.mnuEliminar.Text = "Eliminar Favorito"
        '
        'mnuCambiar
        '
        Me.mnuCambiar.Index = 1
        Me.mnuCambiar.Text = "Cambiar Nombre"
        '
        'mnukk3
        '
        Me.mnukk3.Index = 2
        Me.mnukk3.Text = "-"
        '
        'mnuOrganizar
        '
        Me.mnuOrganizar.Index = 3
        Me.mnuOrganizar.Text = "Organizar Favoritos"
        '
        'mnukk2
        '
        Me.mnukk2.Index = 4
        Me.mnukk2.Text = "-"
        '
        'mnuSalir_lvw1
        '
        Me.mnuSalir_lvw1.Index = 5
        Me.mnuSalir_lvw1.Text = "Salir"
        '
        'imgl1
        '
        Me.imgl1.ImageStream = CType(resources.GetObject("imgl1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgl1.TransparentColor = System.Drawing.Color.Transparent
        Me.imgl1.Images.SetKeyName(0, "")
        Me.imgl1.Images.SetKeyName(1, "")
        Me.imgl1.Images.SetKeyName(2, "")
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.Color.Red
        Me.Label2.Location = New System.Drawing.Point(590, 291)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(79, 13)
        Me.Label2.TabIndex = 138
        Me.Label2.Text = "Modelo de Grid"
        Me.Label2.Visible = False
        '
        'ModeloGrid
        '
        Me.ModeloGrid.AlternatingBackColor = System.Drawing.Color.Lavender
        Me.ModeloGrid.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ModeloGrid.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ModeloGrid.BackgroundColor = System.Drawing.Color.LightGray
        Me.ModeloGrid.CaptionBackColor = System.Drawing.Color.LightSteelBlue
        Me.ModeloGrid.CaptionFont = New System.Drawing.Font("Microsoft Sans Serif", 8.0!)
        Me.ModeloGrid.CaptionForeColor = System.Drawing.Color.MidnightBlue
        Me.ModeloGrid.CaptionText = "Detalle de la factura"
        Me.ModeloGrid.CaptionVisible = False
        Me.ModeloGrid.DataMember = ""
        Me.ModeloGrid.FlatMode = True
        Me.ModeloGrid.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!)
        Me.ModeloGrid.ForeColor = System.Drawing.Color.MidnightBlue
        Me.ModeloGrid.GridLineColor = System.Drawing.Color.Gainsboro
        Me.ModeloGrid.HeaderBackColor = System.Drawing.Color.LightSteelBlue
        Me.ModeloGrid.HeaderFont = New System.Drawing.Font("Microsoft Sans Serif", 8.0!)
        Me.ModeloGrid.HeaderForeColor = System.Drawing.Color.MidnightBlue
        Me.ModeloGrid.LinkColor = System.Drawing.Color.Teal
        Me.ModeloGrid.Location = New System.Drawing.Point(343, 75)
        Me.ModeloGrid.Name = "ModeloGrid"
        Me.ModeloGrid.ParentRowsBackColor = System.Drawing.Color.Gainsboro
        Me.ModeloGrid.ParentRowsForeColor = System.Drawing.Color.MidnightBlue
        Me.ModeloGrid.ReadOnly = True
        Me.ModeloGrid.SelectionBackColor = System.Drawing.Color.PowderBlue
        Me.ModeloGrid.SelectionForeColor = System.Drawing.Color.Black
        Me.ModeloGrid.Size = New System.Drawing.Size(504, 108)
        Me.ModeloGrid.TabIndex = 137
        Me.ModeloGrid.Visible = False
        '
        'IconoConexion
        '
        Me.IconoConexion.Interval = 400
        '
        'sts2
        '
        Me.sts2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.sts2.Dock = System.Windows.Forms.DockStyle.None
        Me.sts2.Location = New System.Drawing.Point(0, 697)
        Me.sts2.Name = "sts2"
        Me.sts2.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.st21, Me.st22, Me.st23})
        Me.sts2.ShowPanels = True
        Me.sts2.Size = New System.Drawing.Size(1143, 22)
        Me.sts2.TabIndex = 139
        Me.sts2.Text = "StatusBar1"
        Me.sts2.Visible = False
        '
        'st21
        '
        Me.st21.Icon = CType(resources.GetObject("st21.Icon"), System.Drawing.Icon)
        Me.st21.Name = "st21"
        Me.st21.Width = 300
        '
        'st22
        '
        Me.st22.Icon = CType(resources.GetObject("st22.Icon"), System.Drawing.Icon)
        Me.st22.Name = "st22"
        Me.st22.Width = 250
        '
        'st23
        '
        Me.st23.Icon = CType(resources.GetObject("st23.Icon"), System.Drawing.Icon)
        Me.st23.Name = "st23"
        Me.st23.ToolTipText = "Sistemas Ejemplo S. L. - Créditos"
        '
        'TimerchkIp
        '
        Me.TimerchkIp.Interval = 4000
        '
        'btnConectar
        '
        Me.btnConectar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnConectar.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.btnConectar.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnConectar.Location = New System.Drawing.Point(445, 722)
        Me.btnConectar.Name = "btnConectar"
        Me.btnConectar.Size = New System.Drawing.Size(133, 20)
        Me.btnConectar.TabIndex = 140
        Me.btnConectar.Text = "Connect..."
        Me.btnConectar.UseVisualStyleBackColor = False
        '
        'DataGrid1
        '
        Me.DataGrid1.AllowUserToAddRows = False
        Me.DataGrid1.AllowUserToDeleteRows = False
        Me.DataGrid1.AllowUserToResizeRows = False
        DataGridViewCellStyle4.BackColor = System.Drawing.Color.White
        Me.DataGrid1.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle4
        Me.DataGrid1.BackgroundColor = System.Drawing.Color.White
        Me.DataGrid1.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.Disable
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGrid1.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle5
        Me.DataGrid1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGrid1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Inst})
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.Color.Navy
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.Color.White
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.Color.Navy
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGrid1.DefaultCellStyle = DataGridViewCellStyle6
        Me.DataGrid1.GridColor = System.Drawing.Color.White
        Me.DataGrid1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.DataGrid1.Location = New System.Drawing.Point(989, 228)
        Me.DataGrid1.MultiSelect = False
        Me.DataGrid1.Name = "DataGrid1"
        Me.DataGrid1.ReadOnly = True
        Me.DataGrid1.RowTemplate.ReadOnly = True
        Me.DataGrid1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.DataGrid1.ShowCellErrors = False
        Me.DataGrid1.ShowCellToolTips = False
        Me.DataGrid1.ShowEditingIcon = False
        Me.DataGrid1.ShowRowErrors = False
        Me.DataGrid1.Size = New System.Drawing.Size(348, 269)
        Me.DataGrid1.TabIndex = 141
        '
        'Inst
        '
        Me.Inst.HeaderText = "Instalación"
        Me.Inst.Name = "Inst"
        Me.Inst.ReadOnly = True
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.lblDesconectado)
        Me.Panel1.Controls.Add(Me.lblUniversal)
        Me.Panel1.Controls.Add(Me.lblProhibido)
        Me.Panel1.Controls.Add(Me.lblNormal)
        Me.Panel1.Location = New System.Drawing.Point(498, 522)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(226, 123)
        Me.Panel1.TabIndex = 142
        Me.Panel1.Visible = False
        '
        'lblDesconectado
        '
        Me.lblDesconectado.AutoSize = True
        Me.lblDesconectado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDesconectado.ForeColor = System.Drawing.Color.Gray
        Me.lblDesconectado.Location = New System.Drawing.Point(45, 94)
        Me.lblDesconectado.Name = "lblDesconectado"
        Me.lblDesconectado.Size = New System.Drawing.Size(108, 13)
        Me.lblDesconectado.TabIndex = 3
        Me.lblDesconectado.Text = "DESCONECTADO"
        '
        'lblUniversal
        '
        Me.lblUniversal.AutoSize = True
        Me.lblUniversal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUniversal.ForeColor = System.Drawing.Color.Olive
        Me.lblUniversal.Location = New System.Drawing.Point(45, 70)
        Me.lblUniversal.Name = "lblUniversal"
        Me.lblUniversal.Size = New System.Drawing.Size(130, 13)
        Me.lblUniversal.TabIndex = 2
        Me.lblUniversal.Text = "ACCESO UNIVERSAL"
        '
        'lblProhibido
        '
        Me.lblProhibido.AutoSize = True
        Me.lblProhibido.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProhibido.ForeColor = System.Drawing.Color.Red
        Me.lblProhibido.Location = New System.Drawing.Point(45, 45)
        Me.lblProhibido.Name = "lblProhibido"
        Me.lblProhibido.Size = New System.Drawing.Size(129, 13)
        Me.lblProhibido.TabIndex = 1
        Me.lblProhibido.Text = "ACCESO PROHIBIDO"
        '
        'lblNormal
        '
        Me.lblNormal.AutoSize = True
        Me.lblNormal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNormal.ForeColor = System.Drawing.Color.Green
        Me.lblNormal.Location = New System.Drawing.Point(43, 20)
        Me.lblNormal.Name = "lblNormal"
        Me.lblNormal.Size = New System.Drawing.Size(112, 13)
        Me.lblNormal.TabIndex = 0
        Me.lblNormal.Text = "ACCESO NORMAL"
        '
        'Mnu
        '
        Me.Mnu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.M1, Me.M2, Me.M3})
        Me.Mnu.Name = "ContextMenuStrip1"
        Me.Mnu.Size = New System.Drawing.Size(193, 70)
        '
        'M1
        '
        Me.M1.Name = "M1"
        Me.M1.Size = New System.Drawing.Size(192, 22)
        Me.M1.Text = "Activar Acceso Normal"
        '
        'M2
        '
        Me.M2.Name = "M2"
        Me.M2.Size = New System.Drawing.Size(192, 22)
        Me.M2.Text = "Activar Acceso Prohibido"
        '
        'M3
        '
        Me.M3.Name = "M3"
        Me.M3.Size = New System.Drawing.Size(192, 22)
        Me.M3.Text = "Activar Acceso Universal"
        '
        'lblExpbloques
        '
        Me.lblExpbloques.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblExpbloques.BackColor = System.Drawing.SystemColors.Control
        Me.lblExpbloques.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblExpbloques.ForeColor = System.Drawing.Color.Red
        Me.lblExpbloques.Location = New System.Drawing.Point(684, 722)
        Me.lblExpbloques.Name = "lblExpbloques"
        Me.lblExpbloques.Size = New System.Drawing.Size(385, 16)
        Me.lblExpbloques.TabIndex = 143
        Me.lblExpbloques.Text = "Label3"
        Me.lblExpbloques.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TimerControlAcceso
        '
        Me.TimerControlAcceso.Interval = SEGUNDOS_REFRESCO_ACCESO
        '
        'NotifyIconEx
        '
        Me.NotifyIconEx.Icon = CType(resources.GetObject("NotifyIconEx.Icon"), System.Drawing.Icon)
        Me.NotifyIconEx.Text = "NotifyIcon1"
        '
        'NotifyIconIm
        '
        Me.NotifyIconIm.Icon = CType(resources.GetObject("NotifyIconIm.Icon"), System.Drawing.Icon)
        Me.NotifyIconIm.Text = "NotifyIcon2"
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.White
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.PicLibreAcceso)
        Me.Panel3.Controls.Add(Me.CentralLibreAcceso)
        Me.Panel3.Location = New System.Drawing.Point(1171, 551)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(160, 140)
        Me.Panel3.TabIndex = 217
        '
        'PicLibreAcceso
        '
        Me.PicLibreAcceso.Location = New System.Drawing.Point(27, 31)
        Me.PicLibreAcceso.Name = "PicLibreAcceso"
        Me.PicLibreAcceso.Size = New System.Drawing.Size(96, 90)
        Me.PicLibreAcceso.TabIndex = 0
        Me.PicLibreAcceso.TabStop = False
        '
        'CentralLibreAcceso
        '
        Me.CentralLibreAcceso.BackColor = System.Drawing.Color.Lavender
        Me.CentralLibreAcceso.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CentralLibreAcceso.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CentralLibreAcceso.FormattingEnabled = True
        Me.CentralLibreAcceso.Location = New System.Drawing.Point(0, 0)
        Me.CentralLibreAcceso.Name = "CentralLibreAcceso"
        Me.CentralLibreAcceso.Size = New System.Drawing.Size(158, 21)
        Me.CentralLibreAcceso.TabIndex = 214
        '
        'PictureRojo
        '
        Me.PictureRojo.Image = CType(resources.GetObject("PictureRojo.Image"), System.Drawing.Image)
        Me.PictureRojo.Location = New System.Drawing.Point(738, 253)
        Me.PictureRojo.Name = "PictureRojo"
        Me.PictureRojo.Size = New System.Drawing.Size(109, 107)
        Me.PictureRojo.TabIndex = 218
        Me.PictureRojo.TabStop = False
        Me.PictureRojo.Visible = False
        '
        'PictureVerde
        '
        Me.PictureVerde.Image = CType(resources.GetObject("PictureVerde.Image"), System.Drawing.Image)
        Me.PictureVerde.Location = New System.Drawing.Point(738, 359)
        Me.PictureVerde.Name = "PictureVerde"
        Me.PictureVerde.Size = New System.Drawing.Size(109, 107)
        Me.PictureVerde.TabIndex = 219
        Me.PictureVerde.TabStop = False
        Me.PictureVerde.Visible = False
        '
        'TimerParpadeo
        '
        Me.TimerParpadeo.Interval = 500
        '
        'CuadroRojo
        '
        Me.CuadroRojo.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Int32), CType(CType(192, Byte), Int32), CType(CType(0, Byte), Int32))
        Me.CuadroRojo.Location = New System.Drawing.Point(1168, 518)
        Me.CuadroRojo.Name = "CuadroRojo"
        Me.CuadroRojo.Size = New System.Drawing.Size(166, 177)
        Me.CuadroRojo.TabIndex = 222
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.White
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.ButtonG4)
        Me.Panel2.Controls.Add(Me.ButtonG3)
        Me.Panel2.Controls.Add(Me.ButtonG2)
        Me.Panel2.Controls.Add(Me.ButtonG1)
        Me.Panel2.Controls.Add(Me.Button4)
        Me.Panel2.Controls.Add(Me.Button3)
        Me.Panel2.Controls.Add(Me.Button2)
        Me.Panel2.Controls.Add(Me.Button1)
        Me.Panel2.Controls.Add(Me.CentralPlan)
        Me.Panel2.Controls.Add(Me.Plan4)
        Me.Panel2.Controls.Add(Me.Plan3)
        Me.Panel2.Controls.Add(Me.Plan2)
        Me.Panel2.Controls.Add(Me.Plan1)
        Me.Panel2.Location = New System.Drawing.Point(991, 550)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(160, 140)
        Me.Panel2.TabIndex = 216
        '
        'ButtonG4
        '
        Me.ButtonG4.BackColor = System.Drawing.Color.Silver
        Me.ButtonG4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonG4.Location = New System.Drawing.Point(128, 109)
        Me.ButtonG4.Name = "ButtonG4"
        Me.ButtonG4.Size = New System.Drawing.Size(45, 20)
        Me.ButtonG4.TabIndex = 231
        Me.ButtonG4.Text = "Exit"
        Me.ButtonG4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ButtonG3
        '
        Me.ButtonG3.BackColor = System.Drawing.Color.Silver
        Me.ButtonG3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonG3.Location = New System.Drawing.Point(128, 83)
        Me.ButtonG3.Name = "ButtonG3"
        Me.ButtonG3.Size = New System.Drawing.Size(45, 20)
        Me.ButtonG3.TabIndex = 230
        Me.ButtonG3.Text = "Exit"
        Me.ButtonG3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ButtonG2
        '
        Me.ButtonG2.BackColor = System.Drawing.Color.Silver
        Me.ButtonG2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonG2.Location = New System.Drawing.Point(128, 57)
        Me.ButtonG2.Name = "ButtonG2"
        Me.ButtonG2.Size = New System.Drawing.Size(45, 20)
        Me.ButtonG2.TabIndex = 229
        Me.ButtonG2.Text = "Exit"
        Me.ButtonG2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ButtonG1
        '
        Me.ButtonG1.BackColor = System.Drawing.Color.Silver
        Me.ButtonG1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonG1.Location = New System.Drawing.Point(128, 31)
        Me.ButtonG1.Name = "ButtonG1"
        Me.ButtonG1.Size = New System.Drawing.Size(45, 20)
        Me.ButtonG1.TabIndex = 228
        Me.ButtonG1.Text = "Exit"
        Me.ButtonG1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Button4
        '
        Me.Button4.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Int32), CType(CType(0, Byte), Int32), CType(CType(0, Byte), Int32))
        Me.Button4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Button4.ForeColor = System.Drawing.Color.White
        Me.Button4.Location = New System.Drawing.Point(94, 109)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(45, 20)
        Me.Button4.TabIndex = 227
        Me.Button4.Text = "Exit"
        Me.Button4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Button3
        '
        Me.Button3.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Int32), CType(CType(0, Byte), Int32), CType(CType(0, Byte), Int32))
        Me.Button3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Button3.ForeColor = System.Drawing.Color.White
        Me.Button3.Location = New System.Drawing.Point(94, 83)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(45, 20)
        Me.Button3.TabIndex = 226
        Me.Button3.Text = "Exit"
        Me.Button3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Button2
        '
        Me.Button2.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Int32), CType(CType(0, Byte), Int32), CType(CType(0, Byte), Int32))
        Me.Button2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Button2.ForeColor = System.Drawing.Color.White
        Me.Button2.Location = New System.Drawing.Point(94, 57)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(45, 20)
        Me.Button2.TabIndex = 225
        Me.Button2.Text = "Exit"
        Me.Button2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Int32), CType(CType(0, Byte), Int32), CType(CType(0, Byte), Int32))
        Me.Button1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Button1.ForeColor = System.Drawing.Color.White
        Me.Button1.Location = New System.Drawing.Point(94, 31)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(45, 20)
        Me.Button1.TabIndex = 224
        Me.Button1.Text = "Exit"
        Me.Button1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CentralPlan
        '
        Me.CentralPlan.BackColor = System.Drawing.Color.Lavender
        Me.CentralPlan.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CentralPlan.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CentralPlan.FormattingEnabled = True
        Me.CentralPlan.Location = New System.Drawing.Point(0, 0)
        Me.CentralPlan.Name = "CentralPlan"
        Me.CentralPlan.Size = New System.Drawing.Size(158, 21)
        Me.CentralPlan.TabIndex = 213
        '
        'Plan4
        '
        Me.Plan4.AutoSize = True
        Me.Plan4.Location = New System.Drawing.Point(14, 113)
        Me.Plan4.Name = "Plan4"
        Me.Plan4.Size = New System.Drawing.Size(62, 13)
        Me.Plan4.TabIndex = 3
        Me.Plan4.Text = "PLAN4XXX"
        Me.Plan4.Visible = False
        '
        'Plan3
        '
        Me.Plan3.AutoSize = True
        Me.Plan3.Location = New System.Drawing.Point(14, 87)
        Me.Plan3.Name = "Plan3"
        Me.Plan3.Size = New System.Drawing.Size(62, 13)
        Me.Plan3.TabIndex = 2
        Me.Plan3.Text = "PLAN3XXX"
        Me.Plan3.Visible = False
        '
        'Plan2
        '
        Me.Plan2.AutoSize = True
        Me.Plan2.Location = New System.Drawing.Point(14, 61)
        Me.Plan2.Name = "Plan2"
        Me.Plan2.Size = New System.Drawing.Size(62, 13)
        Me.Plan2.TabIndex = 1
        Me.Plan2.Text = "PLAN2XXX"
        Me.Plan2.Visible = False
        '
        'Plan1
        '
        Me.Plan1.AutoSize = True
        Me.Plan1.Location = New System.Drawing.Point(14, 35)
        Me.Plan1.Name = "Plan1"
        Me.Plan1.Size = New System.Drawing.Size(62, 13)
        Me.Plan1.TabIndex = 0
        Me.Plan1.Text = "PLAN1XXX"
        Me.Plan1.Visible = False
        '
        'CuadroVerde
        '
        Me.CuadroVerde.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Int32), CType(CType(0, Byte), Int32), CType(CType(0, Byte), Int32))
        Me.CuadroVerde.Location = New System.Drawing.Point(988, 518)
        Me.CuadroVerde.Name = "CuadroVerde"
        Me.CuadroVerde.Size = New System.Drawing.Size(166, 176)
        Me.CuadroVerde.TabIndex = 223
        '
        'PictureVacio
        '
        Me.PictureVacio.Location = New System.Drawing.Point(751, 472)
        Me.PictureVacio.Name = "PictureVacio"
        Me.PictureVacio.Size = New System.Drawing.Size(96, 90)
        Me.PictureVacio.TabIndex = 224
        Me.PictureVacio.TabStop = False
        Me.PictureVacio.Visible = False
        '
        'lblTitPlanes
        '
        Me.lblTitPlanes.BackColor = System.Drawing.Color.LightSteelBlue
        Me.lblTitPlanes.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTitPlanes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitPlanes.Location = New System.Drawing.Point(992, 521)
        Me.lblTitPlanes.Name = "lblTitPlanes"
        Me.lblTitPlanes.Size = New System.Drawing.Size(159, 30)
        Me.lblTitPlanes.TabIndex = 225
        Me.lblTitPlanes.Text = "Estados de Planes de Evacuación"
        Me.lblTitPlanes.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblTitPlanes.Visible = False
        '
        'lblTitEstado
        '
        Me.lblTitEstado.BackColor = System.Drawing.Color.LightSteelBlue
        Me.lblTitEstado.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTitEstado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitEstado.Location = New System.Drawing.Point(1171, 522)
        Me.lblTitEstado.Name = "lblTitEstado"
        Me.lblTitEstado.Size = New System.Drawing.Size(160, 30)
        Me.lblTitEstado.TabIndex = 226
        Me.lblTitEstado.Text = "Estados de Libre Acceso"
        Me.lblTitEstado.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblTitEstado.Visible = False
        '
        'Ctrl001
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.Lavender
        Me.ClientSize = New System.Drawing.Size(1479, 741)
        Me.Controls.Add(Me.lblTitEstado)
        Me.Controls.Add(Me.lblTitPlanes)
        Me.Controls.Add(Me.PictureVacio)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.CuadroRojo)
        Me.Controls.Add(Me.PictureVerde)
        Me.Controls.Add(Me.PictureRojo)
        Me.Controls.Add(Me.DataGrid1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.btnConectar)
        Me.Controls.Add(Me.lblExpbloques)
        Me.Controls.Add(Me.sts2)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.ModeloGrid)
        Me.Controls.Add(Me.sts1)
        Me.Controls.Add(Me.picSalir)
        Me.Controls.Add(Me.Picture4)
        Me.Controls.Add(Me.fr1)
        Me.Controls.Add(Me.frm1)
        Me.Controls.Add(Me.lblFondoBotones)
        Me.Controls.Add(Me.Tvw1)
        Me.Controls.Add(Me.CuadroVerde)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(4, 23)
        Me.Name = "Ctrl001"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "LOG-EV1"
        Me.WindowState = System.Windows.Forms.FormWindowState.Minimized
        Me.picSalir.ResumeLayout(False)
        Me.picSalir.PerformLayout()
        Me.Picture4.ResumeLayout(False)
        Me.Picture4.PerformLayout()
        Me.fr1.ResumeLayout(False)
        Me.fr1.PerformLayout()
        CType(Me.Image2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.st1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.st2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.st3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.st4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.st5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.st6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.st7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ModeloGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.st21, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.st22, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.st23, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Mnu.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        CType(Me.PicLibreAcceso, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureRojo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureVerde, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.PictureVacio, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
