' Draws a 24-hour timeline on the form and lays twenty time-range bars across it. Colocar_Barras
' first spaces thirteen vertical line shapes 16 pixels apart to the right of chk07 and labels them
' 00 to 24 in steps of two. It then reads start and end times as HH:MM from pairs of text boxes,
' turns them into fractional hours, and scales them at 8 pixels per hour from LineShape1. Labels
' and bars take their positions from the lines, so the lines must be placed first, and a final
' pass hides bars too narrow to show a range.
Partial Class Ctrl006
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads the text boxes each time it runs and sets every position absolutely rather than by
    ''' offset, so it can be called again whenever a time changes and it recomputes all lines,
    ''' labels and bars from scratch.
    ''' </summary>
    Private Sub Colocar_Barras()

        ' The 00 mark sits 16 pixels right of chk07's right edge. Setting X2 equal to X1 makes
        ' each line vertical, and the Y coordinates are left as they are.
        LineShape1.X1 = chk07.Left + chk07.Width + 16
        LineShape1.X2 = LineShape1.X1

        ' Each later line is 16 pixels further right, one line per two hours, so LineShape13 at
        ' +192 marks hour 24. This 16 pixels per two hours is where the factor 8 in the bar
        ' formulas comes from.
        LineShape2.X1 = LineShape1.X1 + 16
        LineShape2.X2 = LineShape2.X1

        LineShape3.X1 = LineShape1.X1 + 32
        LineShape3.X2 = LineShape3.X1

        LineShape4.X1 = LineShape1.X1 + 48
        LineShape4.X2 = LineShape4.X1

        LineShape5.X1 = LineShape1.X1 + 64
        LineShape5.X2 = LineShape5.X1

        LineShape6.X1 = LineShape1.X1 + 80
        LineShape6.X2 = LineShape6.X1

        LineShape7.X1 = LineShape1.X1 + 96
        LineShape7.X2 = LineShape7.X1

        LineShape8.X1 = LineShape1.X1 + 112
        LineShape8.X2 = LineShape8.X1

        LineShape9.X1 = LineShape1.X1 + 128
        LineShape9.X2 = LineShape9.X1

        LineShape10.X1 = LineShape1.X1 + 144
        LineShape10.X2 = LineShape10.X1

        LineShape11.X1 = LineShape1.X1 + 160
        LineShape11.X2 = LineShape11.X1

        LineShape12.X1 = LineShape1.X1 + 176
        LineShape12.X2 = LineShape12.X1

        LineShape13.X1 = LineShape1.X1 + 192
        LineShape13.X2 = LineShape13.X1

        ' The label row is lifted above LineShape1.Y1 by Label23's height. Every later label
        ' copies Label15.Top, so this assignment has to come first.
        Label15.Top = LineShape1.Y1 - Label23.Height + 0
        ' Subtracting half a label width centres the caption on its line. Every label uses
        ' Label15's width for this, so all of them are centred as if they were that wide. The
        ' Double result is rounded when it is assigned to Left.
        Label15.Left = LineShape1.X1 - Label15.Width / 2

        Label15.Text = "00"

        Label16.Top = Label15.Top
        ' Labels 16 to 27 repeat this pattern. Each is centred on its own line's X2 and captioned
        ' with the even hour that line marks.
        Label16.Left = LineShape2.X2 - Label15.Width / 2
        Label16.Text = "02"

        Label17.Top = Label15.Top
        Label17.Left = LineShape3.X2 - Label15.Width / 2
        Label17.Text = "04"

        Label18.Top = Label15.Top
        Label18.Left = LineShape4.X2 - Label15.Width / 2
        Label18.Text = "06"

        Label19.Top = Label15.Top
        Label19.Left = LineShape5.X2 - Label15.Width / 2
        Label19.Text = "08"

        Label20.Top = Label15.Top
        Label20.Left = LineShape6.X2 - Label15.Width / 2
        Label20.Text = "10"

        Label21.Top = Label15.Top
        Label21.Left = LineShape7.X2 - Label15.Width / 2
        Label21.Text = "12"

        Label22.Top = Label15.Top
        Label22.Left = LineShape8.X2 - Label15.Width / 2
        Label22.Text = "14"

        Label23.Top = Label15.Top
        Label23.Left = LineShape9.X2 - Label15.Width / 2
        Label23.Text = "16"

        Label24.Top = Label15.Top
        Label24.Left = LineShape10.X2 - Label15.Width / 2
        Label24.Text = "18"

        Label25.Top = Label15.Top
        Label25.Left = LineShape11.X2 - Label15.Width / 2
        Label25.Text = "20"

        Label26.Top = Label15.Top
        Label26.Left = LineShape12.X2 - Label15.Width / 2
        Label26.Text = "22"

        Label27.Top = Label15.Top
        Label27.Left = LineShape13.X2 - Label15.Width / 2
        Label27.Text = "24"

        ' These two variables are reused for all twenty bars and hold the start and end of the
        ' current range in fractional hours.
        Dim desde As Double
        Dim Hasta As Double

        ' Characters 1 and 2 are taken as hours and characters 4 and 5 as minutes, and position 3
        ' is skipped. The minutes become a fraction of an hour through ×100/60 and then /100. For
        ' hours 7 and minutes 30 this gives 7 + 50/100 = 7.5.
        desde = Valor(Valor(Mid(TextBox02.Text, 1, 1)) & Valor(Mid(TextBox02.Text, 2, 1))) + (Valor(Valor(Mid(TextBox02.Text, 4, 1)) & Valor(Mid(TextBox02.Text, 5, 1))) * 100 / 60) / 100
        Hasta = Valor(Valor(Mid(TextBox03.Text, 1, 1)) & Valor(Mid(TextBox03.Text, 2, 1))) + (Valor(Valor(Mid(TextBox03.Text, 4, 1)) & Valor(Mid(TextBox03.Text, 5, 1))) * 100 / 60) / 100

        ' At 8 pixels per hour, a start of 7.5 puts the bar's left edge 60 pixels right of the 00
        ' line.
        Barra1.Left = desde * 8 + LineShape1.X1
        ' Because Barra1.Left already includes desde × 8 + X1, the width reduces to (Hasta −
        ' desde) × 8 + 2. For 07:30 to 12:00 that is 4.5 × 8 + 2 = 38 pixels. The extra 2 pixels
        ' mean an empty range, where desde equals Hasta, comes out 2 pixels wide, and the final
        ' loop hides it.
        Barra1.Width = Hasta * 8 + LineShape1.X1 - Barra1.Left + 2

        ' Text boxes are read as two start/end pairs in each group of five. As a result TextBox06,
        ' 11, 16, 21, 26, 31, 36, 41 and 46 are never read here. Each pair feeds the next Barra
        ' control with the same arithmetic as Barra1.
        desde = Valor(Valor(Mid(TextBox04.Text, 1, 1)) & Valor(Mid(TextBox04.Text, 2, 1))) + (Valor(Valor(Mid(TextBox04.Text, 4, 1)) & Valor(Mid(TextBox04.Text, 5, 1))) * 100 / 60) / 100
        Hasta = Valor(Valor(Mid(TextBox05.Text, 1, 1)) & Valor(Mid(TextBox05.Text, 2, 1))) + (Valor(Valor(Mid(TextBox05.Text, 4, 1)) & Valor(Mid(TextBox05.Text, 5, 1))) * 100 / 60) / 100

        Barra2.Left = desde * 8 + LineShape1.X1
        Barra2.Width = Hasta * 8 + LineShape1.X1 - Barra2.Left + 2

        desde = Valor(Valor(Mid(TextBox07.Text, 1, 1)) & Valor(Mid(TextBox07.Text, 2, 1))) + (Valor(Valor(Mid(TextBox07.Text, 4, 1)) & Valor(Mid(TextBox07.Text, 5, 1))) * 100 / 60) / 100
        Hasta = Valor(Valor(Mid(TextBox08.Text, 1, 1)) & Valor(Mid(TextBox08.Text, 2, 1))) + (Valor(Valor(Mid(TextBox08.Text, 4, 1)) & Valor(Mid(TextBox08.Text, 5, 1))) * 100 / 60) / 100

        Barra3.Left = desde * 8 + LineShape1.X1
        Barra3.Width = Hasta * 8 + LineShape1.X1 - Barra3.Left + 2

        desde = Valor(Valor(Mid(TextBox09.Text, 1, 1)) & Valor(Mid(TextBox09.Text, 2, 1))) + (Valor(Valor(Mid(TextBox09.Text, 4, 1)) & Valor(Mid(TextBox09.Text, 5, 1))) * 100 / 60) / 100
        Hasta = Valor(Valor(Mid(TextBox10.Text, 1, 1)) & Valor(Mid(TextBox10.Text, 2, 1))) + (Valor(Valor(Mid(TextBox10.Text, 4, 1)) & Valor(Mid(TextBox10.Text, 5, 1))) * 100 / 60) / 100

        Barra4.Left = desde * 8 + LineShape1.X1
        Barra4.Width = Hasta * 8 + LineShape1.X1 - Barra4.Left + 2

        desde = Valor(Valor(Mid(TextBox12.Text, 1, 1)) & Valor(Mid(TextBox12.Text, 2, 1))) + (Valor(Valor(Mid(TextBox12.Text, 4, 1)) & Valor(Mid(TextBox12.Text, 5, 1))) * 100 / 60) / 100
        Hasta = Valor(Valor(Mid(TextBox13.Text, 1, 1)) & Valor(Mid(TextBox13.Text, 2, 1))) + (Valor(Valor(Mid(TextBox13.Text, 4, 1)) & Valor(Mid(TextBox13.Text, 5, 1))) * 100 / 60) / 100

        Barra5.Left = desde * 8 + LineShape1.X1
        Barra5.Width = Hasta * 8 + LineShape1.X1 - Barra5.Left + 2

        desde = Valor(Valor(Mid(TextBox14.Text, 1, 1)) & Valor(Mid(TextBox14.Text, 2, 1))) + (Valor(Valor(Mid(TextBox14.Text, 4, 1)) & Valor(Mid(TextBox14.Text, 5, 1))) * 100 / 60) / 100
        Hasta = Valor(Valor(Mid(TextBox15.Text, 1, 1)) & Valor(Mid(TextBox15.Text, 2, 1))) + (Valor(Valor(Mid(TextBox15.Text, 4, 1)) & Valor(Mid(TextBox15.Text, 5, 1))) * 100 / 60) / 100

        Barra6.Left = desde * 8 + LineShape1.X1
        Barra6.Width = Hasta * 8 + LineShape1.X1 - Barra6.Left + 2

        desde = Valor(Valor(Mid(TextBox17.Text, 1, 1)) & Valor(Mid(TextBox17.Text, 2, 1))) + (Valor(Valor(Mid(TextBox17.Text, 4, 1)) & Valor(Mid(TextBox17.Text, 5, 1))) * 100 / 60) / 100
        Hasta = Valor(Valor(Mid(TextBox18.Text, 1, 1)) & Valor(Mid(TextBox18.Text, 2, 1))) + (Valor(Valor(Mid(TextBox18.Text, 4, 1)) & Valor(Mid(TextBox18.Text, 5, 1))) * 100 / 60) / 100

        Barra7.Left = desde * 8 + LineShape1.X1
        Barra7.Width = Hasta * 8 + LineShape1.X1 - Barra7.Left + 2

        desde = Valor(Valor(Mid(TextBox19.Text, 1, 1)) & Valor(Mid(TextBox19.Text, 2, 1))) + (Valor(Valor(Mid(TextBox19.Text, 4, 1)) & Valor(Mid(TextBox19.Text, 5, 1))) * 100 / 60) / 100
        Hasta = Valor(Valor(Mid(TextBox20.Text, 1, 1)) & Valor(Mid(TextBox20.Text, 2, 1))) + (Valor(Valor(Mid(TextBox20.Text, 4, 1)) & Valor(Mid(TextBox20.Text, 5, 1))) * 100 / 60) / 100

        Barra8.Left = desde * 8 + LineShape1.X1
        Barra8.Width = Hasta * 8 + LineShape1.X1 - Barra8.Left + 2

        desde = Valor(Valor(Mid(TextBox22.Text, 1, 1)) & Valor(Mid(TextBox22.Text, 2, 1))) + (Valor(Valor(Mid(TextBox22.Text, 4, 1)) & Valor(Mid(TextBox22.Text, 5, 1))) * 100 / 60) / 100
        Hasta = Valor(Valor(Mid(TextBox23.Text, 1, 1)) & Valor(Mid(TextBox23.Text, 2, 1))) + (Valor(Valor(Mid(TextBox23.Text, 4, 1)) & Valor(Mid(TextBox23.Text, 5, 1))) * 100 / 60) / 100

        Barra9.Left = desde * 8 + LineShape1.X1
        Barra9.Width = Hasta * 8 + LineShape1.X1 - Barra9.Left + 2


        ' Barra10 takes the second pair of its group (TextBox24 and 25), following the same
        ' two-pairs-per-five numbering as the bars above it.
        desde = Valor(Valor(Mid(TextBox24.Text, 1, 1)) & Valor(Mid(TextBox24.Text, 2, 1))) + (Valor(Valor(Mid(TextBox24.Text, 4, 1)) & Valor(Mid(TextBox24.Text, 5, 1))) * 100 / 60) / 100
        Hasta = Valor(Valor(Mid(TextBox25.Text, 1, 1)) & Valor(Mid(TextBox25.Text, 2, 1))) + (Valor(Valor(Mid(TextBox25.Text, 4, 1)) & Valor(Mid(TextBox25.Text, 5, 1))) * 100 / 60) / 100

        Barra10.Left = desde * 8 + LineShape1.X1
        Barra10.Width = Hasta * 8 + LineShape1.X1 - Barra10.Left + 2

        desde = Valor(Valor(Mid(TextBox27.Text, 1, 1)) & Valor(Mid(TextBox27.Text, 2, 1))) + (Valor(Valor(Mid(TextBox27.Text, 4, 1)) & Valor(Mid(TextBox27.Text, 5, 1))) * 100 / 60) / 100
        Hasta = Valor(Valor(Mid(TextBox28.Text, 1, 1)) & Valor(Mid(TextBox28.Text, 2, 1))) + (Valor(Valor(Mid(TextBox28.Text, 4, 1)) & Valor(Mid(TextBox28.Text, 5, 1))) * 100 / 60) / 100

        Barra11.Left = desde * 8 + LineShape1.X1
        Barra11.Width = Hasta * 8 + LineShape1.X1 - Barra11.Left + 2

        desde = Valor(Valor(Mid(TextBox29.Text, 1, 1)) & Valor(Mid(TextBox29.Text, 2, 1))) + (Valor(Valor(Mid(TextBox29.Text, 4, 1)) & Valor(Mid(TextBox29.Text, 5, 1))) * 100 / 60) / 100
        Hasta = Valor(Valor(Mid(TextBox30.Text, 1, 1)) & Valor(Mid(TextBox30.Text, 2, 1))) + (Valor(Valor(Mid(TextBox30.Text, 4, 1)) & Valor(Mid(TextBox30.Text, 5, 1))) * 100 / 60) / 100

        Barra12.Left = desde * 8 + LineShape1.X1
        Barra12.Width = Hasta * 8 + LineShape1.X1 - Barra12.Left + 2

        desde = Valor(Valor(Mid(TextBox32.Text, 1, 1)) & Valor(Mid(TextBox32.Text, 2, 1))) + (Valor(Valor(Mid(TextBox32.Text, 4, 1)) & Valor(Mid(TextBox32.Text, 5, 1))) * 100 / 60) / 100
        Hasta = Valor(Valor(Mid(TextBox33.Text, 1, 1)) & Valor(Mid(TextBox33.Text, 2, 1))) + (Valor(Valor(Mid(TextBox33.Text, 4, 1)) & Valor(Mid(TextBox33.Text, 5, 1))) * 100 / 60) / 100

        Barra13.Left = desde * 8 + LineShape1.X1
        Barra13.Width = Hasta * 8 + LineShape1.X1 - Barra13.Left + 2

        desde = Valor(Valor(Mid(TextBox34.Text, 1, 1)) & Valor(Mid(TextBox34.Text, 2, 1))) + (Valor(Valor(Mid(TextBox34.Text, 4, 1)) & Valor(Mid(TextBox34.Text, 5, 1))) * 100 / 60) / 100
        Hasta = Valor(Valor(Mid(TextBox35.Text, 1, 1)) & Valor(Mid(TextBox35.Text, 2, 1))) + (Valor(Valor(Mid(TextBox35.Text, 4, 1)) & Valor(Mid(TextBox35.Text, 5, 1))) * 100 / 60) / 100

        Barra14.Left = desde * 8 + LineShape1.X1
        Barra14.Width = Hasta * 8 + LineShape1.X1 - Barra14.Left + 2

        desde = Valor(Valor(Mid(TextBox37.Text, 1, 1)) & Valor(Mid(TextBox37.Text, 2, 1))) + (Valor(Valor(Mid(TextBox37.Text, 4, 1)) & Valor(Mid(TextBox37.Text, 5, 1))) * 100 / 60) / 100
        Hasta = Valor(Valor(Mid(TextBox38.Text, 1, 1)) & Valor(Mid(TextBox38.Text, 2, 1))) + (Valor(Valor(Mid(TextBox38.Text, 4, 1)) & Valor(Mid(TextBox38.Text, 5, 1))) * 100 / 60) / 100

        Barra15.Left = desde * 8 + LineShape1.X1
        Barra15.Width = Hasta * 8 + LineShape1.X1 - Barra15.Left + 2

        desde = Valor(Valor(Mid(TextBox39.Text, 1, 1)) & Valor(Mid(TextBox39.Text, 2, 1))) + (Valor(Valor(Mid(TextBox39.Text, 4, 1)) & Valor(Mid(TextBox39.Text, 5, 1))) * 100 / 60) / 100
        Hasta = Valor(Valor(Mid(TextBox40.Text, 1, 1)) & Valor(Mid(TextBox40.Text, 2, 1))) + (Valor(Valor(Mid(TextBox40.Text, 4, 1)) & Valor(Mid(TextBox40.Text, 5, 1))) * 100 / 60) / 100

        Barra16.Left = desde * 8 + LineShape1.X1
        Barra16.Width = Hasta * 8 + LineShape1.X1 - Barra16.Left + 2

        desde = Valor(Valor(Mid(TextBox42.Text, 1, 1)) & Valor(Mid(TextBox42.Text, 2, 1))) + (Valor(Valor(Mid(TextBox42.Text, 4, 1)) & Valor(Mid(TextBox42.Text, 5, 1))) * 100 / 60) / 100
        Hasta = Valor(Valor(Mid(TextBox43.Text, 1, 1)) & Valor(Mid(TextBox43.Text, 2, 1))) + (Valor(Valor(Mid(TextBox43.Text, 4, 1)) & Valor(Mid(TextBox43.Text, 5, 1))) * 100 / 60) / 100

        Barra17.Left = desde * 8 + LineShape1.X1
        Barra17.Width = Hasta * 8 + LineShape1.X1 - Barra17.Left + 2

        desde = Valor(Valor(Mid(TextBox44.Text, 1, 1)) & Valor(Mid(TextBox44.Text, 2, 1))) + (Valor(Valor(Mid(TextBox44.Text, 4, 1)) & Valor(Mid(TextBox44.Text, 5, 1))) * 100 / 60) / 100
        Hasta = Valor(Valor(Mid(TextBox45.Text, 1, 1)) & Valor(Mid(TextBox45.Text, 2, 1))) + (Valor(Valor(Mid(TextBox45.Text, 4, 1)) & Valor(Mid(TextBox45.Text, 5, 1))) * 100 / 60) / 100

        Barra18.Left = desde * 8 + LineShape1.X1
        Barra18.Width = Hasta * 8 + LineShape1.X1 - Barra18.Left + 2

        desde = Valor(Valor(Mid(TextBox47.Text, 1, 1)) & Valor(Mid(TextBox47.Text, 2, 1))) + (Valor(Valor(Mid(TextBox47.Text, 4, 1)) & Valor(Mid(TextBox47.Text, 5, 1))) * 100 / 60) / 100
        Hasta = Valor(Valor(Mid(TextBox48.Text, 1, 1)) & Valor(Mid(TextBox48.Text, 2, 1))) + (Valor(Valor(Mid(TextBox48.Text, 4, 1)) & Valor(Mid(TextBox48.Text, 5, 1))) * 100 / 60) / 100

        Barra19.Left = desde * 8 + LineShape1.X1
        Barra19.Width = Hasta * 8 + LineShape1.X1 - Barra19.Left + 2

        desde = Valor(Valor(Mid(TextBox49.Text, 1, 1)) & Valor(Mid(TextBox49.Text, 2, 1))) + (Valor(Valor(Mid(TextBox49.Text, 4, 1)) & Valor(Mid(TextBox49.Text, 5, 1))) * 100 / 60) / 100
        Hasta = Valor(Valor(Mid(TextBox50.Text, 1, 1)) & Valor(Mid(TextBox50.Text, 2, 1))) + (Valor(Valor(Mid(TextBox50.Text, 4, 1)) & Valor(Mid(TextBox50.Text, 5, 1))) * 100 / 60) / 100

        ' Barra20 is the last bar, fed by TextBox49 and TextBox50. With this bar done, every width
        ' is final before the visibility pass below reads them.
        Barra20.Left = desde * 8 + LineShape1.X1
        Barra20.Width = Hasta * 8 + LineShape1.X1 - Barra20.Left + 2

        ' Only controls placed directly on the form are examined, and only those whose names start
        ' with Barra are affected. TB is not declared with a type, so its Name, Width and Visible
        ' members are resolved at run time.
        For Each TB In Me.Controls
            If TB.Name Like "Barra*" Then
                ' Any bar under 3 pixels wide is hidden, which covers the 2-pixel width of an
                ' empty range. Wider bars are made visible again, so a bar hidden on an earlier
                ' call reappears once its range is widened.
                If TB.Width < 3 Then
                    TB.Visible = False
                Else
                    TB.Visible = True
                End If
            End If
        Next

    End Sub

End Class
