<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Ctrl021
#Region "Código generado por el Diseñador de Windows Forms "
#Disable Warning BC2008 ' No hay ningún valor devuelto para este miembro.
    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        'Llamada necesaria para el Diseñador de Windows Forms.
        InitializeComponent()
    End Sub
#Enable Warning BC2008 ' No hay ningún valor devuelto para este miembro.
    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents Command2 As System.Windows.Forms.Button
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents Archivo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Salir As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Frame1 As System.Windows.Forms.GroupBox
    Friend WithEvents Estado As System.Windows.Forms.Label
    Friend WithEvents Estado2 As System.Windows.Forms.Label
    Friend WithEvents Barra As System.Windows.Forms.ProgressBar
    Friend WithEvents chkNA As System.Windows.Forms.CheckBox
    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Ctrl021))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Command2 = New System.Windows.Forms.Button
        Me.Command1 = New System.Windows.Forms.Button
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.Archivo = New System.Windows.Forms.ToolStripMenuItem
        Me.Salir = New System.Windows.Forms.ToolStripMenuItem
        Me.Frame1 = New System.Windows.Forms.GroupBox
        Me.Estado = New System.Windows.Forms.Label
        Me.Estado2 = New System.Windows.Forms.Label
        Me.Barra = New System.Windows.Forms.ProgressBar
        Me.chkNA = New System.Windows.Forms.CheckBox
        Me.MenuStrip1.SuspendLayout()
        Me.Frame1.SuspendLayout()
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
        Me.Command2.Location = New System.Drawing.Point(358, 173)
        Me.Command2.Name = "Command2"
        Me.Command2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command2.Size = New System.Drawing.Size(40, 40)
        Me.Command2.TabIndex = 3
        Me.Command2.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.Command2, "Cancelar")
        Me.Command2.UseVisualStyleBackColor = False
        '
        'Command1
        '
        Me.Command1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Command1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command1.Image = CType(resources.GetObject("Command1.Image"), System.Drawing.Image)
        Me.Command1.Location = New System.Drawing.Point(37, 173)
        Me.Command1.Name = "Command1"
        Me.Command1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command1.Size = New System.Drawing.Size(40, 40)
        Me.Command1.TabIndex = 2
        Me.Command1.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.Command1, "Aceptar")
        Me.Command1.UseVisualStyleBackColor = False
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Archivo})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(437, 24)
        Me.MenuStrip1.TabIndex = 13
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
        'Frame1
        '
        Me.Frame1.Controls.Add(Me.Estado)
        Me.Frame1.Controls.Add(Me.Estado2)
        Me.Frame1.Controls.Add(Me.Barra)
        Me.Frame1.Location = New System.Drawing.Point(39, 49)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Size = New System.Drawing.Size(359, 105)
        Me.Frame1.TabIndex = 16
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "GroupBox1"
        '
        'Estado
        '
        Me.Estado.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Estado.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Estado.ForeColor = System.Drawing.Color.Navy
        Me.Estado.Location = New System.Drawing.Point(83, 16)
        Me.Estado.Name = "Estado"
        Me.Estado.Size = New System.Drawing.Size(192, 16)
        Me.Estado.TabIndex = 18
        Me.Estado.Text = "Label1"
        Me.Estado.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Estado2
        '
        Me.Estado2.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Estado2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Estado2.ForeColor = System.Drawing.Color.Navy
        Me.Estado2.Location = New System.Drawing.Point(83, 74)
        Me.Estado2.Name = "Estado2"
        Me.Estado2.Size = New System.Drawing.Size(192, 16)
        Me.Estado2.TabIndex = 17
        Me.Estado2.Text = "Label1"
        Me.Estado2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Barra
        '
        Me.Barra.Location = New System.Drawing.Point(83, 44)
        Me.Barra.Name = "Barra"
        Me.Barra.Size = New System.Drawing.Size(192, 17)
        Me.Barra.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.Barra.TabIndex = 16
        '
        'chkNA
        '
        Me.chkNA.AutoSize = True
        Me.chkNA.Location = New System.Drawing.Point(107, 182)
        Me.chkNA.Name = "chkNA"
        Me.chkNA.Size = New System.Drawing.Size(207, 17)
        Me.chkNA.TabIndex = 17
        Me.chkNA.Text = "No actualizar datos en WelneraNet.mdb"
        Me.chkNA.UseVisualStyleBackColor = True
        Me.chkNA.Visible = False
        '
        'Ctrl021
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.LightSteelBlue
        Me.CancelButton = Me.Command2
        Me.ClientSize = New System.Drawing.Size(437, 227)
        Me.ControlBox = False
        Me.Controls.Add(Me.chkNA)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.Command2)
        Me.Controls.Add(Me.Command1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(3, 22)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Ctrl021"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Jalnotor+.Net"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.Frame1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents Command1 As System.Windows.Forms.Button
#End Region
End Class
