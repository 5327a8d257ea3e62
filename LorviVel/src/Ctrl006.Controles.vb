' Event wiring for a data-entry form with fifty numbered text boxes and seventy numbered check
' boxes. Any edit in a box or any change to a check box sets the shared SwCambio flag, so other
' code in the form can tell that there are unsaved changes. Entering a box selects all of its
' text, and leaving a box calls Colocar_Barras. Pressing Enter moves focus to the next numbered
' box, and TextBox50 hands focus to Command3. Command3 saves through Grabar_Datos, Command2 closes
' the form, and two helpers switch Command3, Command2 and btnBorrar on or off together.
Partial Friend Class Ctrl006
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The ten TextChanged handlers here each cover five boxes and do the same thing, so together
    ''' they cover TextBox01 to TextBox50. TextChanged also fires when code assigns Text, so filling
    ''' the boxes from code sets SwCambio too unless the flag is reset afterwards. Nothing in these
    ''' handlers clears the flag.
    ''' </summary>
    Private Sub TextBox01_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox01.TextChanged, TextBox02.TextChanged, TextBox03.TextChanged, TextBox04.TextChanged, TextBox05.TextChanged
        SwCambio = True
    End Sub

    Private Sub TextBox06_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox10.TextChanged, TextBox09.TextChanged, TextBox08.TextChanged, TextBox07.TextChanged, TextBox06.TextChanged
        SwCambio = True
    End Sub

    Private Sub TextBox11_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox15.TextChanged, TextBox14.TextChanged, TextBox13.TextChanged, TextBox12.TextChanged, TextBox11.TextChanged
        SwCambio = True
    End Sub

    Private Sub TextBox16_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox20.TextChanged, TextBox19.TextChanged, TextBox18.TextChanged, TextBox17.TextChanged, TextBox16.TextChanged
        SwCambio = True
    End Sub

    Private Sub TextBox21_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox25.TextChanged, TextBox24.TextChanged, TextBox23.TextChanged, TextBox22.TextChanged, TextBox21.TextChanged
        SwCambio = True
    End Sub

    Private Sub TextBox26_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox30.TextChanged, TextBox29.TextChanged, TextBox28.TextChanged, TextBox27.TextChanged, TextBox26.TextChanged
        SwCambio = True
    End Sub

    Private Sub TextBox31_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox35.TextChanged, TextBox34.TextChanged, TextBox33.TextChanged, TextBox32.TextChanged, TextBox31.TextChanged
        SwCambio = True
    End Sub

    Private Sub TextBox36_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox40.TextChanged, TextBox39.TextChanged, TextBox38.TextChanged, TextBox37.TextChanged, TextBox36.TextChanged
        SwCambio = True
    End Sub

    Private Sub TextBox41_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox45.TextChanged, TextBox44.TextChanged, TextBox43.TextChanged, TextBox42.TextChanged, TextBox41.TextChanged
        SwCambio = True
    End Sub

    Private Sub TextBox46_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox50.TextChanged, TextBox49.TextChanged, TextBox48.TextChanged, TextBox47.TextChanged, TextBox46.TextChanged
        SwCambio = True
    End Sub

    ''' <summary>
    ''' sender is typed as Object, so SelectAll is bound at run time, which needs Option Strict Off.
    ''' The call works for any sender that has the method, including TextBox34, which raises
    ''' MaskInputRejected and so is a MaskedTextBox. Selecting the whole text on entry lets typing
    ''' replace the old value instead of inserting into it.
    ''' </summary>
    Private Sub TextBox01_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox01.GotFocus, TextBox02.GotFocus, TextBox03.GotFocus, TextBox04.GotFocus, TextBox05.GotFocus, TextBox10.GotFocus, TextBox09.GotFocus, TextBox08.GotFocus, TextBox07.GotFocus, TextBox06.GotFocus
        sender.selectall()
    End Sub

    Private Sub TextBox11_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox15.GotFocus, TextBox14.GotFocus, TextBox13.GotFocus, TextBox12.GotFocus, TextBox11.GotFocus, TextBox20.GotFocus, TextBox19.GotFocus, TextBox18.GotFocus, TextBox17.GotFocus, TextBox16.GotFocus
        sender.selectall()
    End Sub

    Private Sub TextBox21_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox25.GotFocus, TextBox24.GotFocus, TextBox23.GotFocus, TextBox22.GotFocus, TextBox21.GotFocus, TextBox30.GotFocus, TextBox29.GotFocus, TextBox28.GotFocus, TextBox27.GotFocus, TextBox26.GotFocus
        sender.selectall()
    End Sub
    Private Sub TextBox31_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox35.GotFocus, TextBox34.GotFocus, TextBox33.GotFocus, TextBox32.GotFocus, TextBox31.GotFocus, TextBox40.GotFocus, TextBox39.GotFocus, TextBox38.GotFocus, TextBox37.GotFocus, TextBox36.GotFocus
        sender.selectall()
    End Sub

    Private Sub TextBox41_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox45.GotFocus, TextBox44.GotFocus, TextBox43.GotFocus, TextBox42.GotFocus, TextBox41.GotFocus, TextBox50.GotFocus, TextBox49.GotFocus, TextBox48.GotFocus, TextBox47.GotFocus, TextBox46.GotFocus
        sender.selectall()
    End Sub

    ''' <summary>
    ''' Every one of the fifty boxes makes the same call on leaving. The sender is not passed on, so
    ''' the call does not depend on which box lost focus.
    ''' </summary>
    Private Sub TextBox01_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox01.LostFocus, TextBox02.LostFocus, TextBox03.LostFocus, TextBox04.LostFocus, TextBox05.LostFocus, TextBox10.LostFocus, TextBox09.LostFocus, TextBox08.LostFocus, TextBox07.LostFocus, TextBox06.LostFocus
        Colocar_Barras()
    End Sub

    Private Sub TextBox11_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox15.LostFocus, TextBox14.LostFocus, TextBox13.LostFocus, TextBox12.LostFocus, TextBox11.LostFocus, TextBox20.LostFocus, TextBox19.LostFocus, TextBox18.LostFocus, TextBox17.LostFocus, TextBox16.LostFocus
        Colocar_Barras()
    End Sub

    Private Sub TextBox21_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox25.LostFocus, TextBox24.LostFocus, TextBox23.LostFocus, TextBox22.LostFocus, TextBox21.LostFocus, TextBox30.LostFocus, TextBox29.LostFocus, TextBox28.LostFocus, TextBox27.LostFocus, TextBox26.LostFocus
        Colocar_Barras()
    End Sub

    Private Sub TextBox31_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox35.LostFocus, TextBox34.LostFocus, TextBox33.LostFocus, TextBox32.LostFocus, TextBox31.LostFocus, TextBox40.LostFocus, TextBox39.LostFocus, TextBox38.LostFocus, TextBox37.LostFocus, TextBox36.LostFocus
        Colocar_Barras()
    End Sub

    Private Sub TextBox41_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox45.LostFocus, TextBox44.LostFocus, TextBox43.LostFocus, TextBox42.LostFocus, TextBox41.LostFocus, TextBox50.LostFocus, TextBox49.LostFocus, TextBox48.LostFocus, TextBox47.LostFocus, TextBox46.LostFocus
        Colocar_Barras()
    End Sub

    ''' <summary>
    ''' Ten handlers of seven check boxes each cover chk01 to chk70. As with the text boxes, any
    ''' change of Checked sets SwCambio, including a change made by code.
    ''' </summary>
    Private Sub chk01_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk01.CheckedChanged, chk02.CheckedChanged, chk03.CheckedChanged, chk04.CheckedChanged, chk05.CheckedChanged, chk06.CheckedChanged, chk07.CheckedChanged
        SwCambio = True
    End Sub

    Private Sub chk08_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk08.CheckedChanged, chk09.CheckedChanged, chk10.CheckedChanged, chk11.CheckedChanged, chk12.CheckedChanged, chk13.CheckedChanged, chk14.CheckedChanged
        SwCambio = True
    End Sub

    Private Sub chk15_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk15.CheckedChanged, chk16.CheckedChanged, chk17.CheckedChanged, chk18.CheckedChanged, chk19.CheckedChanged, chk20.CheckedChanged, chk21.CheckedChanged
        SwCambio = True
    End Sub

    Private Sub chk22_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk22.CheckedChanged, chk23.CheckedChanged, chk24.CheckedChanged, chk25.CheckedChanged, chk26.CheckedChanged, chk27.CheckedChanged, chk28.CheckedChanged
        SwCambio = True
    End Sub

    Private Sub chk29_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk29.CheckedChanged, chk30.CheckedChanged, chk31.CheckedChanged, chk32.CheckedChanged, chk33.CheckedChanged, chk34.CheckedChanged, chk35.CheckedChanged
        SwCambio = True
    End Sub

    Private Sub chk36_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk36.CheckedChanged, chk37.CheckedChanged, chk38.CheckedChanged, chk39.CheckedChanged, chk40.CheckedChanged, chk41.CheckedChanged, chk42.CheckedChanged
        SwCambio = True
    End Sub

    Private Sub chk43_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk43.CheckedChanged, chk44.CheckedChanged, chk45.CheckedChanged, chk46.CheckedChanged, chk47.CheckedChanged, chk48.CheckedChanged, chk49.CheckedChanged
        SwCambio = True
    End Sub

    Private Sub chk50_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk50.CheckedChanged, chk51.CheckedChanged, chk52.CheckedChanged, chk53.CheckedChanged, chk54.CheckedChanged, chk55.CheckedChanged, chk56.CheckedChanged
        SwCambio = True
    End Sub

    Private Sub chk57_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk57.CheckedChanged, chk58.CheckedChanged, chk59.CheckedChanged, chk60.CheckedChanged, chk61.CheckedChanged, chk62.CheckedChanged, chk63.CheckedChanged
        SwCambio = True
    End Sub

    Private Sub chk64_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk64.CheckedChanged, chk65.CheckedChanged, chk66.CheckedChanged, chk67.CheckedChanged, chk68.CheckedChanged, chk69.CheckedChanged, chk70.CheckedChanged
        SwCambio = True
    End Sub

    ''' <summary>
    ''' Habilitar_Controles and Deshabilitar_Controles switch the same three buttons, so Command3
    ''' (which calls Grabar_Datos), Command2 (which closes the form) and btnBorrar are enabled or
    ''' disabled together. A button added to one helper should be added to the other to keep that
    ''' pairing.
    ''' </summary>
    Private Sub Habilitar_Controles()
        Command3.Enabled = True
        Command2.Enabled = True
        btnBorrar.Enabled = True

    End Sub

    Private Sub Deshabilitar_Controles()
        Command3.Enabled = False
        Command2.Enabled = False
        btnBorrar.Enabled = False


    End Sub

    ''' <summary>
    ''' The form closes through the normal Close path, so any closing events of the form still run.
    ''' This handler itself does not look at SwCambio before closing.
    ''' </summary>
    Private Sub Command2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Command2.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Saving is left entirely to Grabar_Datos. Enter in TextBox50 moves focus to this button, so
    ''' the keyboard path through the boxes ends here.
    ''' </summary>
    Private Sub Command3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Command3.Click
        Grabar_Datos()
    End Sub
    ''' <summary>
    ''' Enter moves to the box with the next number, which is also the next in TabIndex order, as in
    ''' Ctrl004. TextBox50 has no successor; its own handler below sends Enter on to Command3.
    ''' </summary>
    Private Sub TextBox01_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TextBox01.KeyDown, TextBox02.KeyDown, TextBox03.KeyDown, TextBox04.KeyDown, TextBox05.KeyDown, TextBox06.KeyDown, TextBox07.KeyDown, TextBox08.KeyDown, TextBox09.KeyDown, TextBox10.KeyDown, TextBox11.KeyDown, TextBox12.KeyDown, TextBox13.KeyDown, TextBox14.KeyDown, TextBox15.KeyDown, TextBox16.KeyDown, TextBox17.KeyDown, TextBox18.KeyDown, TextBox19.KeyDown, TextBox20.KeyDown, TextBox21.KeyDown, TextBox22.KeyDown, TextBox23.KeyDown, TextBox24.KeyDown, TextBox25.KeyDown, TextBox26.KeyDown, TextBox27.KeyDown, TextBox28.KeyDown, TextBox29.KeyDown, TextBox30.KeyDown, TextBox31.KeyDown, TextBox32.KeyDown, TextBox33.KeyDown, TextBox34.KeyDown, TextBox35.KeyDown, TextBox36.KeyDown, TextBox37.KeyDown, TextBox38.KeyDown, TextBox39.KeyDown, TextBox40.KeyDown, TextBox41.KeyDown, TextBox42.KeyDown, TextBox43.KeyDown, TextBox44.KeyDown, TextBox45.KeyDown, TextBox46.KeyDown, TextBox47.KeyDown, TextBox48.KeyDown, TextBox49.KeyDown, TextBox50.KeyDown
        ' The target name is built from the sender's name. Characters 1–7 give "TextBox",
        ' characters 8–9 give the two-digit number, and the result of Valor on those digits plus
        ' one is padded back to two digits by Format. For TextBox07 this gives "TextBox" &
        ' Format(7 + 1, "00") = "TextBox08", and for TextBox09 it gives "TextBox10". A box whose
        ' name breaks the seven-letter prefix and two-digit suffix pattern gets no successor, and
        ' focus stays where it is.
        If eventArgs.KeyCode = Keys.Return Then
            ' Only the form's direct children are searched, so the next box must sit on the form
            ' itself and not inside a panel or group box. TB is late-bound, so Name and Focus are
            ' resolved at run time. Check boxes never match because their names do not start with
            ' "TextBox".
            For Each TB In Me.Controls
                If TB.Name = Mid(CType(eventSender, Control).Name, 1, 7) & Format(Valor(Mid(CType(eventSender, Control).Name, 8, 2)) + 1, "00") Then
                    TB.Focus()
                    ' Stopping at the first match means the scan makes at most one pass over the
                    ' controls and focuses only one box.
                    Exit For
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' TextBox50 is also in the general KeyDown list above, so both handlers run for it. The
    ''' general one builds "TextBox51", finds no control with that name and changes nothing, so
    ''' focus ends on Command3 whichever handler runs first.
    ''' </summary>
    Private Sub TextBox50_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TextBox50.KeyDown
        If eventArgs.KeyCode = Keys.Return Then
            Command3.Focus()
        End If
    End Sub

    Private Sub TextBox34_MaskInputRejected(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MaskInputRejectedEventArgs) Handles TextBox34.MaskInputRejected

    End Sub

End Class
