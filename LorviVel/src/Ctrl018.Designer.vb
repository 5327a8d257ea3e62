Partial Class Ctrl018
    Inherits System.Windows.Forms.Form

    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents PanelFoto As System.Windows.Forms.Panel
    Friend WithEvents Foto1 As System.Windows.Forms.PictureBox
    Friend WithEvents lblDato3 As System.Windows.Forms.Label
    Friend WithEvents lblDato2 As System.Windows.Forms.Label
    Friend WithEvents lblDato1 As System.Windows.Forms.Label
    Public WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents panelConfig As System.Windows.Forms.Panel
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox9 As System.Windows.Forms.ComboBox
    Public WithEvents Button6 As System.Windows.Forms.Button
    Public WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents chkFotoVisible As System.Windows.Forms.CheckBox
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents OpenFileDialog2 As System.Windows.Forms.OpenFileDialog
    Public WithEvents Button7 As System.Windows.Forms.Button
    Public WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents PanelImprimir As System.Windows.Forms.Panel
    Friend WithEvents ComboImpre As System.Windows.Forms.ComboBox
    Public WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Barra1 As System.Windows.Forms.ProgressBar
    Public WithEvents btnImprimirOk As System.Windows.Forms.Button
    Public WithEvents btnImprimirSalir As System.Windows.Forms.Button
    Friend WithEvents Mnu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents M1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ModeloVerde As System.Windows.Forms.TextBox
    Friend WithEvents ModeloRojo As System.Windows.Forms.TextBox
    Friend WithEvents lblDato4 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents chkVideoVisible As System.Windows.Forms.CheckBox
    Friend WithEvents Barra As System.Windows.Forms.ProgressBar
    Public WithEvents Command3 As System.Windows.Forms.Button
End Class
