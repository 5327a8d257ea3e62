<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Ctrl036
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Aviso As System.Windows.Forms.Label
    Friend WithEvents Boton0 As System.Windows.Forms.Button
    Friend WithEvents Boton1 As System.Windows.Forms.Button
    Friend WithEvents Boton2 As System.Windows.Forms.Button
    Friend WithEvents Boton3 As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Aviso = New System.Windows.Forms.Label()
        Me.Boton0 = New System.Windows.Forms.Button()
        Me.Boton1 = New System.Windows.Forms.Button()
        Me.Boton2 = New System.Windows.Forms.Button()
        Me.Boton3 = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Aviso
        '
        Me.Aviso.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Aviso.ForeColor = System.Drawing.Color.Yellow
        Me.Aviso.Location = New System.Drawing.Point(12, 45)
        Me.Aviso.Name = "Aviso"
        Me.Aviso.Size = New System.Drawing.Size(319, 86)
        Me.Aviso.TabIndex = 14
        Me.Aviso.Text = "Label1"
        Me.Aviso.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Boton0
        '
        Me.Boton0.BackColor = System.Drawing.SystemColors.Control
        Me.Boton0.Location = New System.Drawing.Point(12, 159)
        Me.Boton0.Name = "Boton0"
        Me.Boton0.Size = New System.Drawing.Size(76, 33)
        Me.Boton0.TabIndex = 15
        Me.Boton0.Text = "Sí"
        Me.Boton0.UseVisualStyleBackColor = False
        '
        'Boton1
        '
        Me.Boton1.BackColor = System.Drawing.SystemColors.Control
        Me.Boton1.Location = New System.Drawing.Point(94, 159)
        Me.Boton1.Name = "Boton1"
        Me.Boton1.Size = New System.Drawing.Size(75, 33)
        Me.Boton1.TabIndex = 16
        Me.Boton1.Text = "Sí a todo"
        Me.Boton1.UseVisualStyleBackColor = False
        '
        'Boton2
        '
        Me.Boton2.BackColor = System.Drawing.SystemColors.Control
        Me.Boton2.Location = New System.Drawing.Point(175, 159)
        Me.Boton2.Name = "Boton2"
        Me.Boton2.Size = New System.Drawing.Size(75, 33)
        Me.Boton2.TabIndex = 17
        Me.Boton2.Text = "No"
        Me.Boton2.UseVisualStyleBackColor = False
        '
        'Boton3
        '
        Me.Boton3.BackColor = System.Drawing.SystemColors.Control
        Me.Boton3.Location = New System.Drawing.Point(256, 159)
        Me.Boton3.Name = "Boton3"
        Me.Boton3.Size = New System.Drawing.Size(75, 33)
        Me.Boton3.TabIndex = 18
        Me.Boton3.Text = "Cancelar"
        Me.Boton3.UseVisualStyleBackColor = False
        '
        'Ctrl036
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.SteelBlue
        Me.ClientSize = New System.Drawing.Size(345, 214)
        Me.ControlBox = False
        Me.Controls.Add(Me.Boton3)
        Me.Controls.Add(Me.Boton2)
        Me.Controls.Add(Me.Boton1)
        Me.Controls.Add(Me.Boton0)
        Me.Controls.Add(Me.Aviso)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Location = New System.Drawing.Point(3, 22)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Ctrl036"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.ResumeLayout(False)

    End Sub

End Class
