Partial Class Ctrl020
#Region "Windows Form Designer generated code "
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
    Friend WithEvents Inst As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGrid1 As System.Windows.Forms.DataGridView
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents DateTimePicker2 As System.Windows.Forms.DateTimePicker
    Friend WithEvents DateTimePicker1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents DateTimePicker4 As System.Windows.Forms.DateTimePicker
    Friend WithEvents DateTimePicker3 As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Combobox1 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox4 As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents ComboBox6 As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Public WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents PanelImprimir As System.Windows.Forms.Panel
    Public WithEvents btnImprimirSalir As System.Windows.Forms.Button
    Public WithEvents btnImprimirOk As System.Windows.Forms.Button
    Friend WithEvents Barra1 As System.Windows.Forms.ProgressBar
    Friend WithEvents ComboImpre As System.Windows.Forms.ComboBox
    Public WithEvents Label17 As System.Windows.Forms.Label
    Public WithEvents Command3 As System.Windows.Forms.Button
#End Region

'NOTE: The following procedure is required by the Windows Form Designer
'It can be modified using the Windows Form Designer.
'Do not modify it using the code editor.
<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
Me.components = New System.ComponentModel.Container()
Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Ctrl020))
Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
Me.Command2 = New System.Windows.Forms.Button
Me.Command3 = New System.Windows.Forms.Button
Me.Button8 = New System.Windows.Forms.Button
Me.btnImprimirSalir = New System.Windows.Forms.Button
Me.btnImprimirOk = New System.Windows.Forms.Button
Me.DataGrid1 = New System.Windows.Forms.DataGridView
Me.Inst = New System.Windows.Forms.DataGridViewTextBoxColumn
Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
Me.Label1 = New System.Windows.Forms.Label
Me.Label2 = New System.Windows.Forms.Label
Me.DateTimePicker2 = New System.Windows.Forms.DateTimePicker
Me.DateTimePicker1 = New System.Windows.Forms.DateTimePicker
Me.DateTimePicker4 = New System.Windows.Forms.DateTimePicker
Me.DateTimePicker3 = New System.Windows.Forms.DateTimePicker
Me.Label3 = New System.Windows.Forms.Label
Me.Label4 = New System.Windows.Forms.Label
Me.Combobox1 = New System.Windows.Forms.ComboBox
Me.ComboBox2 = New System.Windows.Forms.ComboBox
Me.ComboBox3 = New System.Windows.Forms.ComboBox
Me.ComboBox4 = New System.Windows.Forms.ComboBox
Me.Label5 = New System.Windows.Forms.Label
Me.Label6 = New System.Windows.Forms.Label
Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
Me.Label7 = New System.Windows.Forms.Label
Me.ComboBox6 = New System.Windows.Forms.ComboBox
Me.Label8 = New System.Windows.Forms.Label
Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
Me.PanelImprimir = New System.Windows.Forms.Panel
Me.Barra1 = New System.Windows.Forms.ProgressBar
Me.ComboImpre = New System.Windows.Forms.ComboBox
Me.Label17 = New System.Windows.Forms.Label
CType(Me.DataGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
Me.PanelImprimir.SuspendLayout()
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
Me.Command2.Location = New System.Drawing.Point(692, 8)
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
Me.Command3.Location = New System.Drawing.Point(653, 8)
Me.Command3.Name = "Command3"
Me.Command3.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.Command3.Size = New System.Drawing.Size(40, 40)
Me.Command3.TabIndex = 5
Me.Command3.TextAlign = System.Drawing.ContentAlignment.BottomCenter
Me.ToolTip1.SetToolTip(Me.Command3, "Aceptar")
Me.Command3.UseVisualStyleBackColor = False
'
'Button8
'
Me.Button8.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
Me.Button8.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
Me.Button8.Cursor = System.Windows.Forms.Cursors.Default
Me.Button8.FlatStyle = System.Windows.Forms.FlatStyle.Popup
Me.Button8.ForeColor = System.Drawing.SystemColors.ControlText
Me.Button8.Image = CType(resources.GetObject("Button8.Image"), System.Drawing.Image)
Me.Button8.Location = New System.Drawing.Point(614, 8)
Me.Button8.Name = "Button8"
Me.Button8.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.Button8.Size = New System.Drawing.Size(40, 40)
Me.Button8.TabIndex = 223
Me.Button8.TextAlign = System.Drawing.ContentAlignment.BottomCenter
Me.ToolTip1.SetToolTip(Me.Button8, "Configurar")
Me.Button8.UseVisualStyleBackColor = False
'
'btnImprimirSalir
'
Me.btnImprimirSalir.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
Me.btnImprimirSalir.Cursor = System.Windows.Forms.Cursors.Default
Me.btnImprimirSalir.DialogResult = System.Windows.Forms.DialogResult.Cancel
Me.btnImprimirSalir.FlatStyle = System.Windows.Forms.FlatStyle.Popup
Me.btnImprimirSalir.ForeColor = System.Drawing.SystemColors.ControlText
Me.btnImprimirSalir.Image = CType(resources.GetObject("btnImprimirSalir.Image"), System.Drawing.Image)
Me.btnImprimirSalir.Location = New System.Drawing.Point(250, 87)
Me.btnImprimirSalir.Name = "btnImprimirSalir"
Me.btnImprimirSalir.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.btnImprimirSalir.Size = New System.Drawing.Size(40, 40)
Me.btnImprimirSalir.TabIndex = 224
Me.btnImprimirSalir.TextAlign = System.Drawing.ContentAlignment.BottomCenter
Me.ToolTip1.SetToolTip(Me.btnImprimirSalir, "Cancelar")
Me.btnImprimirSalir.UseVisualStyleBackColor = False
'
'btnImprimirOk
'
Me.btnImprimirOk.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
Me.btnImprimirOk.Cursor = System.Windows.Forms.Cursors.Default
Me.btnImprimirOk.FlatStyle = System.Windows.Forms.FlatStyle.Popup
Me.btnImprimirOk.ForeColor = System.Drawing.SystemColors.ControlText
Me.btnImprimirOk.Image = CType(resources.GetObject("btnImprimirOk.Image"), System.Drawing.Image)
Me.btnImprimirOk.Location = New System.Drawing.Point(211, 87)
Me.btnImprimirOk.Name = "btnImprimirOk"
Me.btnImprimirOk.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.btnImprimirOk.Size = New System.Drawing.Size(40, 40)
Me.btnImprimirOk.TabIndex = 223
Me.btnImprimirOk.TextAlign = System.Drawing.ContentAlignment.BottomCenter
Me.ToolTip1.SetToolTip(Me.btnImprimirOk, "Aceptar")
Me.btnImprimirOk.UseVisualStyleBackColor = False
'
'DataGrid1
'
Me.DataGrid1.AllowUserToAddRows = False
Me.DataGrid1.AllowUserToDeleteRows = False
Me.DataGrid1.AllowUserToResizeRows = False
DataGridViewCellStyle1.BackColor = System.Drawing.Color.White
Me.DataGrid1.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
Me.DataGrid1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
Me.DataGrid1.BackgroundColor = System.Drawing.Color.Lavender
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
Me.DataGrid1.Location = New System.Drawing.Point(12, 93)
Me.DataGrid1.MultiSelect = False
Me.DataGrid1.Name = "DataGrid1"
Me.DataGrid1.ReadOnly = True
Me.DataGrid1.RowTemplate.ReadOnly = True
Me.DataGrid1.ShowCellErrors = False
Me.DataGrid1.ShowCellToolTips = False
Me.DataGrid1.ShowEditingIcon = False
Me.DataGrid1.ShowRowErrors = False
Me.DataGrid1.Size = New System.Drawing.Size(720, 404)
Me.DataGrid1.TabIndex = 7
'
'Inst
'
Me.Inst.HeaderText = "Instalación"
Me.Inst.Name = "Inst"
Me.Inst.ReadOnly = True
'
'OpenFileDialog1
'
Me.OpenFileDialog1.FileName = "OpenFileDialog1"
'
'Label1
'
Me.Label1.AutoSize = True
Me.Label1.Location = New System.Drawing.Point(12, 27)
Me.Label1.Name = "Label1"
Me.Label1.Size = New System.Drawing.Size(39, 13)
Me.Label1.TabIndex = 47
Me.Label1.Text = "Label1"
'
'Label2
'
Me.Label2.AutoSize = True
Me.Label2.Location = New System.Drawing.Point(292, 29)
Me.Label2.Name = "Label2"
Me.Label2.Size = New System.Drawing.Size(39, 13)
Me.Label2.TabIndex = 48
Me.Label2.Text = "Label2"
'
'DateTimePicker2
'
Me.DateTimePicker2.CustomFormat = "HH:mm:ss"
Me.DateTimePicker2.Format = System.Windows.Forms.DateTimePickerFormat.Custom
Me.DateTimePicker2.Location = New System.Drawing.Point(206, 25)
Me.DateTimePicker2.Name = "DateTimePicker2"
Me.DateTimePicker2.ShowUpDown = True
Me.DateTimePicker2.Size = New System.Drawing.Size(67, 20)
Me.DateTimePicker2.TabIndex = 191
Me.DateTimePicker2.Value = New Date(2011, 10, 13, 0, 0, 0, 0)
'
'DateTimePicker1
'
Me.DateTimePicker1.CustomFormat = "dd/MM/yy"
Me.DateTimePicker1.Format = System.Windows.Forms.DateTimePickerFormat.Custom
Me.DateTimePicker1.Location = New System.Drawing.Point(118, 25)
Me.DateTimePicker1.Name = "DateTimePicker1"
Me.DateTimePicker1.Size = New System.Drawing.Size(86, 20)
Me.DateTimePicker1.TabIndex = 190
Me.DateTimePicker1.Value = New Date(2011, 1, 1, 0, 0, 0, 0)
'
'DateTimePicker4
'
Me.DateTimePicker4.CustomFormat = "HH:mm:ss"
Me.DateTimePicker4.Format = System.Windows.Forms.DateTimePickerFormat.Custom
Me.DateTimePicker4.Location = New System.Drawing.Point(493, 25)
Me.DateTimePicker4.Name = "DateTimePicker4"
Me.DateTimePicker4.ShowUpDown = True
Me.DateTimePicker4.Size = New System.Drawing.Size(67, 20)
Me.DateTimePicker4.TabIndex = 193
Me.DateTimePicker4.Value = New Date(2011, 10, 13, 0, 0, 0, 0)
'
'DateTimePicker3
'
Me.DateTimePicker3.CustomFormat = "dd/MM/yy"
Me.DateTimePicker3.Format = System.Windows.Forms.DateTimePickerFormat.Custom
Me.DateTimePicker3.Location = New System.Drawing.Point(404, 25)
Me.DateTimePicker3.Name = "DateTimePicker3"
Me.DateTimePicker3.Size = New System.Drawing.Size(86, 20)
Me.DateTimePicker3.TabIndex = 192
Me.DateTimePicker3.Value = New Date(2011, 1, 1, 0, 0, 0, 0)
'
'Label3
'
Me.Label3.AutoSize = True
Me.Label3.Location = New System.Drawing.Point(12, 48)
Me.Label3.Name = "Label3"
Me.Label3.Size = New System.Drawing.Size(39, 13)
Me.Label3.TabIndex = 194
Me.Label3.Text = "Label3"
'
'Label4
'
Me.Label4.AutoSize = True
Me.Label4.Location = New System.Drawing.Point(292, 48)
Me.Label4.Name = "Label4"
Me.Label4.Size = New System.Drawing.Size(39, 13)
Me.Label4.TabIndex = 195
Me.Label4.Text = "Label4"
'
'Combobox1
'
Me.Combobox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
Me.Combobox1.FormattingEnabled = True
Me.Combobox1.Location = New System.Drawing.Point(118, 45)
Me.Combobox1.Name = "Combobox1"
Me.Combobox1.Size = New System.Drawing.Size(155, 21)
Me.Combobox1.TabIndex = 196
'
'ComboBox2
'
Me.ComboBox2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
Me.ComboBox2.FormattingEnabled = True
Me.ComboBox2.Location = New System.Drawing.Point(404, 45)
Me.ComboBox2.Name = "ComboBox2"
Me.ComboBox2.Size = New System.Drawing.Size(156, 21)
Me.ComboBox2.TabIndex = 197
'
'ComboBox3
'
Me.ComboBox3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
Me.ComboBox3.FormattingEnabled = True
Me.ComboBox3.Location = New System.Drawing.Point(118, 66)
Me.ComboBox3.Name = "ComboBox3"
Me.ComboBox3.Size = New System.Drawing.Size(155, 21)
Me.ComboBox3.TabIndex = 201
'
'ComboBox4
'
Me.ComboBox4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
Me.ComboBox4.FormattingEnabled = True
Me.ComboBox4.Location = New System.Drawing.Point(404, 66)
Me.ComboBox4.Name = "ComboBox4"
Me.ComboBox4.Size = New System.Drawing.Size(156, 21)
Me.ComboBox4.TabIndex = 200
'
'Label5
'
Me.Label5.AutoSize = True
Me.Label5.Location = New System.Drawing.Point(12, 69)
Me.Label5.Name = "Label5"
Me.Label5.Size = New System.Drawing.Size(39, 13)
Me.Label5.TabIndex = 199
Me.Label5.Text = "Label5"
'
'Label6
'
Me.Label6.AutoSize = True
Me.Label6.Location = New System.Drawing.Point(292, 69)
Me.Label6.Name = "Label6"
Me.Label6.Size = New System.Drawing.Size(39, 13)
Me.Label6.TabIndex = 198
Me.Label6.Text = "Label6"
'
'ImageList1
'
Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
Me.ImageList1.Images.SetKeyName(0, "icono_blanco.gif")
Me.ImageList1.Images.SetKeyName(1, "informacion1.jpg")
Me.ImageList1.Images.SetKeyName(2, "Retrato16.jpg")
Me.ImageList1.Images.SetKeyName(3, "camaraVideo1.gif")
Me.ImageList1.Images.SetKeyName(4, "icono_informacion.gif")
Me.ImageList1.Images.SetKeyName(5, "Informacion_negra.gif")
'
'Label7
'
Me.Label7.AutoSize = True
Me.Label7.Location = New System.Drawing.Point(12, 7)
Me.Label7.Name = "Label7"
Me.Label7.Size = New System.Drawing.Size(39, 13)
Me.Label7.TabIndex = 210
Me.Label7.Text = "Label7"
'
'ComboBox6
'
Me.ComboBox6.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
Me.ComboBox6.FormattingEnabled = True
Me.ComboBox6.Location = New System.Drawing.Point(118, 4)
Me.ComboBox6.Name = "ComboBox6"
Me.ComboBox6.Size = New System.Drawing.Size(155, 21)
Me.ComboBox6.TabIndex = 211
'
'Label8
'
Me.Label8.Location = New System.Drawing.Point(419, 506)
Me.Label8.Name = "Label8"
Me.Label8.Size = New System.Drawing.Size(286, 13)
Me.Label8.TabIndex = 212
Me.Label8.Text = "Label8"
Me.Label8.TextAlign = System.Drawing.ContentAlignment.TopRight
'
'Timer1
'
'
'PanelImprimir
'
Me.PanelImprimir.Controls.Add(Me.btnImprimirSalir)
Me.PanelImprimir.Controls.Add(Me.btnImprimirOk)
Me.PanelImprimir.Controls.Add(Me.Barra1)
Me.PanelImprimir.Controls.Add(Me.ComboImpre)
Me.PanelImprimir.Controls.Add(Me.Label17)
Me.PanelImprimir.Location = New System.Drawing.Point(221, 194)
Me.PanelImprimir.Name = "PanelImprimir"
Me.PanelImprimir.Size = New System.Drawing.Size(303, 141)
Me.PanelImprimir.TabIndex = 225
'
'Barra1
'
Me.Barra1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
Me.Barra1.Location = New System.Drawing.Point(114, 57)
Me.Barra1.Name = "Barra1"
Me.Barra1.Size = New System.Drawing.Size(176, 10)
Me.Barra1.TabIndex = 222
Me.Barra1.Visible = False
'
'ComboImpre
'
Me.ComboImpre.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
Me.ComboImpre.FlatStyle = System.Windows.Forms.FlatStyle.System
Me.ComboImpre.FormattingEnabled = True
Me.ComboImpre.Location = New System.Drawing.Point(114, 30)
Me.ComboImpre.Name = "ComboImpre"
Me.ComboImpre.Size = New System.Drawing.Size(176, 21)
Me.ComboImpre.TabIndex = 112
'
'Label17
'
Me.Label17.AutoSize = True
Me.Label17.BackColor = System.Drawing.Color.Transparent
Me.Label17.Cursor = System.Windows.Forms.Cursors.Default
Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.Label17.ForeColor = System.Drawing.Color.DarkBlue
Me.Label17.Location = New System.Drawing.Point(11, 33)
Me.Label17.Name = "Label17"
Me.Label17.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.Label17.Size = New System.Drawing.Size(73, 13)
Me.Label17.TabIndex = 111
Me.Label17.Text = "Dispositivo:"
'
'Ctrl020
'
Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
Me.BackColor = System.Drawing.Color.LightSteelBlue
Me.CancelButton = Me.Command2
Me.ClientSize = New System.Drawing.Size(744, 528)
Me.ControlBox = False
Me.Controls.Add(Me.PanelImprimir)
Me.Controls.Add(Me.Button8)
Me.Controls.Add(Me.Label8)
Me.Controls.Add(Me.ComboBox6)
Me.Controls.Add(Me.Label7)
Me.Controls.Add(Me.ComboBox3)
Me.Controls.Add(Me.ComboBox4)
Me.Controls.Add(Me.Label5)
Me.Controls.Add(Me.Label6)
Me.Controls.Add(Me.ComboBox2)
Me.Controls.Add(Me.Combobox1)
Me.Controls.Add(Me.Label4)
Me.Controls.Add(Me.Label3)
Me.Controls.Add(Me.DateTimePicker4)
Me.Controls.Add(Me.DateTimePicker3)
Me.Controls.Add(Me.DateTimePicker2)
Me.Controls.Add(Me.DateTimePicker1)
Me.Controls.Add(Me.Label2)
Me.Controls.Add(Me.Label1)
Me.Controls.Add(Me.DataGrid1)
Me.Controls.Add(Me.Command2)
Me.Controls.Add(Me.Command3)
Me.Cursor = System.Windows.Forms.Cursors.Default
Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
Me.Location = New System.Drawing.Point(3, 22)
Me.MaximizeBox = False
Me.MinimizeBox = False
Me.Name = "Ctrl020"
Me.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.ShowInTaskbar = False
Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
Me.Text = "PelviTor"
CType(Me.DataGrid1, System.ComponentModel.ISupportInitialize).EndInit()
Me.PanelImprimir.ResumeLayout(False)
Me.PanelImprimir.PerformLayout()
Me.ResumeLayout(False)
Me.PerformLayout()

End Sub
End Class
