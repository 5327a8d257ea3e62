' Lets the user place each door of a chosen site into one of four zones, or leave it unassigned,
' and set a level, control value and group for each zone, all stored in the FZones and FDoor
' tables. On load it fills the site list, the per-zone combos and the saved FZones row for the
' site. It then rebuilds a tree whose five branches hold the doors by zone. Right-clicking a door
' offers menu entries that move it to another branch. Saving writes the combo values to FZones and
' then updates each door's xZone from the name of its tree node. The connection, adapter, query
' text and the SwCambio unsaved-changes flag are form fields shared by every method, so the
' methods open and close Db one after another and never overlap.
Option Strict Off
Option Explicit On
Imports System.Data.OleDb
Partial Friend Class Ctrl040
	Inherits System.Windows.Forms.Form
	Private Shared m_vb6FormDefInstance As Ctrl040
	Private Shared m_InitializingDefInstance As Boolean
	''' <summary>
	''' Shared connection used by Cargar_Combos, Cargar_Arbol, Leer_Registro, Grabar_Zonas and
	''' btnBorrar_Click, each of which opens it and closes it again before returning, so no two of
	''' them may run nested.
	''' </summary>
	Dim Db As New OleDbConnection(CONEXIONMDB)
	Dim Da As New OleDbDataAdapter
	''' <summary>
	''' Holds the FZones rows for the selected site; only the first row is read or written.
	''' </summary>
	Dim FZones As New DataSet
	''' <summary>
	''' Despite its name, Cargar_Combos fills this with the FGroups rows of the selected site, not
	''' with sites.
	''' </summary>
	Dim FSites As New DataSet
    Dim FRelOut As New DataSet
	''' <summary>
	''' Reused for each of the five door queries in Cargar_Arbol; it is cleared before every fill so
	''' the branches do not mix rows.
	''' </summary>
	Dim FTabla As New DataSet
	Dim FilaZ As DataRow
	Dim FilaR As DataRow
    Dim Criterio As String
    Dim I As Integer
	Dim SwPrim As Boolean
	''' <summary>
	''' Unsaved-changes flag, set by every combo change and every door move and cleared after
	''' loading or saving; FormClosing reads it to decide whether to offer a save.
	''' </summary>
	Dim SwCambio As Boolean

	''' <summary>
	''' Lazily creates a single default instance and creates a new one if the previous one has been
	''' disposed; the initializing flag is raised only while the constructor runs.
	''' </summary>
	Public Shared Property DefInstance() As Ctrl040
		Get
			If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
				m_InitializingDefInstance = True
				m_vb6FormDefInstance = New Ctrl040()
				m_InitializingDefInstance = False
			End If
			DefInstance = m_vb6FormDefInstance
		End Get
		Set(ByVal Value As Ctrl040)
			m_vb6FormDefInstance = Value
		End Set
	End Property
	
    ''' <summary>
    ''' Closing is never cancelled: Grabar_Zonas still asks for confirmation, and if the user
    ''' declines or validation fails the form closes without saving.
    ''' </summary>
    Private Sub Ctrl040_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If SwCambio = True Then
            Grabar_Zonas()
        End If
    End Sub
	
	''' <summary>
	''' Sets the captions, tooltips and menu texts from the language tables, then loads the data.
	''' The sites must be loaded first because Cargar_Combos and Leer_Registro filter by the site
	''' code taken from ComboSites.Text.
	''' </summary>
	Private Sub Ctrl040_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Me.Text = Cargar_Idioma("Ctrl001", "MAZ")
        ToolTip1.SetToolTip(Command3, Cargar_Idioma("Ctrl009", "Toolbar1(6)"))
        ToolTip1.SetToolTip(Command2, Cargar_Idioma("Ctrl009", "Command8"))
        ToolTip1.SetToolTip(btnBorrar, Cargar_Idioma(Me.Name, "Command3"))
		Label1.Text = Mensaje("Ctrl063", 21) & ":"
		GroupBox1.Text = Cargar_Idioma(Me.Name, "Label2")
		GroupBox2.Text = Cargar_Idioma(Me.Name, "Label3")
		GroupBox3.Text = Cargar_Idioma(Me.Name, "Label4")
		GroupBox4.Text = Cargar_Idioma(Me.Name, "Label5")
		Label6.Text = Cargar_Idioma(Me.Name, "Label6") & " " & Mensaje(Me.Name, 10)
		Label7.Text = Cargar_Idioma(Me.Name, "Label7")
		Label8.Text = Cargar_Idioma(Me.Name, "Label8")
		Label9.Text = Cargar_Idioma(Me.Name, "Label6") & " " & Mensaje(Me.Name, 11)
		Label10.Text = Cargar_Idioma(Me.Name, "Label7")
		Label11.Text = Cargar_Idioma(Me.Name, "Label8")
		Label12.Text = Cargar_Idioma(Me.Name, "Label6") & " " & Mensaje(Me.Name, 12)
		Label13.Text = Cargar_Idioma(Me.Name, "Label7")
		Label14.Text = Cargar_Idioma(Me.Name, "Label8")
		Label15.Text = Cargar_Idioma(Me.Name, "Label6") & " " & Mensaje(Me.Name, 13)
		Label16.Text = Cargar_Idioma(Me.Name, "Label7")
		Label17.Text = Cargar_Idioma(Me.Name, "Label8")
		Mnu.Items(0).Text = Cargar_Idioma(Me.Name, "M1")
		Mnu.Items(1).Text = Cargar_Idioma(Me.Name, "M2")
		Mnu.Items(2).Text = Cargar_Idioma(Me.Name, "M3")
		Mnu.Items(3).Text = Cargar_Idioma(Me.Name, "M4")
		Mnu.Items(4).Text = Cargar_Idioma(Me.Name, "M5")

		Salir.Text = Cargar_Idioma("Ctrl001", "MAS")
		Archivo.Text = Cargar_Idioma("Ctrl001", "MA")

        SwCambio = False
        ' Setting ComboSites.SelectedIndex inside Cargar_Sitios raises
        ' ComboBox2_SelectedIndexChanged, so Leer_Registro already runs once here before the
        ' explicit calls below.
        Cargar_Sitios()

        Cargar_Combos()

        Leer_Registro()

	End Sub
	
	''' <summary>
	''' Rebuilds the twelve per-zone combos: levels 1 to 3, control values 1 to 4, and the groups of
	''' the current site, each defaulting to its first entry. Leer_Registro later overrides these
	''' defaults with the saved values.
	''' </summary>
	Private Sub Cargar_Combos()
		ComboNivel1.Items.Clear()
        ComboControlZona1.Items.Clear()
        ComboGrupo1.Items.Clear()
		ComboNivel2.Items.Clear()
        ComboControlZona2.Items.Clear()
        ComboGrupo2.Items.Clear()
		ComboNivel3.Items.Clear()
        ComboControlZona3.Items.Clear()
        ComboGrupo3.Items.Clear()
		ComboNivel4.Items.Clear()
        ComboControlZona4.Items.Clear()
        ComboGrupo4.Items.Clear()
		
        ComboNivel1.Items.Add("1")
        ComboNivel1.Items.Add("2")
        ComboNivel1.Items.Add("3")

        ComboNivel2.Items.Add("1")
        ComboNivel2.Items.Add("2")
        ComboNivel2.Items.Add("3")

        ComboNivel3.Items.Add("1")
        ComboNivel3.Items.Add("2")
        ComboNivel3.Items.Add("3")

        ComboNivel4.Items.Add("1")
        ComboNivel4.Items.Add("2")
        ComboNivel4.Items.Add("3")
		ComboNivel1.SelectedIndex = 0
		ComboNivel2.SelectedIndex = 0
		ComboNivel3.SelectedIndex = 0
		ComboNivel4.SelectedIndex = 0
		
        ComboControlZona1.Items.Add("1")
        ComboControlZona1.Items.Add("2")
        ComboControlZona1.Items.Add("3")
        ComboControlZona1.Items.Add("4")
        ComboControlZona2.Items.Add("1")
        ComboControlZona2.Items.Add("2")
        ComboControlZona2.Items.Add("3")
        ComboControlZona2.Items.Add("4")
        ComboControlZona3.Items.Add("1")
        ComboControlZona3.Items.Add("2")
        ComboControlZona3.Items.Add("3")
        ComboControlZona3.Items.Add("4")
        ComboControlZona4.Items.Add("1")
        ComboControlZona4.Items.Add("2")
        ComboControlZona4.Items.Add("3")
        ComboControlZona4.Items.Add("4")
        ComboControlZona1.SelectedIndex = 0
        ComboControlZona2.SelectedIndex = 0
        ComboControlZona3.SelectedIndex = 0
        ComboControlZona4.SelectedIndex = 0

        ' A blank first entry lets a zone have no group, and it is the default selection at index
        ' 0.
        ComboGrupo1.Items.Add("")
        ComboGrupo2.Items.Add("")
        ComboGrupo3.Items.Add("")
        ComboGrupo4.Items.Add("")

        Db.Open()
        ' Groups are read for the site in ComboSites.Text and shown as "code - name".
        ' Leer_Registro then matches these entries against the stored group code through Valor.
        Criterio = "Select * from FGroups Where xSite = " & Valor(ComboSites.Text) & "  Order by xGroups"
        Da = New OleDbDataAdapter(Criterio, Db)
        FSites.Clear()
        Da.SelectCommand.CommandText = Criterio
        Da.Fill(FSites)
        For I = 0 To FSites.Tables(0).Rows.Count - 1
            ComboGrupo1.Items.Add(Valor(Validar(FSites.Tables(0).Rows(I).Item("xGroups"))) & " - " & Trim(Validar(FSites.Tables(0).Rows(I).Item("xName"))))
            ComboGrupo2.Items.Add(Valor(Validar(FSites.Tables(0).Rows(I).Item("xGroups"))) & " - " & Trim(Validar(FSites.Tables(0).Rows(I).Item("xName"))))
            ComboGrupo3.Items.Add(Valor(Validar(FSites.Tables(0).Rows(I).Item("xGroups"))) & " - " & Trim(Validar(FSites.Tables(0).Rows(I).Item("xName"))))
            ComboGrupo4.Items.Add(Valor(Validar(FSites.Tables(0).Rows(I).Item("xGroups"))) & " - " & Trim(Validar(FSites.Tables(0).Rows(I).Item("xName"))))
        Next I
        Db.Close()

        ComboGrupo1.SelectedIndex = 0
        ComboGrupo2.SelectedIndex = 0
        ComboGrupo3.SelectedIndex = 0
        ComboGrupo4.SelectedIndex = 0
	End Sub

    ''' <summary>
    ''' Fills the site list from FSites in site order, showing each site as "code - name". Its local
    ''' connection, adapter and dataset shadow the form fields, so the work here does not disturb
    ''' the shared objects.
    ''' </summary>
    Private Sub Cargar_Sitios()
        Dim Db As New OleDbConnection(CONEXIONMDB)
        Dim Da As New OleDbDataAdapter
        Dim FSites As New DataSet
        Dim Criterio As String
        Dim I As Integer

        ComboSites.Items.Clear()
        Db.Open()
        Criterio = "Select * from FSites Order by xSite "
        Da = New OleDbDataAdapter(Criterio, Db)
        FSites.Clear()
        Da.SelectCommand.CommandText = Criterio
        Da.Fill(FSites)
        For I = 0 To FSites.Tables(0).Rows.Count - 1
            ComboSites.Items.Add(Valor(Validar(FSites.Tables(0).Rows(I).Item("xSite"))) & " - " & Trim(Validar(FSites.Tables(0).Rows(I).Item("xName"))))
        Next I
        Db.Close()
        ' At least one site must exist, or setting index 0 throws. Changing the index from -1 to 0
        ' raises the site-changed handler, which calls Leer_Registro.
        ComboSites.SelectedIndex = 0

    End Sub

    ''' <summary>
    ''' Rebuilds the tree for the selected site under one root node. The root has five branches in a
    ''' fixed order: unassigned, then zones 1 to 4. Each branch lists the doors whose xZone matches
    ''' it, leaving out doors of type '000' and doors numbered 31 or higher. Any database error
    ''' jumps to the handler, which restores the tree's visibility and shows the message.
    ''' </summary>
    Private Sub Cargar_Arbol()
        Dim N As System.Windows.Forms.TreeNode
        Dim I As Double
        Dim ImgI As Integer
        Dim FilaN As Integer
        Dim FilaE As Integer
        Dim FilaC As Integer
        Dim FilaT As Integer
        Dim FilaS As Integer

        Tvw.Visible = False
        Tvw.Nodes.Clear()
        Tvw.ImageList = imgl1
        Tvw.Nodes.Add(Mensaje(Me.Name, 9))
        On Error GoTo LlenarArbol_Error
        Err.Clear()
        Db.Open()
        ImgI = 6
        ' Branch 0 collects doors with a null or zero xZone. Its position as Nodes(0) under the
        ' root is what M5_Click relies on.
        N = Tvw.Nodes(0).Nodes.Add("PN0", Mensaje(Me.Name, 14), ImgI)
        Criterio = "Select * from FDoor where xSite = " & Valor(ComboSites.Text) & " and xType <> '000' and (Isnull(xZone) or xZone = 0) and xDoor < 31 order by xZone, xDoor "
        Da = New OleDbDataAdapter(Criterio, Db)
        FTabla.Clear()
        Da.SelectCommand.CommandText = Criterio
        Da.Fill(FTabla)
        For I = 0 To FTabla.Tables(0).Rows.Count - 1
            ImgI = 5
            ' Door node names are "PN", then the zone digit, then the two-digit door number. For
            ' example, door 7 in the unassigned branch becomes "PN007" with text "07 -
            ' description". Because doors stop at 30, the number always fits in two digits, and
            ' Grabar_Zonas and the move handlers parse these fixed positions.
            N.Nodes.Add("PN0" & Format(Valor(Validar(FTabla.Tables(0).Rows(I).Item("xDoor"))), "00"), Format(Valor(Validar(FTabla.Tables(0).Rows(I).Item("xDoor"))), "00") & " - " & Trim(Validar(FTabla.Tables(0).Rows(I).Item("xDescription"))), ImgI)
        Next I
        N.ExpandAll()

        ImgI = 6
        ' Zone branch headers are named "PN1" to "PN4" and are only three characters long.
        ' Tvw_MouseDown uses that length to tell them apart from door nodes.
        N = Tvw.Nodes(0).Nodes.Add("PN1", Mensaje(Me.Name, 10), ImgI)
        Criterio = "Select * from FDoor where xSite = " & Valor(ComboSites.Text) & " and xType <> '000' and xZone = 1 and xDoor < 31 order by xZone, xDoor "
        Da = New OleDbDataAdapter(Criterio, Db)
        FTabla.Clear()
        Da.SelectCommand.CommandText = Criterio
        Da.Fill(FTabla)
        For I = 0 To FTabla.Tables(0).Rows.Count - 1
            ImgI = 5
            N.Nodes.Add("PN1" & Format(Valor(Validar(FTabla.Tables(0).Rows(I).Item("xDoor"))), "00"), Format(Valor(Validar(FTabla.Tables(0).Rows(I).Item("xDoor"))), "00") & " - " & Trim(Validar(FTabla.Tables(0).Rows(I).Item("xDescription"))), ImgI)
        Next I
        N.ExpandAll()

        ImgI = 6
        N = Tvw.Nodes(0).Nodes.Add("PN2", Mensaje(Me.Name, 11), ImgI)
        Criterio = "Select * from FDoor where xSite = " & Valor(ComboSites.Text) & " and xType <> '000' and xZone = 2 and xDoor < 31 order by xZone, xDoor "
        Da = New OleDbDataAdapter(Criterio, Db)
        FTabla.Clear()
        Da.SelectCommand.CommandText = Criterio
        Da.Fill(FTabla)
        For I = 0 To FTabla.Tables(0).Rows.Count - 1
            ImgI = 5
            N.Nodes.Add("PN2" & Format(Valor(Validar(FTabla.Tables(0).Rows(I).Item("xDoor"))), "00"), Format(Valor(Validar(FTabla.Tables(0).Rows(I).Item("xDoor"))), "00") & " - " & Trim(Validar(FTabla.Tables(0).Rows(I).Item("xDescription"))), ImgI)
        Next I
        N.ExpandAll()

        ImgI = 6
        N = Tvw.Nodes(0).Nodes.Add("PN3", Mensaje(Me.Name, 12), ImgI)
        Criterio = "Select * from FDoor where xSite = " & Valor(ComboSites.Text) & " and xType <> '000' and xZone = 3 and xDoor < 31 order by xZone, xDoor "
        Da = New OleDbDataAdapter(Criterio, Db)
        FTabla.Clear()
        Da.SelectCommand.CommandText = Criterio
        Da.Fill(FTabla)
        For I = 0 To FTabla.Tables(0).Rows.Count - 1
            ImgI = 5
            N.Nodes.Add("PN3" & Format(Valor(Validar(FTabla.Tables(0).Rows(I).Item("xDoor"))), "00"), Format(Valor(Validar(FTabla.Tables(0).Rows(I).Item("xDoor"))), "00") & " - " & Trim(Validar(FTabla.Tables(0).Rows(I).Item("xDescription"))), ImgI)
        Next I
        N.ExpandAll()

        ImgI = 6
        N = Tvw.Nodes(0).Nodes.Add("PN4", Mensaje(Me.Name, 13), ImgI)
        Criterio = "Select * from FDoor where xSite = " & Valor(ComboSites.Text) & " and xType <> '000' and xZone = 4 and xDoor < 31 order by xZone, xDoor "
        Da = New OleDbDataAdapter(Criterio, Db)
        FTabla.Clear()
        Da.SelectCommand.CommandText = Criterio
        Da.Fill(FTabla)
        For I = 0 To FTabla.Tables(0).Rows.Count - 1
            ImgI = 5
            N.Nodes.Add("PN4" & Format(Valor(Validar(FTabla.Tables(0).Rows(I).Item("xDoor"))), "00"), Format(Valor(Validar(FTabla.Tables(0).Rows(I).Item("xDoor"))), "00") & " - " & Trim(Validar(FTabla.Tables(0).Rows(I).Item("xDescription"))), ImgI)
        Next I
        N.ExpandAll()

        ' Expanding the root and every branch keeps all door nodes reachable for the nested loop
        ' that saves the tree.
        Tvw.Nodes(0).ExpandAll()
        Db.Close()
        Tvw.EndUpdate()
        Flecha(Me)
        Tvw.Visible = True
        Exit Sub

' The tree is made visible again even after a failure, so the user is never left with a hidden
' control.
LlenarArbol_Error:
        Db.Close()
        Tvw.EndUpdate()
        Tvw.Visible = True
        MsgBox("Tree Zones: " & Err.Description, MsgBoxStyle.Information, Err.Number)

    End Sub
	
    ''' <summary>
    ''' Reloads the screen for the current site: it resets the combos, selects the saved values if
    ''' an FZones row exists, and rebuilds the tree. If no row exists, the combos keep their
    ''' first-entry defaults.
    ''' </summary>
    Private Sub Leer_Registro()
        Dim i As Integer

        ' Rebuilding the combos here means a site change also refreshes the group lists for the
        ' new site.
        Cargar_Combos()
        Db.Open()
        Criterio = "Select * from FZones Where xSite = " & Valor(ComboSites.Text)
        Da = New OleDb.OleDbDataAdapter(Criterio, Db)
        FZones.Clear()
        Da.SelectCommand.CommandText = Criterio
        Da.Fill(FZones)
        If Not FZones.Tables(0).Rows.Count = 0 Then
            ' Each loop clears the selection and then selects the first item whose value equals
            ' the stored field. For example, a stored xLebelZone1 of 2 selects index 1. If nothing
            ' matches, the combo is left with no selection.
            For I = 0 To ComboNivel1.Items.Count - 1
                ComboNivel1.SelectedIndex = -1
                If Valor(ComboNivel1.Items(I)) = Valor(Validar(FZones.Tables(0).Rows(0).Item("xLebelZone1"))) Then
                    ComboNivel1.SelectedIndex = I
                    Exit For
                End If
            Next I
            For I = 0 To ComboNivel2.Items.Count - 1
                ComboNivel2.SelectedIndex = -1
                If Valor(ComboNivel2.Items(I)) = Valor(Validar(FZones.Tables(0).Rows(0).Item("xLebelZone2"))) Then
                    ComboNivel2.SelectedIndex = I
                    Exit For
                End If
            Next I
            For I = 0 To ComboNivel3.Items.Count - 1
                ComboNivel3.SelectedIndex = -1
                If Valor(ComboNivel3.Items(I)) = Valor(Validar(FZones.Tables(0).Rows(0).Item("xLebelZone3"))) Then
                    ComboNivel3.SelectedIndex = I
                    Exit For
                End If
            Next I
            For I = 0 To ComboNivel4.Items.Count - 1
                ComboNivel4.SelectedIndex = -1
                If Valor(ComboNivel4.Items(I)) = Valor(Validar(FZones.Tables(0).Rows(0).Item("xLebelZone4"))) Then
                    ComboNivel4.SelectedIndex = I
                    Exit For
                End If
            Next I

            For I = 0 To ComboControlZona1.Items.Count - 1
                ComboControlZona1.SelectedIndex = -1
                If Valor(ComboControlZona1.Items(I)) = Valor(Validar(FZones.Tables(0).Rows(0).Item("xCtrlZone1"))) Then
                    ComboControlZona1.SelectedIndex = I
                    Exit For
                End If
            Next I
            For I = 0 To ComboControlZona2.Items.Count - 1
                ComboControlZona2.SelectedIndex = -1
                If Valor(ComboControlZona2.Items(I)) = Valor(Validar(FZones.Tables(0).Rows(0).Item("xCtrlZone2"))) Then
                    ComboControlZona2.SelectedIndex = I
                    Exit For
                End If
            Next I
            For I = 0 To ComboControlZona3.Items.Count - 1
                ComboControlZona3.SelectedIndex = -1
                If Valor(ComboControlZona3.Items(I)) = Valor(Validar(FZones.Tables(0).Rows(0).Item("xCtrlZone3"))) Then
                    ComboControlZona3.SelectedIndex = I
                    Exit For
                End If
            Next I
            For I = 0 To ComboControlZona4.Items.Count - 1
                ComboControlZona4.SelectedIndex = -1
                If Valor(ComboControlZona4.Items(I)) = Valor(Validar(FZones.Tables(0).Rows(0).Item("xCtrlZone4"))) Then
                    ComboControlZona4.SelectedIndex = I
                    Exit For
                End If
            Next I

            ' Group items read "code - name", so a match depends on Valor producing the same
            ' number for the item text as for the stored group code.
            For I = 0 To ComboGrupo1.Items.Count - 1
                ComboGrupo1.SelectedIndex = -1
                If Valor(ComboGrupo1.Items(I)) = Valor(Validar(FZones.Tables(0).Rows(0).Item("xGroup1"))) Then
                    ComboGrupo1.SelectedIndex = I
                    Exit For
                End If
            Next I
            For I = 0 To ComboGrupo2.Items.Count - 1
                ComboGrupo2.SelectedIndex = -1
                If Valor(ComboGrupo2.Items(I)) = Valor(Validar(FZones.Tables(0).Rows(0).Item("xGroup2"))) Then
                    ComboGrupo2.SelectedIndex = I
                    Exit For
                End If
            Next I
            For I = 0 To ComboGrupo3.Items.Count - 1
                ComboGrupo3.SelectedIndex = -1
                If Valor(ComboGrupo3.Items(I)) = Valor(Validar(FZones.Tables(0).Rows(0).Item("xGroup3"))) Then
                    ComboGrupo3.SelectedIndex = I
                    Exit For
                End If
            Next I
            For I = 0 To ComboGrupo4.Items.Count - 1
                ComboGrupo4.SelectedIndex = -1
                If Valor(ComboGrupo4.Items(I)) = Valor(Validar(FZones.Tables(0).Rows(0).Item("xGroup4"))) Then
                    ComboGrupo4.SelectedIndex = I
                    Exit For
                End If
            Next I

        End If
        Db.Close()
        Cargar_Arbol()
        ' Selecting values in code fires every combo's SelectedIndexChanged handler and sets
        ' SwCambio, so the flag is cleared only after all loading is done.
        SwCambio = False
    End Sub
	
    ''' <summary>
    ''' Asks for confirmation and checks that no two zones share both a control value and a group.
    ''' It then inserts or updates the site's FZones row and writes each door's zone from the tree.
    ''' Pro records the last step reached so the error message can name where a failure happened.
    ''' </summary>
    Private Sub Grabar_Zonas()
        Dim FComand As System.Data.OleDb.OleDbCommand
        Dim Pro As String
        Dim hNodo As System.Windows.Forms.TreeNode
        Dim hNodo1 As System.Windows.Forms.TreeNode
        Dim hNodo2 As System.Windows.Forms.TreeNode
        Dim ActPuerta As Double
        Dim N As Integer

        On Error GoTo FGrab_Error
        If MsgBox(Mensaje("General", 105), MsgBoxStyle.YesNo Or MsgBoxStyle.Question, Me.Text) = MsgBoxResult.No Then
            Exit Sub
        End If

        ' Checks zones pairwise: 1 against 2, 3 and 4; 2 against 3 and 4; 3 against 4. For
        ' example, zones 1 and 3 both with control 2 and group 5 show message 15, focus zone 1 and
        ' save nothing. A pair is skipped when the earlier zone's control value reads as 0.
        If Not Valor(ComboControlZona1.Text) = 0 Then
            If Valor(ComboControlZona1.Text) = Valor(ComboControlZona2.Text) And Valor(ComboGrupo1.Text) = Valor(ComboGrupo2.Text) Then
                MsgBox(Mensaje(Me.Name, 15))
                ComboControlZona1.Focus()
                Exit Sub
            End If
            If Valor(ComboControlZona1.Text) = Valor(ComboControlZona3.Text) And Valor(ComboGrupo1.Text) = Valor(ComboGrupo3.Text) Then
                MsgBox(Mensaje(Me.Name, 15))
                ComboControlZona1.Focus()
                Exit Sub
            End If
            If Valor(ComboControlZona1.Text) = Valor(ComboControlZona4.Text) And Valor(ComboGrupo1.Text) = Valor(ComboGrupo4.Text) Then
                MsgBox(Mensaje(Me.Name, 15))
                ComboControlZona1.Focus()
                Exit Sub
            End If
        End If
        If Not Valor(ComboControlZona2.Text) = 0 Then
            If Valor(ComboControlZona2.Text) = Valor(ComboControlZona3.Text) And Valor(ComboGrupo2.Text) = Valor(ComboGrupo3.Text) Then
                MsgBox(Mensaje(Me.Name, 15))
                ComboControlZona2.Focus()
                Exit Sub
            End If
            If Valor(ComboControlZona2.Text) = Valor(ComboControlZona4.Text) And Valor(ComboGrupo2.Text) = Valor(ComboGrupo4.Text) Then
                MsgBox(Mensaje(Me.Name, 15))
                ComboControlZona2.Focus()
                Exit Sub
            End If
        End If
        If Not Valor(ComboControlZona3.Text) = 0 Then
            If Valor(ComboControlZona3.Text) = Valor(ComboControlZona4.Text) And Valor(ComboGrupo3.Text) = Valor(ComboGrupo4.Text) Then
                MsgBox(Mensaje(Me.Name, 15))
                ComboControlZona3.Focus()
                Exit Sub
            End If
        End If
        Pro = "01"
        Reloj(Me)
        ' Buttons are disabled only after validation has passed. This is why the early exits above
        ' need no re-enabling, while the error handler does re-enable them.
        Deshabilitar_Controles()
        Db.Open()
        Pro = "02"
        Criterio = "Select * from FZones where xSite = " & Valor(ComboSites.Text)
        Da = New OleDbDataAdapter(Criterio, Db)
        FZones.Clear()
        Pro = "03"
        Da.SelectCommand.CommandText = Criterio
        ' The command builder derives the insert and update statements from the select. Generating
        ' the update statement needs the select to return key information for FZones.
        Dim commandBuilder As OleDbCommandBuilder = New OleDbCommandBuilder(Da)
        Da.UpdateCommand = commandBuilder.GetUpdateCommand()
        Da.InsertCommand = commandBuilder.GetInsertCommand()
        Pro = "04"
        Da.Fill(FZones)
        ' With no saved row, a detached new row is filled and added below, so Update inserts it;
        ' otherwise the first row is edited in place and Update issues an update.
        If FZones.Tables(0).Rows.Count = 0 Then
            FilaZ = FZones.Tables(0).NewRow
        Else
            FilaZ = FZones.Tables(0).Rows(0)
        End If
        Pro = "05"
        FilaZ.Item("xSite") = Valor(ComboSites.Text)
        Pro = "06"
        FilaZ.Item("xLebelZone1") = Valor(ComboNivel1.Text)
        FilaZ.Item("xLebelZone2") = Valor(ComboNivel2.Text)
        FilaZ.Item("xLebelZone3") = Valor(ComboNivel3.Text)
        FilaZ.Item("xLebelZone4") = Valor(ComboNivel4.Text)
        Pro = "07"
        FilaZ.Item("xCtrlZone1") = Valor(ComboControlZona1.Text)
        FilaZ.Item("xCtrlZone2") = Valor(ComboControlZona2.Text)
        FilaZ.Item("xCtrlZone3") = Valor(ComboControlZona3.Text)
        FilaZ.Item("xCtrlZone4") = Valor(ComboControlZona4.Text)
        Pro = "08"
        FilaZ.Item("xGroup1") = Valor(ComboGrupo1.Text)
        FilaZ.Item("xGroup2") = Valor(ComboGrupo2.Text)
        FilaZ.Item("xGroup3") = Valor(ComboGrupo3.Text)
        FilaZ.Item("xGroup4") = Valor(ComboGrupo4.Text)

        Pro = "09"
        If FZones.Tables(0).Rows.Count = 0 Then
            FZones.Tables(0).Rows.Add(FilaZ)
        End If
        Pro = "10"
        Da.Update(FZones)

        Pro = "25"
        Db.Close()
        Pro = "26"

        Pro = "27"
        Db.Open()
        Pro = "28"
        ' Walks root, then zone branches, then door nodes. Only third-level nodes whose names
        ' start with "PN" are treated as doors.
        For Each hNodo In Tvw.Nodes
            For Each hNodo1 In hNodo.Nodes
                For Each hNodo2 In hNodo1.Nodes
                    If Mid(hNodo2.Name, 1, 2) = "PN" Then
                        ' The zone digit and the door number come from fixed positions in the node
                        ' name. For example, "PN215" sets xZone 2 for door 15 of the selected
                        ' site, and a door moved back to the unassigned branch gets xZone 0.
                        Criterio = "Update FDoor Set xZone = " & Valor(Mid(hNodo2.Name, 3, 1)) & " Where xSite = " & Valor(ComboSites.Text) & " and xDoor = " & Valor(Mid(hNodo2.Name, 4, 2))
                        FComand = New OleDbCommand(Criterio, Db)
                        Pro = "09" & hNodo2.Text
                        ActPuerta = FComand.ExecuteNonQuery
                    End If
                Next
            Next
        Next
        Db.Close()

        Flecha(Me)
        ' When SW_CONECTADO is false, the change is saved locally and the user is shown message 32
        ' instead of Grabar_Central being called.
        If SW_CONECTADO = True Then
            Grabar_Central("ZONAS", Valor(ComboSites.Text), 0)
        Else
            MsgBox(Mensaje("Ctrl001", 32), , Me.Name)
        End If

        SwCambio = False
        Habilitar_Controles()
        Exit Sub
' On any error, the buttons and cursor are restored and the message shows the Pro step. Changes
' already written before the failure remain, and SwCambio stays set.
FGrab_Error:
        Habilitar_Controles()
        Flecha(Me)
        MsgBox("Grab. Zones: " & Err.Description & " Process: " & Pro, MsgBoxStyle.Information, Err.Number & " " & N)
        Db.Close()
    End Sub
	
    ''' <summary>
    ''' Closing runs Ctrl040_FormClosing, which offers to save pending changes.
    ''' </summary>
    Private Sub Salir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Salir.Click
        Me.Close()
    End Sub
	
    ''' <summary>
    ''' Changing the site reloads its combos and tree and discards any unsaved moves or selections
    ''' for the previous site.
    ''' </summary>
    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboSites.SelectedIndexChanged
        Leer_Registro()
    End Sub
	
    ''' <summary>
    ''' After confirmation, deletes the site's FZones row and resets xZone to 0 for every door of
    ''' the site. This reset also covers doors the tree does not show. The screen is then reloaded,
    ''' and Leer_Registro clears the unsaved flag.
    ''' </summary>
    Private Sub btnBorrar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBorrar.Click
        Dim FComand As System.Data.OleDb.OleDbCommand
        Dim ActPuerta As Double

        If MsgBox(Mensaje("General", 2), MsgBoxStyle.YesNo Or MsgBoxStyle.Question, Me.Text) = MsgBoxResult.No Then
            Exit Sub
        End If
        Db.Open()

        Criterio = "Delete from FZones Where xSite = " & Valor(ComboSites.Text)
        FComand = New OleDbCommand(Criterio, Db)
        ActPuerta = FComand.ExecuteNonQuery

        ' Resetting every door to zone 0 puts them all in the unassigned branch when Leer_Registro
        ' rebuilds the tree.
        Criterio = "Update FDoor set xZone = 0 Where xSite = " & Valor(ComboSites.Text)
        FComand = New OleDbCommand(Criterio, Db)
        ActPuerta = FComand.ExecuteNonQuery
        Db.Close()

        If SW_CONECTADO = True Then
            Grabar_Central("ZONAS", Valor(ComboSites.Text), 0)
        Else
            MsgBox(Mensaje("Ctrl001", 32), , Me.Text)
        End If
        Leer_Registro()
    End Sub
	
    ''' <summary>
    ''' On a right click, selects the node under the cursor and opens the move menu, but only for
    ''' door nodes, whose names start with "PN" and are longer than the three-character branch
    ''' headers.
    ''' </summary>
    Private Sub Tvw_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Tvw.MouseDown
        Dim S As String

        On Error Resume Next
        If e.Button = System.Windows.Forms.MouseButtons.Right Then
            If Not Tvw.GetNodeAt(e.X, e.Y) Is Nothing Then
                Tvw.SelectedNode = Tvw.GetNodeAt(e.X, e.Y)
            End If
            If Mid(Tvw.SelectedNode.Name, 1, 2) = "PN" And Len(Tvw.SelectedNode.Name) > 3 Then
                M1.Visible = True
                M2.Visible = True
                M3.Visible = True
                M4.Visible = True
                M5.Visible = True
                ' The third character of the name is the door's current zone, and the matching
                ' menu entry is hidden so a door cannot be moved to where it already is. Zones 1
                ' to 4 hide M1 to M4, and zone 0 hides M5.
                If Valor(Mid(Trim(Tvw.SelectedNode.Name), 3, 1)) = 1 Then
                    M1.Visible = False
                End If
                If Valor(Mid(Trim(Tvw.SelectedNode.Name), 3, 1)) = 2 Then
                    M2.Visible = False
                End If
                If Valor(Mid(Trim(Tvw.SelectedNode.Name), 3, 1)) = 3 Then
                    M3.Visible = False
                End If
                If Valor(Mid(Trim(Tvw.SelectedNode.Name), 3, 1)) = 4 Then
                    M4.Visible = False
                End If
                If Valor(Mid(Trim(Tvw.SelectedNode.Name), 3, 1)) = 0 Then
                    M5.Visible = False
                End If
                Mnu.Show(Tvw, New System.Drawing.Point(e.X, e.Y))
            End If
        End If
    End Sub
	
    ''' <summary>
    ''' Moves the selected door into zone 1, which is Nodes(1) under the root. It keeps the text and
    ''' renames the node, so "PN007" becomes "PN107". The new node is appended at the end of the
    ''' branch, and nothing is written until Grabar_Zonas runs.
    ''' </summary>
    Private Sub M1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles M1.Click
        Dim CodOb As Double
        Dim NomTit As String
        Dim Nodo As System.Windows.Forms.TreeNode
        Dim ImgI As Integer

        ' Only five-character names, "PN" plus a zone digit plus a two-digit door, are door nodes;
        ' any other name is ignored.
        If Not Len(Tvw.SelectedNode.Name) = 5 Then
            Exit Sub
        End If
        CodOb = Valor(Mid(Tvw.SelectedNode.Name, 4, 2))
        NomTit = Tvw.SelectedNode.Text
        Tvw.SelectedNode.Remove()
        ImgI = 5
        Nodo = Tvw.Nodes(0).Nodes(1)
        Nodo.Nodes.Add("PN1" & Format(CodOb, "00"), NomTit, ImgI)
        SwCambio = True
    End Sub

    ''' <summary>
    ''' Same move as M1_Click, but into zone 2, which is Nodes(2) under the root, with the name
    ''' prefix "PN2".
    ''' </summary>
    Private Sub M2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles M2.Click
        Dim CodOb As Double
        Dim NomTit As String
        Dim Nodo As System.Windows.Forms.TreeNode
        Dim ImgI As Integer

        If Not Len(Tvw.SelectedNode.Name) = 5 Then
            Exit Sub
        End If
        CodOb = Valor(Mid(Tvw.SelectedNode.Name, 4, 2))
        NomTit = Tvw.SelectedNode.Text
        Tvw.SelectedNode.Remove()
        ImgI = 5
        Nodo = Tvw.Nodes(0).Nodes(2)
        Nodo.Nodes.Add("PN2" & Format(CodOb, "00"), NomTit, ImgI)
        SwCambio = True
    End Sub

    ''' <summary>
    ''' Same move as M1_Click, but into zone 3, which is Nodes(3) under the root, with the name
    ''' prefix "PN3".
    ''' </summary>
    Private Sub M3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles M3.Click
        Dim CodOb As Double
        Dim NomTit As String
        Dim Nodo As System.Windows.Forms.TreeNode
        Dim ImgI As Integer

        If Not Len(Tvw.SelectedNode.Name) = 5 Then
            Exit Sub
        End If
        CodOb = Valor(Mid(Tvw.SelectedNode.Name, 4, 2))
        NomTit = Tvw.SelectedNode.Text
        Tvw.SelectedNode.Remove()
        ImgI = 5
        Nodo = Tvw.Nodes(0).Nodes(3)
        Nodo.Nodes.Add("PN3" & Format(CodOb, "00"), NomTit, ImgI)
        SwCambio = True
    End Sub

    ''' <summary>
    ''' Same move as M1_Click, but into zone 4, which is Nodes(4) under the root, with the name
    ''' prefix "PN4".
    ''' </summary>
    Private Sub M4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles M4.Click
        Dim CodOb As Double
        Dim NomTit As String
        Dim Nodo As System.Windows.Forms.TreeNode
        Dim ImgI As Integer

        If Not Len(Tvw.SelectedNode.Name) = 5 Then
            Exit Sub
        End If
        CodOb = Valor(Mid(Tvw.SelectedNode.Name, 4, 2))
        NomTit = Tvw.SelectedNode.Text
        Tvw.SelectedNode.Remove()

        ImgI = 5
        Nodo = Tvw.Nodes(0).Nodes(4)
        Nodo.Nodes.Add("PN4" & Format(CodOb, "00"), NomTit, ImgI)
        SwCambio = True
    End Sub

    ''' <summary>
    ''' Returns the selected door to the unassigned branch, which is Nodes(0) under the root,
    ''' renaming it with the prefix "PN0" so saving writes xZone 0.
    ''' </summary>
    Private Sub M5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles M5.Click
        Dim CodOb As Double
        Dim NomTit As String
        Dim Nodo As System.Windows.Forms.TreeNode
        Dim ImgI As Integer

        If Not Len(Tvw.SelectedNode.Name) = 5 Then
            Exit Sub
        End If

        CodOb = Valor(Mid(Tvw.SelectedNode.Name, 4, 2))
        NomTit = Tvw.SelectedNode.Text
        Tvw.SelectedNode.Remove()

        ImgI = 5
        Nodo = Tvw.Nodes(0).Nodes(0)
        Nodo.Nodes.Add("PN0" & Format(CodOb, "00"), NomTit, ImgI)
        SwCambio = True
    End Sub
    ''' <summary>
    ''' Re-enables the save, close and delete buttons after a save finishes or fails.
    ''' </summary>
    Private Sub Habilitar_Controles()
        Command3.Enabled = True
        Command2.Enabled = True
        btnBorrar.Enabled = True
    End Sub
    ''' <summary>
    ''' Disables the save, close and delete buttons while Grabar_Zonas is writing, so they cannot be
    ''' clicked in the middle of a save.
    ''' </summary>
    Private Sub Deshabilitar_Controles()
        Command3.Enabled = False
        Command2.Enabled = False
        btnBorrar.Enabled = False
    End Sub

    ''' <summary>
    ''' Every level, control and group combo marks the form as changed. These handlers also fire
    ''' when the combos are filled in code, which is why Leer_Registro clears the flag at its end.
    ''' </summary>
    Private Sub ComboNivel1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboNivel1.SelectedIndexChanged
        SwCambio = True
    End Sub

    Private Sub ComboNivel2_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboNivel2.SelectedIndexChanged
        SwCambio = True
    End Sub

    Private Sub ComboNivel3_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboNivel3.SelectedIndexChanged
        SwCambio = True
    End Sub

    Private Sub ComboNivel4_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboNivel4.SelectedIndexChanged
        SwCambio = True
    End Sub

    Private Sub ComboControlZona1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboControlZona1.SelectedIndexChanged
        SwCambio = True
    End Sub
    Private Sub ComboGrupo1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboGrupo1.SelectedIndexChanged
        SwCambio = True
    End Sub
    Private Sub ComboControlZona2_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboControlZona2.SelectedIndexChanged
        SwCambio = True
    End Sub
    Private Sub ComboGrupo2_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboGrupo2.SelectedIndexChanged
        SwCambio = True
    End Sub

    Private Sub ComboControlZona3_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboControlZona3.SelectedIndexChanged
        SwCambio = True
    End Sub
    Private Sub ComboGrupo3_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboGrupo3.SelectedIndexChanged
        SwCambio = True
    End Sub

    Private Sub ComboControlZona4_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboControlZona4.SelectedIndexChanged
        SwCambio = True
    End Sub
    Private Sub ComboGrupo4_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboGrupo4.SelectedIndexChanged
        SwCambio = True
    End Sub


    ''' <summary>
    ''' Closes the form through the same FormClosing path as the menu's exit item.
    ''' </summary>
    Private Sub Command2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command2.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Saves immediately; the user is still asked to confirm and the zone pairs are still
    ''' validated.
    ''' </summary>
    Private Sub Command3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command3.Click
        Grabar_Zonas()

    End Sub

    Private Sub Tvw_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles Tvw.AfterSelect

    End Sub
End Class
