<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AllaDor
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.lblDato4 = New System.Windows.Forms.Label()
        Me.lblDato3 = New System.Windows.Forms.Label()
        Me.lblDato2 = New System.Windows.Forms.Label()
        Me.lblDato1 = New System.Windows.Forms.Label()
        Me.Foto1 = New System.Windows.Forms.PictureBox()
        Me.ModeloRojo = New System.Windows.Forms.TextBox()
        Me.ModeloVerde = New System.Windows.Forms.TextBox()
        Me.lblDato5 = New System.Windows.Forms.Label()
        CType(Me.Foto1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Timer1
        '
        Me.Timer1.Interval = 1000
        '
        'lblDato4
        '
        Me.lblDato4.Font = New System.Drawing.Font("Comic Sans MS", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDato4.ForeColor = System.Drawing.Color.Navy
        Me.lblDato4.Location = New System.Drawing.Point(13, 69)
        Me.lblDato4.Name = "lblDato4"
        Me.lblDato4.Size = New System.Drawing.Size(220, 19)
        Me.lblDato4.TabIndex = 210
        Me.lblDato4.Text = "Label15"
        Me.lblDato4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDato3
        '
        Me.lblDato3.Font = New System.Drawing.Font("Comic Sans MS", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDato3.ForeColor = System.Drawing.Color.Navy
        Me.lblDato3.Location = New System.Drawing.Point(13, 48)
        Me.lblDato3.Name = "lblDato3"
        Me.lblDato3.Size = New System.Drawing.Size(220, 19)
        Me.lblDato3.TabIndex = 209
        Me.lblDato3.Text = "Label15"
        Me.lblDato3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDato2
        '
        Me.lblDato2.Font = New System.Drawing.Font("Comic Sans MS", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDato2.ForeColor = System.Drawing.Color.Navy
        Me.lblDato2.Location = New System.Drawing.Point(13, 27)
        Me.lblDato2.Name = "lblDato2"
        Me.lblDato2.Size = New System.Drawing.Size(220, 19)
        Me.lblDato2.TabIndex = 208
        Me.lblDato2.Text = "Label15"
        Me.lblDato2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDato1
        '
        Me.lblDato1.Font = New System.Drawing.Font("Comic Sans MS", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDato1.ForeColor = System.Drawing.Color.Navy
        Me.lblDato1.Location = New System.Drawing.Point(13, 6)
        Me.lblDato1.Name = "lblDato1"
        Me.lblDato1.Size = New System.Drawing.Size(220, 19)
        Me.lblDato1.TabIndex = 207
        Me.lblDato1.Text = "Label15"
        Me.lblDato1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Foto1
        '
        Me.Foto1.BackColor = System.Drawing.Color.White
        Me.Foto1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Foto1.Location = New System.Drawing.Point(38, 118)
        Me.Foto1.Name = "Foto1"
        Me.Foto1.Size = New System.Drawing.Size(168, 234)
        Me.Foto1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.Foto1.TabIndex = 206
        Me.Foto1.TabStop = False
        '
        'ModeloRojo
        '
        Me.ModeloRojo.BackColor = System.Drawing.Color.Tomato
        Me.ModeloRojo.Location = New System.Drawing.Point(83, 323)
        Me.ModeloRojo.Name = "ModeloRojo"
        Me.ModeloRojo.Size = New System.Drawing.Size(80, 20)
        Me.ModeloRojo.TabIndex = 226
        Me.ModeloRojo.Text = "ModeloRojo"
        Me.ModeloRojo.Visible = False
        '
        'ModeloVerde
        '
        Me.ModeloVerde.BackColor = System.Drawing.Color.LimeGreen
        Me.ModeloVerde.Location = New System.Drawing.Point(83, 297)
        Me.ModeloVerde.Name = "ModeloVerde"
        Me.ModeloVerde.Size = New System.Drawing.Size(80, 20)
        Me.ModeloVerde.TabIndex = 225
        Me.ModeloVerde.Text = "ModeloVerde"
        Me.ModeloVerde.Visible = False
        '
        'lblDato5
        '
        Me.lblDato5.Font = New System.Drawing.Font("Comic Sans MS", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDato5.ForeColor = System.Drawing.Color.Navy
        Me.lblDato5.Location = New System.Drawing.Point(2, 90)
        Me.lblDato5.Name = "lblDato5"
        Me.lblDato5.Size = New System.Drawing.Size(241, 19)
        Me.lblDato5.TabIndex = 227
        Me.lblDato5.Text = "Rechazado nº accesos sobrepasado"
        Me.lblDato5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'AllaDor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(246, 361)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblDato5)
        Me.Controls.Add(Me.ModeloRojo)
        Me.Controls.Add(Me.ModeloVerde)
        Me.Controls.Add(Me.lblDato4)
        Me.Controls.Add(Me.lblDato3)
        Me.Controls.Add(Me.lblDato2)
        Me.Controls.Add(Me.lblDato1)
        Me.Controls.Add(Me.Foto1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "AllaDor"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.TopMost = True
        Me.TransparencyKey = System.Drawing.Color.White
        CType(Me.Foto1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents lblDato4 As System.Windows.Forms.Label
    Friend WithEvents lblDato3 As System.Windows.Forms.Label
    Friend WithEvents lblDato2 As System.Windows.Forms.Label
    Friend WithEvents lblDato1 As System.Windows.Forms.Label
    Friend WithEvents Foto1 As System.Windows.Forms.PictureBox
    Friend WithEvents ModeloRojo As System.Windows.Forms.TextBox
    Friend WithEvents ModeloVerde As System.Windows.Forms.TextBox
    Friend WithEvents lblDato5 As System.Windows.Forms.Label

End Class
