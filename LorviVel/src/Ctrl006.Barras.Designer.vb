Partial Class Ctrl006
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Barra6 As System.Windows.Forms.ProgressBar
    Friend WithEvents Barra5 As System.Windows.Forms.ProgressBar
    Friend WithEvents Barra12 As System.Windows.Forms.ProgressBar
    Friend WithEvents Barra11 As System.Windows.Forms.ProgressBar
    Friend WithEvents Barra10 As System.Windows.Forms.ProgressBar
    Friend WithEvents Barra9 As System.Windows.Forms.ProgressBar
    Friend WithEvents Barra8 As System.Windows.Forms.ProgressBar
    Friend WithEvents Barra7 As System.Windows.Forms.ProgressBar
    Friend WithEvents Barra18 As System.Windows.Forms.ProgressBar
    Friend WithEvents Barra17 As System.Windows.Forms.ProgressBar
    Friend WithEvents Barra16 As System.Windows.Forms.ProgressBar
    Friend WithEvents Barra15 As System.Windows.Forms.ProgressBar
    Friend WithEvents Barra14 As System.Windows.Forms.ProgressBar
    Friend WithEvents Barra13 As System.Windows.Forms.ProgressBar
    Friend WithEvents Barra20 As System.Windows.Forms.ProgressBar
    Friend WithEvents Barra19 As System.Windows.Forms.ProgressBar
    Public WithEvents Command3 As System.Windows.Forms.Button
End Class
