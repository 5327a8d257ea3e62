<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CtrlVid
  Inherits System.Windows.Forms.Form

  'Form reemplaza a Dispose para limpiar la lista de componentes.
  <System.Diagnostics.DebuggerNonUserCode()> _
  Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    Try
      If disposing AndAlso components IsNot Nothing Then
        components.Dispose()
      End If
    Finally
      MyBase.Dispose(disposing)
    End Try
  End Sub

  'Requerido por el Diseñador de Windows Forms
  Private components As System.ComponentModel.IContainer

  'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
  'Se puede modificar usando el Diseñador de Windows Forms.  
  'No lo modifique con el editor de código.
  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeComponent()
    Me.components = New System.ComponentModel.Container()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CtrlVid))
    Me.AxMedia1 = New AxMEDIALib.AxMedia()
    Me.lblVideo2 = New System.Windows.Forms.Label()
    Me.lblVideo = New System.Windows.Forms.Label()
    Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
    Me.Wb = New System.Windows.Forms.WebBrowser()
    Me.Button1 = New System.Windows.Forms.Button()
    Me.Button2 = New System.Windows.Forms.Button()
    Me.PictureBox1 = New System.Windows.Forms.PictureBox()
    Me.Button3 = New System.Windows.Forms.Button()
    Me.btnStop = New System.Windows.Forms.Button()
    Me.btnPlay = New System.Windows.Forms.Button()
    Me.btnInicio = New System.Windows.Forms.Button()
    Me.btnRev = New System.Windows.Forms.Button()
    CType(Me.AxMedia1, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'AxMedia1
    '
    Me.AxMedia1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
    Me.AxMedia1.Enabled = True
    Me.AxMedia1.Location = New System.Drawing.Point(28, 26)
    Me.AxMedia1.Name = "AxMedia1"
    Me.AxMedia1.OcxState = CType(resources.GetObject("AxMedia1.OcxState"), System.Windows.Forms.AxHost.State)
    Me.AxMedia1.Size = New System.Drawing.Size(313, 272)
    Me.AxMedia1.TabIndex = 101
    '
    'lblVideo2
    '
    Me.lblVideo2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.lblVideo2.BackColor = System.Drawing.Color.DarkGreen
    Me.lblVideo2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.lblVideo2.ForeColor = System.Drawing.Color.Yellow
    Me.lblVideo2.Location = New System.Drawing.Point(134, 281)
    Me.lblVideo2.Name = "lblVideo2"
    Me.lblVideo2.Size = New System.Drawing.Size(207, 17)
    Me.lblVideo2.TabIndex = 105
    Me.lblVideo2.Text = "Label2"
    Me.lblVideo2.TextAlign = System.Drawing.ContentAlignment.TopCenter
    '
    'lblVideo
    '
    Me.lblVideo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
    Me.lblVideo.BackColor = System.Drawing.Color.DarkGreen
    Me.lblVideo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.lblVideo.ForeColor = System.Drawing.Color.Yellow
    Me.lblVideo.Location = New System.Drawing.Point(28, 281)
    Me.lblVideo.Name = "lblVideo"
    Me.lblVideo.Size = New System.Drawing.Size(107, 17)
    Me.lblVideo.TabIndex = 104
    Me.lblVideo.Text = "Label2"
    Me.lblVideo.TextAlign = System.Drawing.ContentAlignment.TopCenter
    '
    'Timer1
    '
    Me.Timer1.Interval = 1000
    '
    'Wb
    '
    Me.Wb.CausesValidation = False
    Me.Wb.Location = New System.Drawing.Point(292, 26)
    Me.Wb.MinimumSize = New System.Drawing.Size(20, 20)
    Me.Wb.Name = "Wb"
    Me.Wb.ScrollBarsEnabled = False
    Me.Wb.Size = New System.Drawing.Size(49, 40)
    Me.Wb.TabIndex = 107
    Me.Wb.TabStop = False
    Me.Wb.Visible = False
    Me.Wb.WebBrowserShortcutsEnabled = False
    '
    'Button1
    '
    Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.Button1.BackColor = System.Drawing.SystemColors.ButtonFace
    Me.Button1.Cursor = System.Windows.Forms.Cursors.Default
    Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
    Me.Button1.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Button1.Image = CType(resources.GetObject("Button1.Image"), System.Drawing.Image)
    Me.Button1.Location = New System.Drawing.Point(28, 26)
    Me.Button1.Name = "Button1"
    Me.Button1.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.Button1.Size = New System.Drawing.Size(40, 40)
    Me.Button1.TabIndex = 110
    Me.Button1.UseVisualStyleBackColor = False
    Me.Button1.Visible = False
    '
    'Button2
    '
    Me.Button2.Location = New System.Drawing.Point(29, 2)
    Me.Button2.Name = "Button2"
    Me.Button2.Size = New System.Drawing.Size(31, 22)
    Me.Button2.TabIndex = 111
    Me.Button2.Text = "Button2"
    Me.Button2.UseVisualStyleBackColor = True
    Me.Button2.Visible = False
    '
    'PictureBox1
    '
    Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
    Me.PictureBox1.Location = New System.Drawing.Point(347, 26)
    Me.PictureBox1.Name = "PictureBox1"
    Me.PictureBox1.Size = New System.Drawing.Size(32, 32)
    Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
    Me.PictureBox1.TabIndex = 112
    Me.PictureBox1.TabStop = False
    Me.PictureBox1.Visible = False
    '
    'Button3
    '
    Me.Button3.Location = New System.Drawing.Point(134, 2)
    Me.Button3.Name = "Button3"
    Me.Button3.Size = New System.Drawing.Size(31, 22)
    Me.Button3.TabIndex = 113
    Me.Button3.Text = "Button3"
    Me.Button3.UseVisualStyleBackColor = True
    Me.Button3.Visible = False
    '
    'btnStop
    '
    Me.btnStop.BackColor = System.Drawing.SystemColors.Control
    Me.btnStop.Location = New System.Drawing.Point(331, 91)
    Me.btnStop.Name = "btnStop"
    Me.btnStop.Size = New System.Drawing.Size(39, 22)
    Me.btnStop.TabIndex = 114
    Me.btnStop.Text = "Stop"
    Me.btnStop.UseVisualStyleBackColor = False
    Me.btnStop.Visible = False
    '
    'btnPlay
    '
    Me.btnPlay.BackColor = System.Drawing.SystemColors.Control
    Me.btnPlay.Location = New System.Drawing.Point(331, 119)
    Me.btnPlay.Name = "btnPlay"
    Me.btnPlay.Size = New System.Drawing.Size(39, 22)
    Me.btnPlay.TabIndex = 115
    Me.btnPlay.Text = "Play"
    Me.btnPlay.UseVisualStyleBackColor = False
    Me.btnPlay.Visible = False
    '
    'btnInicio
    '
    Me.btnInicio.BackColor = System.Drawing.SystemColors.Control
    Me.btnInicio.Location = New System.Drawing.Point(332, 64)
    Me.btnInicio.Name = "btnInicio"
    Me.btnInicio.Size = New System.Drawing.Size(39, 22)
    Me.btnInicio.TabIndex = 116
    Me.btnInicio.Text = "Inicio"
    Me.btnInicio.UseVisualStyleBackColor = False
    Me.btnInicio.Visible = False
    '
    'btnRev
    '
    Me.btnRev.BackColor = System.Drawing.SystemColors.Control
    Me.btnRev.Location = New System.Drawing.Point(330, 148)
    Me.btnRev.Name = "btnRev"
    Me.btnRev.Size = New System.Drawing.Size(39, 22)
    Me.btnRev.TabIndex = 117
    Me.btnRev.Text = "Rev"
    Me.btnRev.UseVisualStyleBackColor = False
    Me.btnRev.Visible = False
    '
    'CtrlVid
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.BackColor = System.Drawing.Color.LightSteelBlue
    Me.ClientSize = New System.Drawing.Size(373, 332)
    Me.Controls.Add(Me.btnRev)
    Me.Controls.Add(Me.btnInicio)
    Me.Controls.Add(Me.btnPlay)
    Me.Controls.Add(Me.btnStop)
    Me.Controls.Add(Me.Button3)
    Me.Controls.Add(Me.PictureBox1)
    Me.Controls.Add(Me.Button2)
    Me.Controls.Add(Me.Button1)
    Me.Controls.Add(Me.Wb)
    Me.Controls.Add(Me.lblVideo2)
    Me.Controls.Add(Me.lblVideo)
    Me.Controls.Add(Me.AxMedia1)
    Me.Name = "CtrlVid"
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
    CType(Me.AxMedia1, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Friend WithEvents AxMedia1 As AxMEDIALib.AxMedia
  Friend WithEvents lblVideo2 As System.Windows.Forms.Label
  Friend WithEvents lblVideo As System.Windows.Forms.Label
  Friend WithEvents Timer1 As System.Windows.Forms.Timer
  Friend WithEvents Wb As System.Windows.Forms.WebBrowser
  Public WithEvents Button1 As System.Windows.Forms.Button
  Friend WithEvents Button2 As System.Windows.Forms.Button
  Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
  Friend WithEvents Button3 As System.Windows.Forms.Button
  Friend WithEvents btnStop As System.Windows.Forms.Button
  Friend WithEvents btnPlay As System.Windows.Forms.Button
  Friend WithEvents btnInicio As System.Windows.Forms.Button
  Friend WithEvents btnRev As System.Windows.Forms.Button
End Class
