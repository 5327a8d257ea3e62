Partial Class Ctrl006
	Inherits System.Windows.Forms.Form

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.  
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Ctrl006))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Command2 = New System.Windows.Forms.Button()
        Me.Command3 = New System.Windows.Forms.Button()
        Me.btnBorrar = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TextBox01 = New System.Windows.Forms.TextBox()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.Archivo = New System.Windows.Forms.ToolStripMenuItem()
        Me.Salir = New System.Windows.Forms.ToolStripMenuItem()
        Me.chk01 = New System.Windows.Forms.CheckBox()
        Me.chk02 = New System.Windows.Forms.CheckBox()
        Me.chk03 = New System.Windows.Forms.CheckBox()
        Me.chk04 = New System.Windows.Forms.CheckBox()
        Me.chk05 = New System.Windows.Forms.CheckBox()
        Me.chk06 = New System.Windows.Forms.CheckBox()
        Me.chk07 = New System.Windows.Forms.CheckBox()
        Me.lbl01 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.TextBox02 = New System.Windows.Forms.MaskedTextBox()
        Me.TextBox03 = New System.Windows.Forms.MaskedTextBox()
        Me.TextBox04 = New System.Windows.Forms.MaskedTextBox()
        Me.TextBox05 = New System.Windows.Forms.MaskedTextBox()
        Me.TextBox10 = New System.Windows.Forms.MaskedTextBox()
        Me.TextBox09 = New System.Windows.Forms.MaskedTextBox()
        Me.TextBox08 = New System.Windows.Forms.MaskedTextBox()
        Me.TextBox07 = New System.Windows.Forms.MaskedTextBox()
        Me.lbl02 = New System.Windows.Forms.Label()
        Me.chk14 = New System.Windows.Forms.CheckBox()
        Me.chk13 = New System.Windows.Forms.CheckBox()
        Me.chk12 = New System.Windows.Forms.CheckBox()
        Me.chk11 = New System.Windows.Forms.CheckBox()
        Me.chk10 = New System.Windows.Forms.CheckBox()
        Me.chk09 = New System.Windows.Forms.CheckBox()
        Me.chk08 = New System.Windows.Forms.CheckBox()
        Me.TextBox06 = New System.Windows.Forms.TextBox()
        Me.TextBox15 = New System.Windows.Forms.MaskedTextBox()
        Me.TextBox14 = New System.Windows.Forms.MaskedTextBox()
        Me.TextBox13 = New System.Windows.Forms.MaskedTextBox()
        Me.TextBox12 = New System.Windows.Forms.MaskedTextBox()
        Me.lbl03 = New System.Windows.Forms.Label()
        Me.chk21 = New System.Windows.Forms.CheckBox()
        Me.chk20 = New System.Windows.Forms.CheckBox()
        Me.chk19 = New System.Windows.Forms.CheckBox()
        Me.chk18 = New System.Windows.Forms.CheckBox()
        Me.chk17 = New System.Windows.Forms.CheckBox()
        Me.chk16 = New System.Windows.Forms.CheckBox()
        Me.chk15 = New System.Windows.Forms.CheckBox()
        Me.TextBox11 = New System.Windows.Forms.TextBox()
        Me.TextBox20 = New System.Windows.Forms.MaskedTextBox()
        Me.TextBox19 = New System.Windows.Forms.MaskedTextBox()
        Me.TextBox18 = New System.Windows.Forms.MaskedTextBox()
        Me.TextBox17 = New System.Windows.Forms.MaskedTextBox()
        Me.lbl04 = New System.Windows.Forms.Label()
        Me.chk28 = New System.Windows.Forms.CheckBox()
        Me.chk27 = New System.Windows.Forms.CheckBox()
        Me.chk26 = New System.Windows.Forms.CheckBox()
        Me.chk25 = New System.Windows.Forms.CheckBox()
        Me.chk24 = New System.Windows.Forms.CheckBox()
        Me.chk23 = New System.Windows.Forms.CheckBox()
        Me.chk22 = New System.Windows.Forms.CheckBox()
        Me.TextBox16 = New System.Windows.Forms.TextBox()
        Me.TextBox25 = New System.Windows.Forms.MaskedTextBox()
        Me.TextBox24 = New System.Windows.Forms.MaskedTextBox()
        Me.TextBox23 = New System.Windows.Forms.MaskedTextBox()
        Me.TextBox22 = New System.Windows.Forms.MaskedTextBox()
        Me.lbl05 = New System.Windows.Forms.Label()
        Me.chk35 = New System.Windows.Forms.CheckBox()
        Me.chk34 = New System.Windows.Forms.CheckBox()
        Me.chk33 = New System.Windows.Forms.CheckBox()
        Me.chk32 = New System.Windows.Forms.CheckBox()
        Me.chk31 = New System.Windows.Forms.CheckBox()
        Me.chk30 = New System.Windows.Forms.CheckBox()
        Me.chk29 = New System.Windows.Forms.CheckBox()
        Me.TextBox21 = New System.Windows.Forms.TextBox()
        Me.TextBox30 = New System.Windows.Forms.MaskedTextBox()
        Me.TextBox29 = New System.Windows.Forms.MaskedTextBox()
        Me.TextBox28 = New System.Windows.Forms.MaskedTextBox()
        Me.TextBox27 = New System.Windows.Forms.MaskedTextBox()
        Me.lbl06 = New System.Windows.Forms.Label()
        Me.chk42 = New System.Windows.Forms.CheckBox()
        Me.chk41 = New System.Windows.Forms.CheckBox()
        Me.chk40 = New System.Windows.Forms.CheckBox()
        Me.chk39 = New System.Windows.Forms.CheckBox()
        Me.chk38 = New System.Windows.Forms.CheckBox()
        Me.chk37 = New System.Windows.Forms.CheckBox()
        Me.chk36 = New System.Windows.Forms.CheckBox()
        Me.TextBox26 = New System.Windows.Forms.TextBox()
        Me.TextBox35 = New System.Windows.Forms.MaskedTextBox()
        Me.TextBox34 = New System.Windows.Forms.MaskedTextBox()
        Me.TextBox33 = New System.Windows.Forms.MaskedTextBox()
        Me.TextBox32 = New System.Windows.Forms.MaskedTextBox()
        Me.lbl07 = New System.Windows.Forms.Label()
        Me.chk49 = New System.Windows.Forms.CheckBox()
        Me.chk48 = New System.Windows.Forms.CheckBox()
        Me.chk47 = New System.Windows.Forms.CheckBox()
        Me.chk46 = New System.Windows.Forms.CheckBox()
        Me.chk45 = New System.Windows.Forms.CheckBox()
        Me.chk44 = New System.Windows.Forms.CheckBox()
        Me.chk43 = New System.Windows.Forms.CheckBox()
        Me.TextBox31 = New System.Windows.Forms.TextBox()
        Me.TextBox40 = New System.Windows.Forms.MaskedTextBox()
        Me.TextBox39 = New System.Windows.Forms.MaskedTextBox()
        Me.TextBox38 = New System.Windows.Forms.MaskedTextBox()
        Me.TextBox37 = New System.Windows.Forms.MaskedTextBox()
        Me.lbl08 = New System.Windows.Forms.Label()
        Me.chk56 = New System.Windows.Forms.CheckBox()
        Me.chk55 = New System.Windows.Forms.CheckBox()
        Me.chk54 = New System.Windows.Forms.CheckBox()
        Me.chk53 = New System.Windows.Forms.CheckBox()
        Me.chk52 = New System.Windows.Forms.CheckBox()
        Me.chk51 = New System.Windows.Forms.CheckBox()
        Me.chk50 = New System.Windows.Forms.CheckBox()
        Me.TextBox36 = New System.Windows.Forms.TextBox()
        Me.TextBox45 = New System.Windows.Forms.MaskedTextBox()
        Me.TextBox44 = New System.Windows.Forms.MaskedTextBox()
        Me.TextBox43 = New System.Windows.Forms.MaskedTextBox()
        Me.TextBox42 = New System.Windows.Forms.MaskedTextBox()
        Me.lbl09 = New System.Windows.Forms.Label()
        Me.chk63 = New System.Windows.Forms.CheckBox()
        Me.chk62 = New System.Windows.Forms.CheckBox()
        Me.chk61 = New System.Windows.Forms.CheckBox()
        Me.chk60 = New System.Windows.Forms.CheckBox()
        Me.chk59 = New System.Windows.Forms.CheckBox()
        Me.chk58 = New System.Windows.Forms.CheckBox()
        Me.chk57 = New System.Windows.Forms.CheckBox()
        Me.TextBox41 = New System.Windows.Forms.TextBox()
        Me.TextBox50 = New System.Windows.Forms.MaskedTextBox()
        Me.TextBox49 = New System.Windows.Forms.MaskedTextBox()
        Me.TextBox48 = New System.Windows.Forms.MaskedTextBox()
        Me.TextBox47 = New System.Windows.Forms.MaskedTextBox()
        Me.lbl10 = New System.Windows.Forms.Label()
        Me.chk70 = New System.Windows.Forms.CheckBox()
        Me.chk69 = New System.Windows.Forms.CheckBox()
        Me.chk68 = New System.Windows.Forms.CheckBox()
        Me.chk67 = New System.Windows.Forms.CheckBox()
        Me.chk66 = New System.Windows.Forms.CheckBox()
        Me.chk65 = New System.Windows.Forms.CheckBox()
        Me.chk64 = New System.Windows.Forms.CheckBox()
        Me.TextBox46 = New System.Windows.Forms.TextBox()
        Me.lblIndicador = New System.Windows.Forms.Label()
        Me.Navegador1 = New System.Windows.Forms.Button()
        Me.Navegador2 = New System.Windows.Forms.Button()
        Me.Barra1 = New System.Windows.Forms.ProgressBar()
        Me.Barra2 = New System.Windows.Forms.ProgressBar()
        Me.ShapeContainer1 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer()
        Me.LineShape13 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.LineShape12 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.LineShape11 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.LineShape10 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.LineShape9 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.LineShape8 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.LineShape7 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.LineShape6 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.LineShape5 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.LineShape4 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.LineShape3 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.LineShape2 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.LineShape1 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.Barra3 = New System.Windows.Forms.ProgressBar()
        Me.Barra4 = New System.Windows.Forms.ProgressBar()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Barra6 = New System.Windows.Forms.ProgressBar()
        Me.Barra5 = New System.Windows.Forms.ProgressBar()
        Me.Barra12 = New System.Windows.Forms.ProgressBar()
        Me.Barra11 = New System.Windows.Forms.ProgressBar()
        Me.Barra10 = New System.Windows.Forms.ProgressBar()
        Me.Barra9 = New System.Windows.Forms.ProgressBar()
        Me.Barra8 = New System.Windows.Forms.ProgressBar()
        Me.Barra7 = New System.Windows.Forms.ProgressBar()
        Me.Barra18 = New System.Windows.Forms.ProgressBar()
        Me.Barra17 = New System.Windows.Forms.ProgressBar()
        Me.Barra16 = New System.Windows.Forms.ProgressBar()
        Me.Barra15 = New System.Windows.Forms.ProgressBar()
        Me.Barra14 = New System.Windows.Forms.ProgressBar()
        Me.Barra13 = New System.Windows.Forms.ProgressBar()
        Me.Barra20 = New System.Windows.Forms.ProgressBar()
        Me.Barra19 = New System.Windows.Forms.ProgressBar()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Command2
        '
        Me.Command2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Command2.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Command2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command2.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Command2.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command2.Image = CType(resources.GetObject("Command2.Image"), System.Drawing.Image)
        Me.Command2.Location = New System.Drawing.Point(701, 381)
        Me.Command2.Name = "Command2"
        Me.Command2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command2.Size = New System.Drawing.Size(40, 40)
        Me.Command2.TabIndex = 100
        Me.Command2.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.Command2, "Cancelar")
        Me.Command2.UseVisualStyleBackColor = False
        '
        'Command3
        '
        Me.Command3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Command3.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Command3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command3.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command3.Image = CType(resources.GetObject("Command3.Image"), System.Drawing.Image)
        Me.Command3.Location = New System.Drawing.Point(662, 381)
        Me.Command3.Name = "Command3"
        Me.Command3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command3.Size = New System.Drawing.Size(40, 40)
        Me.Command3.TabIndex = 99
        Me.Command3.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.Command3, "Aceptar")
        Me.Command3.UseVisualStyleBackColor = False
        '
        'btnBorrar
        '
        Me.btnBorrar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnBorrar.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnBorrar.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnBorrar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnBorrar.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnBorrar.Image = CType(resources.GetObject("btnBorrar.Image"), System.Drawing.Image)
        Me.btnBorrar.Location = New System.Drawing.Point(740, 381)
        Me.btnBorrar.Name = "btnBorrar"
        Me.btnBorrar.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnBorrar.Size = New System.Drawing.Size(40, 40)
        Me.btnBorrar.TabIndex = 247
        Me.btnBorrar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.btnBorrar, "Aceptar")
        Me.btnBorrar.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Lavender
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label1.Location = New System.Drawing.Point(431, 66)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(144, 16)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "Label1"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TextBox01
        '
        Me.TextBox01.Location = New System.Drawing.Point(37, 104)
        Me.TextBox01.MaxLength = 27
        Me.TextBox01.Name = "TextBox01"
        Me.TextBox01.Size = New System.Drawing.Size(182, 20)
        Me.TextBox01.TabIndex = 0
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Archivo})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(793, 24)
        Me.MenuStrip1.TabIndex = 101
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
        'chk01
        '
        Me.chk01.AutoSize = True
        Me.chk01.Location = New System.Drawing.Point(435, 107)
        Me.chk01.Name = "chk01"
        Me.chk01.Size = New System.Drawing.Size(15, 14)
        Me.chk01.TabIndex = 102
        Me.chk01.UseVisualStyleBackColor = True
        '
        'chk02
        '
        Me.chk02.AutoSize = True
        Me.chk02.Location = New System.Drawing.Point(456, 107)
        Me.chk02.Name = "chk02"
        Me.chk02.Size = New System.Drawing.Size(15, 14)
        Me.chk02.TabIndex = 103
        Me.chk02.UseVisualStyleBackColor = True
        '
        'chk03
        '
        Me.chk03.AutoSize = True
        Me.chk03.Location = New System.Drawing.Point(477, 107)
        Me.chk03.Name = "chk03"
        Me.chk03.Size = New System.Drawing.Size(15, 14)
        Me.chk03.TabIndex = 104
        Me.chk03.UseVisualStyleBackColor = True
        '
        'chk04
        '
        Me.chk04.AutoSize = True
        Me.chk04.Location = New System.Drawing.Point(498, 107)
        Me.chk04.Name = "chk04"
        Me.chk04.Size = New System.Drawing.Size(15, 14)
        Me.chk04.TabIndex = 105
        Me.chk04.UseVisualStyleBackColor = True
        '
        'chk05
        '
        Me.chk05.AutoSize = True
        Me.chk05.Location = New System.Drawing.Point(519, 107)
        Me.chk05.Name = "chk05"
        Me.chk05.Size = New System.Drawing.Size(15, 14)
        Me.chk05.TabIndex = 106
        Me.chk05.UseVisualStyleBackColor = True
        '
        'chk06
        '
        Me.chk06.AutoSize = True
        Me.chk06.Location = New System.Drawing.Point(540, 107)
        Me.chk06.Name = "chk06"
        Me.chk06.Size = New System.Drawing.Size(15, 14)
        Me.chk06.TabIndex = 107
        Me.chk06.UseVisualStyleBackColor = True
        '
        'chk07
        '
        Me.chk07.AutoSize = True
        Me.chk07.Location = New System.Drawing.Point(560, 107)
        Me.chk07.Name = "chk07"
        Me.chk07.Size = New System.Drawing.Size(15, 14)
        Me.chk07.TabIndex = 108
        Me.chk07.UseVisualStyleBackColor = True
        '
        'lbl01
        '
        Me.lbl01.BackColor = System.Drawing.Color.Lavender
        Me.lbl01.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl01.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl01.ForeColor = System.Drawing.Color.DarkBlue
        Me.lbl01.Location = New System.Drawing.Point(3, 105)
        Me.lbl01.Name = "lbl01"
        Me.lbl01.Size = New System.Drawing.Size(30, 19)
        Me.lbl01.TabIndex = 109
        Me.lbl01.Text = "Label2"
        Me.lbl01.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(432, 90)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(21, 13)
        Me.Label3.TabIndex = 113
        Me.Label3.Text = "XX"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(453, 90)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(21, 13)
        Me.Label4.TabIndex = 114
        Me.Label4.Text = "XX"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(474, 90)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(21, 13)
        Me.Label5.TabIndex = 115
        Me.Label5.Text = "XX"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(495, 91)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(21, 13)
        Me.Label6.TabIndex = 116
        Me.Label6.Text = "XX"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(516, 91)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(21, 13)
        Me.Label7.TabIndex = 117
        Me.Label7.Text = "XX"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(537, 91)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(21, 13)
        Me.Label8.TabIndex = 118
        Me.Label8.Text = "XX"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(557, 91)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(21, 13)
        Me.Label9.TabIndex = 119
        Me.Label9.Text = "XX"
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.Lavender
        Me.Label10.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label10.Location = New System.Drawing.Point(37, 65)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(182, 36)
        Me.Label10.TabIndex = 120
        Me.Label10.Text = "Label10"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.Lavender
        Me.Label11.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label11.Location = New System.Drawing.Point(225, 64)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(46, 36)
        Me.Label11.TabIndex = 121
        Me.Label11.Text = "Label11"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.Lavender
        Me.Label12.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label12.Location = New System.Drawing.Point(277, 64)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(46, 36)
        Me.Label12.TabIndex = 122
        Me.Label12.Text = "Label12"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.Lavender
        Me.Label13.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label13.Location = New System.Drawing.Point(329, 64)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(45, 36)
        Me.Label13.TabIndex = 124
        Me.Label13.Text = "Label13"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.Lavender
        Me.Label14.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label14.Location = New System.Drawing.Point(380, 65)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(45, 36)
        Me.Label14.TabIndex = 123
        Me.Label14.Text = "Label14"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TextBox02
        '
        Me.TextBox02.Location = New System.Drawing.Point(225, 104)
        Me.TextBox02.Mask = "00:00"
        Me.TextBox02.Name = "TextBox02"
        Me.TextBox02.PromptChar = Global.Microsoft.VisualBasic.ChrW(48)
        Me.TextBox02.Size = New System.Drawing.Size(46, 20)
        Me.TextBox02.TabIndex = 125
        Me.TextBox02.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TextBox02.ValidatingType = GetType(Date)
        '
        'TextBox03
        '
        Me.TextBox03.Location = New System.Drawing.Point(277, 104)
        Me.TextBox03.Mask = "00:00"
        Me.TextBox03.Name = "TextBox03"
        Me.TextBox03.PromptChar = Global.Microsoft.VisualBasic.ChrW(48)
        Me.TextBox03.Size = New System.Drawing.Size(46, 20)
        Me.TextBox03.TabIndex = 126
        Me.TextBox03.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TextBox03.ValidatingType = GetType(Date)
        '
        'TextBox04
        '
        Me.TextBox04.Location = New System.Drawing.Point(328, 104)
        Me.TextBox04.Mask = "00:00"
        Me.TextBox04.Name = "TextBox04"
        Me.TextBox04.PromptChar = Global.Microsoft.VisualBasic.ChrW(48)
        Me.TextBox04.Size = New System.Drawing.Size(46, 20)
        Me.TextBox04.TabIndex = 127
        Me.TextBox04.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TextBox04.ValidatingType = GetType(Date)
        '
        'TextBox05
        '
        Me.TextBox05.Location = New System.Drawing.Point(379, 104)
        Me.TextBox05.Mask = "00:00"
        Me.TextBox05.Name = "TextBox05"
        Me.TextBox05.PromptChar = Global.Microsoft.VisualBasic.ChrW(48)
        Me.TextBox05.Size = New System.Drawing.Size(46, 20)
        Me.TextBox05.TabIndex = 128
        Me.TextBox05.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TextBox05.ValidatingType = GetType(Date)
        '
        'TextBox10
        '
        Me.TextBox10.Location = New System.Drawing.Point(379, 130)
        Me.TextBox10.Mask = "00:00"
        Me.TextBox10.Name = "TextBox10"
        Me.TextBox10.PromptChar = Global.Microsoft.VisualBasic.ChrW(48)
        Me.TextBox10.Size = New System.Drawing.Size(46, 20)
        Me.TextBox10.TabIndex = 141
        Me.TextBox10.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TextBox10.ValidatingType = GetType(Date)
        '
        'TextBox09
        '
        Me.TextBox09.Location = New System.Drawing.Point(328, 130)
        Me.TextBox09.Mask = "00:00"
        Me.TextBox09.Name = "TextBox09"
        Me.TextBox09.PromptChar = Global.Microsoft.VisualBasic.ChrW(48)
        Me.TextBox09.Size = New System.Drawing.Size(46, 20)
        Me.TextBox09.TabIndex = 140
        Me.TextBox09.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TextBox09.ValidatingType = GetType(Date)
        '
        'TextBox08
        '
        Me.TextBox08.Location = New System.Drawing.Point(277, 130)
        Me.TextBox08.Mask = "00:00"
        Me.TextBox08.Name = "TextBox08"
        Me.TextBox08.PromptChar = Global.Microsoft.VisualBasic.ChrW(48)
        Me.TextBox08.Size = New System.Drawing.Size(46, 20)
        Me.TextBox08.TabIndex = 139
        Me.TextBox08.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TextBox08.ValidatingType = GetType(Date)
        '
        'TextBox07
        '
        Me.TextBox07.Location = New System.Drawing.Point(225, 130)
        Me.TextBox07.Mask = "00:00"
        Me.TextBox07.Name = "TextBox07"
        Me.TextBox07.PromptChar = Global.Microsoft.VisualBasic.ChrW(48)
        Me.TextBox07.Size = New System.Drawing.Size(46, 20)
        Me.TextBox07.TabIndex = 138
        Me.TextBox07.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TextBox07.ValidatingType = GetType(Date)
        '
        'lbl02
        '
        Me.lbl02.BackColor = System.Drawing.Color.Lavender
        Me.lbl02.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl02.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl02.ForeColor = System.Drawing.Color.DarkBlue
        Me.lbl02.Location = New System.Drawing.Point(3, 131)
        Me.lbl02.Name = "lbl02"
        Me.lbl02.Size = New System.Drawing.Size(30, 19)
        Me.lbl02.TabIndex = 137
        Me.lbl02.Text = "Label15"
        Me.lbl02.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chk14
        '
        Me.chk14.AutoSize = True
        Me.chk14.Location = New System.Drawing.Point(560, 133)
        Me.chk14.Name = "chk14"
        Me.chk14.Size = New System.Drawing.Size(15, 14)
        Me.chk14.TabIndex = 136
        Me.chk14.UseVisualStyleBackColor = True
        '
        'chk13
        '
        Me.chk13.AutoSize = True
        Me.chk13.Location = New System.Drawing.Point(540, 133)
        Me.chk13.Name = "chk13"
        Me.chk13.Size = New System.Drawing.Size(15, 14)
        Me.chk13.TabIndex = 135
        Me.chk13.UseVisualStyleBackColor = True
        '
        'chk12
        '
        Me.chk12.AutoSize = True
        Me.chk12.Location = New System.Drawing.Point(519, 133)
        Me.chk12.Name = "chk12"
        Me.chk12.Size = New System.Drawing.Size(15, 14)
        Me.chk12.TabIndex = 134
        Me.chk12.UseVisualStyleBackColor = True
        '
        'chk11
        '
        Me.chk11.AutoSize = True
        Me.chk11.Location = New System.Drawing.Point(498, 133)
        Me.chk11.Name = "chk11"
        Me.chk11.Size = New System.Drawing.Size(15, 14)
        Me.chk11.TabIndex = 133
        Me.chk11.UseVisualStyleBackColor = True
        '
        'chk10
        '
        Me.chk10.AutoSize = True
        Me.chk10.Location = New System.Drawing.Point(477, 133)
        Me.chk10.Name = "chk10"
        Me.chk10.Size = New System.Drawing.Size(15, 14)
        Me.chk10.TabIndex = 132
        Me.chk10.UseVisualStyleBackColor = True
        '
        'chk09
        '
        Me.chk09.AutoSize = True
        Me.chk09.Location = New System.Drawing.Point(456, 133)
        Me.chk09.Name = "chk09"
        Me.chk09.Size = New System.Drawing.Size(15, 14)
        Me.chk09.TabIndex = 131
        Me.chk09.UseVisualStyleBackColor = True
        '
        'chk08
        '
        Me.chk08.AutoSize = True
        Me.chk08.Location = New System.Drawing.Point(435, 133)
        Me.chk08.Name = "chk08"
        Me.chk08.Size = New System.Drawing.Size(15, 14)
        Me.chk08.TabIndex = 130
        Me.chk08.UseVisualStyleBackColor = True
        '
        'TextBox06
        '
        Me.TextBox06.Location = New System.Drawing.Point(37, 130)
        Me.TextBox06.MaxLength = 27
        Me.TextBox06.Name = "TextBox06"
        Me.TextBox06.Size = New System.Drawing.Size(182, 20)
        Me.TextBox06.TabIndex = 129
        '
        'TextBox15
        '
        Me.TextBox15.Location = New System.Drawing.Point(379, 156)
        Me.TextBox15.Mask = "00:00"
        Me.TextBox15.Name = "TextBox15"
        Me.TextBox15.PromptChar = Global.Microsoft.VisualBasic.ChrW(48)
        Me.TextBox15.Size = New System.Drawing.Size(46, 20)
        Me.TextBox15.TabIndex = 154
        Me.TextBox15.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TextBox15.ValidatingType = GetType(Date)
        '
        'TextBox14
        '
        Me.TextBox14.Location = New System.Drawing.Point(328, 156)
        Me.TextBox14.Mask = "00:00"
        Me.TextBox14.Name = "TextBox14"
        Me.TextBox14.PromptChar = Global.Microsoft.VisualBasic.ChrW(48)
        Me.TextBox14.Size = New System.Drawing.Size(46, 20)
        Me.TextBox14.TabIndex = 153
        Me.TextBox14.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TextBox14.ValidatingType = GetType(Date)
        '
        'TextBox13
        '
        Me.TextBox13.Location = New System.Drawing.Point(277, 156)
        Me.TextBox13.Mask = "00:00"
        Me.TextBox13.Name = "TextBox13"
        Me.TextBox13.PromptChar = Global.Microsoft.VisualBasic.ChrW(48)
        Me.TextBox13.Size = New System.Drawing.Size(46, 20)
        Me.TextBox13.TabIndex = 152
        Me.TextBox13.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TextBox13.ValidatingType = GetType(Date)
        '
        'TextBox12
        '
        Me.TextBox12.Location = New System.Drawing.Point(225, 156)
        Me.TextBox12.Mask = "00:00"
        Me.TextBox12.Name = "TextBox12"
        Me.TextBox12.PromptChar = Global.Microsoft.VisualBasic.ChrW(48)
        Me.TextBox12.Size = New System.Drawing.Size(46, 20)
        Me.TextBox12.TabIndex = 151
        Me.TextBox12.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TextBox12.ValidatingType = GetType(Date)
        '
        'lbl03
        '
        Me.lbl03.BackColor = System.Drawing.Color.Lavender
        Me.lbl03.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl03.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl03.ForeColor = System.Drawing.Color.DarkBlue
        Me.lbl03.Location = New System.Drawing.Point(3, 157)
        Me.lbl03.Name = "lbl03"
        Me.lbl03.Size = New System.Drawing.Size(30, 19)
        Me.lbl03.TabIndex = 150
        Me.lbl03.Text = "Label16"
        Me.lbl03.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chk21
        '
        Me.chk21.AutoSize = True
        Me.chk21.Location = New System.Drawing.Point(560, 159)
        Me.chk21.Name = "chk21"
        Me.chk21.Size = New System.Drawing.Size(15, 14)
        Me.chk21.TabIndex = 149
        Me.chk21.UseVisualStyleBackColor = True
        '
        'chk20
        '
        Me.chk20.AutoSize = True
        Me.chk20.Location = New System.Drawing.Point(540, 159)
        Me.chk20.Name = "chk20"
        Me.chk20.Size = New System.Drawing.Size(15, 14)
        Me.chk20.TabIndex = 148
        Me.chk20.UseVisualStyleBackColor = True
        '
        'chk19
        '
        Me.chk19.AutoSize = True
        Me.chk19.Location = New System.Drawing.Point(519, 159)
        Me.chk19.Name = "chk19"
        Me.chk19.Size = New System.Drawing.Size(15, 14)
        Me.chk19.TabIndex = 147
        Me.chk19.UseVisualStyleBackColor = True
        '
        'chk18
        '
        Me.chk18.AutoSize = True
        Me.chk18.Location = New System.Drawing.Point(498, 159)
        Me.chk18.Name = "chk18"
        Me.chk18.Size = New System.Drawing.Size(15, 14)
        Me.chk18.TabIndex = 146
        Me.chk18.UseVisualStyleBackColor = True
        '
        'chk17
        '
        Me.chk17.AutoSize = True
        Me.chk17.Location = New System.Drawing.Point(477, 159)
        Me.chk17.Name = "chk17"
        Me.chk17.Size = New System.Drawing.Size(15, 14)
        Me.chk17.TabIndex = 145
        Me.chk17.UseVisualStyleBackColor = True
        '
        'chk16
        '
        Me.chk16.AutoSize = True
        Me.chk16.Location = New System.Drawing.Point(456, 159)
        Me.chk16.Name = "chk16"
        Me.chk16.Size = New System.Drawing.Size(15, 14)
        Me.chk16.TabIndex = 144
        Me.chk16.UseVisualStyleBackColor = True
        '
        'chk15
        '
        Me.chk15.AutoSize = True
        Me.chk15.Location = New System.Drawing.Point(435, 159)
        Me.chk15.Name = "chk15"
        Me.chk15.Size = New System.Drawing.Size(15, 14)
        Me.chk15.TabIndex = 143
        Me.chk15.UseVisualStyleBackColor = True
        '
        'TextBox11
        '
        Me.TextBox11.Location = New System.Drawing.Point(37, 156)
        Me.TextBox11.MaxLength = 27
        Me.TextBox11.Name = "TextBox11"
        Me.TextBox11.Size = New System.Drawing.Size(182, 20)
        Me.TextBox11.TabIndex = 142
        '
        'TextBox20
        '
        Me.TextBox20.Location = New System.Drawing.Point(379, 182)
        Me.TextBox20.Mask = "00:00"
        Me.TextBox20.Name = "TextBox20"
        Me.TextBox20.PromptChar = Global.Microsoft.VisualBasic.ChrW(48)
        Me.TextBox20.Size = New System.Drawing.Size(46, 20)
        Me.TextBox20.TabIndex = 167
        Me.TextBox20.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TextBox20.ValidatingType = GetType(Date)
        '
        'TextBox19
        '
        Me.TextBox19.Location = New System.Drawing.Point(328, 182)
        Me.TextBox19.Mask = "00:00"
        Me.TextBox19.Name = "TextBox19"
        Me.TextBox19.PromptChar = Global.Microsoft.VisualBasic.ChrW(48)
        Me.TextBox19.Size = New System.Drawing.Size(46, 20)
        Me.TextBox19.TabIndex = 166
        Me.TextBox19.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TextBox19.ValidatingType = GetType(Date)
        '
        'TextBox18
        '
        Me.TextBox18.Location = New System.Drawing.Point(277, 182)
        Me.TextBox18.Mask = "00:00"
        Me.TextBox18.Name = "TextBox18"
        Me.TextBox18.PromptChar = Global.Microsoft.VisualBasic.ChrW(48)
        Me.TextBox18.Size = New System.Drawing.Size(46, 20)
        Me.TextBox18.TabIndex = 165
        Me.TextBox18.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TextBox18.ValidatingType = GetType(Date)
        '
        'TextBox17
        '
        Me.TextBox17.Location = New System.Drawing.Point(225, 182)
        Me.TextBox17.Mask = "00:00"
        Me.TextBox17.Name = "TextBox17"
        Me.TextBox17.PromptChar = Global.Microsoft.VisualBasic.ChrW(48)
        Me.TextBox17.Size = New System.Drawing.Size(46, 20)
        Me.TextBox17.TabIndex = 164
        Me.TextBox17.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TextBox17.ValidatingType = GetType(Date)
        '
        'lbl04
        '
        Me.lbl04.BackColor = System.Drawing.Color.Lavender
        Me.lbl04.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl04.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl04.ForeColor = System.Drawing.Color.DarkBlue
        Me.lbl04.Location = New System.Drawing.Point(3, 183)
        Me.lbl04.Name = "lbl04"
        Me.lbl04.Size = New System.Drawing.Size(30, 19)
        Me.lbl04.TabIndex = 163
        Me.lbl04.Text = "Label17"
        Me.lbl04.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chk28
        '
        Me.chk28.AutoSize = True
        Me.chk28.Location = New System.Drawing.Point(560, 185)
        Me.chk28.Name = "chk28"
        Me.chk28.Size = New System.Drawing.Size(15, 14)
        Me.chk28.TabIndex = 162
        Me.chk28.UseVisualStyleBackColor = True
        '
        'chk27
        '
        Me.chk27.AutoSize = True
        Me.chk27.Location = New System.Drawing.Point(540, 185)
        Me.chk27.Name = "chk27"
        Me.chk27.Size = New System.Drawing.Size(15, 14)
        Me.chk27.TabIndex = 161
        Me.chk27.UseVisualStyleBackColor = True
        '
        'chk26
        '
        Me.chk26.AutoSize = True
        Me.chk26.Location = New System.Drawing.Point(519, 185)
        Me.chk26.Name = "chk26"
        Me.chk26.Size = New System.Drawing.Size(15, 14)
        Me.chk26.TabIndex = 160
        Me.chk26.UseVisualStyleBackColor = True
        '
        'chk25
        '
        Me.chk25.AutoSize = True
        Me.chk25.Location = New System.Drawing.Point(498, 185)
        Me.chk25.Name = "chk25"
        Me.chk25.Size = New System.Drawing.Size(15, 14)
        Me.chk25.TabIndex = 159
        Me.chk25.UseVisualStyleBackColor = True
        '
        'chk24
        '
        Me.chk24.AutoSize = True
        Me.chk24.Location = New System.Drawing.Point(477, 185)
        Me.chk24.Name = "chk24"
        Me.chk24.Size = New System.Drawing.Size(15, 14)
        Me.chk24.TabIndex = 158
        Me.chk24.UseVisualStyleBackColor = True
        '
        'chk23
        '
        Me.chk23.AutoSize = True
        Me.chk23.Location = New System.Drawing.Point(456, 185)
        Me.chk23.Name = "chk23"
        Me.chk23.Size = New System.Drawing.Size(15, 14)
        Me.chk23.TabIndex = 157
        Me.chk23.UseVisualStyleBackColor = True
        '
        'chk22
        '
        Me.chk22.AutoSize = True
        Me.chk22.Location = New System.Drawing.Point(435, 185)
        Me.chk22.Name = "chk22"
        Me.chk22.Size = New System.Drawing.Size(15, 14)
        Me.chk22.TabIndex = 156
        Me.chk22.UseVisualStyleBackColor = True
        '
        'TextBox16
        '
        Me.TextBox16.Location = New System.Drawing.Point(37, 182)
        Me.TextBox16.MaxLength = 27
        Me.TextBox16.Name = "TextBox16"
        Me.TextBox16.Size = New System.Drawing.Size(182, 20)
        Me.TextBox16.TabIndex = 155
        '
        'TextBox25
        '
        Me.TextBox25.Location = New System.Drawing.Point(379, 208)
        Me.TextBox25.Mask = "00:00"
        Me.TextBox25.Name = "TextBox25"
        Me.TextBox25.PromptChar = Global.Microsoft.VisualBasic.ChrW(48)
        Me.TextBox25.Size = New System.Drawing.Size(46, 20)
        Me.TextBox25.TabIndex = 180
        Me.TextBox25.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TextBox25.ValidatingType = GetType(Date)
        '
        'TextBox24
        '
        Me.TextBox24.Location = New System.Drawing.Point(328, 208)
        Me.TextBox24.Mask = "00:00"
        Me.TextBox24.Name = "TextBox24"
        Me.TextBox24.PromptChar = Global.Microsoft.VisualBasic.ChrW(48)
        Me.TextBox24.Size = New System.Drawing.Size(46, 20)
        Me.TextBox24.TabIndex = 179
        Me.TextBox24.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TextBox24.ValidatingType = GetType(Date)
        '
        'TextBox23
        '
        Me.TextBox23.Location = New System.Drawing.Point(277, 208)
        Me.TextBox23.Mask = "00:00"
        Me.TextBox23.Name = "TextBox23"
        Me.TextBox23.PromptChar = Global.Microsoft.VisualBasic.ChrW(48)
        Me.TextBox23.Size = New System.Drawing.Size(46, 20)
        Me.TextBox23.TabIndex = 178
        Me.TextBox23.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TextBox23.ValidatingType = GetType(Date)
        '
        'TextBox22
        '
        Me.TextBox22.Location = New System.Drawing.Point(225, 208)
        Me.TextBox22.Mask = "00:00"
        Me.TextBox22.Name = "TextBox22"
        Me.TextBox22.PromptChar = Global.Microsoft.VisualBasic.ChrW(48)
        Me.TextBox22.Size = New System.Drawing.Size(46, 20)
        Me.TextBox22.TabIndex = 177
        Me.TextBox22.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TextBox22.ValidatingType = GetType(Date)
        '
        'lbl05
        '
        Me.lbl05.BackColor = System.Drawing.Color.Lavender
        Me.lbl05.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl05.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl05.ForeColor = System.Drawing.Color.DarkBlue
        Me.lbl05.Location = New System.Drawing.Point(3, 209)
        Me.lbl05.Name = "lbl05"
        Me.lbl05.Size = New System.Drawing.Size(30, 19)
        Me.lbl05.TabIndex = 176
        Me.lbl05.Text = "Label18"
        Me.lbl05.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chk35
        '
        Me.chk35.AutoSize = True
        Me.chk35.Location = New System.Drawing.Point(560, 211)
        Me.chk35.Name = "chk35"
        Me.chk35.Size = New System.Drawing.Size(15, 14)
        Me.chk35.TabIndex = 175
        Me.chk35.UseVisualStyleBackColor = True
        '
        'chk34
        '
        Me.chk34.AutoSize = True
        Me.chk34.Location = New System.Drawing.Point(540, 211)
        Me.chk34.Name = "chk34"
        Me.chk34.Size = New System.Drawing.Size(15, 14)
        Me.chk34.TabIndex = 174
        Me.chk34.UseVisualStyleBackColor = True
        '
        'chk33
        '
        Me.chk33.AutoSize = True
        Me.chk33.Location = New System.Drawing.Point(519, 211)
        Me.chk33.Name = "chk33"
        Me.chk33.Size = New System.Drawing.Size(15, 14)
        Me.chk33.TabIndex = 173
        Me.chk33.UseVisualStyleBackColor = True
        '
        'chk32
        '
        Me.chk32.AutoSize = True
        Me.chk32.Location = New System.Drawing.Point(498, 211)
        Me.chk32.Name = "chk32"
        Me.chk32.Size = New System.Drawing.Size(15, 14)
        Me.chk32.TabIndex = 172
        Me.chk32.UseVisualStyleBackColor = True
        '
        'chk31
        '
        Me.chk31.AutoSize = True
        Me.chk31.Location = New System.Drawing.Point(477, 211)
        Me.chk31.Name = "chk31"
        Me.chk31.Size = New System.Drawing.Size(15, 14)
        Me.chk31.TabIndex = 171
        Me.chk31.UseVisualStyleBackColor = True
        '
        'chk30
        '
        Me.chk30.AutoSize = True
        Me.chk30.Location = New System.Drawing.Point(456, 211)
        Me.chk30.Name = "chk30"
        Me.chk30.Size = New System.Drawing.Size(15, 14)
        Me.chk30.TabIndex = 170
        Me.chk30.UseVisualStyleBackColor = True
        '
        'chk29
        '
        Me.chk29.AutoSize = True
        Me.chk29.Location = New System.Drawing.Point(435, 211)
        Me.chk29.Name = "chk29"
        Me.chk29.Size = New System.Drawing.Size(15, 14)
        Me.chk29.TabIndex = 169
        Me.chk29.UseVisualStyleBackColor = True
        '
        'TextBox21
        '
        Me.TextBox21.Location = New System.Drawing.Point(37, 208)
        Me.TextBox21.MaxLength = 27
        Me.TextBox21.Name = "TextBox21"
        Me.TextBox21.Size = New System.Drawing.Size(182, 20)
        Me.TextBox21.TabIndex = 168
        '
        'TextBox30
        '
        Me.TextBox30.Location = New System.Drawing.Point(379, 234)
        Me.TextBox30.Mask = "00:00"
        Me.TextBox30.Name = "TextBox30"
        Me.TextBox30.PromptChar = Global.Microsoft.VisualBasic.ChrW(48)
        Me.TextBox30.Size = New System.Drawing.Size(46, 20)
        Me.TextBox30.TabIndex = 193
        Me.TextBox30.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TextBox30.ValidatingType = GetType(Date)
        '
        'TextBox29
        '
        Me.TextBox29.Location = New System.Drawing.Point(328, 234)
        Me.TextBox29.Mask = "00:00"
        Me.TextBox29.Name = "TextBox29"
        Me.TextBox29.PromptChar = Global.Microsoft.VisualBasic.ChrW(48)
        Me.TextBox29.Size = New System.Drawing.Size(46, 20)
        Me.TextBox29.TabIndex = 192
        Me.TextBox29.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TextBox29.ValidatingType = GetType(Date)
        '
        'TextBox28
        '
        Me.TextBox28.Location = New System.Drawing.Point(277, 234)
        Me.TextBox28.Mask = "00:00"
        Me.TextBox28.Name = "TextBox28"
        Me.TextBox28.PromptChar = Global.Microsoft.VisualBasic.ChrW(48)
        Me.TextBox28.Size = New System.Drawing.Size(46, 20)
        Me.TextBox28.TabIndex = 191
        Me.TextBox28.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TextBox28.ValidatingType = GetType(Date)
        '
        'TextBox27
        '
        Me.TextBox27.Location = New System.Drawing.Point(225, 234)
        Me.TextBox27.Mask = "00:00"
        Me.TextBox27.Name = "TextBox27"
        Me.TextBox27.PromptChar = Global.Microsoft.VisualBasic.ChrW(48)
        Me.TextBox27.Size = New System.Drawing.Size(46, 20)
        Me.TextBox27.TabIndex = 190
        Me.TextBox27.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TextBox27.ValidatingType = GetType(Date)
        '
        'lbl06
        '
        Me.lbl06.BackColor = System.Drawing.Color.Lavender
        Me.lbl06.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl06.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl06.ForeColor = System.Drawing.Color.DarkBlue
        Me.lbl06.Location = New System.Drawing.Point(3, 235)
        Me.lbl06.Name = "lbl06"
        Me.lbl06.Size = New System.Drawing.Size(30, 19)
        Me.lbl06.TabIndex = 189
        Me.lbl06.Text = "Label19"
        Me.lbl06.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chk42
        '
        Me.chk42.AutoSize = True
        Me.chk42.Location = New System.Drawing.Point(560, 237)
        Me.chk42.Name = "chk42"
        Me.chk42.Size = New System.Drawing.Size(15, 14)
        Me.chk42.TabIndex = 188
        Me.chk42.UseVisualStyleBackColor = True
        '
        'chk41
        '
        Me.chk41.AutoSize = True
        Me.chk41.Location = New System.Drawing.Point(540, 237)
        Me.chk41.Name = "chk41"
        Me.chk41.Size = New System.Drawing.Size(15, 14)
        Me.chk41.TabIndex = 187
        Me.chk41.UseVisualStyleBackColor = True
        '
        'chk40
        '
        Me.chk40.AutoSize = True
        Me.chk40.Location = New System.Drawing.Point(519, 237)
        Me.chk40.Name = "chk40"
        Me.chk40.Size = New System.Drawing.Size(15, 14)
        Me.chk40.TabIndex = 186
        Me.chk40.UseVisualStyleBackColor = True
        '
        'chk39
        '
        Me.chk39.AutoSize = True
        Me.chk39.Location = New System.Drawing.Point(498, 237)
        Me.chk39.Name = "chk39"
        Me.chk39.Size = New System.Drawing.Size(15, 14)
        Me.chk39.TabIndex = 185
        Me.chk39.UseVisualStyleBackColor = True
        '
        'chk38
        '
        Me.chk38.AutoSize = True
        Me.chk38.Location = New System.Drawing.Point(477, 237)
        Me.chk38.Name = "chk38"
        Me.chk38.Size = New System.Drawing.Size(15, 14)
        Me.chk38.TabIndex = 184
        Me.chk38.UseVisualStyleBackColor = True
        '
        'chk37
        '
        Me.chk37.AutoSize = True
        Me.chk37.Location = New System.Drawing.Point(456, 237)
        Me.chk37.Name = "chk37"
        Me.chk37.Size = New System.Drawing.Size(15, 14)
        Me.chk37.TabIndex = 183
        Me.chk37.UseVisualStyleBackColor = True
        '
        'chk36
        '
        Me.chk36.AutoSize = True
        Me.chk36.Location = New System.Drawing.Point(435, 237)
        Me.chk36.Name = "chk36"
        Me.chk36.Size = New System.Drawing.Size(15, 14)
        Me.chk36.TabIndex = 182
        Me.chk36.UseVisualStyleBackColor = True
        '
        'TextBox26
        '
        Me.TextBox26.Location = New System.Drawing.Point(37, 234)
        Me.TextBox26.MaxLength = 27
        Me.TextBox26.Name = "TextBox26"
        Me.TextBox26.Size = New System.Drawing.Size(182, 20)
        Me.TextBox26.TabIndex = 181
        '
        'TextBox35
        '
        Me.TextBox35.Location = New System.Drawing.Point(379, 260)
        Me.TextBox35.Mask = "00:00"
        Me.TextBox35.Name = "TextBox35"
        Me.TextBox35.PromptChar = Global.Microsoft.VisualBasic.ChrW(48)
        Me.TextBox35.Size = New System.Drawing.Size(46, 20)
        Me.TextBox35.TabIndex = 206
        Me.TextBox35.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TextBox35.ValidatingType = GetType(Date)
        '
        'TextBox34
        '
        Me.TextBox34.Location = New System.Drawing.Point(328, 260)
        Me.TextBox34.Mask = "00:00"
        Me.TextBox34.Name = "TextBox34"
        Me.TextBox34.PromptChar = Global.Microsoft.VisualBasic.ChrW(48)
        Me.TextBox34.Size = New System.Drawing.Size(46, 20)
        Me.TextBox34.TabIndex = 205
        Me.TextBox34.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TextBox34.ValidatingType = GetType(Date)
        '
        'TextBox33
        '
        Me.TextBox33.Location = New System.Drawing.Point(277, 260)
        Me.TextBox33.Mask = "00:00"
        Me.TextBox33.Name = "TextBox33"
        Me.TextBox33.PromptChar = Global.Microsoft.VisualBasic.ChrW(48)
        Me.TextBox33.Size = New System.Drawing.Size(46, 20)
        Me.TextBox33.TabIndex = 204
        Me.TextBox33.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TextBox33.ValidatingType = GetType(Date)
        '
        'TextBox32
        '
        Me.TextBox32.Location = New System.Drawing.Point(225, 260)
        Me.TextBox32.Mask = "00:00"
        Me.TextBox32.Name = "TextBox32"
        Me.TextBox32.PromptChar = Global.Microsoft.VisualBasic.ChrW(48)
        Me.TextBox32.Size = New System.Drawing.Size(46, 20)
        Me.TextBox32.TabIndex = 203
        Me.TextBox32.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TextBox32.ValidatingType = GetType(Date)
        '
        'lbl07
        '
        Me.lbl07.BackColor = System.Drawing.Color.Lavender
        Me.lbl07.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl07.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl07.ForeColor = System.Drawing.Color.DarkBlue
        Me.lbl07.Location = New System.Drawing.Point(3, 261)
        Me.lbl07.Name = "lbl07"
        Me.lbl07.Size = New System.Drawing.Size(30, 19)
        Me.lbl07.TabIndex = 202
        Me.lbl07.Text = "Label20"
        Me.lbl07.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chk49
        '
        Me.chk49.AutoSize = True
        Me.chk49.Location = New System.Drawing.Point(560, 263)
        Me.chk49.Name = "chk49"
        Me.chk49.Size = New System.Drawing.Size(15, 14)
        Me.chk49.TabIndex = 201
        Me.chk49.UseVisualStyleBackColor = True
        '
        'chk48
        '
        Me.chk48.AutoSize = True
        Me.chk48.Location = New System.Drawing.Point(540, 263)
        Me.chk48.Name = "chk48"
        Me.chk48.Size = New System.Drawing.Size(15, 14)
        Me.chk48.TabIndex = 200
        Me.chk48.UseVisualStyleBackColor = True
        '
        'chk47
        '
        Me.chk47.AutoSize = True
        Me.chk47.Location = New System.Drawing.Point(519, 263)
        Me.chk47.Name = "chk47"
        Me.chk47.Size = New System.Drawing.Size(15, 14)
        Me.chk47.TabIndex = 199
        Me.chk47.UseVisualStyleBackColor = True
        '
        'chk46
        '
        Me.chk46.AutoSize = True
        Me.chk46.Location = New System.Drawing.Point(498, 263)
        Me.chk46.Name = "chk46"
        Me.chk46.Size = New System.Drawing.Size(15, 14)
        Me.chk46.TabIndex = 198
        Me.chk46.UseVisualStyleBackColor = True
        '
        'chk45
        '
        Me.chk45.AutoSize = True
        Me.chk45.Location = New System.Drawing.Point(477, 263)
        Me.chk45.Name = "chk45"
        Me.chk45.Size = New System.Drawing.Size(15, 14)
        Me.chk45.TabIndex = 197
        Me.chk45.UseVisualStyleBackColor = True
        '
        'chk44
        '
        Me.chk44.AutoSize = True
        Me.chk44.Location = New System.Drawing.Point(456, 263)
        Me.chk44.Name = "chk44"
        Me.chk44.Size = New System.Drawing.Size(15, 14)
        Me.chk44.TabIndex = 196
        Me.chk44.UseVisualStyleBackColor = True
        '
        'chk43
        '
        Me.chk43.AutoSize = True
        Me.chk43.Location = New System.Drawing.Point(435, 263)
        Me.chk43.Name = "chk43"
        Me.chk43.Size = New System.Drawing.Size(15, 14)
        Me.chk43.TabIndex = 195
        Me.chk43.UseVisualStyleBackColor = True
        '
        'TextBox31
        '
        Me.TextBox31.Location = New System.Drawing.Point(37, 260)
        Me.TextBox31.MaxLength = 27
        Me.TextBox31.Name = "TextBox31"
        Me.TextBox31.Size = New System.Drawing.Size(182, 20)
        Me.TextBox31.TabIndex = 194
        '
        'TextBox40
        '
        Me.TextBox40.Location = New System.Drawing.Point(379, 286)
        Me.TextBox40.Mask = "00:00"
        Me.TextBox40.Name = "TextBox40"
        Me.TextBox40.PromptChar = Global.Microsoft.VisualBasic.ChrW(48)
        Me.TextBox40.Size = New System.Drawing.Size(46, 20)
        Me.TextBox40.TabIndex = 219
        Me.TextBox40.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TextBox40.ValidatingType = GetType(Date)
        '
        'TextBox39
        '
        Me.TextBox39.Location = New System.Drawing.Point(328, 286)
        Me.TextBox39.Mask = "00:00"
        Me.TextBox39.Name = "TextBox39"
        Me.TextBox39.PromptChar = Global.Microsoft.VisualBasic.ChrW(48)
        Me.TextBox39.Size = New System.Drawing.Size(46, 20)
        Me.TextBox39.TabIndex = 218
        Me.TextBox39.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TextBox39.ValidatingType = GetType(Date)
        '
        'TextBox38
        '
        Me.TextBox38.Location = New System.Drawing.Point(277, 286)
        Me.TextBox38.Mask = "00:00"
        Me.TextBox38.Name = "TextBox38"
        Me.TextBox38.PromptChar = Global.Microsoft.VisualBasic.ChrW(48)
        Me.TextBox38.Size = New System.Drawing.Size(46, 20)
        Me.TextBox38.TabIndex = 217
        Me.TextBox38.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TextBox38.ValidatingType = GetType(Date)
        '
        'TextBox37
        '
        Me.TextBox37.Location = New System.Drawing.Point(225, 286)
        Me.TextBox37.Mask = "00:00"
        Me.TextBox37.Name = "TextBox37"
        Me.TextBox37.PromptChar = Global.Microsoft.VisualBasic.ChrW(48)
        Me.TextBox37.Size = New System.Drawing.Size(46, 20)
        Me.TextBox37.TabIndex = 216
        Me.TextBox37.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TextBox37.ValidatingType = GetType(Date)
        '
        'lbl08
        '
        Me.lbl08.BackColor = System.Drawing.Color.Lavender
        Me.lbl08.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl08.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl08.ForeColor = System.Drawing.Color.DarkBlue
        Me.lbl08.Location = New System.Drawing.Point(3, 287)
        Me.lbl08.Name = "lbl08"
        Me.lbl08.Size = New System.Drawing.Size(30, 19)
        Me.lbl08.TabIndex = 215
        Me.lbl08.Text = "Label21"
        Me.lbl08.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chk56
        '
        Me.chk56.AutoSize = True
        Me.chk56.Location = New System.Drawing.Point(560, 289)
        Me.chk56.Name = "chk56"
        Me.chk56.Size = New System.Drawing.Size(15, 14)
        Me.chk56.TabIndex = 214
        Me.chk56.UseVisualStyleBackColor = True
        '
        'chk55
        '
        Me.chk55.AutoSize = True
        Me.chk55.Location = New System.Drawing.Point(540, 289)
        Me.chk55.Name = "chk55"
        Me.chk55.Size = New System.Drawing.Size(15, 14)
        Me.chk55.TabIndex = 213
        Me.chk55.UseVisualStyleBackColor = True
        '
        'chk54
        '
        Me.chk54.AutoSize = True
        Me.chk54.Location = New System.Drawing.Point(519, 289)
        Me.chk54.Name = "chk54"
        Me.chk54.Size = New System.Drawing.Size(15, 14)
        Me.chk54.TabIndex = 212
        Me.chk54.UseVisualStyleBackColor = True
        '
        'chk53
        '
        Me.chk53.AutoSize = True
        Me.chk53.Location = New System.Drawing.Point(498, 289)
        Me.chk53.Name = "chk53"
        Me.chk53.Size = New System.Drawing.Size(15, 14)
        Me.chk53.TabIndex = 211
        Me.chk53.UseVisualStyleBackColor = True
        '
        'chk52
        '
        Me.chk52.AutoSize = True
        Me.chk52.Location = New System.Drawing.Point(477, 289)
        Me.chk52.Name = "chk52"
        Me.chk52.Size = New System.Drawing.Size(15, 14)
        Me.chk52.TabIndex = 210
        Me.chk52.UseVisualStyleBackColor = True
        '
        'chk51
        '
        Me.chk51.AutoSize = True
        Me.chk51.Location = New System.Drawing.Point(456, 289)
        Me.chk51.Name = "chk51"
        Me.chk51.Size = New System.Drawing.Size(15, 14)
        Me.chk51.TabIndex = 209
        Me.chk51.UseVisualStyleBackColor = True
        '
        'chk50
        '
        Me.chk50.AutoSize = True
        Me.chk50.Location = New System.Drawing.Point(435, 289)
        Me.chk50.Name = "chk50"
        Me.chk50.Size = New System.Drawing.Size(15, 14)
        Me.chk50.TabIndex = 208
        Me.chk50.UseVisualStyleBackColor = True
        '
        'TextBox36
        '
        Me.TextBox36.Location = New System.Drawing.Point(37, 286)
        Me.TextBox36.MaxLength = 27
        Me.TextBox36.Name = "TextBox36"
        Me.TextBox36.Size = New System.Drawing.Size(182, 20)
        Me.TextBox36.TabIndex = 207
        '
        'TextBox45
        '
        Me.TextBox45.Location = New System.Drawing.Point(379, 312)
        Me.TextBox45.Mask = "00:00"
        Me.TextBox45.Name = "TextBox45"
        Me.TextBox45.PromptChar = Global.Microsoft.VisualBasic.ChrW(48)
        Me.TextBox45.Size = New System.Drawing.Size(46, 20)
        Me.TextBox45.TabIndex = 232
        Me.TextBox45.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TextBox45.ValidatingType = GetType(Date)
        '
        'TextBox44
        '
        Me.TextBox44.Location = New System.Drawing.Point(328, 312)
        Me.TextBox44.Mask = "00:00"
        Me.TextBox44.Name = "TextBox44"
        Me.TextBox44.PromptChar = Global.Microsoft.VisualBasic.ChrW(48)
        Me.TextBox44.Size = New System.Drawing.Size(46, 20)
        Me.TextBox44.TabIndex = 231
        Me.TextBox44.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TextBox44.ValidatingType = GetType(Date)
        '
        'TextBox43
        '
        Me.TextBox43.Location = New System.Drawing.Point(277, 312)
        Me.TextBox43.Mask = "00:00"
        Me.TextBox43.Name = "TextBox43"
        Me.TextBox43.PromptChar = Global.Microsoft.VisualBasic.ChrW(48)
        Me.TextBox43.Size = New System.Drawing.Size(46, 20)
        Me.TextBox43.TabIndex = 230
        Me.TextBox43.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TextBox43.ValidatingType = GetType(Date)
        '
        'TextBox42
        '
        Me.TextBox42.Location = New System.Drawing.Point(225, 312)
        Me.TextBox42.Mask = "00:00"
        Me.TextBox42.Name = "TextBox42"
        Me.TextBox42.PromptChar = Global.Microsoft.VisualBasic.ChrW(48)
        Me.TextBox42.Size = New System.Drawing.Size(46, 20)
        Me.TextBox42.TabIndex = 229
        Me.TextBox42.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TextBox42.ValidatingType = GetType(Date)
        '
        'lbl09
        '
        Me.lbl09.BackColor = System.Drawing.Color.Lavender
        Me.lbl09.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl09.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl09.ForeColor = System.Drawing.Color.DarkBlue
        Me.lbl09.Location = New System.Drawing.Point(3, 313)
        Me.lbl09.Name = "lbl09"
        Me.lbl09.Size = New System.Drawing.Size(30, 19)
        Me.lbl09.TabIndex = 228
        Me.lbl09.Text = "Label22"
        Me.lbl09.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chk63
        '
        Me.chk63.AutoSize = True
        Me.chk63.Location = New System.Drawing.Point(560, 315)
        Me.chk63.Name = "chk63"
        Me.chk63.Size = New System.Drawing.Size(15, 14)
        Me.chk63.TabIndex = 227
        Me.chk63.UseVisualStyleBackColor = True
        '
        'chk62
        '
        Me.chk62.AutoSize = True
        Me.chk62.Location = New System.Drawing.Point(540, 315)
        Me.chk62.Name = "chk62"
        Me.chk62.Size = New System.Drawing.Size(15, 14)
        Me.chk62.TabIndex = 226
        Me.chk62.UseVisualStyleBackColor = True
        '
        'chk61
        '
        Me.chk61.AutoSize = True
        Me.chk61.Location = New System.Drawing.Point(519, 315)
        Me.chk61.Name = "chk61"
        Me.chk61.Size = New System.Drawing.Size(15, 14)
        Me.chk61.TabIndex = 225
        Me.chk61.UseVisualStyleBackColor = True
        '
        'chk60
        '
        Me.chk60.AutoSize = True
        Me.chk60.Location = New System.Drawing.Point(498, 315)
        Me.chk60.Name = "chk60"
        Me.chk60.Size = New System.Drawing.Size(15, 14)
        Me.chk60.TabIndex = 224
        Me.chk60.UseVisualStyleBackColor = True
        '
        'chk59
        '
        Me.chk59.AutoSize = True
        Me.chk59.Location = New System.Drawing.Point(477, 315)
        Me.chk59.Name = "chk59"
        Me.chk59.Size = New System.Drawing.Size(15, 14)
        Me.chk59.TabIndex = 223
        Me.chk59.UseVisualStyleBackColor = True
        '
        'chk58
        '
        Me.chk58.AutoSize = True
        Me.chk58.Location = New System.Drawing.Point(456, 315)
        Me.chk58.Name = "chk58"
        Me.chk58.Size = New System.Drawing.Size(15, 14)
        Me.chk58.TabIndex = 222
        Me.chk58.UseVisualStyleBackColor = True
        '
        'chk57
        '
        Me.chk57.AutoSize = True
        Me.chk57.Location = New System.Drawing.Point(435, 315)
        Me.chk57.Name = "chk57"
        Me.chk57.Size = New System.Drawing.Size(15, 14)
        Me.chk57.TabIndex = 221
        Me.chk57.UseVisualStyleBackColor = True
        '
        'TextBox41
        '
        Me.TextBox41.Location = New System.Drawing.Point(37, 312)
        Me.TextBox41.MaxLength = 27
        Me.TextBox41.Name = "TextBox41"
        Me.TextBox41.Size = New System.Drawing.Size(182, 20)
        Me.TextBox41.TabIndex = 220
        '
        'TextBox50
        '
        Me.TextBox50.Location = New System.Drawing.Point(379, 338)
        Me.TextBox50.Mask = "00:00"
        Me.TextBox50.Name = "TextBox50"
        Me.TextBox50.PromptChar = Global.Microsoft.VisualBasic.ChrW(48)
        Me.TextBox50.Size = New System.Drawing.Size(46, 20)
        Me.TextBox50.TabIndex = 245
        Me.TextBox50.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TextBox50.ValidatingType = GetType(Date)
        '
        'TextBox49
        '
        Me.TextBox49.Location = New System.Drawing.Point(328, 338)
        Me.TextBox49.Mask = "00:00"
        Me.TextBox49.Name = "TextBox49"
        Me.TextBox49.PromptChar = Global.Microsoft.VisualBasic.ChrW(48)
        Me.TextBox49.Size = New System.Drawing.Size(46, 20)
        Me.TextBox49.TabIndex = 244
        Me.TextBox49.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TextBox49.ValidatingType = GetType(Date)
        '
        'TextBox48
        '
        Me.TextBox48.Location = New System.Drawing.Point(277, 338)
        Me.TextBox48.Mask = "00:00"
        Me.TextBox48.Name = "TextBox48"
        Me.TextBox48.PromptChar = Global.Microsoft.VisualBasic.ChrW(48)
        Me.TextBox48.Size = New System.Drawing.Size(46, 20)
        Me.TextBox48.TabIndex = 243
        Me.TextBox48.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TextBox48.ValidatingType = GetType(Date)
        '
        'TextBox47
        '
        Me.TextBox47.Location = New System.Drawing.Point(225, 338)
        Me.TextBox47.Mask = "00:00"
        Me.TextBox47.Name = "TextBox47"
        Me.TextBox47.PromptChar = Global.Microsoft.VisualBasic.ChrW(48)
        Me.TextBox47.Size = New System.Drawing.Size(46, 20)
        Me.TextBox47.TabIndex = 242
        Me.TextBox47.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TextBox47.ValidatingType = GetType(Date)
        '
        'lbl10
        '
        Me.lbl10.BackColor = System.Drawing.Color.Lavender
        Me.lbl10.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl10.ForeColor = System.Drawing.Color.DarkBlue
        Me.lbl10.Location = New System.Drawing.Point(3, 339)
        Me.lbl10.Name = "lbl10"
        Me.lbl10.Size = New System.Drawing.Size(30, 19)
        Me.lbl10.TabIndex = 241
        Me.lbl10.Text = "Label23"
        Me.lbl10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chk70
        '
        Me.chk70.AutoSize = True
        Me.chk70.Location = New System.Drawing.Point(560, 341)
        Me.chk70.Name = "chk70"
        Me.chk70.Size = New System.Drawing.Size(15, 14)
        Me.chk70.TabIndex = 240
        Me.chk70.UseVisualStyleBackColor = True
        '
        'chk69
        '
        Me.chk69.AutoSize = True
        Me.chk69.Location = New System.Drawing.Point(540, 341)
        Me.chk69.Name = "chk69"
        Me.chk69.Size = New System.Drawing.Size(15, 14)
        Me.chk69.TabIndex = 239
        Me.chk69.UseVisualStyleBackColor = True
        '
        'chk68
        '
        Me.chk68.AutoSize = True
        Me.chk68.Location = New System.Drawing.Point(519, 341)
        Me.chk68.Name = "chk68"
        Me.chk68.Size = New System.Drawing.Size(15, 14)
        Me.chk68.TabIndex = 238
        Me.chk68.UseVisualStyleBackColor = True
        '
        'chk67
        '
        Me.chk67.AutoSize = True
        Me.chk67.Location = New System.Drawing.Point(498, 341)
        Me.chk67.Name = "chk67"
        Me.chk67.Size = New System.Drawing.Size(15, 14)
        Me.chk67.TabIndex = 237
        Me.chk67.UseVisualStyleBackColor = True
        '
        'chk66
        '
        Me.chk66.AutoSize = True
        Me.chk66.Location = New System.Drawing.Point(477, 341)
        Me.chk66.Name = "chk66"
        Me.chk66.Size = New System.Drawing.Size(15, 14)
        Me.chk66.TabIndex = 236
        Me.chk66.UseVisualStyleBackColor = True
        '
        'chk65
        '
        Me.chk65.AutoSize = True
        Me.chk65.Location = New System.Drawing.Point(456, 341)
        Me.chk65.Name = "chk65"
        Me.chk65.Size = New System.Drawing.Size(15, 14)
        Me.chk65.TabIndex = 235
        Me.chk65.UseVisualStyleBackColor = True
        '
        'chk64
        '
        Me.chk64.AutoSize = True
        Me.chk64.Location = New System.Drawing.Point(435, 341)
        Me.chk64.Name = "chk64"
        Me.chk64.Size = New System.Drawing.Size(15, 14)
        Me.chk64.TabIndex = 234
        Me.chk64.UseVisualStyleBackColor = True
        '
        'TextBox46
        '
        Me.TextBox46.Location = New System.Drawing.Point(37, 338)
        Me.TextBox46.MaxLength = 27
        Me.TextBox46.Name = "TextBox46"
        Me.TextBox46.Size = New System.Drawing.Size(182, 20)
        Me.TextBox46.TabIndex = 233
        '
        'lblIndicador
        '
        Me.lblIndicador.BackColor = System.Drawing.Color.Lavender
        Me.lblIndicador.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblIndicador.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIndicador.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblIndicador.Location = New System.Drawing.Point(65, 40)
        Me.lblIndicador.Name = "lblIndicador"
        Me.lblIndicador.Size = New System.Drawing.Size(52, 18)
        Me.lblIndicador.TabIndex = 246
        Me.lblIndicador.Text = "Label23"
        Me.lblIndicador.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Navegador1
        '
        Me.Navegador1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Navegador1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Navegador1.Location = New System.Drawing.Point(39, 39)
        Me.Navegador1.Name = "Navegador1"
        Me.Navegador1.Size = New System.Drawing.Size(27, 19)
        Me.Navegador1.TabIndex = 248
        Me.Navegador1.Text = "<"
        Me.Navegador1.UseVisualStyleBackColor = True
        '
        'Navegador2
        '
        Me.Navegador2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Navegador2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Navegador2.Location = New System.Drawing.Point(113, 39)
        Me.Navegador2.Name = "Navegador2"
        Me.Navegador2.Size = New System.Drawing.Size(27, 19)
        Me.Navegador2.TabIndex = 249
        Me.Navegador2.Text = ">"
        Me.Navegador2.UseVisualStyleBackColor = True
        '
        'Barra1
        '
        Me.Barra1.ForeColor = System.Drawing.Color.Green
        Me.Barra1.Location = New System.Drawing.Point(608, 105)
        Me.Barra1.Name = "Barra1"
        Me.Barra1.Size = New System.Drawing.Size(29, 19)
        Me.Barra1.Step = 1
        Me.Barra1.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.Barra1.TabIndex = 250
        Me.Barra1.Value = 100
        '
        'Barra2
        '
        Me.Barra2.ForeColor = System.Drawing.Color.Green
        Me.Barra2.Location = New System.Drawing.Point(644, 105)
        Me.Barra2.Name = "Barra2"
        Me.Barra2.Size = New System.Drawing.Size(37, 19)
        Me.Barra2.Step = 1
        Me.Barra2.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.Barra2.TabIndex = 251
        Me.Barra2.Value = 100
        '
        'ShapeContainer1
        '
        Me.ShapeContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ShapeContainer1.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer1.Name = "ShapeContainer1"
        Me.ShapeContainer1.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.LineShape13, Me.LineShape12, Me.LineShape11, Me.LineShape10, Me.LineShape9, Me.LineShape8, Me.LineShape7, Me.LineShape6, Me.LineShape5, Me.LineShape4, Me.LineShape3, Me.LineShape2, Me.LineShape1})
        Me.ShapeContainer1.Size = New System.Drawing.Size(793, 433)
        Me.ShapeContainer1.TabIndex = 253
        Me.ShapeContainer1.TabStop = False
        '
        'LineShape13
        '
        Me.LineShape13.Name = "LineShape13"
        Me.LineShape13.X1 = 777
        Me.LineShape13.X2 = 777
        Me.LineShape13.Y1 = 105
        Me.LineShape13.Y2 = 355
        '
        'LineShape12
        '
        Me.LineShape12.Name = "LineShape12"
        Me.LineShape12.X1 = 741
        Me.LineShape12.X2 = 741
        Me.LineShape12.Y1 = 105
        Me.LineShape12.Y2 = 355
        '
        'LineShape11
        '
        Me.LineShape11.Name = "LineShape11"
        Me.LineShape11.X1 = 727
        Me.LineShape11.X2 = 727
        Me.LineShape11.Y1 = 105
        Me.LineShape11.Y2 = 355
        '
        'LineShape10
        '
        Me.LineShape10.Name = "LineShape10"
        Me.LineShape10.X1 = 713
        Me.LineShape10.X2 = 713
        Me.LineShape10.Y1 = 105
        Me.LineShape10.Y2 = 355
        '
        'LineShape9
        '
        Me.LineShape9.Name = "LineShape9"
        Me.LineShape9.X1 = 699
        Me.LineShape9.X2 = 699
        Me.LineShape9.Y1 = 105
        Me.LineShape9.Y2 = 355
        '
        'LineShape8
        '
        Me.LineShape8.Name = "LineShape8"
        Me.LineShape8.X1 = 685
        Me.LineShape8.X2 = 685
        Me.LineShape8.Y1 = 105
        Me.LineShape8.Y2 = 355
        '
        'LineShape7
        '
        Me.LineShape7.Name = "LineShape7"
        Me.LineShape7.X1 = 671
        Me.LineShape7.X2 = 671
        Me.LineShape7.Y1 = 105
        Me.LineShape7.Y2 = 355
        '
        'LineShape6
        '
        Me.LineShape6.Name = "LineShape6"
        Me.LineShape6.X1 = 655
        Me.LineShape6.X2 = 655
        Me.LineShape6.Y1 = 105
        Me.LineShape6.Y2 = 355
        '
        'LineShape5
        '
        Me.LineShape5.Name = "LineShape5"
        Me.LineShape5.X1 = 641
        Me.LineShape5.X2 = 641
        Me.LineShape5.Y1 = 105
        Me.LineShape5.Y2 = 355
        '
        'LineShape4
        '
        Me.LineShape4.Name = "LineShape4"
        Me.LineShape4.X1 = 627
        Me.LineShape4.X2 = 627
        Me.LineShape4.Y1 = 105
        Me.LineShape4.Y2 = 355
        '
        'LineShape3
        '
        Me.LineShape3.Name = "LineShape3"
        Me.LineShape3.X1 = 613
        Me.LineShape3.X2 = 613
        Me.LineShape3.Y1 = 105
        Me.LineShape3.Y2 = 355
        '
        'LineShape2
        '
        Me.LineShape2.Name = "LineShape2"
        Me.LineShape2.X1 = 599
        Me.LineShape2.X2 = 599
        Me.LineShape2.Y1 = 105
        Me.LineShape2.Y2 = 355
        '
        'LineShape1
        '
        Me.LineShape1.Name = "LineShape1"
        Me.LineShape1.X1 = 585
        Me.LineShape1.X2 = 585
        Me.LineShape1.Y1 = 105
        Me.LineShape1.Y2 = 355
        '
        'Barra3
        '
        Me.Barra3.ForeColor = System.Drawing.Color.Green
        Me.Barra3.Location = New System.Drawing.Point(608, 129)
        Me.Barra3.Name = "Barra3"
        Me.Barra3.Size = New System.Drawing.Size(29, 19)
        Me.Barra3.Step = 1
        Me.Barra3.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.Barra3.TabIndex = 254
        Me.Barra3.Value = 100
        '
        'Barra4
        '
        Me.Barra4.ForeColor = System.Drawing.Color.Green
        Me.Barra4.Location = New System.Drawing.Point(644, 128)
        Me.Barra4.Name = "Barra4"
        Me.Barra4.Size = New System.Drawing.Size(37, 20)
        Me.Barra4.Step = 1
        Me.Barra4.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.Barra4.TabIndex = 255
        Me.Barra4.Value = 100
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(616, 43)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(19, 13)
        Me.Label23.TabIndex = 257
        Me.Label23.Text = "99"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(638, 43)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(19, 13)
        Me.Label15.TabIndex = 258
        Me.Label15.Text = "99"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(663, 43)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(19, 13)
        Me.Label16.TabIndex = 259
        Me.Label16.Text = "99"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(680, 43)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(19, 13)
        Me.Label17.TabIndex = 260
        Me.Label17.Text = "99"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(705, 43)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(19, 13)
        Me.Label18.TabIndex = 261
        Me.Label18.Text = "99"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(730, 43)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(19, 13)
        Me.Label19.TabIndex = 262
        Me.Label19.Text = "99"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(730, 66)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(19, 13)
        Me.Label20.TabIndex = 263
        Me.Label20.Text = "99"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(638, 85)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(19, 13)
        Me.Label21.TabIndex = 264
        Me.Label21.Text = "99"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(616, 65)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(19, 13)
        Me.Label22.TabIndex = 265
        Me.Label22.Text = "99"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(705, 65)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(19, 13)
        Me.Label24.TabIndex = 269
        Me.Label24.Text = "99"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(680, 65)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(19, 13)
        Me.Label25.TabIndex = 268
        Me.Label25.Text = "99"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(663, 65)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(19, 13)
        Me.Label26.TabIndex = 267
        Me.Label26.Text = "99"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(638, 65)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(19, 13)
        Me.Label27.TabIndex = 266
        Me.Label27.Text = "99"
        '
        'Barra6
        '
        Me.Barra6.ForeColor = System.Drawing.Color.Green
        Me.Barra6.Location = New System.Drawing.Point(644, 157)
        Me.Barra6.Name = "Barra6"
        Me.Barra6.Size = New System.Drawing.Size(37, 20)
        Me.Barra6.Step = 1
        Me.Barra6.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.Barra6.TabIndex = 271
        Me.Barra6.Value = 100
        '
        'Barra5
        '
        Me.Barra5.ForeColor = System.Drawing.Color.Green
        Me.Barra5.Location = New System.Drawing.Point(608, 157)
        Me.Barra5.Name = "Barra5"
        Me.Barra5.Size = New System.Drawing.Size(29, 19)
        Me.Barra5.Step = 1
        Me.Barra5.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.Barra5.TabIndex = 270
        Me.Barra5.Value = 100
        '
        'Barra12
        '
        Me.Barra12.ForeColor = System.Drawing.Color.Green
        Me.Barra12.Location = New System.Drawing.Point(641, 235)
        Me.Barra12.Name = "Barra12"
        Me.Barra12.Size = New System.Drawing.Size(37, 20)
        Me.Barra12.Step = 1
        Me.Barra12.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.Barra12.TabIndex = 277
        Me.Barra12.Value = 100
        '
        'Barra11
        '
        Me.Barra11.ForeColor = System.Drawing.Color.Green
        Me.Barra11.Location = New System.Drawing.Point(606, 235)
        Me.Barra11.Name = "Barra11"
        Me.Barra11.Size = New System.Drawing.Size(29, 19)
        Me.Barra11.Step = 1
        Me.Barra11.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.Barra11.TabIndex = 276
        Me.Barra11.Value = 100
        '
        'Barra10
        '
        Me.Barra10.ForeColor = System.Drawing.Color.Green
        Me.Barra10.Location = New System.Drawing.Point(641, 209)
        Me.Barra10.Name = "Barra10"
        Me.Barra10.Size = New System.Drawing.Size(37, 20)
        Me.Barra10.Step = 1
        Me.Barra10.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.Barra10.TabIndex = 275
        Me.Barra10.Value = 100
        '
        'Barra9
        '
        Me.Barra9.ForeColor = System.Drawing.Color.Green
        Me.Barra9.Location = New System.Drawing.Point(606, 209)
        Me.Barra9.Name = "Barra9"
        Me.Barra9.Size = New System.Drawing.Size(29, 19)
        Me.Barra9.Step = 1
        Me.Barra9.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.Barra9.TabIndex = 274
        Me.Barra9.Value = 100
        '
        'Barra8
        '
        Me.Barra8.ForeColor = System.Drawing.Color.Green
        Me.Barra8.Location = New System.Drawing.Point(642, 183)
        Me.Barra8.Name = "Barra8"
        Me.Barra8.Size = New System.Drawing.Size(37, 19)
        Me.Barra8.Step = 1
        Me.Barra8.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.Barra8.TabIndex = 273
        Me.Barra8.Value = 100
        '
        'Barra7
        '
        Me.Barra7.ForeColor = System.Drawing.Color.Green
        Me.Barra7.Location = New System.Drawing.Point(607, 183)
        Me.Barra7.Name = "Barra7"
        Me.Barra7.Size = New System.Drawing.Size(29, 19)
        Me.Barra7.Step = 1
        Me.Barra7.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.Barra7.TabIndex = 272
        Me.Barra7.Value = 100
        '
        'Barra18
        '
        Me.Barra18.ForeColor = System.Drawing.Color.Green
        Me.Barra18.Location = New System.Drawing.Point(641, 313)
        Me.Barra18.Name = "Barra18"
        Me.Barra18.Size = New System.Drawing.Size(37, 20)
        Me.Barra18.Step = 1
        Me.Barra18.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.Barra18.TabIndex = 283
        Me.Barra18.Value = 100
        '
        'Barra17
        '
        Me.Barra17.ForeColor = System.Drawing.Color.Green
        Me.Barra17.Location = New System.Drawing.Point(606, 313)
        Me.Barra17.Name = "Barra17"
        Me.Barra17.Size = New System.Drawing.Size(29, 19)
        Me.Barra17.Step = 1
        Me.Barra17.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.Barra17.TabIndex = 282
        Me.Barra17.Value = 100
        '
        'Barra16
        '
        Me.Barra16.ForeColor = System.Drawing.Color.Green
        Me.Barra16.Location = New System.Drawing.Point(642, 287)
        Me.Barra16.Name = "Barra16"
        Me.Barra16.Size = New System.Drawing.Size(37, 20)
        Me.Barra16.Step = 1
        Me.Barra16.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.Barra16.TabIndex = 281
        Me.Barra16.Value = 100
        '
        'Barra15
        '
        Me.Barra15.ForeColor = System.Drawing.Color.Green
        Me.Barra15.Location = New System.Drawing.Point(608, 287)
        Me.Barra15.Name = "Barra15"
        Me.Barra15.Size = New System.Drawing.Size(29, 19)
        Me.Barra15.Step = 1
        Me.Barra15.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.Barra15.TabIndex = 280
        Me.Barra15.Value = 100
        '
        'Barra14
        '
        Me.Barra14.ForeColor = System.Drawing.Color.Green
        Me.Barra14.Location = New System.Drawing.Point(642, 261)
        Me.Barra14.Name = "Barra14"
        Me.Barra14.Size = New System.Drawing.Size(37, 19)
        Me.Barra14.Step = 1
        Me.Barra14.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.Barra14.TabIndex = 279
        Me.Barra14.Value = 100
        '
        'Barra13
        '
        Me.Barra13.ForeColor = System.Drawing.Color.Green
        Me.Barra13.Location = New System.Drawing.Point(607, 261)
        Me.Barra13.Name = "Barra13"
        Me.Barra13.Size = New System.Drawing.Size(29, 19)
        Me.Barra13.Step = 1
        Me.Barra13.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.Barra13.TabIndex = 278
        Me.Barra13.Value = 100
        '
        'Barra20
        '
        Me.Barra20.ForeColor = System.Drawing.Color.Green
        Me.Barra20.Location = New System.Drawing.Point(642, 339)
        Me.Barra20.Name = "Barra20"
        Me.Barra20.Size = New System.Drawing.Size(37, 20)
        Me.Barra20.Step = 1
        Me.Barra20.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.Barra20.TabIndex = 285
        Me.Barra20.Value = 100
        '
        'Barra19
        '
        Me.Barra19.ForeColor = System.Drawing.Color.Green
        Me.Barra19.Location = New System.Drawing.Point(606, 339)
        Me.Barra19.Name = "Barra19"
        Me.Barra19.Size = New System.Drawing.Size(29, 19)
        Me.Barra19.Step = 1
        Me.Barra19.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.Barra19.TabIndex = 284
        Me.Barra19.Value = 100
        '
        'Ctrl006
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.LightSteelBlue
        Me.CancelButton = Me.Command2
        Me.ClientSize = New System.Drawing.Size(793, 433)
        Me.ControlBox = False
        Me.Controls.Add(Me.Barra20)
        Me.Controls.Add(Me.Barra19)
        Me.Controls.Add(Me.Barra18)
        Me.Controls.Add(Me.Barra17)
        Me.Controls.Add(Me.Barra16)
        Me.Controls.Add(Me.Barra15)
        Me.Controls.Add(Me.Barra14)
        Me.Controls.Add(Me.Barra13)
        Me.Controls.Add(Me.Barra12)
        Me.Controls.Add(Me.Barra11)
        Me.Controls.Add(Me.Barra10)
        Me.Controls.Add(Me.Barra9)
        Me.Controls.Add(Me.Barra8)
        Me.Controls.Add(Me.Barra7)
        Me.Controls.Add(Me.Barra6)
        Me.Controls.Add(Me.Barra5)
        Me.Controls.Add(Me.Label24)
        Me.Controls.Add(Me.Label25)
        Me.Controls.Add(Me.Label26)
        Me.Controls.Add(Me.Label27)
        Me.Controls.Add(Me.Label22)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.Label23)
        Me.Controls.Add(Me.Barra4)
        Me.Controls.Add(Me.Barra3)
        Me.Controls.Add(Me.Barra2)
        Me.Controls.Add(Me.Navegador2)
        Me.Controls.Add(Me.Navegador1)
        Me.Controls.Add(Me.btnBorrar)
        Me.Controls.Add(Me.lblIndicador)
        Me.Controls.Add(Me.TextBox50)
        Me.Controls.Add(Me.TextBox49)
        Me.Controls.Add(Me.TextBox48)
        Me.Controls.Add(Me.TextBox47)
        Me.Controls.Add(Me.lbl10)
        Me.Controls.Add(Me.chk70)
        Me.Controls.Add(Me.chk69)
        Me.Controls.Add(Me.chk68)
        Me.Controls.Add(Me.chk67)
        Me.Controls.Add(Me.chk66)
        Me.Controls.Add(Me.chk65)
        Me.Controls.Add(Me.chk64)
        Me.Controls.Add(Me.TextBox46)
        Me.Controls.Add(Me.TextBox45)
        Me.Controls.Add(Me.TextBox44)
        Me.Controls.Add(Me.TextBox43)
        Me.Controls.Add(Me.TextBox42)
        Me.Controls.Add(Me.lbl09)
        Me.Controls.Add(Me.chk63)
        Me.Controls.Add(Me.chk62)
        Me.Controls.Add(Me.chk61)
        Me.Controls.Add(Me.chk60)
        Me.Controls.Add(Me.chk59)
        Me.Controls.Add(Me.chk58)
        Me.Controls.Add(Me.chk57)
        Me.Controls.Add(Me.TextBox41)
        Me.Controls.Add(Me.TextBox40)
        Me.Controls.Add(Me.TextBox39)
        Me.Controls.Add(Me.TextBox38)
        Me.Controls.Add(Me.TextBox37)
        Me.Controls.Add(Me.lbl08)
        Me.Controls.Add(Me.chk56)
        Me.Controls.Add(Me.chk55)
        Me.Controls.Add(Me.chk54)
        Me.Controls.Add(Me.chk53)
        Me.Controls.Add(Me.chk52)
        Me.Controls.Add(Me.chk51)
        Me.Controls.Add(Me.chk50)
        Me.Controls.Add(Me.TextBox36)
        Me.Controls.Add(Me.TextBox35)
        Me.Controls.Add(Me.TextBox34)
        Me.Controls.Add(Me.TextBox33)
        Me.Controls.Add(Me.TextBox32)
        Me.Controls.Add(Me.lbl07)
        Me.Controls.Add(Me.chk49)
        Me.Controls.Add(Me.chk48)
        Me.Controls.Add(Me.chk47)
        Me.Controls.Add(Me.chk46)
        Me.Controls.Add(Me.chk45)
        Me.Controls.Add(Me.chk44)
        Me.Controls.Add(Me.chk43)
        Me.Controls.Add(Me.TextBox31)
        Me.Controls.Add(Me.TextBox30)
        Me.Controls.Add(Me.TextBox29)
        Me.Controls.Add(Me.TextBox28)
        Me.Controls.Add(Me.TextBox27)
        Me.Controls.Add(Me.lbl06)
        Me.Controls.Add(Me.chk42)
        Me.Controls.Add(Me.chk41)
        Me.Controls.Add(Me.chk40)
        Me.Controls.Add(Me.chk39)
        Me.Controls.Add(Me.chk38)
        Me.Controls.Add(Me.chk37)
        Me.Controls.Add(Me.chk36)
        Me.Controls.Add(Me.TextBox26)
        Me.Controls.Add(Me.TextBox25)
        Me.Controls.Add(Me.TextBox24)
        Me.Controls.Add(Me.TextBox23)
        Me.Controls.Add(Me.TextBox22)
        Me.Controls.Add(Me.lbl05)
        Me.Controls.Add(Me.chk35)
        Me.Controls.Add(Me.chk34)
        Me.Controls.Add(Me.chk33)
        Me.Controls.Add(Me.chk32)
        Me.Controls.Add(Me.chk31)
        Me.Controls.Add(Me.chk30)
        Me.Controls.Add(Me.chk29)
        Me.Controls.Add(Me.TextBox21)
        Me.Controls.Add(Me.TextBox20)
        Me.Controls.Add(Me.TextBox19)
        Me.Controls.Add(Me.TextBox18)
        Me.Controls.Add(Me.TextBox17)
        Me.Controls.Add(Me.lbl04)
        Me.Controls.Add(Me.chk28)
        Me.Controls.Add(Me.chk27)
        Me.Controls.Add(Me.chk26)
        Me.Controls.Add(Me.chk25)
        Me.Controls.Add(Me.chk24)
        Me.Controls.Add(Me.chk23)
        Me.Controls.Add(Me.chk22)
        Me.Controls.Add(Me.TextBox16)
        Me.Controls.Add(Me.TextBox15)
        Me.Controls.Add(Me.TextBox14)
        Me.Controls.Add(Me.TextBox13)
        Me.Controls.Add(Me.TextBox12)
        Me.Controls.Add(Me.lbl03)
        Me.Controls.Add(Me.chk21)
        Me.Controls.Add(Me.chk20)
        Me.Controls.Add(Me.chk19)
        Me.Controls.Add(Me.chk18)
        Me.Controls.Add(Me.chk17)
        Me.Controls.Add(Me.chk16)
        Me.Controls.Add(Me.chk15)
        Me.Controls.Add(Me.TextBox11)
        Me.Controls.Add(Me.TextBox10)
        Me.Controls.Add(Me.TextBox09)
        Me.Controls.Add(Me.TextBox08)
        Me.Controls.Add(Me.TextBox07)
        Me.Controls.Add(Me.lbl02)
        Me.Controls.Add(Me.chk14)
        Me.Controls.Add(Me.chk13)
        Me.Controls.Add(Me.chk12)
        Me.Controls.Add(Me.chk11)
        Me.Controls.Add(Me.chk10)
        Me.Controls.Add(Me.chk09)
        Me.Controls.Add(Me.chk08)
        Me.Controls.Add(Me.TextBox06)
        Me.Controls.Add(Me.TextBox05)
        Me.Controls.Add(Me.TextBox04)
        Me.Controls.Add(Me.TextBox03)
        Me.Controls.Add(Me.TextBox02)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.lbl01)
        Me.Controls.Add(Me.chk07)
        Me.Controls.Add(Me.chk06)
        Me.Controls.Add(Me.chk05)
        Me.Controls.Add(Me.chk04)
        Me.Controls.Add(Me.chk03)
        Me.Controls.Add(Me.chk02)
        Me.Controls.Add(Me.chk01)
        Me.Controls.Add(Me.TextBox01)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Command2)
        Me.Controls.Add(Me.Command3)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.Barra1)
        Me.Controls.Add(Me.ShapeContainer1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(3, 22)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Ctrl006"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Jalnotor+.Net"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

	End Sub
End Class
