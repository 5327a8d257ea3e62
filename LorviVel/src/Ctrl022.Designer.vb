<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Ctrl022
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
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
	Friend WithEvents Archivo As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents Salir As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents Barra1 As System.Windows.Forms.ProgressBar
	Friend WithEvents DateTimePicker2 As System.Windows.Forms.DateTimePicker
	Friend WithEvents DateTimePicker1 As System.Windows.Forms.DateTimePicker
	Public WithEvents Command3 As System.Windows.Forms.Button
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Ctrl022))
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.Command2 = New System.Windows.Forms.Button
		Me.Command3 = New System.Windows.Forms.Button
		Me.Label2 = New System.Windows.Forms.Label
		Me.Label1 = New System.Windows.Forms.Label
		Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
		Me.Archivo = New System.Windows.Forms.ToolStripMenuItem
		Me.Salir = New System.Windows.Forms.ToolStripMenuItem
		Me.Barra1 = New System.Windows.Forms.ProgressBar
		Me.DateTimePicker2 = New System.Windows.Forms.DateTimePicker
		Me.DateTimePicker1 = New System.Windows.Forms.DateTimePicker
		Me.MenuStrip1.SuspendLayout()
		Me.SuspendLayout()
		'
		'Command2
		'
		Me.Command2.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Command2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command2.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.Command2.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.Command2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command2.Image = CType(resources.GetObject("Command2.Image"), System.Drawing.Image)
		Me.Command2.Location = New System.Drawing.Point(360, 122)
		Me.Command2.Name = "Command2"
		Me.Command2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command2.Size = New System.Drawing.Size(40, 40)
		Me.Command2.TabIndex = 3
		Me.Command2.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.ToolTip1.SetToolTip(Me.Command2, "Cancelar")
		Me.Command2.UseVisualStyleBackColor = False
		'
		'Command3
		'
		Me.Command3.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Command3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command3.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.Command3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command3.Image = CType(resources.GetObject("Command3.Image"), System.Drawing.Image)
		Me.Command3.Location = New System.Drawing.Point(39, 122)
		Me.Command3.Name = "Command3"
		Me.Command3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command3.Size = New System.Drawing.Size(40, 40)
		Me.Command3.TabIndex = 2
		Me.Command3.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.ToolTip1.SetToolTip(Me.Command3, "Aceptar")
		Me.Command3.UseVisualStyleBackColor = False
		'
		'Label2
		'
		Me.Label2.AutoSize = True
		Me.Label2.BackColor = System.Drawing.Color.Transparent
		Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label2.ForeColor = System.Drawing.Color.DarkBlue
		Me.Label2.Location = New System.Drawing.Point(225, 62)
		Me.Label2.Name = "Label2"
		Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label2.Size = New System.Drawing.Size(86, 13)
		Me.Label2.TabIndex = 9
		Me.Label2.Text = "Desde Fecha:"
		'
		'Label1
		'
		Me.Label1.AutoSize = True
		Me.Label1.BackColor = System.Drawing.Color.Transparent
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label1.ForeColor = System.Drawing.Color.DarkBlue
		Me.Label1.Location = New System.Drawing.Point(27, 62)
		Me.Label1.Name = "Label1"
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.Size = New System.Drawing.Size(83, 13)
		Me.Label1.TabIndex = 10
		Me.Label1.Text = "Hasta Fecha:"
		'
		'MenuStrip1
		'
		Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Archivo})
		Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
		Me.MenuStrip1.Name = "MenuStrip1"
		Me.MenuStrip1.Size = New System.Drawing.Size(437, 24)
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
		'Barra1
		'
		Me.Barra1.Location = New System.Drawing.Point(131, 140)
		Me.Barra1.Name = "Barra1"
		Me.Barra1.Size = New System.Drawing.Size(189, 10)
		Me.Barra1.TabIndex = 14
		'
		'DateTimePicker2
		'
		Me.DateTimePicker2.CustomFormat = "dd/MM/yy"
		Me.DateTimePicker2.Format = System.Windows.Forms.DateTimePickerFormat.Custom
		Me.DateTimePicker2.Location = New System.Drawing.Point(318, 60)
		Me.DateTimePicker2.Name = "DateTimePicker2"
		Me.DateTimePicker2.Size = New System.Drawing.Size(92, 20)
		Me.DateTimePicker2.TabIndex = 194
		Me.DateTimePicker2.Value = New Date(2011, 1, 1, 0, 0, 0, 0)
		'
		'DateTimePicker1
		'
		Me.DateTimePicker1.CustomFormat = "dd/MM/yy"
		Me.DateTimePicker1.Format = System.Windows.Forms.DateTimePickerFormat.Custom
		Me.DateTimePicker1.Location = New System.Drawing.Point(118, 59)
		Me.DateTimePicker1.Name = "DateTimePicker1"
		Me.DateTimePicker1.Size = New System.Drawing.Size(92, 20)
		Me.DateTimePicker1.TabIndex = 193
		Me.DateTimePicker1.Value = New Date(2011, 1, 1, 0, 0, 0, 0)
		'
		'Ctrl022
		'
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.BackColor = System.Drawing.Color.LightSteelBlue
		Me.CancelButton = Me.Command2
		Me.ClientSize = New System.Drawing.Size(437, 190)
		Me.ControlBox = False
		Me.Controls.Add(Me.DateTimePicker2)
		Me.Controls.Add(Me.DateTimePicker1)
		Me.Controls.Add(Me.Barra1)
		Me.Controls.Add(Me.Label1)
		Me.Controls.Add(Me.Label2)
		Me.Controls.Add(Me.Command2)
		Me.Controls.Add(Me.Command3)
		Me.Controls.Add(Me.MenuStrip1)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Location = New System.Drawing.Point(3, 22)
		Me.MainMenuStrip = Me.MenuStrip1
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "Ctrl022"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Jalnotor+.Net"
		Me.MenuStrip1.ResumeLayout(False)
		Me.MenuStrip1.PerformLayout()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
#End Region
End Class
