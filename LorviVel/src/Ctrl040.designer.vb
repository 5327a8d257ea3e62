<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Ctrl040
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents Command2 As System.Windows.Forms.Button
	Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
	Friend WithEvents Archivo As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents Salir As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
	Friend WithEvents Barra As System.Windows.Forms.ProgressBar
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents ComboSites As System.Windows.Forms.ComboBox
	Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
	Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
	Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
	Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
	Friend WithEvents Label8 As System.Windows.Forms.Label
	Friend WithEvents Label7 As System.Windows.Forms.Label
	Friend WithEvents ComboGrupo1 As System.Windows.Forms.ComboBox
	Friend WithEvents ComboControlZona1 As System.Windows.Forms.ComboBox
	Friend WithEvents Label10 As System.Windows.Forms.Label
	Friend WithEvents Label11 As System.Windows.Forms.Label
	Friend WithEvents ComboGrupo2 As System.Windows.Forms.ComboBox
	Friend WithEvents ComboControlZona2 As System.Windows.Forms.ComboBox
	Friend WithEvents Label13 As System.Windows.Forms.Label
	Friend WithEvents Label14 As System.Windows.Forms.Label
	Friend WithEvents ComboGrupo3 As System.Windows.Forms.ComboBox
	Friend WithEvents ComboControlZona3 As System.Windows.Forms.ComboBox
	Friend WithEvents Label16 As System.Windows.Forms.Label
	Friend WithEvents Label17 As System.Windows.Forms.Label
	Friend WithEvents ComboGrupo4 As System.Windows.Forms.ComboBox
	Friend WithEvents ComboControlZona4 As System.Windows.Forms.ComboBox
	Friend WithEvents imgl1 As System.Windows.Forms.ImageList
    Friend WithEvents Tvw As System.Windows.Forms.TreeView
    Public WithEvents btnBorrar As System.Windows.Forms.Button
    Friend WithEvents Mnu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents M1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents M2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents M3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents M4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents M5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents ComboNivel1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents ComboNivel2 As System.Windows.Forms.ComboBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents ComboNivel3 As System.Windows.Forms.ComboBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents ComboNivel4 As System.Windows.Forms.ComboBox
    Public WithEvents Command3 As System.Windows.Forms.Button
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Ctrl040))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Command2 = New System.Windows.Forms.Button()
        Me.Command3 = New System.Windows.Forms.Button()
        Me.btnBorrar = New System.Windows.Forms.Button()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.Archivo = New System.Windows.Forms.ToolStripMenuItem()
        Me.Salir = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.Barra = New System.Windows.Forms.ProgressBar()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ComboSites = New System.Windows.Forms.ComboBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.ComboGrupo1 = New System.Windows.Forms.ComboBox()
        Me.ComboControlZona1 = New System.Windows.Forms.ComboBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.ComboGrupo2 = New System.Windows.Forms.ComboBox()
        Me.ComboControlZona2 = New System.Windows.Forms.ComboBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.ComboGrupo3 = New System.Windows.Forms.ComboBox()
        Me.ComboControlZona3 = New System.Windows.Forms.ComboBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.ComboGrupo4 = New System.Windows.Forms.ComboBox()
        Me.ComboControlZona4 = New System.Windows.Forms.ComboBox()
        Me.imgl1 = New System.Windows.Forms.ImageList(Me.components)
        Me.Tvw = New System.Windows.Forms.TreeView()
        Me.Mnu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.M1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.M2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.M3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.M4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.M5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.ComboNivel1 = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.ComboNivel2 = New System.Windows.Forms.ComboBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.ComboNivel3 = New System.Windows.Forms.ComboBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.ComboNivel4 = New System.Windows.Forms.ComboBox()
        Me.MenuStrip1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.Mnu.SuspendLayout()
        Me.SuspendLayout()
        '
        'Command2
        '
        Me.Command2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Command2.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Command2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command2.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Command2.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command2.Image = CType(resources.GetObject("Command2.Image"), System.Drawing.Image)
        Me.Command2.Location = New System.Drawing.Point(665, 44)
        Me.Command2.Name = "Command2"
        Me.Command2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command2.Size = New System.Drawing.Size(40, 40)
        Me.Command2.TabIndex = 6
        Me.Command2.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.Command2, "Cancelar")
        Me.Command2.UseVisualStyleBackColor = False
        '
        'Command3
        '
        Me.Command3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Command3.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Command3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command3.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command3.Image = CType(resources.GetObject("Command3.Image"), System.Drawing.Image)
        Me.Command3.Location = New System.Drawing.Point(626, 44)
        Me.Command3.Name = "Command3"
        Me.Command3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command3.Size = New System.Drawing.Size(40, 40)
        Me.Command3.TabIndex = 5
        Me.Command3.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.Command3, "Aceptar")
        Me.Command3.UseVisualStyleBackColor = False
        '
        'btnBorrar
        '
        Me.btnBorrar.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnBorrar.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnBorrar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnBorrar.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnBorrar.Image = CType(resources.GetObject("btnBorrar.Image"), System.Drawing.Image)
        Me.btnBorrar.Location = New System.Drawing.Point(704, 44)
        Me.btnBorrar.Name = "btnBorrar"
        Me.btnBorrar.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnBorrar.Size = New System.Drawing.Size(40, 40)
        Me.btnBorrar.TabIndex = 83
        Me.btnBorrar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.btnBorrar, "Aceptar")
        Me.btnBorrar.UseVisualStyleBackColor = False
        Me.btnBorrar.Visible = False
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Archivo})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(742, 24)
        Me.MenuStrip1.TabIndex = 13
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'Archivo
        '
        Me.Archivo.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Salir})
        Me.Archivo.Name = "Archivo"
        Me.Archivo.Size = New System.Drawing.Size(55, 20)
        Me.Archivo.Text = "Archivo"
        '
        'Salir
        '
        Me.Salir.Name = "Salir"
        Me.Salir.ShortcutKeys = System.Windows.Forms.Keys.F3
        Me.Salir.Size = New System.Drawing.Size(113, 22)
        Me.Salir.Text = "Salir"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'Barra
        '
        Me.Barra.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Barra.Location = New System.Drawing.Point(22, 598)
        Me.Barra.Name = "Barra"
        Me.Barra.Size = New System.Drawing.Size(687, 15)
        Me.Barra.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.Barra.TabIndex = 43
        Me.Barra.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(21, 47)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(39, 13)
        Me.Label1.TabIndex = 46
        Me.Label1.Text = "Label1"
        '
        'ComboSites
        '
        Me.ComboSites.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboSites.FormattingEnabled = True
        Me.ComboSites.Location = New System.Drawing.Point(80, 44)
        Me.ComboSites.Name = "ComboSites"
        Me.ComboSites.Size = New System.Drawing.Size(294, 21)
        Me.ComboSites.TabIndex = 47
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.ComboGrupo1)
        Me.GroupBox1.Controls.Add(Me.ComboControlZona1)
        Me.GroupBox1.Location = New System.Drawing.Point(24, 160)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(354, 100)
        Me.GroupBox1.TabIndex = 76
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "GroupBox1"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(89, 62)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(39, 13)
        Me.Label8.TabIndex = 72
        Me.Label8.Text = "Label8"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(89, 35)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(39, 13)
        Me.Label7.TabIndex = 71
        Me.Label7.Text = "Label7"
        '
        'ComboGrupo1
        '
        Me.ComboGrupo1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboGrupo1.FormattingEnabled = True
        Me.ComboGrupo1.Location = New System.Drawing.Point(176, 59)
        Me.ComboGrupo1.Name = "ComboGrupo1"
        Me.ComboGrupo1.Size = New System.Drawing.Size(162, 21)
        Me.ComboGrupo1.TabIndex = 69
        '
        'ComboControlZona1
        '
        Me.ComboControlZona1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboControlZona1.FormattingEnabled = True
        Me.ComboControlZona1.Location = New System.Drawing.Point(176, 32)
        Me.ComboControlZona1.Name = "ComboControlZona1"
        Me.ComboControlZona1.Size = New System.Drawing.Size(68, 21)
        Me.ComboControlZona1.TabIndex = 68
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label10)
        Me.GroupBox2.Controls.Add(Me.Label11)
        Me.GroupBox2.Controls.Add(Me.ComboGrupo2)
        Me.GroupBox2.Controls.Add(Me.ComboControlZona2)
        Me.GroupBox2.Location = New System.Drawing.Point(24, 266)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(354, 101)
        Me.GroupBox2.TabIndex = 77
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "GroupBox2"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(89, 35)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(45, 13)
        Me.Label10.TabIndex = 74
        Me.Label10.Text = "Label10"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(89, 62)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(45, 13)
        Me.Label11.TabIndex = 73
        Me.Label11.Text = "Label11"
        '
        'ComboGrupo2
        '
        Me.ComboGrupo2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboGrupo2.FormattingEnabled = True
        Me.ComboGrupo2.Location = New System.Drawing.Point(176, 59)
        Me.ComboGrupo2.Name = "ComboGrupo2"
        Me.ComboGrupo2.Size = New System.Drawing.Size(162, 21)
        Me.ComboGrupo2.TabIndex = 72
        '
        'ComboControlZona2
        '
        Me.ComboControlZona2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboControlZona2.FormattingEnabled = True
        Me.ComboControlZona2.Location = New System.Drawing.Point(176, 32)
        Me.ComboControlZona2.Name = "ComboControlZona2"
        Me.ComboControlZona2.Size = New System.Drawing.Size(68, 21)
        Me.ComboControlZona2.TabIndex = 71
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label13)
        Me.GroupBox3.Controls.Add(Me.Label14)
        Me.GroupBox3.Controls.Add(Me.ComboGrupo3)
        Me.GroupBox3.Controls.Add(Me.ComboControlZona3)
        Me.GroupBox3.Location = New System.Drawing.Point(24, 373)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(354, 101)
        Me.GroupBox3.TabIndex = 77
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "GroupBox3"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(89, 36)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(45, 13)
        Me.Label13.TabIndex = 77
        Me.Label13.Text = "Label13"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(89, 63)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(45, 13)
        Me.Label14.TabIndex = 76
        Me.Label14.Text = "Label14"
        '
        'ComboGrupo3
        '
        Me.ComboGrupo3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboGrupo3.FormattingEnabled = True
        Me.ComboGrupo3.Location = New System.Drawing.Point(176, 60)
        Me.ComboGrupo3.Name = "ComboGrupo3"
        Me.ComboGrupo3.Size = New System.Drawing.Size(162, 21)
        Me.ComboGrupo3.TabIndex = 75
        '
        'ComboControlZona3
        '
        Me.ComboControlZona3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboControlZona3.FormattingEnabled = True
        Me.ComboControlZona3.Location = New System.Drawing.Point(176, 33)
        Me.ComboControlZona3.Name = "ComboControlZona3"
        Me.ComboControlZona3.Size = New System.Drawing.Size(68, 21)
        Me.ComboControlZona3.TabIndex = 74
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Label16)
        Me.GroupBox4.Controls.Add(Me.Label17)
        Me.GroupBox4.Controls.Add(Me.ComboGrupo4)
        Me.GroupBox4.Controls.Add(Me.ComboControlZona4)
        Me.GroupBox4.Location = New System.Drawing.Point(24, 480)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(354, 100)
        Me.GroupBox4.TabIndex = 78
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "GroupBox4"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(91, 35)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(45, 13)
        Me.Label16.TabIndex = 80
        Me.Label16.Text = "Label16"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(91, 62)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(45, 13)
        Me.Label17.TabIndex = 79
        Me.Label17.Text = "Label17"
        '
        'ComboGrupo4
        '
        Me.ComboGrupo4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboGrupo4.FormattingEnabled = True
        Me.ComboGrupo4.Location = New System.Drawing.Point(178, 59)
        Me.ComboGrupo4.Name = "ComboGrupo4"
        Me.ComboGrupo4.Size = New System.Drawing.Size(162, 21)
        Me.ComboGrupo4.TabIndex = 78
        '
        'ComboControlZona4
        '
        Me.ComboControlZona4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboControlZona4.FormattingEnabled = True
        Me.ComboControlZona4.Location = New System.Drawing.Point(178, 32)
        Me.ComboControlZona4.Name = "ComboControlZona4"
        Me.ComboControlZona4.Size = New System.Drawing.Size(66, 21)
        Me.ComboControlZona4.TabIndex = 77
        '
        'imgl1
        '
        Me.imgl1.ImageStream = CType(resources.GetObject("imgl1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgl1.TransparentColor = System.Drawing.Color.Transparent
        Me.imgl1.Images.SetKeyName(0, "")
        Me.imgl1.Images.SetKeyName(1, "")
        Me.imgl1.Images.SetKeyName(2, "")
        Me.imgl1.Images.SetKeyName(3, "portatil2.ico")
        Me.imgl1.Images.SetKeyName(4, "202.ICO")
        Me.imgl1.Images.SetKeyName(5, "77.ICO")
        Me.imgl1.Images.SetKeyName(6, "User Varios.gif")
        '
        'Tvw
        '
        Me.Tvw.Location = New System.Drawing.Point(393, 161)
        Me.Tvw.Name = "Tvw"
        Me.Tvw.Size = New System.Drawing.Size(316, 419)
        Me.Tvw.TabIndex = 82
        '
        'Mnu
        '
        Me.Mnu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.M1, Me.M2, Me.M3, Me.M4, Me.M5})
        Me.Mnu.Name = "ContextMenuStrip1"
        Me.Mnu.Size = New System.Drawing.Size(156, 136)
        '
        'M1
        '
        Me.M1.Name = "M1"
        Me.M1.Size = New System.Drawing.Size(155, 22)
        Me.M1.Text = "Asignar a Zona 1"
        '
        'M2
        '
        Me.M2.Name = "M2"
        Me.M2.Size = New System.Drawing.Size(155, 22)
        Me.M2.Text = "Asignar a Zona 2"
        '
        'M3
        '
        Me.M3.Name = "M3"
        Me.M3.Size = New System.Drawing.Size(155, 22)
        Me.M3.Text = "Asignar a Zona 3"
        '
        'M4
        '
        Me.M4.Name = "M4"
        Me.M4.Size = New System.Drawing.Size(155, 22)
        Me.M4.Text = "Asignar a Zona 4"
        '
        'M5
        '
        Me.M5.Name = "M5"
        Me.M5.Size = New System.Drawing.Size(155, 22)
        Me.M5.Text = "Desasignar Zona"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(19, 109)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(39, 13)
        Me.Label6.TabIndex = 85
        Me.Label6.Text = "Label6"
        '
        'ComboNivel1
        '
        Me.ComboNivel1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboNivel1.FormattingEnabled = True
        Me.ComboNivel1.Location = New System.Drawing.Point(109, 106)
        Me.ComboNivel1.Name = "ComboNivel1"
        Me.ComboNivel1.Size = New System.Drawing.Size(58, 21)
        Me.ComboNivel1.TabIndex = 84
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(199, 109)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(39, 13)
        Me.Label9.TabIndex = 87
        Me.Label9.Text = "Label9"
        '
        'ComboNivel2
        '
        Me.ComboNivel2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboNivel2.FormattingEnabled = True
        Me.ComboNivel2.Location = New System.Drawing.Point(289, 106)
        Me.ComboNivel2.Name = "ComboNivel2"
        Me.ComboNivel2.Size = New System.Drawing.Size(58, 21)
        Me.ComboNivel2.TabIndex = 86
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(379, 109)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(45, 13)
        Me.Label12.TabIndex = 89
        Me.Label12.Text = "Label12"
        '
        'ComboNivel3
        '
        Me.ComboNivel3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboNivel3.FormattingEnabled = True
        Me.ComboNivel3.Location = New System.Drawing.Point(469, 106)
        Me.ComboNivel3.Name = "ComboNivel3"
        Me.ComboNivel3.Size = New System.Drawing.Size(58, 21)
        Me.ComboNivel3.TabIndex = 88
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(559, 109)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(45, 13)
        Me.Label15.TabIndex = 91
        Me.Label15.Text = "Label15"
        '
        'ComboNivel4
        '
        Me.ComboNivel4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboNivel4.FormattingEnabled = True
        Me.ComboNivel4.Location = New System.Drawing.Point(649, 106)
        Me.ComboNivel4.Name = "ComboNivel4"
        Me.ComboNivel4.Size = New System.Drawing.Size(58, 21)
        Me.ComboNivel4.TabIndex = 90
        '
        'Ctrl040
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.LightSteelBlue
        Me.CancelButton = Me.Command2
        Me.ClientSize = New System.Drawing.Size(742, 617)
        Me.ControlBox = False
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.ComboNivel4)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.ComboNivel3)
        Me.Controls.Add(Me.ComboNivel2)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.ComboNivel1)
        Me.Controls.Add(Me.ComboSites)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.btnBorrar)
        Me.Controls.Add(Me.Tvw)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.Barra)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.Command3)
        Me.Controls.Add(Me.Command2)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(3, 22)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Ctrl040"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Jalnotor+.Net"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.Mnu.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region 
End Class
