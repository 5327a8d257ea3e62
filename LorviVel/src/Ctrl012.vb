' Lets the user assign a tag number to each input of every door, showing sites, doors and inputs
' as a tree and saving the choices to the FInput table. Iniciar_Campos rebuilds the tree from
' FDoor, FSites, FPlan and FInput, and Cargar_Tag fills the tag list first. Clicking an input
' loads its tag into ComboBox1, and changing the combo rewrites that node's text. Grabar_Registro
' later reads every tag back from the node texts, not from the database. The node text is the only
' store of pending edits, and SwCambio marks that some exist.
Imports System.Data.OleDb
Friend Class Ctrl012
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Connection shared by Cargar_Tag, Iniciar_Campos, Tvw_MouseUp and btnBorrar_Click; each opens
    ''' and closes it, so one must close it before another opens it, because opening an already open
    ''' OleDbConnection throws.
    ''' </summary>
    Dim Db As New OleDbConnection(CONEXIONMDB)
    Dim Da As New OleDbDataAdapter
    Dim DaP As New OleDbDataAdapter
    Dim FTabla As New DataSet
    Dim FTag As New DataSet
    Dim FPlan As New DataSet
    Dim Fila As DataRow
    Dim Criterio As String
    Dim I As Integer
    Dim SitioAnt As Double
    Dim PuertaAnt As Double
    ''' <summary>
    ''' Set by Grabar_Modificaciones and cleared after a save or rebuild; FormClosing uses it to
    ''' offer saving.
    ''' </summary>
    Dim SwCambio As Boolean
    ''' <summary>
    ''' Filled by Tvw_MouseUp from the clicked node's name; Grabar_Registro overwrites them while it
    ''' walks the tree.
    ''' </summary>
    Dim Sitio, Puerta, Entrada As Double
    Dim xTag As Double
    Private Shared m_vb6FormDefInstance As Ctrl012
    ''' <summary>
    ''' Returns the single shared form, creating a new one when none exists or the previous one was
    ''' disposed; the flag is true only while the constructor runs.
    ''' </summary>
    Public Shared Property DefInstance() As Ctrl012
        Get
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New Ctrl012()
                m_InitializingDefInstance = False
            End If
            DefInstance = m_vb6FormDefInstance
        End Get
        Set(ByVal Value As Ctrl012)
            m_vb6FormDefInstance = Value
        End Set
    End Property
    Private Shared m_InitializingDefInstance As Boolean
    ''' <summary>
    ''' Offers to save pending edits, then re-enables Ctrl001's timer whether or not saving
    ''' happened.
    ''' </summary>
    Private Sub Ctrl012_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If SwCambio Then Grabar_Registro()
        My.Forms.Ctrl001.MvtosTimer.Enabled = True
    End Sub
    ''' <summary>
    ''' Writes the combo's value into the selected input node's text; site nodes, door nodes, grayed
    ''' plan inputs and the nameless root are left unchanged.
    ''' </summary>
    Private Sub Grabar_Modificaciones()
        If Tvw.SelectedNode Is Nothing OrElse Tvw.SelectedNode.Name = "" Then Exit Sub
        If Mid$(Tvw.SelectedNode.Name, 1, 1) = "S" Then
            Exit Sub
        ElseIf Mid$(Tvw.SelectedNode.Name, 1, 1) = "P" Then
            Exit Sub
        ElseIf Tvw.SelectedNode.ForeColor = Color.DarkGray Then
            Exit Sub
        End If

        SwCambio = True

        ' Example: node text "03" with tag 12 becomes "03 - <label> 0012"; the four-digit suffix
        ' is what Grabar_Registro and Tvw_MouseUp read back, and the first two characters keep the
        ' input number.
        If Valor(ComboBox1.Text) <> 0 Then
            Tvw.SelectedNode.Text = Mid$(Tvw.SelectedNode.Text, 1, 2) & " - " & Cargar_Idioma(Me.Name, "Label1(1)") & " " & Format(Valor(ComboBox1.Text), "0000")
        Else
            Tvw.SelectedNode.Text = Mid$(Tvw.SelectedNode.Text, 1, 2)
        End If
    End Sub
    ''' <summary>
    ''' Saves every input node's tag to FInput after confirmation, then pushes the change out or
    ''' warns, and rebuilds the tree.
    ''' </summary>
    Private Sub Grabar_Registro()
        ' This local connection and adapter shadow the form fields, so the shared Db stays closed
        ' during the save.
        Dim Db As New OleDbConnection(CONEXIONMDB)
        Dim Da As New OleDbDataAdapter
        Dim FDatos As New DataSet
        Dim Fila As DataRow
        Dim Criterio As String
        Dim TvwTvw As TreeNode
        Dim nodTx As TreeNode
        Dim I As Double
        On Error GoTo Error1

        ' Answering No leaves SwCambio set, so the question comes back on closing.
        If MsgBox(Mensaje(Me.Name, 3), MsgBoxStyle.YesNo + MsgBoxStyle.Question, Me.Text) = MsgBoxResult.No Then Exit Sub


        Dim Builder As OleDbCommandBuilder
        Reloj(Me)
        Deshabilitar_Controles()
        Db.Open()


        ' Levels are root, site ("S"), door ("P") and input ("I"); only the fourth level holds
        ' inputs.
        For Each TvwTag As TreeNode In Tvw.Nodes
            For Each TvwOpe As TreeNode In TvwTag.Nodes
                For Each TvwCtrl As TreeNode In TvwOpe.Nodes
                    For Each TvwTx As TreeNode In TvwCtrl.Nodes
                        ' Input names hold the site in characters 2-3, the door in 4-5 and the
                        ' input in 6, e.g. "I03125" gives site 3, door 12, input 5.
                        If Mid$(TvwTx.Name, 1, 1) = "I" Then
                            Sitio = Valor(Mid$(TvwTx.Name, 2, 2))
                            Puerta = Valor(Mid$(TvwTx.Name, 4, 2))
                            Entrada = Valor(Mid$(TvwTx.Name, 6, 1))

                            xTag = 0
                            ' The tag is the last four characters of the text, e.g. "05 - <label>
                            ' 0042" gives 42; a bare "05" gives 0.
                            If Len(TvwTx.Text) > 4 Then
                                xTag = Valor(Mid$(TvwTx.Text, Len(TvwTx.Text) - 3, 4))
                            End If

                            Criterio = "Select * from FInput where xSite = " & Sitio & " and xDoor = " & Puerta & " and xInput = " & Entrada
                            Da = New OleDbDataAdapter(Criterio, Db)
                            ' Clears the rows left by the previous input so that Rows(0) belongs
                            ' to the current one.
                            FTabla.Clear()
                            Da.SelectCommand.CommandText = Criterio
                            ' The builder derives update and insert commands from the SELECT, and
                            ' creates the delete command itself when Update runs.
                            Builder = New OleDbCommandBuilder(Da)
                            Da.UpdateCommand = Builder.GetUpdateCommand
                            Da.InsertCommand = Builder.GetInsertCommand
                            Da.Fill(FTabla)


                            ' An existing row is edited in place; otherwise a detached new row is
                            ' prepared and only added below if a tag is set.
                            If FTabla.Tables(0).Rows.Count <> 0 Then
                                Fila = FTabla.Tables(0).Rows(0)
                            Else
                                Fila = FTabla.Tables(0).NewRow
                            End If
                            Fila("xSite") = Sitio
                            Fila("xDoor") = Puerta
                            Fila("xInput") = Entrada
                            Fila("xTag") = xTag


                            ' Tag 0 means no assignment: the existing row is deleted, and a new
                            ' detached row is never added, so Update writes nothing.
                            If xTag = 0 Then
                                If FTabla.Tables(0).Rows.Count <> 0 Then
                                    FTabla.Tables(0).Rows(0).Delete()
                                End If
                                Da.Update(FTabla)
                            Else
                                If FTabla.Tables(0).Rows.Count = 0 Then
                                    FTabla.Tables(0).Rows.Add(Fila)
                                End If
                                Da.Update(FTabla)
                            End If
                        End If
                    Next
                Next
            Next
        Next

        Db.Close()
        Flecha(Me)

        ' Pushes the input-to-tag table out when connected; otherwise the user is told it was not
        ' sent.
        If SW_CONECTADO Then
            Grabar_Multicentral("RELENT", 0)
        Else
            MsgBox(Mensaje("Ctrl001", 32), , Me.Name)
        End If

        Habilitar_Controles()
        Iniciar_Campos()
        ComboBox1.Focus()
        ' Cleared last because Iniciar_Campos resets the combo, which raises SelectedIndexChanged.
        SwCambio = False
        Exit Sub
' Restores the buttons and cursor and closes the connection, leaving the unsaved edits in the
' tree.
Error1:
        Db.Close()
        Flecha(Me)
        Habilitar_Controles()
        Visualizar_Error(Me.Name & " - Grab. ")
    End Sub


    ''' <summary>
    ''' Rebuilds the tree from the database, discarding any unsaved node texts.
    ''' </summary>
    Private Sub Iniciar_Campos()
        Dim I, J, K As Integer
        Dim Swok As Boolean
        Dim TvwTvw
        Dim Can As Double
        Dim Pt, En As String
        Dim Campos(4, 4) As Double
        Dim Sitio, SitioAnt, Puerta As Double
        Dim Tvwtag, TvwOpe, TvwCtrl, TvwTx As TreeNode 'TreeNode
        Dim xTag As Double
        ' Guards the SelectedNode access below, which can be Nothing right after the root is
        ' added.
        On Error Resume Next

        Tvw.Visible = False
        Tvw.Nodes.Clear()

        Tvw.ImageList = imgl1
        Tvw.Nodes.Add(Mensaje(Me.Name, 5))
        Tvw.SelectedNode.ImageIndex = 0

        Err.Clear()
        On Error GoTo Error1
        lblSitio.Text = ""
        lblPuerta.Text = ""
        lblEntrada.Text = ""

        ' Must run before Db.Open below, since Cargar_Tag opens and closes the same connection;
        ' its errors reach Error1 here.
        Cargar_Tag()


        ' Sentinel that no site number matches, so the first row always starts a new site.
        SitioAnt = 999999

        Db.Open()

        ' Doors of type '000' are left out; ordering by site then door keeps each site's doors
        ' together for the SitioAnt grouping.
        Criterio = "Select FDoor.*, FSites.xName from FDoor, FSites  where FSites.xSite = FDoor.xSite and xType <> '000' order by FDoor.xSite, FDoor.xDoor "


        Da = New OleDbDataAdapter(Criterio, Db)
        FTabla.Clear()
        Da.SelectCommand.CommandText = Criterio
        Da.Fill(FTabla)

        For I = 0 To FTabla.Tables(0).Rows.Count - 1
            Sitio = Valor(Validar(FTabla.Tables(0).Rows(I)("xSite")))
            ' On each new site the four plan slots are reset; a site with no FPlan row keeps all
            ' zeros and grays nothing.
            If Sitio <> SitioAnt Then
                For K = 1 To 4
                    For J = 1 To 4
                        Campos(K, J) = 0
                    Next J
                Next K

                Criterio = "Select * from FPlan Where xSite = " & Sitio
                DaP = New OleDbDataAdapter(Criterio, Db)
                FPlan.Clear()
                DaP.SelectCommand.CommandText = Criterio
                DaP.Fill(FPlan)

                If FPlan.Tables(0).Rows.Count <> 0 Then

                    Campos(1, 1) = Valor(Validar(FPlan.Tables(0).Rows(0)("xDoorStart1")))
                    Campos(1, 2) = Valor(Validar(FPlan.Tables(0).Rows(0)("xInStart1")))
                    Campos(1, 3) = Valor(Validar(FPlan.Tables(0).Rows(0)("xDoorFin1")))
                    Campos(1, 4) = Valor(Validar(FPlan.Tables(0).Rows(0)("xInFin1")))

                    Campos(2, 1) = Valor(Validar(FPlan.Tables(0).Rows(0)("xDoorStart2")))
                    Campos(2, 2) = Valor(Validar(FPlan.Tables(0).Rows(0)("xInStart2")))
                    Campos(2, 3) = Valor(Validar(FPlan.Tables(0).Rows(0)("xDoorFin2")))
                    Campos(2, 4) = Valor(Validar(FPlan.Tables(0).Rows(0)("xInFin2")))


                    Campos(3, 1) = Valor(Validar(FPlan.Tables(0).Rows(0)("xDoorStart3")))
                    Campos(3, 2) = Valor(Validar(FPlan.Tables(0).Rows(0)("xInStart3")))
                    Campos(3, 3) = Valor(Validar(FPlan.Tables(0).Rows(0)("xDoorFin3")))
                    Campos(3, 4) = Valor(Validar(FPlan.Tables(0).Rows(0)("xInFin3")))

                    Campos(4, 1) = Valor(Validar(FPlan.Tables(0).Rows(0)("xDoorStart4")))
                    Campos(4, 2) = Valor(Validar(FPlan.Tables(0).Rows(0)("xInStart4")))
                    Campos(4, 3) = Valor(Validar(FPlan.Tables(0).Rows(0)("xDoorFin4")))
                    Campos(4, 4) = Valor(Validar(FPlan.Tables(0).Rows(0)("xInFin4")))

                End If

            End If

            Puerta = Valor(Validar(FTabla.Tables(0).Rows(I)("xDoor")))
            ' Image index from characters 2-3 of xType: "101" gives "01" and image 3, "010" gives
            ' "10" and image 4, "011" gives image 5, anything else image 0.
            K = 0
            If Mid$(Trim(Validar(FTabla.Tables(0).Rows(I)("xType"))), 2, 2) = "01" Then K = 3
            If Mid$(Trim(Validar(FTabla.Tables(0).Rows(I)("xType"))), 2, 2) = "10" Then K = 4
            If Mid$(Trim(Validar(FTabla.Tables(0).Rows(I)("xType"))), 2, 2) = "11" Then K = 5

            If Sitio <> SitioAnt Then
                ' Site node key "S" plus two digits, e.g. "S03", text "03 - <site name>".
                Tvwtag = Tvw.Nodes(0).Nodes.Add("S" & Format(Valor(Validar(FTabla.Tables(0).Rows(I)("xSite"))), "00"), Format(Valor(Validar(FTabla.Tables(0).Rows(I)("xSite"))), "00") & " - " & Trim(Validar(FTabla.Tables(0).Rows(I)("xName"))))

            End If

            ' Door node key "P" plus site and door, e.g. "P0312"; it becomes the site's last
            ' child, which the input nodes below attach to.
            Tvwtag.Nodes.Add("P" & Format(Valor(Validar(FTabla.Tables(0).Rows(I)("xSite"))), "00") & Format(Valor(Validar(FTabla.Tables(0).Rows(I)("xDoor"))), "00"), Format(Valor(Validar(FTabla.Tables(0).Rows(I)("xDoor"))), "00") & " - " & Trim(Validar(FTabla.Tables(0).Rows(I)("xDescription"))), K)
            ' Every door gets inputs 1 to 8, each showing its saved tag when FInput has a nonzero
            ' one.
            For J = 1 To 8
                Pt = Format(J, "00")
                Criterio = "Select * from FInput where xSite = " & Sitio & " and xDoor = " & Valor(Validar(FTabla.Tables(0).Rows(I)("xDoor"))) & " and xInput = " & J
                Da = New OleDbDataAdapter(Criterio, Db)
                FTag.Clear()
                Da.SelectCommand.CommandText = Criterio
                Da.Fill(FTag)

                If FTag.Tables(0).Rows.Count <> 0 Then
                    If Valor(Validar(FTag.Tables(0).Rows(0)("xTag"))) <> 0 Then Pt = Pt & " - " & Cargar_Idioma(Me.Name, "Label1(1)") & " " & Format(Valor(Validar(FTag.Tables(0).Rows(0)("xTag"))), "0000")

                End If
                Swok = False
                ' A slot counts only when its start door and start input are nonzero; an input
                ' matching a start or an end is relabelled with that slot's message (11-14 for
                ' starts, 15-18 for ends) and marked for graying.
                For K = 1 To 4
                    If Campos(K, 1) <> 0 And Campos(K, 2) <> 0 Then
                        If Campos(K, 1) = Puerta And Campos(K, 2) = J Then
                            Pt = Format(J, "00") & " - " & Mensaje("Ctrl069", 11 + K - 1)
                            Swok = True
                        End If
                        If Campos(K, 3) = Puerta And Campos(K, 4) = J Then
                            Pt = Format(J, "00") & " - " & Mensaje("Ctrl069", 15 + K - 1)
                            Swok = True
                        End If
                    End If
                Next

                ' Example key for site 3, door 12, input 5: "I03125", image 1.
                TvwTx = Tvwtag.Nodes.Item(Tvwtag.Nodes.Count - 1).Nodes.Add("I" & Format(Valor(Validar(FTabla.Tables(0).Rows(I)("xSite"))), "00") & Format(Valor(Validar(FTabla.Tables(0).Rows(I)("xDoor"))), "00") & J, Pt, 1)
                If Swok Then
                    ' Gray text is what makes the node read-only in Tvw_MouseUp and
                    ' Grabar_Modificaciones.
                    TvwTx.ForeColor = Color.DarkGray
                End If
            Next

            Tvwtag.ExpandAll()
            SitioAnt = Sitio
        Next
        Db.Close()
        Tvw.EndUpdate()
        Tvw.Nodes(0).Expand()
        Flecha(Me)
        ' This raises SelectedIndexChanged, so SwCambio is cleared again below.
        ComboBox1.SelectedIndex = 0
        Tvw.Visible = True


        SwCambio = False
        Exit Sub
' Shows the tree again even if it was only partly built.
Error1:
        Db.Close()
        Flecha(Me)
        Tvw.Visible = True
        Visualizar_Error(Me.Name & " - Ini. ")
    End Sub

    ''' <summary>
    ''' Fills ComboBox1 with a blank first entry and then one entry per number up to 3000, using
    ''' "tag - name" for tags found in FTag.
    ''' </summary>
    Private Sub Cargar_Tag()
        Dim I, J, T1, T2, TagAnt As Integer
        Dim Tag As Integer
        Dim Nom As String
        ComboBox1.Items.Clear()
        ComboBox1.Items.Add("")


        Db.Open()
        Criterio = "Select * from FTag "
        ' Keeps tags that have a name or an xId other than 'FFFFFFFF'.
        Criterio = Criterio & " Where ((trim(xName) <> '' and Not IsNull(xName)) or xId <> 'FFFFFFFF')"
        Criterio = Criterio & " Order by xTag "

        Da = New OleDbDataAdapter(Criterio, Db)
        FTag.Clear()
        Da.SelectCommand.CommandText = Criterio
        Da.Fill(FTag)

        TagAnt = 0
        For I = 0 To FTag.Tables(0).Rows.Count - 1
            Tag = Valor(Validar(FTag.Tables(0).Rows(I)("xTag")))
            Nom = Trim(Validar(FTag.Tables(0).Rows(I)("xName")))

            ' Fills the gap before each listed tag with plain numbers; e.g. tags 2 and 5 give "",
            ' 1, "2 - A", 3, 4, "5 - B", 6 ... 3000, so with unique tags the index equals the tag
            ' number.
            For J = (TagAnt + 1) To (Tag - 1)
                ComboBox1.Items.Add(J)
            Next

            ComboBox1.Items.Add(Tag & " - " & Nom)
            TagAnt = Tag
        Next


        ' Nothing is added here when the last listed tag is 3000 or above.
        For I = (TagAnt + 1) To 3000
            ComboBox1.Items.Add(I)
        Next

        Db.Close()
    End Sub
    Private Sub Ctrl012_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Me.Text = Cargar_Idioma(Me.Name, Me.Name)
        Label1.Text = Cargar_Idioma(Me.Name, "Label1(1)")
        Label2.Text = Mensaje("Ctrl063", 21) & ":"

        Label3.Text = Cargar_Idioma(Me.Name, "Label1(0)")
        Label4.Text = Cargar_Idioma(Me.Name, "Label1(2)")

        Iniciar_Campos()

        Salir.Text = Cargar_Idioma(("Ctrl001"), "MAS")
        Archivo.Text = Cargar_Idioma(("Ctrl001"), "MA")

        ToolTip1.SetToolTip(btnAceptar, Cargar_Idioma(("Ctrl001"), "ME2"))
        ToolTip1.SetToolTip(btnCancelar, Cargar_Idioma(("Ctrl001"), "ME1"))
        ToolTip1.SetToolTip(btnBorrar, Cargar_Idioma(Me.Name, "Toolbar1(9)"))
        ToolTip1.SetToolTip(btnSalir, Cargar_Idioma(("Ctrl001"), "MAS"))
    End Sub

    Private Sub btnSalir_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnSalir.Click
        Me.Close()
    End Sub


    Private Sub Salir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Salir.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Iniciar_Campos runs even when the save is declined, which drops the pending edits.
    ''' </summary>
    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        Grabar_Registro()
        Iniciar_Campos()


    End Sub

    Private Sub btnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        Iniciar_Campos()
        ComboBox1.Focus()
    End Sub


    ''' <summary>
    ''' Selects the clicked node and, for an editable input, shows its site, door and input and sets
    ''' the combo to its tag.
    ''' </summary>
    Private Sub Tvw_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Tvw.MouseUp
        Dim oTreeView As TreeView
        Dim TvwT As TreeNode

        oTreeView = CType(sender, TreeView)
        TvwT = oTreeView.GetNodeAt(e.X, e.Y)

        If IsNothing(TvwT) Then Exit Sub
        Tvw.SelectedNode = TvwT
        If Mid$(TvwT.Name, 1, 1) = "S" Then
            Exit Sub
        ElseIf Mid$(TvwT.Name, 1, 1) = "P" Then
            Exit Sub
        ElseIf TvwT.ForeColor = Color.DarkGray Then
            lblSitio.Text = ""
            lblPuerta.Text = ""
            lblEntrada.Text = ""
            ComboBox1.Enabled = False
        ElseIf Mid$(TvwT.Name, 1, 1) = "I" Then
            If Mid$(TvwT.Name, 1, 1) = "I" Then
                Sitio = Valor(Mid$(TvwT.Name, 2, 2))
                Puerta = Valor(Mid$(TvwT.Name, 4, 2))
                Entrada = Valor(Mid$(TvwT.Name, 6, 1))

                lblSitio.Text = Sitio
                lblPuerta.Text = Puerta
                lblEntrada.Text = Entrada
                ComboBox1.Enabled = True
            End If

            Dim Can As Double
            Can = 0
            ' The tag is read from the node text first, so a pending unsaved edit wins over the
            ' database.
            If Len(TvwT.Text) > 4 Then
                Can = Valor(Mid$(TvwT.Text, Len(TvwT.Text) - 3, 4))
            End If

            ' With no tag in the text, the stored FInput row is used; with no row, Can stays 0.
            If Can = 0 Then

                Db.Open()
                Try
                Criterio = "Select * from FInput where xSite = " & Sitio & " and xDoor = " & Puerta & " and xInput = " & Entrada
                Da = New OleDbDataAdapter(Criterio, Db)
                FTabla.Clear()
                Da.SelectCommand.CommandText = Criterio
                Da.Fill(FTabla)

                If FTabla.Tables(0).Rows.Count <> 0 Then

                    Can = Valor(Validar(FTabla.Tables(0).Rows(0)("xTag")))
                End If
                Finally
                    Db.Close()
                End Try
            End If
            ' Each index change raises SelectedIndexChanged, rewriting the node text; the final
            ' match by value, searched from the end, sets it to the Can tag, and with no match the
            ' selection stays at -1.
            ComboBox1.SelectedIndex = 0
            For I = ComboBox1.Items.Count - 1 To 0 Step -1
                ComboBox1.SelectedIndex = -1
                If Valor(ComboBox1.Items(I)) = Can Then
                    ComboBox1.SelectedIndex = I
                    Exit For
                End If
            Next
            ComboBox1.Focus()
        End If

    End Sub


    ''' <summary>
    ''' Deletes every FInput row for all sites after confirmation, then pushes the change out or
    ''' warns, and rebuilds.
    ''' </summary>
    Private Sub btnBorrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBorrar.Click
        If MsgBox(Mensaje("General", 2), MsgBoxStyle.YesNo + MsgBoxStyle.Question, Me.Text) = MsgBoxResult.No Then Exit Sub
        Db.Open()
        Criterio = "Delete * from FInput"
        Dim Del As New OleDbCommand(Criterio, Db)
        Try
            Dim RecordsAffected As Double = Del.ExecuteNonQuery
        Finally
            Db.Close()
        End Try
        If SW_CONECTADO Then
            Grabar_Multicentral("RELENT", 0)
        Else
            MsgBox(Mensaje("Ctrl001", 32), , Me.Name)
        End If

        Iniciar_Campos()
    End Sub


    ''' <summary>
    ''' Every selection change, including ones made by code, goes through Grabar_Modificaciones.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        Grabar_Modificaciones()
    End Sub


    Private Sub Habilitar_Controles()
        btnCancelar.Enabled = True
        btnAceptar.Enabled = True
        btnBorrar.Enabled = True
        btnSalir.Enabled = True


    End Sub

    ''' <summary>
    ''' Locks the buttons during a save; Habilitar_Controles runs on both the success and error
    ''' paths.
    ''' </summary>
    Private Sub Deshabilitar_Controles()
        btnCancelar.Enabled = False
        btnAceptar.Enabled = False
        btnSalir.Enabled = False
        btnBorrar.Enabled = False
    End Sub

    Private Sub Tvw_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles Tvw.AfterSelect

    End Sub

    Private Sub Tvw_QueryContinueDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.QueryContinueDragEventArgs) Handles Tvw.QueryContinueDrag

    End Sub
End Class
