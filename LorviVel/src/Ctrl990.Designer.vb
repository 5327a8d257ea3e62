<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Ctrl990
	Inherits System.Windows.Forms.Form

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
	Friend WithEvents txtSend As System.Windows.Forms.TextBox
	Friend WithEvents txtRcv As System.Windows.Forms.TextBox
	Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
	Friend WithEvents Archivo As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents Button1 As System.Windows.Forms.Button
	Friend WithEvents Button2 As System.Windows.Forms.Button
	Friend WithEvents WinUSBDevice1 As WinUSBDevice.WinUSBDevice
	Friend WithEvents txtSendHex As System.Windows.Forms.TextBox
	Friend WithEvents txtRcvHex As System.Windows.Forms.TextBox
    Friend WithEvents Salir As System.Windows.Forms.ToolStripMenuItem

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.txtSend = New System.Windows.Forms.TextBox()
		Me.txtRcv = New System.Windows.Forms.TextBox()
		Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
		Me.Archivo = New System.Windows.Forms.ToolStripMenuItem()
        Me.Salir = New System.Windows.Forms.ToolStripMenuItem()
		Me.Button1 = New System.Windows.Forms.Button()
		Me.Button2 = New System.Windows.Forms.Button()
		Me.WinUSBDevice1 = New WinUSBDevice.WinUSBDevice(Me.components)
		Me.txtSendHex = New System.Windows.Forms.TextBox()
		Me.txtRcvHex = New System.Windows.Forms.TextBox()
		Me.MenuStrip1.SuspendLayout()
		Me.SuspendLayout()
		'
		'txtSend
		'
        Me.txtSend.Location = New System.Drawing.Point(40, 39)
		Me.txtSend.Name = "txtSend"
        Me.txtSend.Size = New System.Drawing.Size(687, 20)
		Me.txtSend.TabIndex = 0
		'
		'txtRcv
		'
        Me.txtRcv.Location = New System.Drawing.Point(40, 130)
		Me.txtRcv.Name = "txtRcv"
        Me.txtRcv.Size = New System.Drawing.Size(687, 20)
		Me.txtRcv.TabIndex = 1
		'
		'MenuStrip1
		'
		Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem(){Me.Archivo})
		Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
		Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(858, 24)
		Me.MenuStrip1.TabIndex = 13
		Me.MenuStrip1.Text = "MenuStrip1"
		'
		'Archivo
		'
        Me.Archivo.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem(){Me.Salir})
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
		'Button1
		'
        Me.Button1.Location = New System.Drawing.Point(744, 39)
		Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(80, 26)
		Me.Button1.TabIndex = 14
		Me.Button1.Text = "Enviar"
		Me.Button1.UseVisualStyleBackColor = True
		'
		'Button2
		'
        Me.Button2.Location = New System.Drawing.Point(744, 130)
		Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(80, 26)
		Me.Button2.TabIndex = 15
		Me.Button2.Text = "Recibir"
		Me.Button2.UseVisualStyleBackColor = True
		'
		'WinUSBDevice1
		'
		Me.WinUSBDevice1.DeviceGuid = New System.Guid("58d07210-27c1-11dd-bd0b-0800200c9a66")
		Me.WinUSBDevice1.PipeReadIndex = 1
		Me.WinUSBDevice1.PipeWriteIndex = 3
		Me.WinUSBDevice1.ReadTimeout = CType(1000,UInteger)
		Me.WinUSBDevice1.SharedDevice = Nothing
		Me.WinUSBDevice1.WriteTimeout = CType(5000,UInteger)
		'
		'txtSendHex
		'
        Me.txtSendHex.Location = New System.Drawing.Point(40, 65)
		Me.txtSendHex.Name = "txtSendHex"
        Me.txtSendHex.Size = New System.Drawing.Size(687, 20)
		Me.txtSendHex.TabIndex = 16
		'
		'txtRcvHex
		'
        Me.txtRcvHex.Location = New System.Drawing.Point(40, 156)
		Me.txtRcvHex.Name = "txtRcvHex"
        Me.txtRcvHex.Size = New System.Drawing.Size(687, 20)
		Me.txtRcvHex.TabIndex = 17
		'
		'Ctrl990
		'
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.BackColor = System.Drawing.Color.LightSteelBlue
        Me.ClientSize = New System.Drawing.Size(858, 201)
		Me.ControlBox = False
		Me.Controls.Add(Me.txtRcvHex)
		Me.Controls.Add(Me.txtSendHex)
		Me.Controls.Add(Me.Button2)
		Me.Controls.Add(Me.Button1)
		Me.Controls.Add(Me.txtRcv)
		Me.Controls.Add(Me.txtSend)
		Me.Controls.Add(Me.MenuStrip1)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Location = New System.Drawing.Point(3, 22)
		Me.MainMenuStrip = Me.MenuStrip1
		Me.MaximizeBox = False
		Me.MinimizeBox = False
        Me.Name = "Ctrl990"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "PelviTor"
		Me.MenuStrip1.ResumeLayout(false)
		Me.MenuStrip1.PerformLayout
		Me.ResumeLayout(false)
		Me.PerformLayout

	End Sub
End Class
