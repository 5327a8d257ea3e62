Partial Class Ctrl008
    Inherits System.Windows.Forms.Form

    Friend WithEvents grpLector As System.Windows.Forms.GroupBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents ComboBox7 As System.Windows.Forms.ComboBox
    Friend WithEvents chkModo As System.Windows.Forms.CheckBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents Lector As System.Windows.Forms.TabPage
    Friend WithEvents General As System.Windows.Forms.TabPage
    Friend WithEvents ComboBox8 As System.Windows.Forms.ComboBox
    Friend WithEvents IconoConexion As System.Windows.Forms.Timer
    Friend WithEvents sts2 As System.Windows.Forms.StatusBar
    Friend WithEvents st21 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents st22 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents st23 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents sts1 As System.Windows.Forms.StatusBar
    Friend WithEvents st5 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Mnu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents M1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblUltMatricula As System.Windows.Forms.Label
    Friend WithEvents lblMACx As System.Windows.Forms.Label
    Friend WithEvents Timer3 As System.Windows.Forms.Timer
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents lblConError As System.Windows.Forms.Label
    Friend WithEvents lblSinError As System.Windows.Forms.Label
    Friend WithEvents ConexionExterna As System.Windows.Forms.TabPage
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents chkExterna As System.Windows.Forms.CheckBox
    Friend WithEvents ComboBox4 As System.Windows.Forms.ComboBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.Archivo = New System.Windows.Forms.ToolStripMenuItem()
        Me.Salir = New System.Windows.Forms.ToolStripMenuItem()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ComboBox2 = New System.Windows.Forms.ComboBox()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.btnSalir = New System.Windows.Forms.Button()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.General = New System.Windows.Forms.TabPage()
        Me.Lector = New System.Windows.Forms.TabPage()
        Me.ConexionExterna = New System.Windows.Forms.TabPage()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.ComboBox3 = New System.Windows.Forms.ComboBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.chkLector = New System.Windows.Forms.CheckBox()
        Me.grpLector = New System.Windows.Forms.GroupBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.ComboBox8 = New System.Windows.Forms.ComboBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.ComboBox7 = New System.Windows.Forms.ComboBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.TextBox7 = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.TextBox8 = New System.Windows.Forms.TextBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.TextBox9 = New System.Windows.Forms.TextBox()
        Me.chkModo = New System.Windows.Forms.CheckBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.lblMACx = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.lblSinError = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.lblConError = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.lblUltMatricula = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.ListBox1 = New System.Windows.Forms.ListBox()
        Me.chkExterna = New System.Windows.Forms.CheckBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.TextBox6 = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.ComboBox4 = New System.Windows.Forms.ComboBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.TextBox11 = New System.Windows.Forms.TextBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.TextBox10 = New System.Windows.Forms.TextBox()
        Me.sts1 = New System.Windows.Forms.StatusBar()
        Me.st5 = New System.Windows.Forms.StatusBarPanel()
        Me.sts2 = New System.Windows.Forms.StatusBar()
        Me.st21 = New System.Windows.Forms.StatusBarPanel()
        Me.st22 = New System.Windows.Forms.StatusBarPanel()
        Me.st23 = New System.Windows.Forms.StatusBarPanel()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer3 = New System.Windows.Forms.Timer(Me.components)
        Me.IconoConexion = New System.Windows.Forms.Timer(Me.components)
        Me.Mnu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.M1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuStrip1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.General.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.Lector.SuspendLayout()
        Me.grpLector.SuspendLayout()
        Me.ConexionExterna.SuspendLayout()
        Me.Mnu.SuspendLayout()
        CType(Me.st5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.st21, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.st22, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.st23, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Archivo})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(560, 24)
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
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(12, 36)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(39, 13)
        Me.Label14.TabIndex = 5
        Me.Label14.Text = "Label14"
        '
        'ComboBox1
        '
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Location = New System.Drawing.Point(110, 33)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(220, 21)
        Me.ComboBox1.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 63)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(39, 13)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Label2"
        '
        'ComboBox2
        '
        Me.ComboBox2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox2.FormattingEnabled = True
        Me.ComboBox2.Location = New System.Drawing.Point(110, 60)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Size = New System.Drawing.Size(80, 21)
        Me.ComboBox2.TabIndex = 1
        '
        'btnAceptar
        '
        Me.btnAceptar.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnAceptar.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnAceptar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnAceptar.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnAceptar.Location = New System.Drawing.Point(466, 30)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnAceptar.Size = New System.Drawing.Size(40, 40)
        Me.btnAceptar.TabIndex = 3
        Me.btnAceptar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.btnAceptar, "Aceptar")
        Me.btnAceptar.UseVisualStyleBackColor = False
        '
        'btnSalir
        '
        Me.btnSalir.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnSalir.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnSalir.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnSalir.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnSalir.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnSalir.Location = New System.Drawing.Point(505, 30)
        Me.btnSalir.Name = "btnSalir"
        Me.btnSalir.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnSalir.Size = New System.Drawing.Size(40, 40)
        Me.btnSalir.TabIndex = 4
        Me.btnSalir.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.btnSalir, "Cancelar")
        Me.btnSalir.UseVisualStyleBackColor = False
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.General)
        Me.TabControl1.Controls.Add(Me.Lector)
        Me.TabControl1.Controls.Add(Me.ConexionExterna)
        Me.TabControl1.DrawMode = System.Windows.Forms.TabDrawMode.OwnerDrawFixed
        Me.TabControl1.Location = New System.Drawing.Point(12, 90)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(536, 360)
        Me.TabControl1.TabIndex = 2
        '
        'General
        '
        Me.General.Controls.Add(Me.GroupBox1)
        Me.General.Controls.Add(Me.Label12)
        Me.General.Controls.Add(Me.TextBox2)
        Me.General.Controls.Add(Me.Label15)
        Me.General.Controls.Add(Me.ComboBox3)
        Me.General.Controls.Add(Me.Label13)
        Me.General.Controls.Add(Me.TextBox4)
        Me.General.Controls.Add(Me.Label16)
        Me.General.Controls.Add(Me.TextBox1)
        Me.General.Controls.Add(Me.TextBox3)
        Me.General.Controls.Add(Me.chkLector)
        Me.General.BackColor = System.Drawing.Color.LightSteelBlue
        Me.General.Location = New System.Drawing.Point(4, 22)
        Me.General.Name = "General"
        Me.General.Padding = New System.Windows.Forms.Padding(3)
        Me.General.Size = New System.Drawing.Size(528, 334)
        Me.General.TabIndex = 0
        Me.General.Text = "General"
        '
        'Lector
        '
        Me.Lector.Controls.Add(Me.grpLector)
        Me.Lector.BackColor = System.Drawing.Color.LightSteelBlue
        Me.Lector.Location = New System.Drawing.Point(4, 22)
        Me.Lector.Name = "Lector"
        Me.Lector.Padding = New System.Windows.Forms.Padding(3)
        Me.Lector.Size = New System.Drawing.Size(528, 334)
        Me.Lector.TabIndex = 1
        Me.Lector.Text = "Lector"
        '
        'ConexionExterna
        '
        Me.ConexionExterna.Controls.Add(Me.chkExterna)
        Me.ConexionExterna.Controls.Add(Me.Label20)
        Me.ConexionExterna.Controls.Add(Me.TextBox6)
        Me.ConexionExterna.Controls.Add(Me.Label21)
        Me.ConexionExterna.Controls.Add(Me.ComboBox4)
        Me.ConexionExterna.Controls.Add(Me.Label30)
        Me.ConexionExterna.Controls.Add(Me.TextBox11)
        Me.ConexionExterna.Controls.Add(Me.Label29)
        Me.ConexionExterna.Controls.Add(Me.TextBox10)
        Me.ConexionExterna.BackColor = System.Drawing.Color.LightSteelBlue
        Me.ConexionExterna.Location = New System.Drawing.Point(4, 22)
        Me.ConexionExterna.Name = "ConexionExterna"
        Me.ConexionExterna.Padding = New System.Windows.Forms.Padding(3)
        Me.ConexionExterna.Size = New System.Drawing.Size(528, 334)
        Me.ConexionExterna.TabIndex = 2
        Me.ConexionExterna.Text = "ConexionExterna"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(516, 140)
        Me.GroupBox1.TabIndex = 10
        Me.GroupBox1.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(10, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(39, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Label1"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(200, 20)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(39, 13)
        Me.Label4.TabIndex = 1
        Me.Label4.Text = "Label4"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(10, 44)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(39, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Label3"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(10, 66)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(39, 13)
        Me.Label5.TabIndex = 3
        Me.Label5.Text = "Label5"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(200, 66)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(39, 13)
        Me.Label6.TabIndex = 4
        Me.Label6.Text = "Label6"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(10, 88)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(39, 13)
        Me.Label7.TabIndex = 5
        Me.Label7.Text = "Label7"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(200, 88)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(39, 13)
        Me.Label8.TabIndex = 6
        Me.Label8.Text = "Label8"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(360, 88)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(39, 13)
        Me.Label9.TabIndex = 7
        Me.Label9.Text = "Label9"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(10, 110)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(39, 13)
        Me.Label11.TabIndex = 8
        Me.Label11.Text = "Label11"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(200, 110)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(39, 13)
        Me.Label10.TabIndex = 9
        Me.Label10.Text = "Label10"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(16, 163)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(39, 13)
        Me.Label12.TabIndex = 11
        Me.Label12.Text = "Label12"
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(206, 160)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.MaxLength = 50
        Me.TextBox2.Size = New System.Drawing.Size(300, 20)
        Me.TextBox2.TabIndex = 0
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(16, 190)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(39, 13)
        Me.Label15.TabIndex = 12
        Me.Label15.Text = "Label15"
        '
        'ComboBox3
        '
        Me.ComboBox3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox3.FormattingEnabled = True
        Me.ComboBox3.Location = New System.Drawing.Point(206, 187)
        Me.ComboBox3.Name = "ComboBox3"
        Me.ComboBox3.Size = New System.Drawing.Size(300, 21)
        Me.ComboBox3.TabIndex = 1
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(16, 217)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(39, 13)
        Me.Label13.TabIndex = 13
        Me.Label13.Text = "Label13"
        '
        'TextBox4
        '
        Me.TextBox4.Location = New System.Drawing.Point(206, 214)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.MaxLength = 3
        Me.TextBox4.Size = New System.Drawing.Size(60, 20)
        Me.TextBox4.TabIndex = 2
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(16, 244)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(39, 13)
        Me.Label16.TabIndex = 14
        Me.Label16.Text = "Label16"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(206, 241)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.MaxLength = 3
        Me.TextBox1.Size = New System.Drawing.Size(60, 20)
        Me.TextBox1.TabIndex = 3
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(272, 241)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.MaxLength = 3
        Me.TextBox3.Size = New System.Drawing.Size(60, 20)
        Me.TextBox3.TabIndex = 4
        '
        'chkLector
        '
        Me.chkLector.AutoSize = True
        Me.chkLector.Location = New System.Drawing.Point(16, 274)
        Me.chkLector.Name = "chkLector"
        Me.chkLector.Size = New System.Drawing.Size(81, 17)
        Me.chkLector.TabIndex = 5
        Me.chkLector.Text = "chkLector"
        Me.chkLector.UseVisualStyleBackColor = True
        '
        'grpLector
        '
        Me.grpLector.Controls.Add(Me.Label17)
        Me.grpLector.Controls.Add(Me.TextBox5)
        Me.grpLector.Controls.Add(Me.Label23)
        Me.grpLector.Controls.Add(Me.ComboBox8)
        Me.grpLector.Controls.Add(Me.Label22)
        Me.grpLector.Controls.Add(Me.ComboBox7)
        Me.grpLector.Controls.Add(Me.Label18)
        Me.grpLector.Controls.Add(Me.TextBox7)
        Me.grpLector.Controls.Add(Me.Label24)
        Me.grpLector.Controls.Add(Me.TextBox8)
        Me.grpLector.Controls.Add(Me.Label26)
        Me.grpLector.Controls.Add(Me.TextBox9)
        Me.grpLector.Controls.Add(Me.chkModo)
        Me.grpLector.Controls.Add(Me.Label27)
        Me.grpLector.Controls.Add(Me.lblMACx)
        Me.grpLector.Controls.Add(Me.Label19)
        Me.grpLector.Controls.Add(Me.lblSinError)
        Me.grpLector.Controls.Add(Me.Label28)
        Me.grpLector.Controls.Add(Me.lblConError)
        Me.grpLector.Controls.Add(Me.Label31)
        Me.grpLector.Controls.Add(Me.lblUltMatricula)
        Me.grpLector.Controls.Add(Me.Label25)
        Me.grpLector.Controls.Add(Me.ListBox1)
        Me.grpLector.Location = New System.Drawing.Point(6, 6)
        Me.grpLector.Name = "grpLector"
        Me.grpLector.Size = New System.Drawing.Size(516, 320)
        Me.grpLector.TabIndex = 0
        Me.grpLector.TabStop = False
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(10, 22)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(39, 13)
        Me.Label17.TabIndex = 20
        Me.Label17.Text = "Label17"
        '
        'TextBox5
        '
        Me.TextBox5.Location = New System.Drawing.Point(170, 19)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.MaxLength = 15
        Me.TextBox5.Size = New System.Drawing.Size(120, 20)
        Me.TextBox5.TabIndex = 0
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(10, 48)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(39, 13)
        Me.Label23.TabIndex = 21
        Me.Label23.Text = "Label23"
        '
        'ComboBox8
        '
        Me.ComboBox8.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox8.FormattingEnabled = True
        Me.ComboBox8.Location = New System.Drawing.Point(170, 45)
        Me.ComboBox8.Name = "ComboBox8"
        Me.ComboBox8.Size = New System.Drawing.Size(80, 21)
        Me.ComboBox8.TabIndex = 1
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(10, 74)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(39, 13)
        Me.Label22.TabIndex = 22
        Me.Label22.Text = "Label22"
        '
        'ComboBox7
        '
        Me.ComboBox7.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox7.FormattingEnabled = True
        Me.ComboBox7.Location = New System.Drawing.Point(170, 71)
        Me.ComboBox7.Name = "ComboBox7"
        Me.ComboBox7.Size = New System.Drawing.Size(80, 21)
        Me.ComboBox7.TabIndex = 2
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(10, 100)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(39, 13)
        Me.Label18.TabIndex = 23
        Me.Label18.Text = "Label18"
        '
        'TextBox7
        '
        Me.TextBox7.Location = New System.Drawing.Point(170, 97)
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.MaxLength = 4
        Me.TextBox7.Size = New System.Drawing.Size(60, 20)
        Me.TextBox7.TabIndex = 3
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(10, 126)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(39, 13)
        Me.Label24.TabIndex = 24
        Me.Label24.Text = "Label24"
        '
        'TextBox8
        '
        Me.TextBox8.Location = New System.Drawing.Point(170, 123)
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.MaxLength = 8
        Me.TextBox8.Size = New System.Drawing.Size(90, 20)
        Me.TextBox8.TabIndex = 4
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(10, 152)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(39, 13)
        Me.Label26.TabIndex = 25
        Me.Label26.Text = "Label26"
        '
        'TextBox9
        '
        Me.TextBox9.Location = New System.Drawing.Point(170, 149)
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.MaxLength = 16
        Me.TextBox9.Size = New System.Drawing.Size(150, 20)
        Me.TextBox9.TabIndex = 5
        '
        'chkModo
        '
        Me.chkModo.AutoSize = True
        Me.chkModo.Location = New System.Drawing.Point(13, 176)
        Me.chkModo.Name = "chkModo"
        Me.chkModo.Size = New System.Drawing.Size(81, 17)
        Me.chkModo.TabIndex = 6
        Me.chkModo.Text = "chkModo"
        Me.chkModo.UseVisualStyleBackColor = True
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(10, 204)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(39, 13)
        Me.Label27.TabIndex = 36
        Me.Label27.Text = "Label27"
        '
        'lblMACx
        '
        Me.lblMACx.AutoSize = True
        Me.lblMACx.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMACx.Location = New System.Drawing.Point(170, 204)
        Me.lblMACx.Name = "lblMACx"
        Me.lblMACx.Size = New System.Drawing.Size(39, 13)
        Me.lblMACx.TabIndex = 46
        Me.lblMACx.Text = "lblMACx"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(10, 226)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(39, 13)
        Me.Label19.TabIndex = 36
        Me.Label19.Text = "Label19"
        '
        'lblSinError
        '
        Me.lblSinError.AutoSize = True
        Me.lblSinError.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSinError.Location = New System.Drawing.Point(170, 226)
        Me.lblSinError.Name = "lblSinError"
        Me.lblSinError.Size = New System.Drawing.Size(39, 13)
        Me.lblSinError.TabIndex = 46
        Me.lblSinError.Text = "lblSinError"
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(10, 248)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(39, 13)
        Me.Label28.TabIndex = 36
        Me.Label28.Text = "Label28"
        '
        'lblConError
        '
        Me.lblConError.AutoSize = True
        Me.lblConError.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblConError.Location = New System.Drawing.Point(170, 248)
        Me.lblConError.Name = "lblConError"
        Me.lblConError.Size = New System.Drawing.Size(39, 13)
        Me.lblConError.TabIndex = 46
        Me.lblConError.Text = "lblConError"
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(10, 270)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(39, 13)
        Me.Label31.TabIndex = 36
        Me.Label31.Text = "Label31"
        '
        'lblUltMatricula
        '
        Me.lblUltMatricula.AutoSize = True
        Me.lblUltMatricula.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUltMatricula.Location = New System.Drawing.Point(170, 270)
        Me.lblUltMatricula.Name = "lblUltMatricula"
        Me.lblUltMatricula.Size = New System.Drawing.Size(39, 13)
        Me.lblUltMatricula.TabIndex = 46
        Me.lblUltMatricula.Text = "lblUltMatricula"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(340, 22)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(39, 13)
        Me.Label25.TabIndex = 50
        Me.Label25.Text = "Label25"
        '
        'ListBox1
        '
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.Location = New System.Drawing.Point(340, 41)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(160, 121)
        Me.ListBox1.TabIndex = 51
        '
        'chkExterna
        '
        Me.chkExterna.AutoSize = True
        Me.chkExterna.Location = New System.Drawing.Point(13, 15)
        Me.chkExterna.Name = "chkExterna"
        Me.chkExterna.Size = New System.Drawing.Size(81, 17)
        Me.chkExterna.TabIndex = 0
        Me.chkExterna.Text = "chkExterna"
        Me.chkExterna.UseVisualStyleBackColor = True
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(10, 44)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(39, 13)
        Me.Label20.TabIndex = 21
        Me.Label20.Text = "Label20"
        '
        'TextBox6
        '
        Me.TextBox6.Location = New System.Drawing.Point(170, 41)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.MaxLength = 15
        Me.TextBox6.Size = New System.Drawing.Size(120, 20)
        Me.TextBox6.TabIndex = 1
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(10, 70)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(39, 13)
        Me.Label21.TabIndex = 22
        Me.Label21.Text = "Label21"
        '
        'ComboBox4
        '
        Me.ComboBox4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox4.FormattingEnabled = True
        Me.ComboBox4.Location = New System.Drawing.Point(170, 67)
        Me.ComboBox4.Name = "ComboBox4"
        Me.ComboBox4.Size = New System.Drawing.Size(80, 21)
        Me.ComboBox4.TabIndex = 2
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(10, 96)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(39, 13)
        Me.Label30.TabIndex = 23
        Me.Label30.Text = "Label30"
        '
        'TextBox11
        '
        Me.TextBox11.Location = New System.Drawing.Point(170, 93)
        Me.TextBox11.Name = "TextBox11"
        Me.TextBox11.MaxLength = 4
        Me.TextBox11.Size = New System.Drawing.Size(60, 20)
        Me.TextBox11.TabIndex = 3
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(10, 122)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(39, 13)
        Me.Label29.TabIndex = 24
        Me.Label29.Text = "Label29"
        '
        'TextBox10
        '
        Me.TextBox10.Location = New System.Drawing.Point(170, 119)
        Me.TextBox10.Name = "TextBox10"
        Me.TextBox10.MaxLength = 8
        Me.TextBox10.Size = New System.Drawing.Size(90, 20)
        Me.TextBox10.TabIndex = 4
        '
        'sts1
        '
        Me.sts1.Location = New System.Drawing.Point(0, 462)
        Me.sts1.Name = "sts1"
        Me.sts1.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.st5})
        Me.sts1.ShowPanels = True
        Me.sts1.Size = New System.Drawing.Size(560, 22)
        Me.sts1.TabIndex = 35
        Me.sts1.Text = "StatusBar1"
        '
        'st5
        '
        Me.st5.Name = "st5"
        Me.st5.Width = 160
        '
        'sts2
        '
        Me.sts2.Dock = System.Windows.Forms.DockStyle.None
        Me.sts2.Location = New System.Drawing.Point(0, 440)
        Me.sts2.Name = "sts2"
        Me.sts2.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.st21, Me.st22, Me.st23})
        Me.sts2.ShowPanels = True
        Me.sts2.Size = New System.Drawing.Size(560, 22)
        Me.sts2.TabIndex = 36
        Me.sts2.Text = "StatusBar1"
        Me.sts2.Visible = False
        '
        'st21
        '
        Me.st21.Name = "st21"
        '
        'st22
        '
        Me.st22.Name = "st22"
        '
        'st23
        '
        Me.st23.Name = "st23"
        '
        'Timer1
        '
        Me.Timer1.Interval = 1000
        '
        'Timer2
        '
        Me.Timer2.Interval = 500
        '
        'Timer3
        '
        Me.Timer3.Interval = 3000
        '
        'IconoConexion
        '
        Me.IconoConexion.Interval = 400
        '
        'Mnu
        '
        Me.Mnu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.M1})
        Me.Mnu.Name = "Mnu"
        Me.Mnu.Size = New System.Drawing.Size(222, 26)
        '
        'M1
        '
        Me.M1.Enabled = False
        Me.M1.Name = "M1"
        Me.M1.Size = New System.Drawing.Size(221, 22)
        Me.M1.Text = "M1"
        '
        'Ctrl008
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.LightSteelBlue
        Me.ClientSize = New System.Drawing.Size(560, 484)
        Me.ControlBox = False
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.ComboBox1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.ComboBox2)
        Me.Controls.Add(Me.btnAceptar)
        Me.Controls.Add(Me.btnSalir)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.sts1)
        Me.Controls.Add(Me.sts2)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(3, 22)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Ctrl008"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Jalnotor+.Net"
        Me.Mnu.ResumeLayout(False)
        Me.ConexionExterna.ResumeLayout(False)
        Me.ConexionExterna.PerformLayout()
        Me.grpLector.ResumeLayout(False)
        Me.grpLector.PerformLayout()
        Me.Lector.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.General.ResumeLayout(False)
        Me.General.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        CType(Me.st5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.st21, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.st22, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.st23, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
