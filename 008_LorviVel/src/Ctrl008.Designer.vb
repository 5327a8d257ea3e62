Partial Class Ctrl008
    Inherits System.Windows.Forms.Form

    Friend WithEvents grpLector As System.Windows.Forms.GroupBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents ComboBox7 As System.Windows.Forms.ComboBox
    Friend WithEvents chkModo As System.Windows.Forms.CheckBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents Lector As System.Windows.Forms.TabPage
    Friend WithEvents General As System.Windows.Forms.TabPage
    Friend WithEvents ComboBox8 As System.Windows.Forms.ComboBox
    Friend WithEvents IconoConexion As System.Windows.Forms.Timer
    Friend WithEvents sts2 As System.Windows.Forms.StatusBar
    Friend WithEvents st21 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents st22 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents st23 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents sts1 As System.Windows.Forms.StatusBar
    Friend WithEvents st5 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Mnu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents M1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblUltMatricula As System.Windows.Forms.Label
    Friend WithEvents lblMACx As System.Windows.Forms.Label
    Friend WithEvents Timer3 As System.Windows.Forms.Timer
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents lblConError As System.Windows.Forms.Label
    Friend WithEvents lblSinError As System.Windows.Forms.Label
    Friend WithEvents ConexionExterna As System.Windows.Forms.TabPage
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents chkExterna As System.Windows.Forms.CheckBox
    Friend WithEvents ComboBox4 As System.Windows.Forms.ComboBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox

End Class
