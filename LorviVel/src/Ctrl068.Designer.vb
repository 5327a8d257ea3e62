<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Ctrl068
#Region "Código generado por el Diseñador de Windows Forms "
    Public Sub New()
        MyBase.New()

        ' Llamada requerida por el Diseñador de Windows Forms.
        InitializeComponent()

    End Sub
    'Form reemplaza a Dispose para limpiar la lista de componentes.
    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents Command2 As System.Windows.Forms.Button
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents Archivo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Salir As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Barra As System.Windows.Forms.ProgressBar
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ComboSites As System.Windows.Forms.ComboBox
    Friend WithEvents imgl1 As System.Windows.Forms.ImageList
    Friend WithEvents label2 As System.Windows.Forms.Label
    Friend WithEvents ComboPStart1 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboNStart1 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboPFin1 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboNFin1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents ComboNFin2 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboPFin2 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboNStart2 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboPStart2 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboNFin3 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboPFin3 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboNStart3 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboPStart3 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboNFin4 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboPFin4 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboNStart4 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboPStart4 As System.Windows.Forms.ComboBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox4 As System.Windows.Forms.ComboBox
    Public WithEvents Command3 As System.Windows.Forms.Button
    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Ctrl068))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Command2 = New System.Windows.Forms.Button()
        Me.Command3 = New System.Windows.Forms.Button()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.Archivo = New System.Windows.Forms.ToolStripMenuItem()
        Me.Salir = New System.Windows.Forms.ToolStripMenuItem()
        Me.Barra = New System.Windows.Forms.ProgressBar()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ComboSites = New System.Windows.Forms.ComboBox()
        Me.imgl1 = New System.Windows.Forms.ImageList(Me.components)
        Me.label2 = New System.Windows.Forms.Label()
        Me.ComboPStart1 = New System.Windows.Forms.ComboBox()
        Me.ComboNStart1 = New System.Windows.Forms.ComboBox()
        Me.ComboPFin1 = New System.Windows.Forms.ComboBox()
        Me.ComboNFin1 = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.ComboNFin2 = New System.Windows.Forms.ComboBox()
        Me.ComboPFin2 = New System.Windows.Forms.ComboBox()
        Me.ComboNStart2 = New System.Windows.Forms.ComboBox()
        Me.ComboPStart2 = New System.Windows.Forms.ComboBox()
        Me.ComboNFin3 = New System.Windows.Forms.ComboBox()
        Me.ComboPFin3 = New System.Windows.Forms.ComboBox()
        Me.ComboNStart3 = New System.Windows.Forms.ComboBox()
        Me.ComboPStart3 = New System.Windows.Forms.ComboBox()
        Me.ComboNFin4 = New System.Windows.Forms.ComboBox()
        Me.ComboPFin4 = New System.Windows.Forms.ComboBox()
        Me.ComboNStart4 = New System.Windows.Forms.ComboBox()
        Me.ComboPStart4 = New System.Windows.Forms.ComboBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.ComboBox2 = New System.Windows.Forms.ComboBox()
        Me.ComboBox3 = New System.Windows.Forms.ComboBox()
        Me.ComboBox4 = New System.Windows.Forms.ComboBox()
        Me.MenuStrip1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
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
        Me.Command2.Location = New System.Drawing.Point(690, 44)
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
        Me.Command3.Location = New System.Drawing.Point(651, 44)
        Me.Command3.Name = "Command3"
        Me.Command3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command3.Size = New System.Drawing.Size(40, 40)
        Me.Command3.TabIndex = 5
        Me.Command3.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.Command3, "Aceptar")
        Me.Command3.UseVisualStyleBackColor = False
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
        'Barra
        '
        Me.Barra.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Barra.Location = New System.Drawing.Point(22, 336)
        Me.Barra.Name = "Barra"
        Me.Barra.Size = New System.Drawing.Size(708, 15)
        Me.Barra.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.Barra.TabIndex = 43
        Me.Barra.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(20, 42)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(39, 13)
        Me.Label1.TabIndex = 46
        Me.Label1.Text = "Label1"
        '
        'ComboSites
        '
        Me.ComboSites.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboSites.FormattingEnabled = True
        Me.ComboSites.Location = New System.Drawing.Point(75, 39)
        Me.ComboSites.Name = "ComboSites"
        Me.ComboSites.Size = New System.Drawing.Size(294, 21)
        Me.ComboSites.TabIndex = 47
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
        'label2
        '
        Me.label2.AutoSize = True
        Me.label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label2.ForeColor = System.Drawing.Color.Black
        Me.label2.Location = New System.Drawing.Point(161, 169)
        Me.label2.Name = "label2"
        Me.label2.Size = New System.Drawing.Size(39, 13)
        Me.label2.TabIndex = 77
        Me.label2.Text = "Label2"
        '
        'ComboPStart1
        '
        Me.ComboPStart1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboPStart1.FormattingEnabled = True
        Me.ComboPStart1.Location = New System.Drawing.Point(242, 194)
        Me.ComboPStart1.Name = "ComboPStart1"
        Me.ComboPStart1.Size = New System.Drawing.Size(161, 21)
        Me.ComboPStart1.TabIndex = 80
        '
        'ComboNStart1
        '
        Me.ComboNStart1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboNStart1.FormattingEnabled = True
        Me.ComboNStart1.Location = New System.Drawing.Point(409, 194)
        Me.ComboNStart1.Name = "ComboNStart1"
        Me.ComboNStart1.Size = New System.Drawing.Size(68, 21)
        Me.ComboNStart1.TabIndex = 82
        '
        'ComboPFin1
        '
        Me.ComboPFin1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboPFin1.FormattingEnabled = True
        Me.ComboPFin1.Location = New System.Drawing.Point(495, 194)
        Me.ComboPFin1.Name = "ComboPFin1"
        Me.ComboPFin1.Size = New System.Drawing.Size(161, 21)
        Me.ComboPFin1.TabIndex = 84
        '
        'ComboNFin1
        '
        Me.ComboNFin1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboNFin1.FormattingEnabled = True
        Me.ComboNFin1.Location = New System.Drawing.Point(662, 195)
        Me.ComboNFin1.Name = "ComboNFin1"
        Me.ComboNFin1.Size = New System.Drawing.Size(68, 21)
        Me.ComboNFin1.TabIndex = 86
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(20, 197)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(39, 13)
        Me.Label7.TabIndex = 87
        Me.Label7.Text = "Label2"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(20, 228)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(39, 13)
        Me.Label10.TabIndex = 90
        Me.Label10.Text = "Label2"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(20, 258)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(39, 13)
        Me.Label11.TabIndex = 91
        Me.Label11.Text = "Label2"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(20, 288)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(39, 13)
        Me.Label12.TabIndex = 92
        Me.Label12.Text = "Label2"
        '
        'ComboNFin2
        '
        Me.ComboNFin2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboNFin2.FormattingEnabled = True
        Me.ComboNFin2.Location = New System.Drawing.Point(662, 224)
        Me.ComboNFin2.Name = "ComboNFin2"
        Me.ComboNFin2.Size = New System.Drawing.Size(68, 21)
        Me.ComboNFin2.TabIndex = 107
        '
        'ComboPFin2
        '
        Me.ComboPFin2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboPFin2.FormattingEnabled = True
        Me.ComboPFin2.Location = New System.Drawing.Point(495, 225)
        Me.ComboPFin2.Name = "ComboPFin2"
        Me.ComboPFin2.Size = New System.Drawing.Size(161, 21)
        Me.ComboPFin2.TabIndex = 106
        '
        'ComboNStart2
        '
        Me.ComboNStart2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboNStart2.FormattingEnabled = True
        Me.ComboNStart2.Location = New System.Drawing.Point(409, 225)
        Me.ComboNStart2.Name = "ComboNStart2"
        Me.ComboNStart2.Size = New System.Drawing.Size(68, 21)
        Me.ComboNStart2.TabIndex = 105
        '
        'ComboPStart2
        '
        Me.ComboPStart2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboPStart2.FormattingEnabled = True
        Me.ComboPStart2.Location = New System.Drawing.Point(242, 224)
        Me.ComboPStart2.Name = "ComboPStart2"
        Me.ComboPStart2.Size = New System.Drawing.Size(161, 21)
        Me.ComboPStart2.TabIndex = 104
        '
        'ComboNFin3
        '
        Me.ComboNFin3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboNFin3.FormattingEnabled = True
        Me.ComboNFin3.Location = New System.Drawing.Point(662, 254)
        Me.ComboNFin3.Name = "ComboNFin3"
        Me.ComboNFin3.Size = New System.Drawing.Size(68, 21)
        Me.ComboNFin3.TabIndex = 111
        '
        'ComboPFin3
        '
        Me.ComboPFin3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboPFin3.FormattingEnabled = True
        Me.ComboPFin3.Location = New System.Drawing.Point(495, 255)
        Me.ComboPFin3.Name = "ComboPFin3"
        Me.ComboPFin3.Size = New System.Drawing.Size(161, 21)
        Me.ComboPFin3.TabIndex = 110
        '
        'ComboNStart3
        '
        Me.ComboNStart3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboNStart3.FormattingEnabled = True
        Me.ComboNStart3.Location = New System.Drawing.Point(409, 254)
        Me.ComboNStart3.Name = "ComboNStart3"
        Me.ComboNStart3.Size = New System.Drawing.Size(68, 21)
        Me.ComboNStart3.TabIndex = 109
        '
        'ComboPStart3
        '
        Me.ComboPStart3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboPStart3.FormattingEnabled = True
        Me.ComboPStart3.Location = New System.Drawing.Point(242, 254)
        Me.ComboPStart3.Name = "ComboPStart3"
        Me.ComboPStart3.Size = New System.Drawing.Size(161, 21)
        Me.ComboPStart3.TabIndex = 108
        '
        'ComboNFin4
        '
        Me.ComboNFin4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboNFin4.FormattingEnabled = True
        Me.ComboNFin4.Location = New System.Drawing.Point(662, 284)
        Me.ComboNFin4.Name = "ComboNFin4"
        Me.ComboNFin4.Size = New System.Drawing.Size(68, 21)
        Me.ComboNFin4.TabIndex = 115
        '
        'ComboPFin4
        '
        Me.ComboPFin4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboPFin4.FormattingEnabled = True
        Me.ComboPFin4.Location = New System.Drawing.Point(495, 285)
        Me.ComboPFin4.Name = "ComboPFin4"
        Me.ComboPFin4.Size = New System.Drawing.Size(161, 21)
        Me.ComboPFin4.TabIndex = 114
        '
        'ComboNStart4
        '
        Me.ComboNStart4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboNStart4.FormattingEnabled = True
        Me.ComboNStart4.Location = New System.Drawing.Point(409, 284)
        Me.ComboNStart4.Name = "ComboNStart4"
        Me.ComboNStart4.Size = New System.Drawing.Size(68, 21)
        Me.ComboNStart4.TabIndex = 113
        '
        'ComboPStart4
        '
        Me.ComboPStart4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboPStart4.FormattingEnabled = True
        Me.ComboPStart4.Location = New System.Drawing.Point(242, 284)
        Me.ComboPStart4.Name = "ComboPStart4"
        Me.ComboPStart4.Size = New System.Drawing.Size(161, 21)
        Me.ComboPStart4.TabIndex = 112
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Controls.Add(Me.label4)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Location = New System.Drawing.Point(242, 129)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(235, 59)
        Me.Panel1.TabIndex = 133
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Location = New System.Drawing.Point(3, 6)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(226, 17)
        Me.Label8.TabIndex = 91
        Me.Label8.Text = "Label8"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'label4
        '
        Me.label4.AutoSize = True
        Me.label4.Location = New System.Drawing.Point(162, 38)
        Me.label4.Name = "label4"
        Me.label4.Size = New System.Drawing.Size(39, 13)
        Me.label4.TabIndex = 90
        Me.label4.Text = "Label4"
        Me.label4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(42, 38)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(39, 13)
        Me.Label3.TabIndex = 89
        Me.Label3.Text = "Label3"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel2.Controls.Add(Me.Label9)
        Me.Panel2.Controls.Add(Me.Label6)
        Me.Panel2.Controls.Add(Me.Label5)
        Me.Panel2.Location = New System.Drawing.Point(495, 129)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(235, 60)
        Me.Panel2.TabIndex = 134
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Black
        Me.Label9.Location = New System.Drawing.Point(-2, 6)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(231, 17)
        Me.Label9.TabIndex = 135
        Me.Label9.Text = "Label9"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(162, 38)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(39, 13)
        Me.Label6.TabIndex = 134
        Me.Label6.Text = "Label6"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(48, 38)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(39, 13)
        Me.Label5.TabIndex = 133
        Me.Label5.Text = "Label5"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'ComboBox1
        '
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Location = New System.Drawing.Point(75, 194)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(161, 21)
        Me.ComboBox1.TabIndex = 135
        '
        'ComboBox2
        '
        Me.ComboBox2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox2.FormattingEnabled = True
        Me.ComboBox2.Location = New System.Drawing.Point(75, 225)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Size = New System.Drawing.Size(161, 21)
        Me.ComboBox2.TabIndex = 136
        '
        'ComboBox3
        '
        Me.ComboBox3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox3.FormattingEnabled = True
        Me.ComboBox3.Location = New System.Drawing.Point(75, 254)
        Me.ComboBox3.Name = "ComboBox3"
        Me.ComboBox3.Size = New System.Drawing.Size(161, 21)
        Me.ComboBox3.TabIndex = 137
        '
        'ComboBox4
        '
        Me.ComboBox4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox4.FormattingEnabled = True
        Me.ComboBox4.Location = New System.Drawing.Point(75, 284)
        Me.ComboBox4.Name = "ComboBox4"
        Me.ComboBox4.Size = New System.Drawing.Size(161, 21)
        Me.ComboBox4.TabIndex = 138
        '
        'Ctrl068
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.LightSteelBlue
        Me.CancelButton = Me.Command2
        Me.ClientSize = New System.Drawing.Size(742, 363)
        Me.ControlBox = False
        Me.Controls.Add(Me.ComboBox4)
        Me.Controls.Add(Me.ComboBox3)
        Me.Controls.Add(Me.ComboBox2)
        Me.Controls.Add(Me.ComboBox1)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.ComboNFin4)
        Me.Controls.Add(Me.ComboPFin4)
        Me.Controls.Add(Me.ComboNStart4)
        Me.Controls.Add(Me.ComboPStart4)
        Me.Controls.Add(Me.ComboNFin3)
        Me.Controls.Add(Me.ComboPFin3)
        Me.Controls.Add(Me.ComboNStart3)
        Me.Controls.Add(Me.ComboPStart3)
        Me.Controls.Add(Me.ComboNFin2)
        Me.Controls.Add(Me.ComboPFin2)
        Me.Controls.Add(Me.ComboNStart2)
        Me.Controls.Add(Me.ComboPStart2)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.ComboNFin1)
        Me.Controls.Add(Me.ComboPFin1)
        Me.Controls.Add(Me.ComboNStart1)
        Me.Controls.Add(Me.ComboPStart1)
        Me.Controls.Add(Me.label2)
        Me.Controls.Add(Me.ComboSites)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Barra)
        Me.Controls.Add(Me.Command2)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.Command3)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(3, 22)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Ctrl068"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Jalnotor+.Net"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region 
End Class
