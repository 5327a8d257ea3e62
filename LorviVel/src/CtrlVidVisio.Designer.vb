<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CtrlVidVisio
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CtrlVidVisio))
        Me.lblVideo2 = New System.Windows.Forms.Label()
        Me.lblVideo = New System.Windows.Forms.Label()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.AxDVRControlX1 = New AxDVRControlXLib.AxDVRControlX()
        CType(Me.AxDVRControlX1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblVideo2
        '
        Me.lblVideo2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblVideo2.BackColor = System.Drawing.Color.DarkGreen
        Me.lblVideo2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblVideo2.ForeColor = System.Drawing.Color.Yellow
        Me.lblVideo2.Location = New System.Drawing.Point(135, 295)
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
        Me.lblVideo.Location = New System.Drawing.Point(29, 295)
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
        'AxDVRControlX1
        '
        Me.AxDVRControlX1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.AxDVRControlX1.Enabled = True
        Me.AxDVRControlX1.Location = New System.Drawing.Point(29, 23)
        Me.AxDVRControlX1.Name = "AxDVRControlX1"
        Me.AxDVRControlX1.OcxState = CType(resources.GetObject("AxDVRControlX1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.AxDVRControlX1.Size = New System.Drawing.Size(313, 272)
        Me.AxDVRControlX1.TabIndex = 106
        '
        'CtrlVidVisio
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightSteelBlue
        Me.ClientSize = New System.Drawing.Size(373, 332)
        Me.Controls.Add(Me.lblVideo2)
        Me.Controls.Add(Me.lblVideo)
        Me.Controls.Add(Me.AxDVRControlX1)
        Me.Name = "CtrlVidVisio"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        CType(Me.AxDVRControlX1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblVideo2 As System.Windows.Forms.Label
    Friend WithEvents lblVideo As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents AxDVRControlX1 As AxDVRControlXLib.AxDVRControlX
End Class
