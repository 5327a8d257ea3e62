' Builds the form's navigation tree from the FIdiomas table, turns user actions on that tree into
' calls to Lanzador, and lets the user drag frm1 to resize the tree. Crea_Menu reads the rows with
' a non-blank Nodo in Nodo order and labels each in the language chosen by PARAMETRO_IDIOMA. It
' drops rows hidden by SW_MATRICULAS or by the user level, and nests the rest by the length of
' their Nodo code. Each added node keeps its Control code in Tag, and double-click, Enter and the
' mnuEjecutar menu all pass the selected node's Tag on. The frm1 mouse handlers share the m_md
' flag, set on press and cleared on release, so moves resize only while the button is held.
Imports System.Data.OleDb

Partial Friend Class Ctrl001
    Inherits System.Windows.Forms.Form

    Sub Crea_Menu(ByRef Modo As Short, ByRef U As String, ByRef TVW As TreeView)

        ' Nod keeps the most recent node added at each depth, with index 0 the root. SOLICITUD is
        ' the current depth, so Nod(SOLICITUD - 1) is the parent of each new node. Depths run from
        ' 0 to 100, the bounds of the array.
        Dim Nod(100) As TreeNode
        Dim Idiomas, S, SQL_ADO, Nodo As String
        Dim K, Anterior, I As Integer
        Dim CONEXIONIDIOMAS As OleDbConnection
        Dim DADT As OleDbDataAdapter
        Dim DATA As DataSet
        Dim ROWS, RRR As Double
        Dim SOLICITUD As Short

        ' Errors from here on do not stop execution, so the connection is still
        ' closed and the tree is made visible again.
        On Error Resume Next
        TVW.Visible = False
        TVW.Nodes.Clear()
        TVW.ImageList = imgl1
        TVW.Nodes.Add("LOG-EV1")
        TVW.SelectedNode.ImageIndex = 0
        ' Err.Clear discards any error from the setup statements above, so the check after Fill
        ' reports only errors from opening the connection and reading the table.
        Err.Clear() : TVW.BeginUpdate()

        SOLICITUD = 0
        Nod(SOLICITUD) = TVW.Nodes.Item(0)

        CONEXIONIDIOMAS = New OleDbConnection(CONEXIONMDB2)
        DADT = New OleDbDataAdapter
        DATA = New DataSet
        ' Anterior holds the Nodo length of the last row added. Starting at 0 makes the first row,
        ' whatever its length, go one level below the root.
        Anterior = 0
        Call CONEXIONIDIOMAS.Open()
        SQL_ADO = "Select * from FIdiomas Where Trim(Nodo) <> '' Order By Nodo "
        DADT = New OleDbDataAdapter(SQL_ADO, CONEXIONIDIOMAS)
        DATA.Clear()
        DADT.SelectCommand.CommandText = SQL_ADO
        DADT.Fill(DATA)
        ' Err keeps the last error raised since the Clear, so a failed Open also ends up here. The
        ' tree is restored the same way as at the normal end before leaving.
        If Err.Number <> 0 Then
            MsgBox(Err.Description, MsgBoxStyle.Critical, "Error")
            CONEXIONIDIOMAS.Close() : TVW.EndUpdate() : Flecha(Me) : TVW.Visible = True
            Exit Sub
        End If
        ' With no rows ROWS is -1, the loop does not run and only the root node is shown.
        ROWS = DATA.Tables(0).Rows.Count - 1
        For RRR = 0 To ROWS

            ' Idiomas holds the Nodo code and is used only for its length. The label comes from
            ' the column of the chosen language, and the Tag comes from the Control column.
            Idiomas = Trim(Validar((DATA.Tables(0).Rows(RRR).Item("Nodo"))))
            ' S is reset first, so a PARAMETRO_IDIOMA outside 1 to 8 gives a node with empty text
            ' rather than the previous row's label.
            S = "" : If PARAMETRO_IDIOMA = 1 Then S = Trim(Validar((DATA.Tables(0).Rows(RRR).Item("Ingles"))))
            If PARAMETRO_IDIOMA = 2 Then S = Trim(Validar((DATA.Tables(0).Rows(RRR).Item("Frances"))))
            If PARAMETRO_IDIOMA = 3 Then S = Trim(Validar((DATA.Tables(0).Rows(RRR).Item("Espanol"))))
            If PARAMETRO_IDIOMA = 4 Then S = Trim(Validar((DATA.Tables(0).Rows(RRR).Item("Aleman"))))
            If PARAMETRO_IDIOMA = 5 Then S = Trim(Validar((DATA.Tables(0).Rows(RRR).Item("Italiano"))))
            If PARAMETRO_IDIOMA = 6 Then S = Trim(Validar((DATA.Tables(0).Rows(RRR).Item("Neerlandes"))))
            If PARAMETRO_IDIOMA = 7 Then S = Trim(Validar((DATA.Tables(0).Rows(RRR).Item("Polaco"))))
            If PARAMETRO_IDIOMA = 8 Then S = Trim(Validar((DATA.Tables(0).Rows(RRR).Item("Ruso"))))
            Nodo = Trim(Validar((DATA.Tables(0).Rows(RRR).Item("Control"))))

            ' Skipped rows jump to the label at Next without touching Anterior or SOLICITUD, so
            ' the following row is placed relative to the last row actually added. A longer row
            ' that follows a skipped one therefore goes one level below the last kept row.
            If SW_MATRICULAS = False And Nodo = "MCM" Then GoTo SIG_IDIOMA
            If SW_MATRICULAS = False And Nodo = "MIS" Then GoTo SIG_IDIOMA

            ' Level 1 hides a fixed set of codes, and level 2 hides all of those plus many more.
            ' Other levels see every row not removed by SW_MATRICULAS.
            If Valor(Nivel_Usuario) = 1 Then
                If Nodo = "MUU" Then GoTo SIG_IDIOMA
                If Nodo = "MA8" Then GoTo SIG_IDIOMA
                If Nodo = "MUG" Then GoTo SIG_IDIOMA
                If Nodo = "MAP" Then GoTo SIG_IDIOMA
                If Nodo = "MAZ" Then GoTo SIG_IDIOMA
                If Nodo = "MAY" Then GoTo SIG_IDIOMA
                If Nodo = "MAE" Then GoTo SIG_IDIOMA
                If Nodo = "MAT" Then GoTo SIG_IDIOMA
                If Nodo = "MAX" Then GoTo SIG_IDIOMA
                If Nodo = "MAW" Then GoTo SIG_IDIOMA
                If Nodo = "MU" Then GoTo SIG_IDIOMA
                If Nodo = "MUR" Then GoTo SIG_IDIOMA
                If Nodo = "MUC" Then GoTo SIG_IDIOMA
                If Nodo = "MUF" Then GoTo SIG_IDIOMA
                If Nodo = "MUA" Then GoTo SIG_IDIOMA
            End If

            If Valor(Nivel_Usuario) = 2 Then
                If Nodo = "MA" Then GoTo SIG_IDIOMA
                If Nodo = "MAG" Then GoTo SIG_IDIOMA
                If Nodo = "MAR" Then GoTo SIG_IDIOMA
                If Nodo = "MA9" Then GoTo SIG_IDIOMA
                If Nodo = "MUS" Then GoTo SIG_IDIOMA
                If Nodo = "MW" Then GoTo SIG_IDIOMA
                If Nodo = "MAU" Then GoTo SIG_IDIOMA
                If Nodo = "MAH" Then GoTo SIG_IDIOMA
                If Nodo = "MAF" Then GoTo SIG_IDIOMA
                If Nodo = "MAC" Then GoTo SIG_IDIOMA
                If Nodo = "MAV" Then GoTo SIG_IDIOMA
                If Nodo = "MAL" Then GoTo SIG_IDIOMA
                If Nodo = "MAQ" Then GoTo SIG_IDIOMA
                If Nodo = "MC" Then GoTo SIG_IDIOMA
                If Nodo = "MCI" Then GoTo SIG_IDIOMA
                If Nodo = "MCE" Then GoTo SIG_IDIOMA
                If Nodo = "MCM" Then GoTo SIG_IDIOMA
                If Nodo = "MI" Then GoTo SIG_IDIOMA
                If Nodo = "MIU" Then GoTo SIG_IDIOMA
                If Nodo = "MIH" Then GoTo SIG_IDIOMA
                If Nodo = "MIF" Then GoTo SIG_IDIOMA
                If Nodo = "MIC" Then GoTo SIG_IDIOMA
                If Nodo = "MIV" Then GoTo SIG_IDIOMA
                If Nodo = "MIW" Then GoTo SIG_IDIOMA
                If Nodo = "MIP" Then GoTo SIG_IDIOMA
                If Nodo = "MIZ" Then GoTo SIG_IDIOMA
                If Nodo = "MIQ" Then GoTo SIG_IDIOMA
                If Nodo = "MIT" Then GoTo SIG_IDIOMA
                If Nodo = "MIX" Then GoTo SIG_IDIOMA
                If Nodo = "MIS" Then GoTo SIG_IDIOMA
                If Nodo = "MP" Then GoTo SIG_IDIOMA
                If Nodo = "MUU" Then GoTo SIG_IDIOMA
                If Nodo = "MA8" Then GoTo SIG_IDIOMA
                If Nodo = "MUJ" Then GoTo SIG_IDIOMA
                If Nodo = "MUG" Then GoTo SIG_IDIOMA
                If Nodo = "MAP" Then GoTo SIG_IDIOMA
                If Nodo = "MAZ" Then GoTo SIG_IDIOMA
                If Nodo = "MAY" Then GoTo SIG_IDIOMA
                If Nodo = "MAE" Then GoTo SIG_IDIOMA
                If Nodo = "MAT" Then GoTo SIG_IDIOMA
                If Nodo = "MAX" Then GoTo SIG_IDIOMA
                If Nodo = "MAW" Then GoTo SIG_IDIOMA
                If Nodo = "MU" Then GoTo SIG_IDIOMA
                If Nodo = "MUR" Then GoTo SIG_IDIOMA
                If Nodo = "MUC" Then GoTo SIG_IDIOMA
                If Nodo = "MUF" Then GoTo SIG_IDIOMA
                If Nodo = "MR" Then GoTo SIG_IDIOMA
                If Nodo = "MUB" Then GoTo SIG_IDIOMA
                If Nodo = "MUD" Then GoTo SIG_IDIOMA
                If Nodo = "MUA" Then GoTo SIG_IDIOMA
            End If

            ' Depth comes from comparing the code length with the previous added row. A longer
            ' code goes exactly one level deeper, however much longer it is; an equal one adds a
            ' sibling; a shorter one climbs (Anterior - K) / 4 levels, so each level is taken as
            ' four more characters.
            K = Len(Idiomas)
            If K > Anterior Then
                SOLICITUD = SOLICITUD + 1
                Nod(SOLICITUD) = Nod(SOLICITUD - 1).Nodes.Add(S)
            End If
            If K = Anterior Then
                Nod(SOLICITUD) = Nod(SOLICITUD - 1).Nodes.Add(S)
            End If
            If K < Anterior Then
                ' Example: after a row of length 12 at depth 3, a row of length 4 gives 3 - (12 -
                ' 4) / 4 = 1, so the new node becomes a child of the root.
                SOLICITUD = SOLICITUD - ((Anterior - K) / 4)
                Nod(SOLICITUD) = Nod(SOLICITUD - 1).Nodes.Add(S)
            End If
            ' Tag carries the Control code that the double-click, Enter and menu handlers later
            ' pass to Lanzador.
            Nod(SOLICITUD).Tag = Nodo
            ' Nodes start red. The listed codes and every two-character code are switched to
            ' black.
            Nod(SOLICITUD).ForeColor = Color.Red
            Nod(SOLICITUD).Expand()
            If Nodo = "MA8" Then Nod(SOLICITUD).ForeColor = Color.Black
            If Nodo = "MA9" Then Nod(SOLICITUD).ForeColor = Color.Black
            If Nodo = "MAH" Then Nod(SOLICITUD).ForeColor = Color.Black
            If Nodo = "MAG" Then Nod(SOLICITUD).ForeColor = Color.Black
            If Nodo = "MAP" Then Nod(SOLICITUD).ForeColor = Color.Black
            If Nodo = "MAR" Then Nod(SOLICITUD).ForeColor = Color.Black
            If Nodo = "MAU" Then Nod(SOLICITUD).ForeColor = Color.Black
            If Nodo = "MAT" Then Nod(SOLICITUD).ForeColor = Color.Black
            If Nodo = "MAV" Then Nod(SOLICITUD).ForeColor = Color.Black
            If Nodo = "MAC" Then Nod(SOLICITUD).ForeColor = Color.Black
            If Nodo = "MAX" Then Nod(SOLICITUD).ForeColor = Color.Black
            If Nodo = "MAL" Then Nod(SOLICITUD).ForeColor = Color.Black
            If Nodo = "MAZ" Then Nod(SOLICITUD).ForeColor = Color.Black
            If Nodo = "MAY" Then Nod(SOLICITUD).ForeColor = Color.Black
            If Nodo = "MAQ" Then Nod(SOLICITUD).ForeColor = Color.Black
            If Nodo = "MAF" Then Nod(SOLICITUD).ForeColor = Color.Black
            If Nodo = "MAE" Then Nod(SOLICITUD).ForeColor = Color.Black
            If Nodo = "MAK" Then Nod(SOLICITUD).ForeColor = Color.Black
            If Nodo = "MAW" Then Nod(SOLICITUD).ForeColor = Color.Black
            If Nodo = "MCI" Then Nod(SOLICITUD).ForeColor = Color.Black
            If Nodo = "MCE" Then Nod(SOLICITUD).ForeColor = Color.Black
            If Nodo = "MCM" Then Nod(SOLICITUD).ForeColor = Color.Black
            If Nodo = "MTS" Then Nod(SOLICITUD).ForeColor = Color.Black
            If Nodo = "MTR" Then Nod(SOLICITUD).ForeColor = Color.Black
            If Nodo = "MTU" Then Nod(SOLICITUD).ForeColor = Color.Black
            If Nodo = "MTM" Then Nod(SOLICITUD).ForeColor = Color.Black
            If Nodo = "MTY" Then Nod(SOLICITUD).ForeColor = Color.Black
            If Nodo = "MTX" Then Nod(SOLICITUD).ForeColor = Color.Black
            If Nodo = "MIU" Then Nod(SOLICITUD).ForeColor = Color.Black
            If Nodo = "MIC" Then Nod(SOLICITUD).ForeColor = Color.Black
            If Nodo = "MIF" Then Nod(SOLICITUD).ForeColor = Color.Black
            If Nodo = "MIH" Then Nod(SOLICITUD).ForeColor = Color.Black
            If Nodo = "MIV" Then Nod(SOLICITUD).ForeColor = Color.Black
            If Nodo = "MIW" Then Nod(SOLICITUD).ForeColor = Color.Black
            If Nodo = "MIP" Then Nod(SOLICITUD).ForeColor = Color.Black
            If Nodo = "MIT" Then Nod(SOLICITUD).ForeColor = Color.Black
            If Nodo = "MIX" Then Nod(SOLICITUD).ForeColor = Color.Black
            If Nodo = "MIQ" Then Nod(SOLICITUD).ForeColor = Color.Black
            If Nodo = "MIZ" Then Nod(SOLICITUD).ForeColor = Color.Black
            If Nodo = "MIS" Then Nod(SOLICITUD).ForeColor = Color.Black
            If Nodo = "MUI" Then Nod(SOLICITUD).ForeColor = Color.Black
            If Nodo = "MUU" Then Nod(SOLICITUD).ForeColor = Color.Black
            If Nodo = "MUJ" Then Nod(SOLICITUD).ForeColor = Color.Black
            If Nodo = "MUF" Then Nod(SOLICITUD).ForeColor = Color.Black
            If Nodo = "MUA" Then Nod(SOLICITUD).ForeColor = Color.Black
            If Nodo = "MUB" Then Nod(SOLICITUD).ForeColor = Color.Black
            If Nodo = "MUC" Then Nod(SOLICITUD).ForeColor = Color.Black
            If Nodo = "MUD" Then Nod(SOLICITUD).ForeColor = Color.Black
            If Nodo = "MUG" Then Nod(SOLICITUD).ForeColor = Color.Black
            If Nodo = "MUZ" Then Nod(SOLICITUD).ForeColor = Color.Black
            If Nodo = "MUR" Then Nod(SOLICITUD).ForeColor = Color.Black
            If Nodo = "MUS" Then Nod(SOLICITUD).ForeColor = Color.Black
            If Len(Nodo) = 2 Then Nod(SOLICITUD).ForeColor = Color.Black
            ' Image 2 marks nodes with a non-empty Control code, and image 1 those without one.
            If Nod(SOLICITUD).Tag <> "" Then
                Nod(SOLICITUD).ImageIndex = 2
            Else
                Nod(SOLICITUD).ImageIndex = 1
            End If
            ' Anterior is updated only for rows that reach this point, so skipped rows never
            ' affect the depth of later rows.
            Anterior = Len(Idiomas)
SIG_IDIOMA:     Next
        Call CONEXIONIDIOMAS.Close()
        TVW.EndUpdate()
        ' Only the root is a top-level node, so this loop expands just the root. Deeper nodes were
        ' already expanded as they were added.
        TVW.Nodes.Item(0).Expand()
        For I = 0 To TVW.Nodes.Count - 1
            TVW.Nodes.Item(I).Expand()
        Next
        Flecha(Me)
        TVW.Visible = True

    End Sub

    Private Sub Tvw1_AfterCollapse(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles Tvw1.AfterCollapse

    End Sub

    Private Sub Tvw1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Tvw1.DoubleClick
        On Error Resume Next
        ' Nothing compared with an empty string counts as equal, so the root, which has no Tag,
        ' and entries with an empty Control code launch nothing.
        If Tvw1.SelectedNode.Tag = "" Then Exit Sub

        ' The selected node's index within its parent is kept in the tree's own Tag before the
        ' launch.
        Tvw1.Tag = Tvw1.SelectedNode.Index
        Lanzador(Tvw1.SelectedNode.Tag)
    End Sub

    Private Sub Tvw1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Tvw1.MouseMove
        ' Clearing the context menu on every move keeps the tree from showing one, whatever was
        ' assigned elsewhere.
        Tvw1.ContextMenu = Nothing

    End Sub

    Private Sub Tvw1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Tvw1.KeyDown
        Dim KeyCode As Short = e.KeyCode
        Dim Shift As Short = e.KeyData \ &H10000
        ' F3 takes the same path as the mnuSalir menu item.
        If KeyCode = System.Windows.Forms.Keys.F3 Then
            mnuSalir_Click(mnuSalir, New System.EventArgs()) : Exit Sub
        End If
        ' Enter repeats the double-click logic: the same empty-Tag check, the same saved index and
        ' the same call to Lanzador.
        If KeyCode = System.Windows.Forms.Keys.Enter Then
            On Error Resume Next
            If Tvw1.SelectedNode.Tag = "" Then Exit Sub

            Tvw1.Tag = Tvw1.SelectedNode.Index
            Lanzador(Tvw1.SelectedNode.Tag)
        End If
    End Sub

    ''' <summary>
    ''' Opening this menu runs the selected entry at once, through the click handler and then the
    ''' double-click logic.
    ''' </summary>
    Public Sub mnuEjecutar_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuEjecutar.Popup
        mnuEjecutar_Click(eventSender, eventArgs)
    End Sub

    Private Sub mnuEjecutar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEjecutar.Click
        Tvw1_DoubleClick(Tvw1, New System.EventArgs())
    End Sub

    ''' <summary>
    ''' Opening this menu at once shows the message from mnuJAG_Click.
    ''' </summary>
    Public Sub mnuJAG_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuJAG.Popup
        mnuJAG_Click(eventSender, eventArgs)
    End Sub

    Public Sub mnuJAG_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuJAG.Click

        ' Shows the selected node's Control code instead of running it.
        MsgBox("Ejecuta: " & Tvw1.SelectedNode.Tag, MsgBoxStyle.OkOnly, "Información")
    End Sub

    Private Sub frm1_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles frm1.MouseDown
        ' m_md marks that a drag of frm1 has started, and frm1_MouseMove resizes only while it is
        ' set.
        m_md = True
    End Sub

    Private Sub frm1_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles frm1.MouseMove
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim X As Single = eventArgs.X
        Dim Y As Single = eventArgs.Y
        If m_md Then
            ' X is relative to frm1, so adding it to the tree width follows the pointer. Widths of
            ' 4 or less, or of half the form width or more, are refused. Example: with the form
            ' 800 wide, the tree 200 and X 30, the new width is 230, which is under 400. The tree
            ' becomes 230 wide, frm1 moves to 232 and m_pct becomes 0.2875.
            If Tvw1.Width + X > 4 And Tvw1.Width + X < Me.Width / 2 Then Tvw1.Width = CInt(Tvw1.Width + X)
            frm1.Left = Tvw1.Width + 2
            m_pct = Tvw1.Width / Me.Width
            Tvw1.Refresh()
        End If
    End Sub

    Private Sub frm1_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles frm1.MouseUp
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim X As Single = eventArgs.X
        Dim Y As Single = eventArgs.Y
        ' Releasing the button ends the drag, so later moves over frm1 no longer resize the tree.
        m_md = False

    End Sub
End Class
