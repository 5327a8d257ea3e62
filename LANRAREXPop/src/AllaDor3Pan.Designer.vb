<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AllaDor3Pan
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AllaDor3Pan))
        Me.lblVideo2 = New System.Windows.Forms.Label()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.AxMedia1 = New AxDrareRix.AxipropsapiCtrl()
        CType(Me.AxMedia1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblVideo2
        '
        Me.lblVideo2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblVideo2.BackColor = System.Drawing.Color.DarkGreen
        Me.lblVideo2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblVideo2.ForeColor = System.Drawing.Color.Yellow
        Me.lblVideo2.Location = New System.Drawing.Point(2, 253)
        Me.lblVideo2.Name = "lblVideo2"
        Me.lblVideo2.Size = New System.Drawing.Size(312, 17)
        Me.lblVideo2.TabIndex = 107
        Me.lblVideo2.Text = "Label2"
        Me.lblVideo2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Timer1
        '
        Me.Timer1.Interval = 1000
        '
        'AxMedia1
        '
        Me.AxMedia1.Enabled = True
        Me.AxMedia1.Location = New System.Drawing.Point(1, 1)
        Me.AxMedia1.Name = "AxMedia1"
        Me.AxMedia1.OcxState = CType(resources.GetObject("AxMedia1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.AxMedia1.Size = New System.Drawing.Size(314, 269)
        Me.AxMedia1.TabIndex = 108
        '
        'AllaDor3Pan
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(313, 273)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblVideo2)
        Me.Controls.Add(Me.AxMedia1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "AllaDor3Pan"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.TopMost = True
        CType(Me.AxMedia1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblVideo2 As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents AxMedia1 As AxDrareRix.AxipropsapiCtrl
End Class
