Partial Class Ctrl006
    Inherits System.Windows.Forms.Form

    Friend WithEvents TextBox12 As System.Windows.Forms.MaskedTextBox
    Friend WithEvents lbl03 As System.Windows.Forms.Label
    Friend WithEvents chk21 As System.Windows.Forms.CheckBox
    Friend WithEvents chk20 As System.Windows.Forms.CheckBox
    Friend WithEvents chk19 As System.Windows.Forms.CheckBox
    Friend WithEvents chk18 As System.Windows.Forms.CheckBox
    Friend WithEvents chk17 As System.Windows.Forms.CheckBox
    Friend WithEvents chk16 As System.Windows.Forms.CheckBox
    Friend WithEvents chk15 As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox20 As System.Windows.Forms.MaskedTextBox
    Friend WithEvents TextBox19 As System.Windows.Forms.MaskedTextBox
    Friend WithEvents TextBox18 As System.Windows.Forms.MaskedTextBox
    Friend WithEvents TextBox17 As System.Windows.Forms.MaskedTextBox
    Friend WithEvents lbl04 As System.Windows.Forms.Label
    Friend WithEvents chk28 As System.Windows.Forms.CheckBox
    Friend WithEvents chk27 As System.Windows.Forms.CheckBox
    Friend WithEvents chk26 As System.Windows.Forms.CheckBox
    Friend WithEvents chk25 As System.Windows.Forms.CheckBox
    Friend WithEvents chk24 As System.Windows.Forms.CheckBox
    Friend WithEvents chk23 As System.Windows.Forms.CheckBox
    Friend WithEvents chk22 As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox16 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox25 As System.Windows.Forms.MaskedTextBox
    Friend WithEvents TextBox24 As System.Windows.Forms.MaskedTextBox
    Friend WithEvents TextBox23 As System.Windows.Forms.MaskedTextBox
    Friend WithEvents TextBox22 As System.Windows.Forms.MaskedTextBox
    Friend WithEvents lbl05 As System.Windows.Forms.Label
    Friend WithEvents chk35 As System.Windows.Forms.CheckBox
    Friend WithEvents chk34 As System.Windows.Forms.CheckBox
    Friend WithEvents chk33 As System.Windows.Forms.CheckBox
    Friend WithEvents chk32 As System.Windows.Forms.CheckBox
    Friend WithEvents chk31 As System.Windows.Forms.CheckBox
    Friend WithEvents chk30 As System.Windows.Forms.CheckBox
    Friend WithEvents chk29 As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox21 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox30 As System.Windows.Forms.MaskedTextBox
    Friend WithEvents TextBox29 As System.Windows.Forms.MaskedTextBox
End Class
