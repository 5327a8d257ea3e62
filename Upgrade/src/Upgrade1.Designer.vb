<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Upgrade1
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Upgrade1))
        Me.cmdConvertir = New System.Windows.Forms.Button()
        Me.cmdExportar = New System.Windows.Forms.Button()
        Me.cmdAyuda = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.lblBoton1 = New System.Windows.Forms.Label()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.lblBoton2 = New System.Windows.Forms.Label()
        Me.lblBoton3 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'cmdConvertir
        '
        Me.cmdConvertir.BackColor = System.Drawing.Color.RoyalBlue
        Me.cmdConvertir.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdConvertir.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdConvertir.Image = CType(resources.GetObject("cmdConvertir.Image"), System.Drawing.Image)
        Me.cmdConvertir.Location = New System.Drawing.Point(39, 25)
        Me.cmdConvertir.Name = "cmdConvertir"
        Me.cmdConvertir.Size = New System.Drawing.Size(92, 92)
        Me.cmdConvertir.TabIndex = 0
        Me.cmdConvertir.UseVisualStyleBackColor = False
        '
        'cmdExportar
        '
        Me.cmdExportar.BackColor = System.Drawing.Color.RoyalBlue
        Me.cmdExportar.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdExportar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdExportar.Image = CType(resources.GetObject("cmdExportar.Image"), System.Drawing.Image)
        Me.cmdExportar.Location = New System.Drawing.Point(39, 123)
        Me.cmdExportar.Name = "cmdExportar"
        Me.cmdExportar.Size = New System.Drawing.Size(92, 92)
        Me.cmdExportar.TabIndex = 1
        Me.cmdExportar.UseVisualStyleBackColor = False
        '
        'cmdAyuda
        '
        Me.cmdAyuda.BackColor = System.Drawing.Color.RoyalBlue
        Me.cmdAyuda.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdAyuda.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdAyuda.Image = CType(resources.GetObject("cmdAyuda.Image"), System.Drawing.Image)
        Me.cmdAyuda.Location = New System.Drawing.Point(39, 221)
        Me.cmdAyuda.Name = "cmdAyuda"
        Me.cmdAyuda.Size = New System.Drawing.Size(92, 92)
        Me.cmdAyuda.TabIndex = 2
        Me.cmdAyuda.UseVisualStyleBackColor = False
        '
        'ToolTip1
        '
        Me.ToolTip1.IsBalloon = True
        '
        'lblBoton1
        '
        Me.lblBoton1.AutoSize = True
        Me.lblBoton1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblBoton1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBoton1.Location = New System.Drawing.Point(151, 57)
        Me.lblBoton1.Name = "lblBoton1"
        Me.lblBoton1.Size = New System.Drawing.Size(341, 24)
        Me.lblBoton1.TabIndex = 23
        Me.lblBoton1.Text = "Convertir BD de CT3000 a CT-Evolution"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "*.*"
        Me.OpenFileDialog1.RestoreDirectory = True
        '
        'lblBoton2
        '
        Me.lblBoton2.AutoSize = True
        Me.lblBoton2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblBoton2.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBoton2.Location = New System.Drawing.Point(151, 155)
        Me.lblBoton2.Name = "lblBoton2"
        Me.lblBoton2.Size = New System.Drawing.Size(382, 24)
        Me.lblBoton2.TabIndex = 24
        Me.lblBoton2.Text = "Exportar periféricos a la central CT-Evolution"
        '
        'lblBoton3
        '
        Me.lblBoton3.AutoSize = True
        Me.lblBoton3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblBoton3.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBoton3.Location = New System.Drawing.Point(151, 253)
        Me.lblBoton3.Name = "lblBoton3"
        Me.lblBoton3.Size = New System.Drawing.Size(104, 24)
        Me.lblBoton3.TabIndex = 25
        Me.lblBoton3.Text = "Ayudaxxxx"
        '
        'Upgrade1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Lavender
        Me.ClientSize = New System.Drawing.Size(593, 337)
        Me.Controls.Add(Me.lblBoton3)
        Me.Controls.Add(Me.lblBoton2)
        Me.Controls.Add(Me.lblBoton1)
        Me.Controls.Add(Me.cmdAyuda)
        Me.Controls.Add(Me.cmdExportar)
        Me.Controls.Add(Me.cmdConvertir)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Upgrade1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Upgrade CT3000 / CTEvolution"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmdConvertir As System.Windows.Forms.Button
    Friend WithEvents cmdExportar As System.Windows.Forms.Button
    Friend WithEvents cmdAyuda As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents lblBoton1 As System.Windows.Forms.Label
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents lblBoton2 As System.Windows.Forms.Label
    Friend WithEvents lblBoton3 As System.Windows.Forms.Label
End Class
