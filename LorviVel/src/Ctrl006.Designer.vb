Partial Class Ctrl006
    Inherits System.Windows.Forms.Form

    Friend WithEvents TextBox01 As System.Windows.Forms.TextBox
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents Archivo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Salir As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents chk01 As System.Windows.Forms.CheckBox
    Friend WithEvents chk02 As System.Windows.Forms.CheckBox
    Friend WithEvents chk03 As System.Windows.Forms.CheckBox
    Friend WithEvents chk04 As System.Windows.Forms.CheckBox
    Friend WithEvents chk05 As System.Windows.Forms.CheckBox
    Friend WithEvents chk06 As System.Windows.Forms.CheckBox
    Friend WithEvents chk07 As System.Windows.Forms.CheckBox
    Friend WithEvents lbl01 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents TextBox02 As System.Windows.Forms.MaskedTextBox
    Friend WithEvents TextBox03 As System.Windows.Forms.MaskedTextBox
    Friend WithEvents TextBox04 As System.Windows.Forms.MaskedTextBox
    Friend WithEvents TextBox05 As System.Windows.Forms.MaskedTextBox
    Friend WithEvents TextBox10 As System.Windows.Forms.MaskedTextBox
    Friend WithEvents TextBox09 As System.Windows.Forms.MaskedTextBox
    Friend WithEvents TextBox08 As System.Windows.Forms.MaskedTextBox
    Friend WithEvents TextBox07 As System.Windows.Forms.MaskedTextBox
    Friend WithEvents lbl02 As System.Windows.Forms.Label
    Friend WithEvents chk14 As System.Windows.Forms.CheckBox
    Friend WithEvents chk13 As System.Windows.Forms.CheckBox
    Friend WithEvents chk12 As System.Windows.Forms.CheckBox
    Friend WithEvents chk11 As System.Windows.Forms.CheckBox
    Friend WithEvents chk10 As System.Windows.Forms.CheckBox
    Friend WithEvents chk09 As System.Windows.Forms.CheckBox
    Friend WithEvents chk08 As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox06 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox15 As System.Windows.Forms.MaskedTextBox
    Friend WithEvents TextBox14 As System.Windows.Forms.MaskedTextBox
    Friend WithEvents TextBox13 As System.Windows.Forms.MaskedTextBox
End Class
