<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Ctrl069
#Region "Código generado por el Diseñador de Windows Forms "
	Inherits System.Windows.Forms.Form
	
	'Form reemplaza a Dispose para limpiar la lista de componentes.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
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
	Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
	Friend WithEvents Barra As System.Windows.Forms.ProgressBar
	Friend WithEvents imgl1 As System.Windows.Forms.ImageList
	Friend WithEvents Tvw As System.Windows.Forms.TreeView
	Friend WithEvents Mnu As System.Windows.Forms.ContextMenuStrip
	Friend WithEvents M1 As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents M2 As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents M4 As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents M5 As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents M6 As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents Timer1 As System.Windows.Forms.Timer
	Friend WithEvents M7 As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
	Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
	Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
	Friend WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents TimerStsReles As System.Windows.Forms.Timer
	Friend WithEvents M3 As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents DataGrid1 As System.Windows.Forms.DataGridView
	Friend WithEvents Inst As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents Label3 As System.Windows.Forms.Label
	Friend WithEvents M8 As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Public WithEvents Button3 As System.Windows.Forms.Button
    Public WithEvents btnAceptar As System.Windows.Forms.Button
	Friend WithEvents Button4 As System.Windows.Forms.Button
	Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
	Friend WithEvents M9 As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents M10 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Button1 As System.Windows.Forms.Button
    Public WithEvents Command3 As System.Windows.Forms.Button
    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Ctrl069))
        Dim TreeNode1 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Nodo1")
        Dim TreeNode2 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Nodo0", New System.Windows.Forms.TreeNode() {TreeNode1})
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Command2 = New System.Windows.Forms.Button()
        Me.Command3 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.Archivo = New System.Windows.Forms.ToolStripMenuItem()
        Me.Salir = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.Barra = New System.Windows.Forms.ProgressBar()
        Me.imgl1 = New System.Windows.Forms.ImageList(Me.components)
        Me.Tvw = New System.Windows.Forms.TreeView()
        Me.Mnu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.M1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.M2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.M3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.M4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.M5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.M6 = New System.Windows.Forms.ToolStripMenuItem()
        Me.M7 = New System.Windows.Forms.ToolStripMenuItem()
        Me.M8 = New System.Windows.Forms.ToolStripMenuItem()
        Me.M9 = New System.Windows.Forms.ToolStripMenuItem()
        Me.M10 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TimerStsReles = New System.Windows.Forms.Timer(Me.components)
        Me.DataGrid1 = New System.Windows.Forms.DataGridView()
        Me.Inst = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.MenuStrip1.SuspendLayout()
        Me.Mnu.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Command2
        '
        Me.Command2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Command2.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Command2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command2.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Command2.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command2.Image = CType(resources.GetObject("Command2.Image"), System.Drawing.Image)
        Me.Command2.Location = New System.Drawing.Point(688, 38)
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
        Me.Command3.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Command3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command3.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command3.Image = CType(resources.GetObject("Command3.Image"), System.Drawing.Image)
        Me.Command3.Location = New System.Drawing.Point(649, 38)
        Me.Command3.Name = "Command3"
        Me.Command3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command3.Size = New System.Drawing.Size(40, 40)
        Me.Command3.TabIndex = 5
        Me.Command3.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.Command3, "Aceptar")
        Me.Command3.UseVisualStyleBackColor = False
        '
        'Button3
        '
        Me.Button3.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Button3.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button3.Image = CType(resources.GetObject("Button3.Image"), System.Drawing.Image)
        Me.Button3.Location = New System.Drawing.Point(263, 93)
        Me.Button3.Name = "Button3"
        Me.Button3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button3.Size = New System.Drawing.Size(40, 40)
        Me.Button3.TabIndex = 91
        Me.Button3.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.Button3, "Aceptar")
        Me.Button3.UseVisualStyleBackColor = False
        '
        'btnAceptar
        '
        Me.btnAceptar.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnAceptar.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnAceptar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnAceptar.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnAceptar.Image = CType(resources.GetObject("btnAceptar.Image"), System.Drawing.Image)
        Me.btnAceptar.Location = New System.Drawing.Point(224, 93)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnAceptar.Size = New System.Drawing.Size(40, 40)
        Me.btnAceptar.TabIndex = 87
        Me.btnAceptar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.btnAceptar, "Aceptar")
        Me.btnAceptar.UseVisualStyleBackColor = False
        '
        'Button1
        '
        Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button1.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Button1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button1.Image = CType(resources.GetObject("Button1.Image"), System.Drawing.Image)
        Me.Button1.Location = New System.Drawing.Point(581, 283)
        Me.Button1.Name = "Button1"
        Me.Button1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button1.Size = New System.Drawing.Size(40, 40)
        Me.Button1.TabIndex = 106
        Me.Button1.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.Button1, "Aceptar")
        Me.Button1.UseVisualStyleBackColor = False
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Archivo})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(751, 24)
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
        Me.Barra.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Barra.Location = New System.Drawing.Point(80, 509)
        Me.Barra.Name = "Barra"
        Me.Barra.Size = New System.Drawing.Size(332, 15)
        Me.Barra.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.Barra.TabIndex = 43
        Me.Barra.Visible = False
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
        Me.imgl1.Images.SetKeyName(7, "camaraVideo1.gif")
        Me.imgl1.Images.SetKeyName(8, "Bola_Roja_Grande.gif")
        Me.imgl1.Images.SetKeyName(9, "Bola_Verde_Grande.gif")
        Me.imgl1.Images.SetKeyName(10, "Boton_Apagar_Pequeño.gif")
        Me.imgl1.Images.SetKeyName(11, "Boton_Encender_Pequeño.gif")
        Me.imgl1.Images.SetKeyName(12, "Boton_Reiniciar_Pequeño.gif")
        Me.imgl1.Images.SetKeyName(13, "Puerta_Entrada.gif")
        Me.imgl1.Images.SetKeyName(14, "Puerta_Abierta.gif")
        Me.imgl1.Images.SetKeyName(15, "Puerta_Cerrada.gif")
        Me.imgl1.Images.SetKeyName(16, "Boton_Desconectado_Pequeño.gif")
        Me.imgl1.Images.SetKeyName(17, "Puerta_Desconectada.gif")
        Me.imgl1.Images.SetKeyName(18, "Punto.gif")
        Me.imgl1.Images.SetKeyName(19, "basket.gif")
        '
        'Tvw
        '
        Me.Tvw.Location = New System.Drawing.Point(80, 45)
        Me.Tvw.Name = "Tvw"
        TreeNode1.Name = "Nodo1"
        TreeNode1.Text = "Nodo1"
        TreeNode2.Name = "Nodo0"
        TreeNode2.Text = "Nodo0"
        Me.Tvw.Nodes.AddRange(New System.Windows.Forms.TreeNode() {TreeNode2})
        Me.Tvw.Size = New System.Drawing.Size(332, 458)
        Me.Tvw.TabIndex = 82
        '
        'Mnu
        '
        Me.Mnu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.M1, Me.M2, Me.M3, Me.M4, Me.M5, Me.M6, Me.M7, Me.M8, Me.M9, Me.M10})
        Me.Mnu.Name = "ContextMenuStrip1"
        Me.Mnu.Size = New System.Drawing.Size(197, 224)
        '
        'M1
        '
        Me.M1.Name = "M1"
        Me.M1.Size = New System.Drawing.Size(196, 22)
        Me.M1.Text = "Activar Rele"
        '
        'M2
        '
        Me.M2.Name = "M2"
        Me.M2.Size = New System.Drawing.Size(196, 22)
        Me.M2.Text = "Activación permanente"
        '
        'M3
        '
        Me.M3.Name = "M3"
        Me.M3.Size = New System.Drawing.Size(196, 22)
        Me.M3.Text = "Activación normal"
        '
        'M4
        '
        Me.M4.Name = "M4"
        Me.M4.Size = New System.Drawing.Size(196, 22)
        Me.M4.Text = "Indicar comentario"
        '
        'M5
        '
        Me.M5.Name = "M5"
        Me.M5.Size = New System.Drawing.Size(196, 22)
        Me.M5.Text = "Visualizar Camara en vivo"
        '
        'M6
        '
        Me.M6.Name = "M6"
        Me.M6.Size = New System.Drawing.Size(196, 22)
        Me.M6.Text = "Para Camara en vivo"
        '
        'M7
        '
        Me.M7.Name = "M7"
        Me.M7.Size = New System.Drawing.Size(196, 22)
        Me.M7.Text = "Asociar Icono"
        '
        'M8
        '
        Me.M8.Name = "M8"
        Me.M8.Size = New System.Drawing.Size(196, 22)
        Me.M8.Text = "Renombrar"
        '
        'M9
        '
        Me.M9.Name = "M9"
        Me.M9.Size = New System.Drawing.Size(196, 22)
        Me.M9.Text = "Ampliar"
        '
        'M10
        '
        Me.M10.Name = "M10"
        Me.M10.Size = New System.Drawing.Size(196, 22)
        Me.M10.Text = "Reducir"
        '
        'Timer1
        '
        Me.Timer1.Interval = 1000
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(12, 84)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox2.TabIndex = 88
        Me.PictureBox2.TabStop = False
        Me.PictureBox2.Visible = False
        '
        'PictureBox3
        '
        Me.PictureBox3.Image = CType(resources.GetObject("PictureBox3.Image"), System.Drawing.Image)
        Me.PictureBox3.Location = New System.Drawing.Point(43, 84)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox3.TabIndex = 89
        Me.PictureBox3.TabStop = False
        Me.PictureBox3.Visible = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(696, 137)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 90
        Me.PictureBox1.TabStop = False
        Me.PictureBox1.Visible = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(681, 121)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(139, 13)
        Me.Label2.TabIndex = 91
        Me.Label2.Text = "Pulsador Relé seleccionado"
        Me.Label2.Visible = False
        '
        'TimerStsReles
        '
        Me.TimerStsReles.Interval = 500
        '
        'DataGrid1
        '
        Me.DataGrid1.AllowUserToAddRows = False
        Me.DataGrid1.AllowUserToDeleteRows = False
        Me.DataGrid1.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.White
        Me.DataGrid1.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.DataGrid1.BackgroundColor = System.Drawing.Color.White
        Me.DataGrid1.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.Disable
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGrid1.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.DataGrid1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGrid1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Inst})
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.Color.Navy
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.White
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.Color.Navy
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGrid1.DefaultCellStyle = DataGridViewCellStyle3
        Me.DataGrid1.GridColor = System.Drawing.Color.Lavender
        Me.DataGrid1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.DataGrid1.Location = New System.Drawing.Point(463, 71)
        Me.DataGrid1.MultiSelect = False
        Me.DataGrid1.Name = "DataGrid1"
        Me.DataGrid1.ReadOnly = True
        Me.DataGrid1.RowTemplate.ReadOnly = True
        Me.DataGrid1.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.DataGrid1.ShowCellErrors = False
        Me.DataGrid1.ShowCellToolTips = False
        Me.DataGrid1.ShowEditingIcon = False
        Me.DataGrid1.ShowRowErrors = False
        Me.DataGrid1.Size = New System.Drawing.Size(158, 199)
        Me.DataGrid1.TabIndex = 100
        '
        'Inst
        '
        Me.Inst.HeaderText = "Instalación"
        Me.Inst.Name = "Inst"
        Me.Inst.ReadOnly = True
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Lavender
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label3.Location = New System.Drawing.Point(463, 45)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(158, 20)
        Me.Label3.TabIndex = 101
        Me.Label3.Text = "xxxxxxxxxxxxxxxxxxx"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Button3)
        Me.GroupBox1.Controls.Add(Me.btnAceptar)
        Me.GroupBox1.Controls.Add(Me.Button4)
        Me.GroupBox1.Controls.Add(Me.TextBox1)
        Me.GroupBox1.Location = New System.Drawing.Point(88, 190)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(319, 144)
        Me.GroupBox1.TabIndex = 105
        Me.GroupBox1.TabStop = False
        '
        'Button4
        '
        Me.Button4.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Button4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button4.Location = New System.Drawing.Point(281, 9)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(22, 20)
        Me.Button4.TabIndex = 86
        Me.Button4.Text = "X"
        Me.Button4.UseVisualStyleBackColor = False
        '
        'TextBox1
        '
        Me.TextBox1.BackColor = System.Drawing.Color.Wheat
        Me.TextBox1.Location = New System.Drawing.Point(19, 54)
        Me.TextBox1.MaxLength = 30
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(284, 20)
        Me.TextBox1.TabIndex = 85
        '
        'Ctrl069
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.LightSteelBlue
        Me.CancelButton = Me.Command2
        Me.ClientSize = New System.Drawing.Size(751, 528)
        Me.ControlBox = False
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.PictureBox3)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Tvw)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.Barra)
        Me.Controls.Add(Me.Command2)
        Me.Controls.Add(Me.Command3)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.DataGrid1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(3, 22)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Ctrl069"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Jalnotor+.Net"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.Mnu.ResumeLayout(False)
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region
End Class
