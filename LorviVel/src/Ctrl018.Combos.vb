' Fills four dependent combo boxes with the doors and groups of a site, but only when the two site
' selections agree. A change in ComboBox4 starts the check. The form's Db connection and FSites
' dataset are reused for both queries, and each query overwrites the result of the one before.
Imports System.Data.OleDb

Partial Class Ctrl018
    Inherits System.Windows.Forms.Form

    Private Sub ComboBox4_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox4.SelectedIndexChanged
        Comprobar_Combos()
    End Sub

    Private Sub Comprobar_Combos()
        ' Both texts are compared by Valor, so two different texts that give the same value still
        ' count as a match.
        If Valor(ComboBox3.Text) = Valor(ComboBox4.Text) Then
            ' A matching value of 0 leaves the four boxes exactly as they were, neither reloaded
            ' nor disabled.
            If Valor(ComboBox3.Text) <> 0 Then
                ComboBox5.Items.Clear()
                ComboBox6.Items.Clear()
                ComboBox7.Items.Clear()
                ComboBox8.Items.Clear()

                ' The blank first entry makes index 0 mean no choice, and the SelectedIndex = 0
                ' lines further down rely on it being there.
                ComboBox5.Items.Add("")
                ComboBox6.Items.Add("")

                ComboBox7.Items.Add("")
                ComboBox8.Items.Add("")

                Db.Open()
                Criterio = "Select xDoor, xDescription from FDoor Where xSite = " & Valor(ComboBox3.Text) & " Order by xDoor "
                Da = New OleDbDataAdapter(Criterio, Db)
                ' FSites is cleared before each Fill so that Tables(0) holds only this query's
                ' rows.
                FSites.Clear()
                Da.SelectCommand.CommandText = Criterio
                Da.Fill(FSites)
                For Me.I = 0 To FSites.Tables(0).Rows.Count - 1
                    ComboBox5.Items.Add(Valor(Validar(FSites.Tables(0).Rows(I).Item("xDoor"))) _
                        & " - " & Trim(Validar(FSites.Tables(0).Rows(I).Item("xDescription"))))
                    ComboBox6.Items.Add(Valor(Validar(FSites.Tables(0).Rows(I).Item("xDoor"))) _
                        & " - " & Trim(Validar(FSites.Tables(0).Rows(I).Item("xDescription"))))
                Next

                Criterio = "Select xGroups, xName from FGroups Where xSite = " & Valor(ComboBox3.Text) & " Order by xGroups"
                Da = New OleDbDataAdapter(Criterio, Db)
                FSites.Clear()
                Da.SelectCommand.CommandText = Criterio
                Da.Fill(FSites)
                For Me.I = 0 To FSites.Tables(0).Rows.Count - 1
                    ' Group numbers are padded to two digits, so 7 is shown as "07 - name", while
                    ' door numbers are not padded.
                    ComboBox7.Items.Add(Format(Valor(Validar(FSites.Tables(0).Rows(I).Item("xGroups"))), "00") _
                        & " - " & Trim(Validar(FSites.Tables(0).Rows(I).Item("xName"))))
                    ComboBox8.Items.Add(Format(Valor(Validar(FSites.Tables(0).Rows(I).Item("xGroups"))), "00") _
                        & " - " & Trim(Validar(FSites.Tables(0).Rows(I).Item("xName"))))
                Next

                Db.Close()

                ComboBox5.SelectedIndex = 0
                ComboBox6.SelectedIndex = 0
                ComboBox7.SelectedIndex = 0
                ComboBox8.SelectedIndex = 0

                ComboBox5.Enabled = True
                ComboBox6.Enabled = True
                ComboBox7.Enabled = True
                ComboBox8.Enabled = True
            End If
        Else
            ' When the sites differ, index 0 is selected (the blank entry once loaded) and all
            ' four boxes are disabled.
            ComboBox5.SelectedIndex = 0
            ComboBox6.SelectedIndex = 0
            ComboBox5.Enabled = False
            ComboBox6.Enabled = False
            ComboBox7.SelectedIndex = 0
            ComboBox8.SelectedIndex = 0
            ComboBox7.Enabled = False
            ComboBox8.Enabled = False
        End If
    End Sub

    Private Sub DataGrid1_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DataGrid1.DoubleClick

    End Sub
End Class
