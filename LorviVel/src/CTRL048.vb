' Shows, for one site, which tag numbers from 1 to 3000 are counted in each of four zones. It
' reads per-tag status bytes from the site through Leer_Bloque and fills one grid per zone, with
' zone totals in Label9 to Label16. Choosing a site in ComboBox6 reloads the group list
' (Combobox1) and the zone list (ComboBox2) from the database. The chosen zone decides which of
' the four stacked grids is visible and whether the group filter may be used. Cargar_Grid runs the
' load when Command3 is clicked and, after a load succeeds, again every minute from Timer1. The
' export panel writes DataGrid1 and the totals to a timestamped PDF, Excel or text file, then
' opens that file.
Option Strict Off
Option Explicit On

Imports System.IO
Imports System.Data.OleDb

Imports iTextSharp
Imports iTextSharp.text
Imports iTextSharp.text.pdf

Friend Class Ctrl048
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' One connection is shared by every loader and export here; each method opens it before its
    ''' queries and closes it afterwards, including in its error path.
    ''' </summary>
    Dim Db As OleDbConnection = New OleDbConnection(CONEXIONMDB)
    ''' <summary>
    ''' Da is replaced by a new adapter for each query, so it always holds the most recent SELECT.
    ''' </summary>
    Dim Da As OleDbDataAdapter = New OleDbDataAdapter()
    Dim DaG As OleDbDataAdapter = New OleDbDataAdapter()
    Dim FMvtos As DataSet = New DataSet
    ''' <summary>
    ''' FSites is cleared and refilled both by Cargar_Combos (the site list) and by Cargar_Grupos
    ''' (the group list), so its contents reflect whichever of the two ran last.
    ''' </summary>
    Dim FSites As DataSet = New DataSet
    Dim FDoor As DataSet = New DataSet()
    ''' <summary>
    ''' Holds the single FTag row looked up for the tag currently being examined in Cargar_Grid; it
    ''' is cleared before every lookup.
    ''' </summary>
    Dim FTag As DataSet = New DataSet
    Dim FGroup As DataSet = New DataSet
    ''' <summary>
    ''' Filled by Cargar_Combos_Zonas; only the first row for the site is read.
    ''' </summary>
    Dim FZones As DataSet = New DataSet

    Dim Fila As DataRow
    Dim FilaD As DataRow
    Dim FilaS As DataRow
    Dim FilaT As DataRow
    Dim FilaG As DataRow
    Dim FilaZ As DataRow

    ''' <summary>
    ''' SQL text of the latest query, built by concatenating the numeric site or tag value into the
    ''' statement.
    ''' </summary>
    Dim Criterio As String
    ''' <summary>
    ''' Class-level counter used by the combo loaders and the export loops; Cargar_Grid declares its
    ''' own local I, which shadows this one.
    ''' </summary>
    Dim I As Integer
    Dim Ultima_Fila As Integer
    ''' <summary>
    ''' Group numbers of zones A to D, taken from FZones. A zero means the zone has no fixed group,
    ''' and only then does ComboBox2_SelectedIndexChanged enable the Combobox1 group filter.
    ''' </summary>
    Dim GrupoZonaA As Double
    Dim GrupoZonaB As Double
    Dim GrupoZonaC As Double
    Dim GrupoZonaD As Double
    ''' <summary>
    ''' PDF layout values in points. MARGEN_DERECHO and MARGEN_INFERIOR are passed as the first
    ''' corner of SetSimpleColumn, so each text column reaches from that corner to the given x
    ''' position and top line.
    ''' </summary>
    Dim MARGEN_DERECHO As Double = 700
    Dim MARGEN_INFERIOR As Double = 40
    Dim INTERLINEADO As Double = 80
    ''' <summary>
    ''' Distance in points from the top of the PDF page to the current line. Cabecera sets it, and
    ''' Crear_Pdf adds 15 before each data row.
    ''' </summary>
    Dim Posicion_Linea As Double
    ''' <summary>
    ''' Only indices 0 and 1 are used: they are the x positions of the number and name columns in
    ''' the PDF.
    ''' </summary>
    Dim Columnas(13) As Double
    Dim myfont10 As iTextSharp.text.Font = New iTextSharp.text.Font(FontFactory.GetFont("Tahoma", 10, iTextSharp.text.Font.NORMAL))
    Dim myfont9 As iTextSharp.text.Font = New iTextSharp.text.Font(FontFactory.GetFont("Tahoma", 9, iTextSharp.text.Font.NORMAL))
    Dim myfont8 As iTextSharp.text.Font = New iTextSharp.text.Font(FontFactory.GetFont("Tahoma", 8, iTextSharp.text.Font.NORMAL))
    Dim myfont10B As iTextSharp.text.Font = New iTextSharp.text.Font(FontFactory.GetFont("Tahoma", 10, iTextSharp.text.Font.BOLD))
    Dim myfont9B As iTextSharp.text.Font = New iTextSharp.text.Font(FontFactory.GetFont("Tahoma", 9, iTextSharp.text.Font.BOLD))
    Dim myfont8B As iTextSharp.text.Font = New iTextSharp.text.Font(FontFactory.GetFont("Tahoma", 8, iTextSharp.text.Font.BOLD))
    ''' <summary>
    ''' Page number printed by Cabecera. Crear_Pdf resets it to 0 before the first header.
    ''' </summary>
    Dim Contador_Paginas As Double
    ''' <summary>
    ''' Lines used on the current PDF page. Cabecera leaves it at 3, and Crear_Pdf starts a new page
    ''' once it passes 44. That gives 41 data rows on the first page and 42 on each later page,
    ''' because the row that triggers the break is drawn without a further increment.
    ''' </summary>
    Dim Contador_Lineas As Double
    Dim Texto As Phrase = New Phrase
    ''' <summary>
    ''' Direct content of the current PDF writer. Crear_Pdf must set it before calling Cabecera,
    ''' because every ColumnText here draws on it.
    ''' </summary>
    Dim cb As PdfContentByte

    Public Sub New()
        InitializeComponent()
    End Sub

#Region "Upgrade Support "
	Private Shared m_vb6FormDefInstance As Ctrl048
	Private Shared m_InitializingDefInstance As Boolean
	''' <summary>
	''' Lazily creates one shared instance of the form and makes a new one if the previous one was
	''' disposed. m_InitializingDefInstance is true only while that constructor runs.
	''' </summary>
	Public Shared Property DefInstance() As Ctrl048
		Get
			If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
				m_InitializingDefInstance = True
				m_vb6FormDefInstance = New Ctrl048()
				m_InitializingDefInstance = False
			End If
			DefInstance = m_vb6FormDefInstance
		End Get
		Set
			m_vb6FormDefInstance = Value
		End Set
	End Property
#End Region

    ''' <summary>
    ''' Stops the timer so that a tick cannot start Cargar_Grid on a form that is closing.
    ''' </summary>
    Private Sub Ctrl048_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Timer1.Enabled = False
    End Sub
    ''' <summary>
    ''' Centres the export panel, picks the presence or absence captions, and stacks the four grids
    ''' at one position so that only the selected one shows. It then fills the combos and builds the
    ''' grid columns. The one-minute timer is left off here; Cargar_Grid turns it on after its first
    ''' successful load.
    ''' </summary>
    Private Sub Ctrl048_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        PanelImprimir.Visible = False
        ' Centring arithmetic: with a form 600 high and a panel 200 high, Top becomes 300 - 100 =
        ' 200.
        PanelImprimir.Top = Me.Height / 2 - PanelImprimir.Height / 2
        PanelImprimir.Left = Me.Width / 2 - PanelImprimir.Width / 2
        ' Any value other than "P" takes the absence captions. Cargar_Grid, in contrast, tests for
        ' "A", so the caption choice and the bit being counted are decided by different tests.
        If Presencia_Ausencia = "P" Then
            Me.Text = Cargar_Idioma("Ctrl001", "MTY")
            Label3.Text = Mensaje(Me.Name, 12)
            Label2.Text = Mensaje(Me.Name, 13)
        Else
            Me.Text = Cargar_Idioma("Ctrl001", "MTX")
            Label3.Text = Mensaje(Me.Name, 14)
            Label2.Text = Mensaje(Me.Name, 15)


        End If

        ToolTip1.SetToolTip(Command3, Cargar_Idioma(Me.Name, "Command3"))
        ToolTip1.SetToolTip(Command2, Cargar_Idioma(Me.Name, "Command2"))

        ToolTip1.SetToolTip(Button8, Cargar_Idioma("Ctrl018", "Command1"))
        Label7.Text = Cargar_Idioma("Ctrl005", "label14")
        Label1.Text = Cargar_Idioma(Me.Name, "label2(1)")

        Label17.Text = Cargar_Idioma(Me.Name, "label17")

        Label4.Text = Cargar_Idioma(Me.Name, "lbltexto(0)")
        Label5.Text = Cargar_Idioma(Me.Name, "lbltexto(1)")
        Label6.Text = Cargar_Idioma(Me.Name, "lbltexto(2)")
        Label8.Text = Cargar_Idioma(Me.Name, "lbltexto(3)")

        ' These assignments overwrite the four set just above, so the Ctrl040 texts are the ones
        ' shown as the zone headings.
        Label4.Text = Cargar_Idioma("Ctrl040", "label2")
        Label5.Text = Cargar_Idioma("Ctrl040", "label3")
        Label6.Text = Cargar_Idioma("Ctrl040", "label4")
        Label8.Text = Cargar_Idioma("Ctrl040", "label5")

        ' The count labels stay blank until the first load fills them.
        Label9.Text = ""
        Label10.Text = ""
        Label11.Text = ""
        Label12.Text = ""
        Label13.Text = ""
        Label14.Text = ""
        Label15.Text = ""
        Label16.Text = ""

        ' All grids share DataGrid1's position; visibility alone decides which one the user sees.
        DataGrid2.Location = DataGrid1.Location
        DataGrid3.Location = DataGrid1.Location
        DataGrid4.Location = DataGrid1.Location

        DataGrid1.Visible = True
        DataGrid2.Visible = False
        DataGrid3.Visible = False
        DataGrid4.Visible = False

        ' Setting ComboBox6.SelectedIndex inside Cargar_Combos raises
        ' ComboBox6_SelectedIndexChanged. That in turn loads the groups and zones for the first
        ' site before the timer settings and columns below are applied.
        Cargar_Combos()

        Timer1.Enabled = False
        Timer1.Interval = 60000


        Configurar_Columnas()
    End Sub
    ''' <summary>
    ''' Rebuilds the group filter for the chosen site. An empty first entry is always present and
    ''' selected. The other entries take the form "group - name", and Cargar_Grid passes the whole
    ''' text to Valor to compare it with a tag's group.
    ''' </summary>
    Private Sub Cargar_Grupos()
        Combobox1.Items.Clear()
        Combobox1.Items.Add("")
        ' For a site value of zero, the list keeps only its empty entry and no query is run.
        If Valor(ComboBox6.Text) = 0 Then
            Exit Sub
        End If
        Db.Open()
        Criterio = "Select Distinct xGroups, xName from FGroups Where xSite = " & Valor(ComboBox6.Text) & " Order by xGroups"
        Da = New OleDbDataAdapter(Criterio, Db)
        FSites.Clear()
        Da.SelectCommand.CommandText = Criterio
        Da.Fill(FSites)
        For I = 0 To FSites.Tables(0).Rows.Count - 1
            Combobox1.Items.Add(Valor(Validar(FSites.Tables(0).Rows(I)("xGroups"))) & _
                " - " & Trim(Validar(FSites.Tables(0).Rows(I)("xName"))))
        Next
        Db.Close()
        ' Always true because of the empty first entry, so index 0 (the empty entry) ends up
        ' selected.
        If Combobox1.Items.Count > 0 Then
            Combobox1.SelectedIndex = 0
        End If
    End Sub
    ''' <summary>
    ''' Fills the site list as "site - name" and the zone selector with four plain captions.
    ''' Cargar_Combos_Zonas replaces those captions as soon as the site selection changes. At least
    ''' one site row is required, because selecting index 0 in an empty list raises an exception.
    ''' </summary>
    Private Sub Cargar_Combos()
        ComboBox6.Items.Clear()
        ComboBox2.Items.Clear()
        Db.Open()
        Criterio = "Select xSite, XName from FSites Order by xSite "
        Da = New OleDbDataAdapter(Criterio, Db)
        FSites.Clear()
        Da.SelectCommand.CommandText = Criterio
        Da.Fill(FSites)
        For I = 0 To FSites.Tables(0).Rows.Count - 1
            ComboBox6.Items.Add(Valor(Validar(FSites.Tables(0).Rows(I)("xSite"))) & _
                " - " & Trim(Validar(FSites.Tables(0).Rows(I)("xName"))))
        Next
        Db.Close()
        ComboBox2.Items.Add(Cargar_Idioma(Me.Name, "Combo1"))
        ComboBox2.Items.Add(Cargar_Idioma(Me.Name, "Combo2"))
        ComboBox2.Items.Add(Cargar_Idioma(Me.Name, "Combo3"))
        ComboBox2.Items.Add(Cargar_Idioma(Me.Name, "Combo4"))


        ' Raises ComboBox6_SelectedIndexChanged, which refills Combobox1 and ComboBox2 for this
        ' site.
        ComboBox6.SelectedIndex = 0
        ComboBox2.SelectedIndex = 0
    End Sub
    ''' <summary>
    ''' Gives all four grids the same two columns (number and name) and 50 empty rows. Cargar_Grid
    ''' calls this first, so each refresh starts from rebuilt grids and grows them as needed. On
    ''' error the buttons are re-enabled before the message, so the form is not left locked.
    ''' </summary>
    Private Sub Configurar_Columnas()
        On Error GoTo Error_
        Reloj(Me)
        With DataGrid1
            .Columns.Clear()
            .Columns.Add("Usuario", Mensaje(Me.Name, 1))
            .Columns.Add("Nombre", Mensaje(Me.Name, 2))
            .Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns(0).Width = 95
            .Columns(1).Width = 400
            .RowHeadersVisible = False
            ' The 50 preallocated rows also keep Rows(1) valid for the CurrentCell assignment at
            ' the end of Cargar_Grid.
            .RowCount = 50
        End With

        With DataGrid2
            .Columns.Clear()
            .Columns.Add("Usuario", Mensaje(Me.Name, 1))
            .Columns.Add("Nombre", Mensaje(Me.Name, 2))
            .Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns(0).Width = 95
            .Columns(1).Width = 400
            .RowHeadersVisible = False
            .RowCount = 50
        End With

        With DataGrid3
            .Columns.Clear()
            .Columns.Add("Usuario", Mensaje(Me.Name, 1))
            .Columns.Add("Nombre", Mensaje(Me.Name, 2))
            .Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns(0).Width = 95
            .Columns(1).Width = 400
            .RowHeadersVisible = False
            .RowCount = 50
        End With

        With DataGrid4
            .Columns.Clear()
            .Columns.Add("Usuario", Mensaje(Me.Name, 1))
            .Columns.Add("Nombre", Mensaje(Me.Name, 2))
            .Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns(0).Width = 95
            .Columns(1).Width = 400
            .RowHeadersVisible = False
            .RowCount = 50
        End With

        Flecha(Me)
        Habilitar_Controles()
        Exit Sub
Error_:
        Habilitar_Controles()
        Visualizar_Error("Ctrl048 - Config. Cols.")
    End Sub
    ''' <summary>
    ''' Loads zone membership for every tag. The timer is stopped and the buttons disabled so that
    ''' no second load can start mid-run. The grids are then reset and the status blocks are read
    ''' from the site. Each tag's byte is tested against the bit value being counted, filtered by
    ''' group, and listed in the grid of every zone where it matches. The timer is restarted only
    ''' when the whole load succeeds.
    ''' </summary>
    Private Sub Cargar_Grid()
        Dim Presence As String
        Dim Absence As String
        Dim Directory As String
        Dim SW As String
        Dim Process As String
        On Error GoTo Error_
        Timer1.Enabled = False
        Deshabilitar_Controles()
        ' Process records the last step reached so that the error message can show where a failure
        ' happened.
        Process = "P-01"
        Ultima_Fila = 0
        Configurar_Columnas()
        Process = "P-02"
        ' Without a connection to the site the form cannot show anything, so it reports this and
        ' closes.
        If SW_CONECTADO = False Then
            MsgBox(Mensaje(Me.Name, 3))
            Me.Close()
            Exit Sub
        End If
        Dim I As Integer
        Reloj(Me)
        Dim K As Integer 'Contador Bloques
        Dim D As Double
        Dim Zonas(4) As Double
        Dim Zonas2(4) As Double
        Dim Zona_Control As String
        Dim Zona_Origen As String
        For I = 0 To 3
            Zonas(I) = 0
            Zonas2(I) = 0
        Next

        Presence = ""
        ' Joins 47 blocks, 456 through 502, into one string holding one character per tag. If any
        ' block returns "ERROR" or blank, the load stops and the timer stays off until the user
        ' reloads.
        For K = 456 To 502
            SW = ""
            Leer_Bloque(Valor(ComboBox6.Text), K, SW)
            If Trim(SW) = "ERROR" Or Trim(SW) = "" Then
                Habilitar_Controles()
                Flecha(Me)
                Exit Sub
            End If

            Presence = Presence + SW
        Next
        Absence = ""
        ' One block, 144, holds the 16-bit totals shown in Label13 to Label16.
        For K = 144 To 144
            SW = ""
            Leer_Bloque(Valor(ComboBox6.Text), K, SW)
            If Trim(SW) = "ERROR" Or Trim(SW) = "" Then
                Habilitar_Controles()
                Flecha(Me)
                Exit Sub
            End If
            Absence = Absence + SW
        Next
        Db.Open()
        Dim Plusw As Double = 0
        Dim Minsw As Double = 0
        Dim Anti_pass As Double = 0
        Dim Anti_panic As Double = 0
        ' Each total joins the 8-bit strings of two consecutive characters, first character first,
        ' into one 16-character bit string before conversion.
        Plusw = Pasar_Bits_A_Numero(Pasar_Ascii_a_8_Bits(Asc(Mid(Absence, 1, 1))) & Pasar_Ascii_a_8_Bits(Asc(Mid(Absence, 2, 1))))
        Minsw = Pasar_Bits_A_Numero(Pasar_Ascii_a_8_Bits(Asc(Mid(Absence, 5, 1))) & Pasar_Ascii_a_8_Bits(Asc(Mid(Absence, 6, 1))))
        Anti_pass = Pasar_Bits_A_Numero(Pasar_Ascii_a_8_Bits(Asc(Mid(Absence, 9, 1))) & Pasar_Ascii_a_8_Bits(Asc(Mid(Absence, 10, 1))))
        Anti_panic = Pasar_Bits_A_Numero(Pasar_Ascii_a_8_Bits(Asc(Mid(Absence, 13, 1))) & Pasar_Ascii_a_8_Bits(Asc(Mid(Absence, 14, 1))))

        ' These reads replace the values from characters 1 to 14 above, so only characters 17 to
        ' 30 of block 144 reach the labels.
        Plusw = Pasar_Bits_A_Numero(Pasar_Ascii_a_8_Bits(Asc(Mid(Absence, 17, 1))) & Pasar_Ascii_a_8_Bits(Asc(Mid(Absence, 18, 1))))
        Minsw = Pasar_Bits_A_Numero(Pasar_Ascii_a_8_Bits(Asc(Mid(Absence, 21, 1))) & Pasar_Ascii_a_8_Bits(Asc(Mid(Absence, 22, 1))))
        Anti_pass = Pasar_Bits_A_Numero(Pasar_Ascii_a_8_Bits(Asc(Mid(Absence, 25, 1))) & Pasar_Ascii_a_8_Bits(Asc(Mid(Absence, 26, 1))))
        Anti_panic = Pasar_Bits_A_Numero(Pasar_Ascii_a_8_Bits(Asc(Mid(Absence, 29, 1))) & Pasar_Ascii_a_8_Bits(Asc(Mid(Absence, 30, 1))))


        ' The bit value counted as a match is "1" in every mode except "A", where it is "0". In
        ' absence mode, a zone therefore lists the tags whose bit is clear.
        SW = "1"
        If Presencia_Ausencia = "A" Then
            SW = "0"
        End If
        Dim C1, C2, C3, C4 As Integer
        ' Row cursors for the four grids start at -1, so each grid's first match is written to row
        ' 0.
        C1 = -1
        C2 = -1
        C3 = -1
        C4 = -1

        For I = 1 To 3000
            Zona_Control = Pasar_Ascii_a_8_Bits(Asc(Mid(Presence, I, 1)))
            ' In presence mode, a tag whose bit string converts to zero is skipped entirely and is
            ' counted in neither Zonas nor Zonas2.
            If Presencia_Ausencia = "P" And Valor(Zona_Control) = 0 Then
                GoTo Sigte
            End If
            Process = "P-05 "
            ' One FTag query is run per remaining tag, up to 3000 round trips per refresh. A tag
            ' without an FTag row keeps group 0 and a blank name.
            Criterio = "Select * from FTag where xTag = " & I
            Da = New OleDbDataAdapter(Criterio, Db)
            FTag.Clear()
            Da.SelectCommand.CommandText = Criterio
            Da.Fill(FTag)
            Process = "P-09 "
            D = 0
            Directory = ""
            If FTag.Tables(0).Rows.Count <> 0 Then
                D = Valor(Validar(FTag.Tables(0).Rows(0)("xGroups")))
                Directory = Trim(Validar(FTag.Tables(0).Rows(0)("xName")))
            End If
            ' When a group filter is chosen, tags from other groups are skipped, and so are tags
            ' with no FTag row, since their group stays 0.
            If Valor(Combobox1.Text) <> 0 Then
                If D <> Valor(Combobox1.Text) Then
                    GoTo Sigte
                End If
            End If


            Zona_Origen = Zona_Control
            Process = "P-10 "
            ' Bit positions 1 to 4 of the tag's byte map to zones A to D. One tag can appear in
            ' several grids.
            If Mid(Zona_Origen, 1, 1) = SW Then
                Zonas(0) = Zonas(0) + 1
                C1 = C1 + 1
                ' Keeps spare rows ahead of the cursor. With 50 rows, writing row 46 gives 46 >
                ' 45, so the grid grows to 55 rows before the write.
                If C1 > DataGrid1.RowCount - 5 Then
                    DataGrid1.RowCount = DataGrid1.RowCount + 5
                End If
                DataGrid1.Item(0, C1).Value = I
                DataGrid1.Item(1, C1).Value = Directory
            End If
            Process = "P-11 "
            If Mid(Zona_Origen, 2, 1) = SW Then
                Zonas(1) = Zonas(1) + 1
                C2 = C2 + 1
                If C2 > DataGrid2.RowCount - 5 Then
                    DataGrid2.RowCount = DataGrid2.RowCount + 5
                End If
                DataGrid2.Item(0, C2).Value = I
                DataGrid2.Item(1, C2).Value = Directory

            End If
            Process = "P-12 "
            If Mid(Zona_Origen, 3, 1) = SW Then
                Zonas(2) = Zonas(2) + 1
                C3 = C3 + 1
                If C3 > DataGrid3.RowCount - 5 Then
                    DataGrid3.RowCount = DataGrid3.RowCount + 5
                End If
                DataGrid3.Item(0, C3).Value = I
                DataGrid3.Item(1, C3).Value = Directory
            End If
            Process = "P-13 "
            If Mid(Zona_Origen, 4, 1) = SW Then
                Zonas(3) = Zonas(3) + 1
                C4 = C4 + 1
                If C4 > DataGrid4.RowCount - 5 Then
                    DataGrid4.RowCount = DataGrid4.RowCount + 5
                End If
                DataGrid4.Item(0, C4).Value = I
                DataGrid4.Item(1, C4).Value = Directory
            End If

            Process = "P-14 "

            ' Zonas2 counts the tags that did not match in each zone; it is used only to adjust
            ' the totals in absence mode.
            If Mid(Zona_Origen, 1, 1) <> SW Then
                Zonas2(0) = Zonas2(0) + 1
            End If
            If Mid(Zona_Origen, 2, 1) <> SW Then
                Zonas2(1) = Zonas2(1) + 1
            End If
            If Mid(Zona_Origen, 3, 1) <> SW Then
                Zonas2(2) = Zonas2(2) + 1

            End If
            If Mid(Zona_Origen, 4, 1) <> SW Then
                Zonas2(3) = Zonas2(3) + 1
            End If

Sigte:

        Next
        Label9.Text = Zonas(0)
        Label10.Text = Zonas(1)
        Label11.Text = Zonas(2)
        Label12.Text = Zonas(3)
        ' In absence mode, each block total is reduced by the tags whose bit is set. For example,
        ' a total of 120 with 30 such tags in zone A shows 90 in Label13.
        If Presencia_Ausencia = "A" Then
            Plusw = Plusw - Zonas2(0)
            Minsw = Minsw - Zonas2(1)
            Anti_pass = Anti_pass - Zonas2(2)
            Anti_panic = Anti_panic - Zonas2(3)
        End If
        Label13.Text = Plusw
        Label14.Text = Minsw
        Label15.Text = Anti_pass
        Label16.Text = Anti_panic

        ' Needs at least two rows, which the 50 preallocated rows guarantee.
        DataGrid1.CurrentCell = DataGrid1.Rows(1).Cells(0)
        Db.Close()

        Command2.Focus()
        Habilitar_Controles()

        Flecha(Me)

        ' Re-arming only here means that any early exit or error stops the automatic refresh.
        Timer1.Enabled = True
        Exit Sub
' The message title shows the error number and the local tag counter I, so a failure can be traced
' to the step and tag that caused it.
Error_:
        DataGrid1.Visible = True
        Habilitar_Controles()
        Flecha(Me)
        MsgBox("Perm. Grid:" & Err.Description & " Process: " & Process, MsgBoxStyle.Information, Err.Number & " " & I)

        Db.Close()
    End Sub
    Private Sub Añadir_Movimientos()
        Cargar_Grid()
    End Sub
    ''' <summary>
    ''' Command3 starts a full reload with the current site, group and mode.
    ''' </summary>
    Private Sub btnAceptar_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Click
        Cargar_Grid()
    End Sub
    Private Sub btnCancelar_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click


        Me.Close()

    End Sub
    Private Sub Salir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub
    ''' <summary>
    ''' Re-enables the reload and close buttons that Deshabilitar_Controles turns off while a load
    ''' runs.
    ''' </summary>
    Private Sub Habilitar_Controles()


        Command3.Enabled = True
        Command2.Enabled = True
    End Sub

    Private Sub Deshabilitar_Controles()


        Command3.Enabled = False
        Command2.Enabled = False
    End Sub

    ''' <summary>
    ''' Fires every minute once a load has succeeded. Cargar_Grid turns the timer off as its first
    ''' step, so ticks do not pile up behind a slow load.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Cargar_Grid()
    End Sub

    ''' <summary>
    ''' Shows the grid for the selected zone. The group filter is enabled only when that zone's
    ''' group from FZones is zero; otherwise the filter is forced back to its empty entry. Combobox1
    ''' always has that entry because Cargar_Grupos runs before the zone list is rebuilt.
    ''' </summary>
    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
        DataGrid1.Visible = False
        DataGrid2.Visible = False
        DataGrid3.Visible = False
        DataGrid4.Visible = False
        If ComboBox2.SelectedIndex = 0 Then
            DataGrid1.Visible = True
        End If
        If ComboBox2.SelectedIndex = 1 Then
            DataGrid2.Visible = True
        End If
        If ComboBox2.SelectedIndex = 2 Then
            DataGrid3.Visible = True
        End If
        If ComboBox2.SelectedIndex = 3 Then
            DataGrid4.Visible = True
        End If
        Combobox1.Enabled = False
        If ComboBox2.SelectedIndex = 0 Then
            If GrupoZonaA = 0 Then
                Combobox1.Enabled = True
            End If
        End If
        If ComboBox2.SelectedIndex = 1 Then
            If GrupoZonaB = 0 Then
                Combobox1.Enabled = True
            End If
        End If
        If ComboBox2.SelectedIndex = 2 Then
            If GrupoZonaC = 0 Then
                Combobox1.Enabled = True
            End If
        End If
        If ComboBox2.SelectedIndex = 3 Then
            If GrupoZonaD = 0 Then
                Combobox1.Enabled = True
            End If
        End If
        If Combobox1.Enabled = False Then
            Combobox1.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Groups must load before zones: Cargar_Combos_Zonas selects a zone, which raises
    ''' ComboBox2_SelectedIndexChanged, and that handler sets Combobox1.SelectedIndex to 0.
    ''' </summary>
    Private Sub ComboBox6_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox6.SelectedIndexChanged
        Cargar_Grupos()
        Cargar_Combos_Zonas()
    End Sub
    ''' <summary>
    ''' Labels each zone with its control-zone and group numbers from the site's first FZones row
    ''' and stores the four group numbers. With no row, the plain captions are used and every group
    ''' stays 0, so the group filter remains available for every zone.
    ''' </summary>
    Private Sub Cargar_Combos_Zonas()
        GrupoZonaA = 0
        GrupoZonaB = 0
        GrupoZonaC = 0
        GrupoZonaD = 0
        ComboBox2.Items.Clear()
        Db.Open()
        Criterio = "Select * from FZones Where xSite = " & Valor(ComboBox6.Text)
        Da = New OleDbDataAdapter(Criterio, Db)
        FZones.Clear()
        Da.SelectCommand.CommandText = Criterio
        Da.Fill(FZones)
        If FZones.Tables(0).Rows.Count <> 0 Then
            ComboBox2.Items.Add(Cargar_Idioma(Me.Name, "Combo1") & "  (" & Mensaje("Ctrl045", 21) & " " & _
            Valor(Validar(FZones.Tables(0).Rows(0)("xCtrlZone1"))) & " / " & Mensaje("Ctrl053", 9) & " " & Valor(Validar(FZones.Tables(0).Rows(0)("xGroup1"))) & ") ")

            ComboBox2.Items.Add(Cargar_Idioma(Me.Name, "Combo2") & "  (" & Mensaje("Ctrl045", 21) & " " & _
            Valor(Validar(FZones.Tables(0).Rows(0)("xCtrlZone2"))) & " / " & Mensaje("Ctrl053", 9) & " " & Valor(Validar(FZones.Tables(0).Rows(0)("xGroup2"))) & ") ")

            ComboBox2.Items.Add(Cargar_Idioma(Me.Name, "Combo3") & "  (" & Mensaje("Ctrl045", 21) & " " & _
            Valor(Validar(FZones.Tables(0).Rows(0)("xCtrlZone3"))) & " / " & Mensaje("Ctrl053", 9) & " " & Valor(Validar(FZones.Tables(0).Rows(0)("xGroup3"))) & ") ")

            ComboBox2.Items.Add(Cargar_Idioma(Me.Name, "Combo4") & "  (" & Mensaje("Ctrl045", 21) & " " & _
             Valor(Validar(FZones.Tables(0).Rows(0)("xCtrlZone4"))) & " / " & Mensaje("Ctrl053", 9) & " " & Valor(Validar(FZones.Tables(0).Rows(0)("xGroup4"))) & ") ")

            ' These values are stored before SelectedIndex is set below, because the change
            ' handler it raises reads them.
            GrupoZonaA = Valor(Validar(FZones.Tables(0).Rows(0)("xGroup1")))
            GrupoZonaB = Valor(Validar(FZones.Tables(0).Rows(0)("xGroup2")))
            GrupoZonaC = Valor(Validar(FZones.Tables(0).Rows(0)("xGroup3")))
            GrupoZonaD = Valor(Validar(FZones.Tables(0).Rows(0)("xGroup4")))
        Else
            ComboBox2.Items.Add(Cargar_Idioma(Me.Name, "Combo1"))
            ComboBox2.Items.Add(Cargar_Idioma(Me.Name, "Combo2"))
            ComboBox2.Items.Add(Cargar_Idioma(Me.Name, "Combo3"))
            ComboBox2.Items.Add(Cargar_Idioma(Me.Name, "Combo4"))
        End If

        Db.Close()

        ComboBox2.SelectedIndex = 0


    End Sub

    ''' <summary>
    ''' Offers three export choices. Imprimir_Datos sends the first, localized, choice to Crear_Pdf
    ''' when its text contains "PDF" or equals message 101 of Ctrl063.
    ''' </summary>
    Private Sub Button8_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button8.Click
        PanelImprimir.Visible = True
        ComboImpre.Items.Clear()
        ComboImpre.Items.Add(Mensaje(Me.Name, 101))
        ComboImpre.Items.Add(".xls")
        ComboImpre.Items.Add(".txt")
        ComboImpre.SelectedIndex = 0
        ComboImpre.Focus()
    End Sub

    Private Sub btnImprimirSalir_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnImprimirSalir.Click
        PanelImprimir.Visible = False
    End Sub

    Private Sub btnImprimirOk_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnImprimirOk.Click
        Imprimir_Datos()
        PanelImprimir.Visible = False
    End Sub
    ''' <summary>
    ''' Each format is tested on its own with a case-insensitive Like, so a choice whose text
    ''' matches several patterns runs each matching export.
    ''' </summary>
    Private Sub Imprimir_Datos()
        If UCase(ComboImpre.Text) Like "*PDF*" Or ComboImpre.Text = Mensaje("Ctrl063", 101) Then
            Crear_Pdf()
        End If
        If UCase(ComboImpre.Text) Like "*XLS*" Then
            Crear_Xls()
        End If
        If UCase(ComboImpre.Text) Like "*TXT*" Then
            Crear_Txt()
        End If
    End Sub
    ''' <summary>
    ''' Draws one page header: frames, title, timestamp, page number, the three filter lines, the
    ''' zone totals table and the two column headings. It leaves Posicion_Linea just above the first
    ''' data row and Contador_Lineas at 3. For text columns the third argument is the text's x
    ''' position and PageSize.Height - Posicion_Linea is its top line.
    ''' </summary>
    Private Sub Cabecera(ByVal writer As PdfWriter, ByVal Document As Document)
        Dim Cabecera As ColumnText = New ColumnText(cb)

        ' Frames: a 120-point header box starting 20 below the top, a 15-point heading strip at
        ' 150, and two 635-point body boxes, the 100-wide one bordering the number column.
        cb.Rectangle(25, Document.PageSize.Height - 20, 550, -120)
        cb.Stroke()
        cb.Rectangle(25, Document.PageSize.Height - 150, 550, -15)
        cb.Stroke()
        cb.Rectangle(25, Document.PageSize.Height - 150, 100, -635)
        cb.SetLineWidth(0.5)
        cb.Stroke()
        cb.Rectangle(25, Document.PageSize.Height - 150, 550, -635)
        cb.SetLineWidth(0.5)
        cb.Stroke()
        ' The caller resets this before the first page, so page numbers start at 1.
        Contador_Paginas = Contador_Paginas + 1
        Posicion_Linea = 25
        Texto = New Phrase(12, Me.Text, myfont10B)
        Cabecera.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, 30, Document.PageSize.Height - Posicion_Linea, 20, Element.ALIGN_JUSTIFIED)
        Cabecera.AddText(Texto)
        Cabecera.Go()
        Texto = New Phrase(12, Format(Now, "dd/MM/yyyy HH:mm:ss"), myfont8)
        Cabecera.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, 400, Document.PageSize.Height - Posicion_Linea, 20, Element.ALIGN_JUSTIFIED)
        Cabecera.AddText(Texto)
        Cabecera.Go()
        Texto = New Phrase(12, Mensaje("Ctrl018", 8) & " " & Format(Contador_Paginas, "##0"), myfont8)
        Cabecera.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, 520, Document.PageSize.Height - Posicion_Linea, 20, Element.ALIGN_JUSTIFIED)
        Cabecera.AddText(Texto)
        Cabecera.Go()

        Posicion_Linea = Posicion_Linea + 45
        Contador_Lineas = 0
        Contador_Lineas = Contador_Lineas + 1
        Posicion_Linea = Posicion_Linea + 15
        ' The filter lines go at 85, 100 and 115 below the top, after 25 + 45 + 15 for the first.
        Texto = New Phrase(12, Label7.Text & " " & ComboBox6.Text, myfont9)
        Cabecera.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, 30, Document.PageSize.Height - Posicion_Linea, 20, Element.ALIGN_JUSTIFIED)
        Cabecera.AddText(Texto)
        Cabecera.Go()
        Contador_Lineas = Contador_Lineas + 1
        Posicion_Linea = Posicion_Linea + 15
        Texto = New Phrase(12, Label1.Text & " " & Combobox1.Text, myfont9)
        Cabecera.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, 30, Document.PageSize.Height - Posicion_Linea, 20, Element.ALIGN_JUSTIFIED)
        Cabecera.AddText(Texto)
        Cabecera.Go()
        Contador_Lineas = Contador_Lineas + 1
        Posicion_Linea = Posicion_Linea + 15
        Texto = New Phrase(12, Label17.Text & " " & ComboBox2.Text, myfont9)
        Cabecera.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, 30, Document.PageSize.Height - Posicion_Linea, 20, Element.ALIGN_JUSTIFIED)
        Cabecera.AddText(Texto)
        Cabecera.Go()

        ' PL keeps the filter-section position (115) while the totals table is drawn higher up, at
        ' 70 to 100.
        Dim PL As Double = Posicion_Linea

        ' Totals table: headings at x 290, 360, 430 and 500; values right-aligned to 315, 385, 455
        ' and 525, so each value sits under its heading, 70 points apart.
        Posicion_Linea = 70
        Texto = New Phrase(12, Label4.Text, myfont9)
        Cabecera.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, 290, Document.PageSize.Height - Posicion_Linea, 20, Element.ALIGN_JUSTIFIED)
        Cabecera.AddText(Texto)
        Cabecera.Go()
        Texto = New Phrase(12, Label5.Text, myfont9)
        Cabecera.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, 360, Document.PageSize.Height - Posicion_Linea, 20, Element.ALIGN_JUSTIFIED)
        Cabecera.AddText(Texto)
        Cabecera.Go()
        Texto = New Phrase(12, Label6.Text, myfont9)
        Cabecera.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, 430, Document.PageSize.Height - Posicion_Linea, 20, Element.ALIGN_JUSTIFIED)
        Cabecera.AddText(Texto)
        Cabecera.Go()
        Texto = New Phrase(12, Label8.Text, myfont9)
        Cabecera.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, 500, Document.PageSize.Height - Posicion_Linea, 20, Element.ALIGN_JUSTIFIED)
        Cabecera.AddText(Texto)
        Cabecera.Go()

        Posicion_Linea = Posicion_Linea + 15
        Texto = New Phrase(12, Label2.Text, myfont9)
        Cabecera.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, 220, Document.PageSize.Height - Posicion_Linea, 20, Element.ALIGN_JUSTIFIED)
        Cabecera.AddText(Texto)
        Cabecera.Go()

        Texto = New Phrase(12, Label9.Text, myfont9)
        Cabecera.SetSimpleColumn(0, 0, 315, Document.PageSize.Height - Posicion_Linea, 20, Element.ALIGN_RIGHT)
        Cabecera.AddText(Texto)
        Cabecera.Go()

        Texto = New Phrase(12, Label10.Text, myfont9)
        Cabecera.SetSimpleColumn(0, 0, 385, Document.PageSize.Height - Posicion_Linea, 20, Element.ALIGN_RIGHT)
        Cabecera.AddText(Texto)
        Cabecera.Go()
        Texto = New Phrase(12, Label11.Text, myfont9)
        Cabecera.SetSimpleColumn(0, 0, 455, Document.PageSize.Height - Posicion_Linea, 20, Element.ALIGN_RIGHT)
        Cabecera.AddText(Texto)
        Cabecera.Go()

        Texto = New Phrase(12, Label12.Text, myfont9)
        Cabecera.SetSimpleColumn(0, 0, 525, Document.PageSize.Height - Posicion_Linea, 20, Element.ALIGN_RIGHT)
        Cabecera.AddText(Texto)
        Cabecera.Go()
        Posicion_Linea = Posicion_Linea + 15
        Texto = New Phrase(12, Label3.Text, myfont9)
        Cabecera.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, 220, Document.PageSize.Height - Posicion_Linea, 20, Element.ALIGN_JUSTIFIED)
        Cabecera.AddText(Texto)
        Cabecera.Go()

        Texto = New Phrase(12, Label13.Text, myfont9)
        Cabecera.SetSimpleColumn(0, 0, 315, Document.PageSize.Height - Posicion_Linea, 20, Element.ALIGN_RIGHT)
        Cabecera.AddText(Texto)
        Cabecera.Go()

        Texto = New Phrase(12, Label14.Text, myfont9)
        Cabecera.SetSimpleColumn(0, 0, 385, Document.PageSize.Height - Posicion_Linea, 20, Element.ALIGN_RIGHT)
        Cabecera.AddText(Texto)
        Cabecera.Go()
        Texto = New Phrase(12, Label15.Text, myfont9)
        Cabecera.SetSimpleColumn(0, 0, 455, Document.PageSize.Height - Posicion_Linea, 20, Element.ALIGN_RIGHT)
        Cabecera.AddText(Texto)
        Cabecera.Go()

        Texto = New Phrase(12, Label16.Text, myfont9)
        Cabecera.SetSimpleColumn(0, 0, 525, Document.PageSize.Height - Posicion_Linea, 20, Element.ALIGN_RIGHT)
        Cabecera.AddText(Texto)
        Cabecera.Go()

        ' Returning to 115 and adding 25 puts the column headings at 140 below the top; the added
        ' 5 then makes the first data row land at 160.
        Posicion_Linea = PL

        Columnas(0) = 70
        Columnas(1) = 150

        Posicion_Linea = Posicion_Linea + 25
        Dim SW_titulo As String
        SW_titulo = Trim(Validar(DataGrid1.Columns(0).HeaderText))
        Texto = New Phrase(12, SW_titulo, myfont9B)
        Cabecera.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(0), Document.PageSize.Height - Posicion_Linea, 20, Element.ALIGN_LEFT)
        Cabecera.AddText(Texto)
        Cabecera.Go()
        SW_titulo = Trim(Validar(DataGrid1.Columns(1).HeaderText))
        Texto = New Phrase(12, SW_titulo, myfont9B)
        Cabecera.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(1), Document.PageSize.Height - Posicion_Linea, 20, Element.ALIGN_LEFT)
        Cabecera.AddText(Texto)
        Cabecera.Go()
        Posicion_Linea = Posicion_Linea + 5
    End Sub
    ''' <summary>
    ''' Writes DataGrid1 to a PDF named by the current time to the second, then opens it. Two
    ''' exports in the same second share one name, and FileMode.Create overwrites the earlier file.
    ''' </summary>
    Private Sub Crear_Pdf()
        Dim Directorio As String = UNIDAD_WINDOWS & ":\LANRAREX\Temp\F" & Format(Now, "yyyyMMddHHmmss") & ".pdf"
        On Error GoTo Error_
        Db.Open()
        Dim Doc As New Document(PageSize.A4)
        Doc.PageSize.Rotate()
        'Parámetros del documento.
        Doc.AddAuthor("Jalnotor+Net")
        Doc.AddCreator("Jalnotor+Net")
        Doc.AddCreationDate()
        Doc.AddTitle(Mensaje(Me.Name, 1))
        Doc.AddSubject("")
        Dim OpenFile As System.Diagnostics.Process
        Dim Writer As PdfWriter = PdfWriter.GetInstance(Doc, New IO.FileStream(Directorio, IO.FileMode.Create))
        Writer.ViewerPreferences = PdfWriter.PageLayoutSinglePage

        Doc.Open()
        cb = Writer.DirectContent
        Contador_Paginas = 0
        Cabecera(Writer, Doc)
        Barra1.Minimum = 0
        Barra1.Maximum = DataGrid1.RowCount
        Barra1.Value = 0
        Barra1.Visible = True
        ' Rows with a blank number are the unused preallocated rows and are skipped. Because the
        ' bar only advances on written rows, it never passes its RowCount maximum.
        For I = 0 To DataGrid1.RowCount - 1
            If Trim(Validar(DataGrid1.Item(0, I).Value)) = "" Then
                GoTo Continuar

            End If
            Barra1.Value = Barra1.Value + 1
            Contador_Lineas = Contador_Lineas + 1
            ' The page break happens before the row is placed, so Cabecera resets the line
            ' position and the row lands under the new page's headings.
            If Contador_Lineas > 44 Then
                Doc.NewPage()
                Cabecera(Writer, Doc)
            End If
            Posicion_Linea = Posicion_Linea + 15
            Dim Columna As New ColumnText(cb)
            Texto = New Phrase(12, DataGrid1.Item(0, I).Value, myfont8)
            ' The number is right-aligned to x 80 (Columnas(0) + 10), and the name starts at x
            ' 150.
            Columna.SetSimpleColumn(0, 0, Columnas(0) + 10, Doc.PageSize.Height - Posicion_Linea, 15, Element.ALIGN_RIGHT)
            Columna.AddText(Texto)
            Columna.Go()
            Texto = New Phrase(12, DataGrid1.Item(1, I).Value, myfont8)
            Columna.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(1), Doc.PageSize.Height - Posicion_Linea, 15, Element.ALIGN_LEFT)
            Columna.AddText(Texto)
            Columna.Go()


Continuar:

        Next
        Db.Close()
        Barra1.Visible = False
        ' The document must be closed, which completes the file, before it is opened with
        ' Process.Start.
        Doc.Close()
        'Abrir PDF
        OpenFile = New System.Diagnostics.Process()
        With OpenFile
            .StartInfo.FileName = Directorio
            .Start()
        End With
        Exit Sub
Error_:
        MsgBox("Process 1: " & Err.Number & " - " & Err.Description, vbOKOnly + MsgBoxStyle.Critical, Me.Name)
        Db.Close()
        Barra1.Visible = False
        ' Doc is closed only when the writer was created, since closing an unopened document has
        ' nothing to write to.
        If Writer IsNot Nothing Then
            Doc.Close()
            Writer = Nothing
        End If
    End Sub


    ''' <summary>
    ''' Writes a fixed-width text file: a 10-character number column and an 80-character name
    ''' column, then three 15-character-wide total lines. Only file number 1 is used, and it is
    ''' closed in both paths.
    ''' </summary>
    Private Sub Crear_Txt()
        On Error GoTo Error_
        Dim Directorio As String = UNIDAD_WINDOWS & ":\LANRAREX\Temp\F" & Format(Now, "yyyyMMddHHmmss") & ".txt"
        FileOpen(1, Directorio, OpenMode.Output)
        Dim SW_titulo As String
        SW_titulo = Trim(Validar(DataGrid1.Columns(0).HeaderText))
        ' Mid(text & Space(n), 1, n) pads or cuts to exactly n characters; "17" becomes "17"
        ' followed by 8 spaces.
        Print(1, Mid(SW_titulo & Space(10), 1, 10))
        SW_titulo = Trim(Validar(DataGrid1.Columns(1).HeaderText))
        PrintLine(1, Mid(SW_titulo & Space(80), 1, 80))
        Barra1.Minimum = 0
        Barra1.Maximum = DataGrid1.RowCount
        Barra1.Value = 0
        Barra1.Visible = True
        For I = 0 To DataGrid1.RowCount - 1

            If Trim(Validar(DataGrid1.Item(0, I).Value)) = "" Then
                GoTo Continuar
            End If
            Barra1.Value = Barra1.Value + 1
            SW_titulo = DataGrid1.Item(0, I).Value
            Print(1, Mid(SW_titulo & Space(10), 1, 10))
            SW_titulo = DataGrid1.Item(1, I).Value
            PrintLine(1, Mid(SW_titulo & Space(80), 1, 80))

Continuar:
        Next
        ' The blank first cell lines the zone headings up above the count columns of the two lines
        ' that follow.
        Print(1, Mid(Space(15), 1, 15))
        Print(1, Mid(Label4.Text & Space(15), 1, 15))
        Print(1, Mid(Label5.Text & Space(15), 1, 15))
        Print(1, Mid(Label6.Text & Space(15), 1, 15))
        PrintLine(1, Mid(Label8.Text & Space(15), 1, 15))
        Print(1, Mid(Label2.Text & Space(15), 1, 15))
        Print(1, Mid(Label9.Text & Space(15), 1, 15))
        Print(1, Mid(Label10.Text & Space(15), 1, 15))
        Print(1, Mid(Label11.Text & Space(15), 1, 15))
        PrintLine(1, Mid(Label12.Text & Space(15), 1, 15))
        Print(1, Mid(Label3.Text & Space(15), 1, 15))
        Print(1, Mid(Label13.Text & Space(15), 1, 15))
        Print(1, Mid(Label14.Text & Space(15), 1, 15))
        Print(1, Mid(Label15.Text & Space(15), 1, 15))
        PrintLine(1, Mid(Label16.Text & Space(15), 1, 15))
        FileClose(1)

        Barra1.Visible = False
        'Abrir TXT
        Dim OpenFile As System.Diagnostics.Process
        OpenFile = New System.Diagnostics.Process()
        With OpenFile
            .StartInfo.FileName = Directorio
            .Start()
        End With
        Exit Sub
Error_:
        MsgBox("Process 1: " & Err.Number & " - " & Err.Description, vbOKOnly + MsgBoxStyle.Critical, Me.Name)
        Db.Close()
        FileClose(1)
        Barra1.Visible = False
    End Sub
    ''' <summary>
    ''' Builds the export through Excel automation with the application hidden, saves it as .xls and
    ''' opens the saved file. Unlike the PDF and text exports, every grid row is written, including
    ''' blank preallocated ones.
    ''' </summary>
    Private Sub Crear_Xls()
        On Error GoTo Error_
        Dim Contador As Double
        Dim objectExcel As Excel.Application
        Dim Directorio As String = UNIDAD_WINDOWS & ":\LANRAREX\Temp\F" & Format(Now, "yyyyMMddHHmmss") & ".xls"
        Db.Open()

        objectExcel = New Excel.ApplicationClass
        objectExcel.Visible = False
        Dim Workbook As Excel.Workbook = objectExcel.Workbooks.Add()
        Dim Worksheet As Excel.Worksheet = CType(Workbook.Worksheets.Item(1), Excel.Worksheet)
        With (Worksheet)
            .Visible = Excel.XlSheetVisibility.xlSheetVisible
            .Activate()
            .Cells.Font.Name = "Tahoma"
            .Cells.Font.Size = 8
            .Cells.Font.Bold = False
            Dim SW_titulo As String
            Barra1.Minimum = 0
            Barra1.Maximum = DataGrid1.RowCount
            Barra1.Value = 0
            Barra1.Visible = True
            .Range("B1").Value = Me.Text
            .Range("B1").Font.Bold = True
            .Range("B1").Font.Size = 10
            ' Layout: title in B1, filter lines in B3 to B5, and column headings in row 7 after
            ' the skip of 2. Rows 3 to 7, columns A to H, are made bold.
            Contador = 3
            SW_titulo = Label7.Text & " " & ComboBox6.Text
            .Range("B" & Contador).Value = SW_titulo
            Contador = Contador + 1
            SW_titulo = Label1.Text & " " & Combobox1.Text
            .Range("B" & Contador).Value = SW_titulo
            Contador = Contador + 1
            SW_titulo = Label17.Text & " " & ComboBox2.Text
            .Range("B" & Contador).Value = SW_titulo
            Contador = Contador + 2


            SW_titulo = Trim(Validar(DataGrid1.Columns(0).HeaderText))
            .Range("A" & Contador).Value = SW_titulo
            SW_titulo = Trim(Validar(DataGrid1.Columns(1).HeaderText))
            .Range("B" & Contador).Value = SW_titulo
            .Range("A" & "3" & ":" & "H" & Contador).Font.Bold = True
            Contador = Contador + 1
            ' Contador is 8 on entry and is increased before each write, so data starts on row 9,
            ' leaving row 8 empty.
            For I = 0 To DataGrid1.RowCount - 1
                Barra1.Value = Barra1.Value + 1
                Contador = Contador + 1
                .Range("A" & Contador).NumberFormat = "0000"
                .Range("A" & Contador).Value = Trim(Validar(DataGrid1.Item(0, I).Value))
                .Range("B" & Contador).Value = Trim(Validar(DataGrid1.Item(1, I).Value))

            Next
            ' Totals follow two rows below the last data row: zone headings in C to F, then the
            ' Label2 and Label3 lines with their four values each.
            Contador = Contador + 2

            .Range("C" & Contador).Value = Label4.Text
            .Range("D" & Contador).Value = Label5.Text
            .Range("E" & Contador).Value = Label6.Text
            .Range("F" & Contador).Value = Label8.Text
            Contador = Contador + 1

            .Range("B" & Contador).Value = Label2.Text
            .Range("C" & Contador).Value = Label9.Text
            .Range("D" & Contador).Value = Label10.Text
            .Range("E" & Contador).Value = Label11.Text
            .Range("F" & Contador).Value = Label12.Text
            .Range("B" & (Contador + 1)).Value = Label3.Text
            .Range("C" & (Contador + 1)).Value = Label13.Text
            .Range("D" & (Contador + 1)).Value = Label14.Text
            .Range("E" & (Contador + 1)).Value = Label15.Text
            .Range("F" & (Contador + 1)).Value = Label16.Text


        End With

        Db.Close()
        Worksheet.Columns.AutoFit()
        Workbook.SaveAs(Directorio)

        If objectExcel IsNot Nothing Then
            objectExcel.Quit()
            objectExcel = Nothing
        End If
        Barra1.Visible = False
        Dim OpenFile As System.Diagnostics.Process
        OpenFile = New System.Diagnostics.Process()
        With OpenFile
            .StartInfo.FileName = Directorio
            .Start()
        End With
        Exit Sub
Error_:
        MsgBox("Process 1: " & Err.Number & " - " & Err.Description, vbOKOnly + MsgBoxStyle.Critical, Me.Name)
        Barra1.Visible = False
        Db.Close()
        If objectExcel IsNot Nothing Then
            ' Turning alerts off lets Quit close Excel without asking to save the unfinished
            ' workbook.
            objectExcel.DisplayAlerts = False
            objectExcel.Quit()
            objectExcel = Nothing
        End If
    End Sub
End Class
