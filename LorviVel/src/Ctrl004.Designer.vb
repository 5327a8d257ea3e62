Partial Class Ctrl004
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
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
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents Label3 As System.Windows.Forms.Label
	Friend WithEvents TextBox01 As System.Windows.Forms.TextBox
	Friend WithEvents TextBox02 As System.Windows.Forms.TextBox
	Friend WithEvents TextBox04 As System.Windows.Forms.TextBox
	Friend WithEvents TextBox03 As System.Windows.Forms.TextBox
	Friend WithEvents TextBox08 As System.Windows.Forms.TextBox
	Friend WithEvents TextBox07 As System.Windows.Forms.TextBox
	Friend WithEvents TextBox06 As System.Windows.Forms.TextBox
	Friend WithEvents TextBox05 As System.Windows.Forms.TextBox
	Friend WithEvents TextBox16 As System.Windows.Forms.TextBox
	Friend WithEvents TextBox15 As System.Windows.Forms.TextBox
	Friend WithEvents TextBox14 As System.Windows.Forms.TextBox
	Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
	Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
	Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
	Friend WithEvents TextBox09 As System.Windows.Forms.TextBox
	Friend WithEvents TextBox20 As System.Windows.Forms.TextBox
	Friend WithEvents TextBox19 As System.Windows.Forms.TextBox
	Friend WithEvents TextBox18 As System.Windows.Forms.TextBox
	Friend WithEvents TextBox17 As System.Windows.Forms.TextBox
	Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
	Friend WithEvents TextBox40 As System.Windows.Forms.TextBox
	Friend WithEvents TextBox39 As System.Windows.Forms.TextBox
	Friend WithEvents TextBox38 As System.Windows.Forms.TextBox
	Friend WithEvents TextBox37 As System.Windows.Forms.TextBox
	Friend WithEvents TextBox36 As System.Windows.Forms.TextBox
	Friend WithEvents TextBox35 As System.Windows.Forms.TextBox
	Friend WithEvents TextBox34 As System.Windows.Forms.TextBox
	Friend WithEvents TextBox33 As System.Windows.Forms.TextBox
	Friend WithEvents TextBox32 As System.Windows.Forms.TextBox
	Friend WithEvents TextBox31 As System.Windows.Forms.TextBox
	Friend WithEvents TextBox30 As System.Windows.Forms.TextBox
	Friend WithEvents TextBox29 As System.Windows.Forms.TextBox
	Friend WithEvents TextBox28 As System.Windows.Forms.TextBox
	Friend WithEvents TextBox27 As System.Windows.Forms.TextBox
	Friend WithEvents TextBox26 As System.Windows.Forms.TextBox
	Friend WithEvents TextBox25 As System.Windows.Forms.TextBox
	Friend WithEvents TextBox24 As System.Windows.Forms.TextBox
	Friend WithEvents TextBox23 As System.Windows.Forms.TextBox
	Friend WithEvents TextBox22 As System.Windows.Forms.TextBox
	Friend WithEvents TextBox21 As System.Windows.Forms.TextBox
	Friend WithEvents TextBox60 As System.Windows.Forms.TextBox
	Friend WithEvents TextBox59 As System.Windows.Forms.TextBox
	Friend WithEvents TextBox58 As System.Windows.Forms.TextBox
	Friend WithEvents TextBox57 As System.Windows.Forms.TextBox
	Friend WithEvents TextBox56 As System.Windows.Forms.TextBox
	Friend WithEvents TextBox55 As System.Windows.Forms.TextBox
	Friend WithEvents TextBox54 As System.Windows.Forms.TextBox
	Friend WithEvents TextBox53 As System.Windows.Forms.TextBox
	Friend WithEvents TextBox52 As System.Windows.Forms.TextBox
	Friend WithEvents TextBox51 As System.Windows.Forms.TextBox
	Friend WithEvents TextBox50 As System.Windows.Forms.TextBox
	Friend WithEvents TextBox49 As System.Windows.Forms.TextBox
	Friend WithEvents TextBox48 As System.Windows.Forms.TextBox
	Friend WithEvents TextBox47 As System.Windows.Forms.TextBox
	Friend WithEvents TextBox46 As System.Windows.Forms.TextBox
	Friend WithEvents TextBox45 As System.Windows.Forms.TextBox
	Friend WithEvents TextBox44 As System.Windows.Forms.TextBox
	Friend WithEvents TextBox43 As System.Windows.Forms.TextBox
	Friend WithEvents TextBox42 As System.Windows.Forms.TextBox
	Friend WithEvents TextBox41 As System.Windows.Forms.TextBox
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents Archivo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Salir As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Command3 As System.Windows.Forms.Button
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Ctrl004))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Command2 = New System.Windows.Forms.Button
        Me.Command3 = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.TextBox01 = New System.Windows.Forms.TextBox
        Me.TextBox02 = New System.Windows.Forms.TextBox
        Me.TextBox04 = New System.Windows.Forms.TextBox
        Me.TextBox03 = New System.Windows.Forms.TextBox
        Me.TextBox08 = New System.Windows.Forms.TextBox
        Me.TextBox07 = New System.Windows.Forms.TextBox
        Me.TextBox06 = New System.Windows.Forms.TextBox
        Me.TextBox05 = New System.Windows.Forms.TextBox
        Me.TextBox16 = New System.Windows.Forms.TextBox
        Me.TextBox15 = New System.Windows.Forms.TextBox
        Me.TextBox14 = New System.Windows.Forms.TextBox
        Me.TextBox13 = New System.Windows.Forms.TextBox
        Me.TextBox12 = New System.Windows.Forms.TextBox
        Me.TextBox11 = New System.Windows.Forms.TextBox
        Me.TextBox09 = New System.Windows.Forms.TextBox
        Me.TextBox20 = New System.Windows.Forms.TextBox
        Me.TextBox19 = New System.Windows.Forms.TextBox
        Me.TextBox18 = New System.Windows.Forms.TextBox
        Me.TextBox17 = New System.Windows.Forms.TextBox
        Me.TextBox10 = New System.Windows.Forms.TextBox
        Me.TextBox40 = New System.Windows.Forms.TextBox
        Me.TextBox39 = New System.Windows.Forms.TextBox
        Me.TextBox38 = New System.Windows.Forms.TextBox
        Me.TextBox37 = New System.Windows.Forms.TextBox
        Me.TextBox36 = New System.Windows.Forms.TextBox
        Me.TextBox35 = New System.Windows.Forms.TextBox
        Me.TextBox34 = New System.Windows.Forms.TextBox
        Me.TextBox33 = New System.Windows.Forms.TextBox
        Me.TextBox32 = New System.Windows.Forms.TextBox
        Me.TextBox31 = New System.Windows.Forms.TextBox
        Me.TextBox30 = New System.Windows.Forms.TextBox
        Me.TextBox29 = New System.Windows.Forms.TextBox
        Me.TextBox28 = New System.Windows.Forms.TextBox
        Me.TextBox27 = New System.Windows.Forms.TextBox
        Me.TextBox26 = New System.Windows.Forms.TextBox
        Me.TextBox25 = New System.Windows.Forms.TextBox
        Me.TextBox24 = New System.Windows.Forms.TextBox
        Me.TextBox23 = New System.Windows.Forms.TextBox
        Me.TextBox22 = New System.Windows.Forms.TextBox
        Me.TextBox21 = New System.Windows.Forms.TextBox
        Me.TextBox60 = New System.Windows.Forms.TextBox
        Me.TextBox59 = New System.Windows.Forms.TextBox
        Me.TextBox58 = New System.Windows.Forms.TextBox
        Me.TextBox57 = New System.Windows.Forms.TextBox
        Me.TextBox56 = New System.Windows.Forms.TextBox
        Me.TextBox55 = New System.Windows.Forms.TextBox
        Me.TextBox54 = New System.Windows.Forms.TextBox
        Me.TextBox53 = New System.Windows.Forms.TextBox
        Me.TextBox52 = New System.Windows.Forms.TextBox
        Me.TextBox51 = New System.Windows.Forms.TextBox
        Me.TextBox50 = New System.Windows.Forms.TextBox
        Me.TextBox49 = New System.Windows.Forms.TextBox
        Me.TextBox48 = New System.Windows.Forms.TextBox
        Me.TextBox47 = New System.Windows.Forms.TextBox
        Me.TextBox46 = New System.Windows.Forms.TextBox
        Me.TextBox45 = New System.Windows.Forms.TextBox
        Me.TextBox44 = New System.Windows.Forms.TextBox
        Me.TextBox43 = New System.Windows.Forms.TextBox
        Me.TextBox42 = New System.Windows.Forms.TextBox
        Me.TextBox41 = New System.Windows.Forms.TextBox
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.Archivo = New System.Windows.Forms.ToolStripMenuItem
        Me.Salir = New System.Windows.Forms.ToolStripMenuItem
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
        Me.Command2.Location = New System.Drawing.Point(682, 264)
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
        Me.Command3.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Command3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command3.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command3.Image = CType(resources.GetObject("Command3.Image"), System.Drawing.Image)
        Me.Command3.Location = New System.Drawing.Point(643, 264)
        Me.Command3.Name = "Command3"
        Me.Command3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command3.Size = New System.Drawing.Size(40, 40)
        Me.Command3.TabIndex = 99
        Me.Command3.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.Command3, "Aceptar")
        Me.Command3.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Lavender
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label1.Location = New System.Drawing.Point(14, 29)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(226, 19)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "Label1"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Lavender
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label2.Location = New System.Drawing.Point(254, 29)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(226, 19)
        Me.Label2.TabIndex = 11
        Me.Label2.Text = "Label2"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Lavender
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label3.Location = New System.Drawing.Point(497, 29)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(225, 19)
        Me.Label3.TabIndex = 12
        Me.Label3.Text = "Label3"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TextBox01
        '
        Me.TextBox01.Location = New System.Drawing.Point(15, 58)
        Me.TextBox01.MaxLength = 10
        Me.TextBox01.Name = "TextBox01"
        Me.TextBox01.Size = New System.Drawing.Size(62, 20)
        Me.TextBox01.TabIndex = 0
        '
        'TextBox02
        '
        Me.TextBox02.Location = New System.Drawing.Point(75, 58)
        Me.TextBox02.MaxLength = 35
        Me.TextBox02.Name = "TextBox02"
        Me.TextBox02.Size = New System.Drawing.Size(165, 20)
        Me.TextBox02.TabIndex = 14
        '
        'TextBox04
        '
        Me.TextBox04.Location = New System.Drawing.Point(75, 78)
        Me.TextBox04.MaxLength = 35
        Me.TextBox04.Name = "TextBox04"
        Me.TextBox04.Size = New System.Drawing.Size(165, 20)
        Me.TextBox04.TabIndex = 16
        '
        'TextBox03
        '
        Me.TextBox03.Location = New System.Drawing.Point(15, 78)
        Me.TextBox03.MaxLength = 10
        Me.TextBox03.Name = "TextBox03"
        Me.TextBox03.Size = New System.Drawing.Size(62, 20)
        Me.TextBox03.TabIndex = 15
        '
        'TextBox08
        '
        Me.TextBox08.Location = New System.Drawing.Point(75, 118)
        Me.TextBox08.MaxLength = 35
        Me.TextBox08.Name = "TextBox08"
        Me.TextBox08.Size = New System.Drawing.Size(165, 20)
        Me.TextBox08.TabIndex = 20
        '
        'TextBox07
        '
        Me.TextBox07.Location = New System.Drawing.Point(15, 118)
        Me.TextBox07.MaxLength = 10
        Me.TextBox07.Name = "TextBox07"
        Me.TextBox07.Size = New System.Drawing.Size(62, 20)
        Me.TextBox07.TabIndex = 19
        '
        'TextBox06
        '
        Me.TextBox06.Location = New System.Drawing.Point(75, 98)
        Me.TextBox06.MaxLength = 35
        Me.TextBox06.Name = "TextBox06"
        Me.TextBox06.Size = New System.Drawing.Size(165, 20)
        Me.TextBox06.TabIndex = 18
        '
        'TextBox05
        '
        Me.TextBox05.Location = New System.Drawing.Point(15, 98)
        Me.TextBox05.MaxLength = 10
        Me.TextBox05.Name = "TextBox05"
        Me.TextBox05.Size = New System.Drawing.Size(62, 20)
        Me.TextBox05.TabIndex = 17
        '
        'TextBox16
        '
        Me.TextBox16.Location = New System.Drawing.Point(75, 198)
        Me.TextBox16.MaxLength = 35
        Me.TextBox16.Name = "TextBox16"
        Me.TextBox16.Size = New System.Drawing.Size(165, 20)
        Me.TextBox16.TabIndex = 28
        '
        'TextBox15
        '
        Me.TextBox15.Location = New System.Drawing.Point(15, 198)
        Me.TextBox15.MaxLength = 10
        Me.TextBox15.Name = "TextBox15"
        Me.TextBox15.Size = New System.Drawing.Size(62, 20)
        Me.TextBox15.TabIndex = 27
        '
        'TextBox14
        '
        Me.TextBox14.Location = New System.Drawing.Point(75, 178)
        Me.TextBox14.MaxLength = 35
        Me.TextBox14.Name = "TextBox14"
        Me.TextBox14.Size = New System.Drawing.Size(165, 20)
        Me.TextBox14.TabIndex = 26
        '
        'TextBox13
        '
        Me.TextBox13.Location = New System.Drawing.Point(15, 178)
        Me.TextBox13.MaxLength = 10
        Me.TextBox13.Name = "TextBox13"
        Me.TextBox13.Size = New System.Drawing.Size(62, 20)
        Me.TextBox13.TabIndex = 25
        '
        'TextBox12
        '
        Me.TextBox12.Location = New System.Drawing.Point(75, 158)
        Me.TextBox12.MaxLength = 35
        Me.TextBox12.Name = "TextBox12"
        Me.TextBox12.Size = New System.Drawing.Size(165, 20)
        Me.TextBox12.TabIndex = 24
        '
        'TextBox11
        '
        Me.TextBox11.Location = New System.Drawing.Point(15, 158)
        Me.TextBox11.MaxLength = 10
        Me.TextBox11.Name = "TextBox11"
        Me.TextBox11.Size = New System.Drawing.Size(62, 20)
        Me.TextBox11.TabIndex = 23
        '
        'TextBox09
        '
        Me.TextBox09.Location = New System.Drawing.Point(15, 138)
        Me.TextBox09.MaxLength = 10
        Me.TextBox09.Name = "TextBox09"
        Me.TextBox09.Size = New System.Drawing.Size(62, 20)
        Me.TextBox09.TabIndex = 21
        '
        'TextBox20
        '
        Me.TextBox20.Location = New System.Drawing.Point(75, 238)
        Me.TextBox20.MaxLength = 35
        Me.TextBox20.Name = "TextBox20"
        Me.TextBox20.Size = New System.Drawing.Size(165, 20)
        Me.TextBox20.TabIndex = 32
        '
        'TextBox19
        '
        Me.TextBox19.Location = New System.Drawing.Point(15, 238)
        Me.TextBox19.MaxLength = 10
        Me.TextBox19.Name = "TextBox19"
        Me.TextBox19.Size = New System.Drawing.Size(62, 20)
        Me.TextBox19.TabIndex = 31
        '
        'TextBox18
        '
        Me.TextBox18.Location = New System.Drawing.Point(75, 218)
        Me.TextBox18.MaxLength = 35
        Me.TextBox18.Name = "TextBox18"
        Me.TextBox18.Size = New System.Drawing.Size(165, 20)
        Me.TextBox18.TabIndex = 30
        '
        'TextBox17
        '
        Me.TextBox17.Location = New System.Drawing.Point(15, 218)
        Me.TextBox17.MaxLength = 10
        Me.TextBox17.Name = "TextBox17"
        Me.TextBox17.Size = New System.Drawing.Size(62, 20)
        Me.TextBox17.TabIndex = 29
        '
        'TextBox10
        '
        Me.TextBox10.Location = New System.Drawing.Point(75, 138)
        Me.TextBox10.MaxLength = 35
        Me.TextBox10.Name = "TextBox10"
        Me.TextBox10.Size = New System.Drawing.Size(165, 20)
        Me.TextBox10.TabIndex = 22
        '
        'TextBox40
        '
        Me.TextBox40.Location = New System.Drawing.Point(315, 238)
        Me.TextBox40.MaxLength = 35
        Me.TextBox40.Name = "TextBox40"
        Me.TextBox40.Size = New System.Drawing.Size(165, 20)
        Me.TextBox40.TabIndex = 33
        '
        'TextBox39
        '
        Me.TextBox39.Location = New System.Drawing.Point(254, 238)
        Me.TextBox39.MaxLength = 10
        Me.TextBox39.Name = "TextBox39"
        Me.TextBox39.Size = New System.Drawing.Size(62, 20)
        Me.TextBox39.TabIndex = 34
        '
        'TextBox38
        '
        Me.TextBox38.Location = New System.Drawing.Point(315, 218)
        Me.TextBox38.MaxLength = 35
        Me.TextBox38.Name = "TextBox38"
        Me.TextBox38.Size = New System.Drawing.Size(165, 20)
        Me.TextBox38.TabIndex = 35
        '
        'TextBox37
        '
        Me.TextBox37.Location = New System.Drawing.Point(254, 218)
        Me.TextBox37.MaxLength = 10
        Me.TextBox37.Name = "TextBox37"
        Me.TextBox37.Size = New System.Drawing.Size(62, 20)
        Me.TextBox37.TabIndex = 36
        '
        'TextBox36
        '
        Me.TextBox36.Location = New System.Drawing.Point(315, 198)
        Me.TextBox36.MaxLength = 35
        Me.TextBox36.Name = "TextBox36"
        Me.TextBox36.Size = New System.Drawing.Size(165, 20)
        Me.TextBox36.TabIndex = 37
        '
        'TextBox35
        '
        Me.TextBox35.Location = New System.Drawing.Point(254, 198)
        Me.TextBox35.MaxLength = 10
        Me.TextBox35.Name = "TextBox35"
        Me.TextBox35.Size = New System.Drawing.Size(62, 20)
        Me.TextBox35.TabIndex = 38
        '
        'TextBox34
        '
        Me.TextBox34.Location = New System.Drawing.Point(315, 178)
        Me.TextBox34.MaxLength = 35
        Me.TextBox34.Name = "TextBox34"
        Me.TextBox34.Size = New System.Drawing.Size(165, 20)
        Me.TextBox34.TabIndex = 39
        '
        'TextBox33
        '
        Me.TextBox33.Location = New System.Drawing.Point(254, 178)
        Me.TextBox33.MaxLength = 10
        Me.TextBox33.Name = "TextBox33"
        Me.TextBox33.Size = New System.Drawing.Size(62, 20)
        Me.TextBox33.TabIndex = 40
        '
        'TextBox32
        '
        Me.TextBox32.Location = New System.Drawing.Point(315, 158)
        Me.TextBox32.MaxLength = 35
        Me.TextBox32.Name = "TextBox32"
        Me.TextBox32.Size = New System.Drawing.Size(165, 20)
        Me.TextBox32.TabIndex = 41
        '
        'TextBox31
        '
        Me.TextBox31.Location = New System.Drawing.Point(254, 158)
        Me.TextBox31.MaxLength = 10
        Me.TextBox31.Name = "TextBox31"
        Me.TextBox31.Size = New System.Drawing.Size(62, 20)
        Me.TextBox31.TabIndex = 42
        '
        'TextBox30
        '
        Me.TextBox30.Location = New System.Drawing.Point(315, 138)
        Me.TextBox30.MaxLength = 35
        Me.TextBox30.Name = "TextBox30"
        Me.TextBox30.Size = New System.Drawing.Size(165, 20)
        Me.TextBox30.TabIndex = 43
        '
        'TextBox29
        '
        Me.TextBox29.Location = New System.Drawing.Point(254, 138)
        Me.TextBox29.MaxLength = 10
        Me.TextBox29.Name = "TextBox29"
        Me.TextBox29.Size = New System.Drawing.Size(62, 20)
        Me.TextBox29.TabIndex = 44
        '
        'TextBox28
        '
        Me.TextBox28.Location = New System.Drawing.Point(315, 118)
        Me.TextBox28.MaxLength = 35
        Me.TextBox28.Name = "TextBox28"
        Me.TextBox28.Size = New System.Drawing.Size(165, 20)
        Me.TextBox28.TabIndex = 45
        '
        'TextBox27
        '
        Me.TextBox27.Location = New System.Drawing.Point(254, 118)
        Me.TextBox27.MaxLength = 10
        Me.TextBox27.Name = "TextBox27"
        Me.TextBox27.Size = New System.Drawing.Size(62, 20)
        Me.TextBox27.TabIndex = 46
        '
        'TextBox26
        '
        Me.TextBox26.Location = New System.Drawing.Point(315, 98)
        Me.TextBox26.MaxLength = 35
        Me.TextBox26.Name = "TextBox26"
        Me.TextBox26.Size = New System.Drawing.Size(165, 20)
        Me.TextBox26.TabIndex = 47
        '
        'TextBox25
        '
        Me.TextBox25.Location = New System.Drawing.Point(254, 98)
        Me.TextBox25.MaxLength = 10
        Me.TextBox25.Name = "TextBox25"
        Me.TextBox25.Size = New System.Drawing.Size(62, 20)
        Me.TextBox25.TabIndex = 48
        '
        'TextBox24
        '
        Me.TextBox24.Location = New System.Drawing.Point(315, 78)
        Me.TextBox24.MaxLength = 35
        Me.TextBox24.Name = "TextBox24"
        Me.TextBox24.Size = New System.Drawing.Size(165, 20)
        Me.TextBox24.TabIndex = 49
        '
        'TextBox23
        '
        Me.TextBox23.Location = New System.Drawing.Point(254, 78)
        Me.TextBox23.MaxLength = 10
        Me.TextBox23.Name = "TextBox23"
        Me.TextBox23.Size = New System.Drawing.Size(62, 20)
        Me.TextBox23.TabIndex = 50
        '
        'TextBox22
        '
        Me.TextBox22.Location = New System.Drawing.Point(315, 58)
        Me.TextBox22.MaxLength = 35
        Me.TextBox22.Name = "TextBox22"
        Me.TextBox22.Size = New System.Drawing.Size(165, 20)
        Me.TextBox22.TabIndex = 51
        '
        'TextBox21
        '
        Me.TextBox21.Location = New System.Drawing.Point(254, 58)
        Me.TextBox21.MaxLength = 10
        Me.TextBox21.Name = "TextBox21"
        Me.TextBox21.Size = New System.Drawing.Size(62, 20)
        Me.TextBox21.TabIndex = 52
        '
        'TextBox60
        '
        Me.TextBox60.Location = New System.Drawing.Point(557, 238)
        Me.TextBox60.MaxLength = 35
        Me.TextBox60.Name = "TextBox60"
        Me.TextBox60.Size = New System.Drawing.Size(165, 20)
        Me.TextBox60.TabIndex = 53
        '
        'TextBox59
        '
        Me.TextBox59.Location = New System.Drawing.Point(497, 238)
        Me.TextBox59.MaxLength = 10
        Me.TextBox59.Name = "TextBox59"
        Me.TextBox59.Size = New System.Drawing.Size(61, 20)
        Me.TextBox59.TabIndex = 54
        '
        'TextBox58
        '
        Me.TextBox58.Location = New System.Drawing.Point(557, 218)
        Me.TextBox58.MaxLength = 35
        Me.TextBox58.Name = "TextBox58"
        Me.TextBox58.Size = New System.Drawing.Size(165, 20)
        Me.TextBox58.TabIndex = 55
        '
        'TextBox57
        '
        Me.TextBox57.Location = New System.Drawing.Point(497, 218)
        Me.TextBox57.MaxLength = 10
        Me.TextBox57.Name = "TextBox57"
        Me.TextBox57.Size = New System.Drawing.Size(61, 20)
        Me.TextBox57.TabIndex = 56
        '
        'TextBox56
        '
        Me.TextBox56.Location = New System.Drawing.Point(557, 198)
        Me.TextBox56.MaxLength = 35
        Me.TextBox56.Name = "TextBox56"
        Me.TextBox56.Size = New System.Drawing.Size(165, 20)
        Me.TextBox56.TabIndex = 57
        '
        'TextBox55
        '
        Me.TextBox55.Location = New System.Drawing.Point(497, 198)
        Me.TextBox55.MaxLength = 10
        Me.TextBox55.Name = "TextBox55"
        Me.TextBox55.Size = New System.Drawing.Size(61, 20)
        Me.TextBox55.TabIndex = 58
        '
        'TextBox54
        '
        Me.TextBox54.Location = New System.Drawing.Point(557, 178)
        Me.TextBox54.MaxLength = 35
        Me.TextBox54.Name = "TextBox54"
        Me.TextBox54.Size = New System.Drawing.Size(165, 20)
        Me.TextBox54.TabIndex = 59
        '
        'TextBox53
        '
        Me.TextBox53.Location = New System.Drawing.Point(497, 178)
        Me.TextBox53.MaxLength = 10
        Me.TextBox53.Name = "TextBox53"
        Me.TextBox53.Size = New System.Drawing.Size(61, 20)
        Me.TextBox53.TabIndex = 60
        '
        'TextBox52
        '
        Me.TextBox52.Location = New System.Drawing.Point(557, 158)
        Me.TextBox52.MaxLength = 35
        Me.TextBox52.Name = "TextBox52"
        Me.TextBox52.Size = New System.Drawing.Size(165, 20)
        Me.TextBox52.TabIndex = 61
        '
        'TextBox51
        '
        Me.TextBox51.Location = New System.Drawing.Point(497, 158)
        Me.TextBox51.MaxLength = 10
        Me.TextBox51.Name = "TextBox51"
        Me.TextBox51.Size = New System.Drawing.Size(61, 20)
        Me.TextBox51.TabIndex = 62
        '
        'TextBox50
        '
        Me.TextBox50.Location = New System.Drawing.Point(557, 138)
        Me.TextBox50.MaxLength = 35
        Me.TextBox50.Name = "TextBox50"
        Me.TextBox50.Size = New System.Drawing.Size(165, 20)
        Me.TextBox50.TabIndex = 63
        '
        'TextBox49
        '
        Me.TextBox49.Location = New System.Drawing.Point(497, 138)
        Me.TextBox49.MaxLength = 10
        Me.TextBox49.Name = "TextBox49"
        Me.TextBox49.Size = New System.Drawing.Size(61, 20)
        Me.TextBox49.TabIndex = 64
        '
        'TextBox48
        '
        Me.TextBox48.Location = New System.Drawing.Point(557, 118)
        Me.TextBox48.MaxLength = 35
        Me.TextBox48.Name = "TextBox48"
        Me.TextBox48.Size = New System.Drawing.Size(165, 20)
        Me.TextBox48.TabIndex = 65
        '
        'TextBox47
        '
        Me.TextBox47.Location = New System.Drawing.Point(497, 118)
        Me.TextBox47.MaxLength = 10
        Me.TextBox47.Name = "TextBox47"
        Me.TextBox47.Size = New System.Drawing.Size(61, 20)
        Me.TextBox47.TabIndex = 66
        '
        'TextBox46
        '
        Me.TextBox46.Location = New System.Drawing.Point(557, 98)
        Me.TextBox46.MaxLength = 35
        Me.TextBox46.Name = "TextBox46"
        Me.TextBox46.Size = New System.Drawing.Size(165, 20)
        Me.TextBox46.TabIndex = 67
        '
        'TextBox45
        '
        Me.TextBox45.Location = New System.Drawing.Point(497, 98)
        Me.TextBox45.MaxLength = 10
        Me.TextBox45.Name = "TextBox45"
        Me.TextBox45.Size = New System.Drawing.Size(61, 20)
        Me.TextBox45.TabIndex = 68
        '
        'TextBox44
        '
        Me.TextBox44.Location = New System.Drawing.Point(557, 78)
        Me.TextBox44.MaxLength = 35
        Me.TextBox44.Name = "TextBox44"
        Me.TextBox44.Size = New System.Drawing.Size(165, 20)
        Me.TextBox44.TabIndex = 69
        '
        'TextBox43
        '
        Me.TextBox43.Location = New System.Drawing.Point(497, 78)
        Me.TextBox43.MaxLength = 10
        Me.TextBox43.Name = "TextBox43"
        Me.TextBox43.Size = New System.Drawing.Size(61, 20)
        Me.TextBox43.TabIndex = 70
        '
        'TextBox42
        '
        Me.TextBox42.Location = New System.Drawing.Point(557, 58)
        Me.TextBox42.MaxLength = 35
        Me.TextBox42.Name = "TextBox42"
        Me.TextBox42.Size = New System.Drawing.Size(165, 20)
        Me.TextBox42.TabIndex = 71
        '
        'TextBox41
        '
        Me.TextBox41.Location = New System.Drawing.Point(497, 58)
        Me.TextBox41.MaxLength = 10
        Me.TextBox41.Name = "TextBox41"
        Me.TextBox41.Size = New System.Drawing.Size(61, 20)
        Me.TextBox41.TabIndex = 72
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Archivo})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(735, 24)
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
        'Ctrl004
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.LightSteelBlue
        Me.CancelButton = Me.Command2
        Me.ClientSize = New System.Drawing.Size(735, 309)
        Me.ControlBox = False
        Me.Controls.Add(Me.TextBox41)
        Me.Controls.Add(Me.TextBox42)
        Me.Controls.Add(Me.TextBox43)
        Me.Controls.Add(Me.TextBox44)
        Me.Controls.Add(Me.TextBox45)
        Me.Controls.Add(Me.TextBox46)
        Me.Controls.Add(Me.TextBox47)
        Me.Controls.Add(Me.TextBox48)
        Me.Controls.Add(Me.TextBox49)
        Me.Controls.Add(Me.TextBox50)
        Me.Controls.Add(Me.TextBox51)
        Me.Controls.Add(Me.TextBox52)
        Me.Controls.Add(Me.TextBox53)
        Me.Controls.Add(Me.TextBox54)
        Me.Controls.Add(Me.TextBox55)
        Me.Controls.Add(Me.TextBox56)
        Me.Controls.Add(Me.TextBox57)
        Me.Controls.Add(Me.TextBox58)
        Me.Controls.Add(Me.TextBox59)
        Me.Controls.Add(Me.TextBox60)
        Me.Controls.Add(Me.TextBox21)
        Me.Controls.Add(Me.TextBox22)
        Me.Controls.Add(Me.TextBox23)
        Me.Controls.Add(Me.TextBox24)
        Me.Controls.Add(Me.TextBox25)
        Me.Controls.Add(Me.TextBox26)
        Me.Controls.Add(Me.TextBox27)
        Me.Controls.Add(Me.TextBox28)
        Me.Controls.Add(Me.TextBox29)
        Me.Controls.Add(Me.TextBox30)
        Me.Controls.Add(Me.TextBox31)
        Me.Controls.Add(Me.TextBox32)
        Me.Controls.Add(Me.TextBox33)
        Me.Controls.Add(Me.TextBox34)
        Me.Controls.Add(Me.TextBox35)
        Me.Controls.Add(Me.TextBox36)
        Me.Controls.Add(Me.TextBox37)
        Me.Controls.Add(Me.TextBox38)
        Me.Controls.Add(Me.TextBox39)
        Me.Controls.Add(Me.TextBox40)
        Me.Controls.Add(Me.TextBox20)
        Me.Controls.Add(Me.TextBox19)
        Me.Controls.Add(Me.TextBox18)
        Me.Controls.Add(Me.TextBox17)
        Me.Controls.Add(Me.TextBox16)
        Me.Controls.Add(Me.TextBox15)
        Me.Controls.Add(Me.TextBox14)
        Me.Controls.Add(Me.TextBox13)
        Me.Controls.Add(Me.TextBox12)
        Me.Controls.Add(Me.TextBox11)
        Me.Controls.Add(Me.TextBox10)
        Me.Controls.Add(Me.TextBox09)
        Me.Controls.Add(Me.TextBox08)
        Me.Controls.Add(Me.TextBox07)
        Me.Controls.Add(Me.TextBox06)
        Me.Controls.Add(Me.TextBox05)
        Me.Controls.Add(Me.TextBox04)
        Me.Controls.Add(Me.TextBox03)
        Me.Controls.Add(Me.TextBox02)
        Me.Controls.Add(Me.TextBox01)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Command2)
        Me.Controls.Add(Me.Command3)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(3, 22)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Ctrl004"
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
