Partial Class Ctrl001
    Inherits System.Windows.Forms.Form

    Friend WithEvents CentralPlan As System.Windows.Forms.ComboBox
    Friend WithEvents Plan4 As System.Windows.Forms.Label
    Friend WithEvents Plan3 As System.Windows.Forms.Label
    Friend WithEvents Plan2 As System.Windows.Forms.Label
    Friend WithEvents Plan1 As System.Windows.Forms.Label
    Friend WithEvents CuadroVerde As System.Windows.Forms.Label
    Friend WithEvents Button4 As System.Windows.Forms.Label
    Friend WithEvents Button3 As System.Windows.Forms.Label
    Friend WithEvents Button2 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Label
    Friend WithEvents PictureVacio As System.Windows.Forms.PictureBox
    Friend WithEvents lblTitPlanes As System.Windows.Forms.Label
    Friend WithEvents lblTitEstado As System.Windows.Forms.Label
    Friend WithEvents ButtonG4 As System.Windows.Forms.Label
    Friend WithEvents ButtonG3 As System.Windows.Forms.Label
    Friend WithEvents ButtonG2 As System.Windows.Forms.Label
    Friend WithEvents ButtonG1 As System.Windows.Forms.Label
    Friend WithEvents st23 As System.Windows.Forms.StatusBarPanel
End Class
