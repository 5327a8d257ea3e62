' Builds a per-user report of entry counts and hours of presence over a date range from movement
' records in an OLE DB database, shows it in DataGrid1, and exports that grid to PDF, fixed-width
' text or an Excel workbook. On load, Cargar_Combos fills the filter combos and
' Configurar_Columnas prepares the grid. Command3 runs Cargar_Grid, which reads FMvtos and looks
' up each movement's tag in FTag and door in FDoor. It pairs entries with exits and writes header,
' day and total rows into the grid, with the grand total in Label8. The export routines read only
' DataGrid1 and Label8, so they reflect the last load. Every method shares the single connection
' Db and the adapter Da, opening and closing Db itself; Crear_Pdf and Cabecera also share the
' page-layout fields Posicion_Linea, Contador_Lineas, Columnas and cb.
Option Strict Off
Option Explicit On

Imports System.IO
Imports iTextSharp
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.Data.OleDb

Friend Class Ctrl017

    #Region "Variables"
    ''' <summary>
    ''' One connection for the whole form; each method opens it on entry and closes it before
    ''' leaving, so two methods that both open it must never run nested.
    ''' </summary>
    Dim Db As New OleDbConnection(CONEXIONMDB)
    Dim Da As New OleDbDataAdapter
    Dim DaG As New OleDbDataAdapter
    ''' <summary>
    ''' Filled by Cargar_Grid with the movements of the chosen range.
    ''' </summary>
    Dim FMvtos As New DataSet
    ''' <summary>
    ''' Reused as scratch space for every combo lookup, and cleared before each fill so rows from
    ''' the previous query do not remain.
    ''' </summary>
    Dim FSites As New DataSet
    Dim FDoor As New DataSet
    ''' <summary>
    ''' Refilled once per movement in Cargar_Grid with that movement's tag row.
    ''' </summary>
    Dim FTag As New DataSet
    Dim FGroup As New DataSet
    ''' <summary>
    ''' Fila holds the movement row being processed in Cargar_Grid's loop.
    ''' </summary>
    Dim Fila, FilaD, FilaS, FilaT, FilaG As DataRow

    Dim Criterio As String
    Dim I, Ultima_Fila As Integer

    ''' <summary>
    ''' Passed as one x corner of ColumnText.SetSimpleColumn; iText uses the smaller x as the left
    ''' edge, so a call with 30 and this value gives a column from 30 to 700.
    ''' </summary>
    Dim MARGEN_DERECHO As Double = 700
    ''' <summary>
    ''' Lower y limit of every text column drawn in the PDF.
    ''' </summary>
    Dim MARGEN_INFERIOR As Double = 40
    Dim INTERLINEADO As Double = 80
    ''' <summary>
    ''' Distance in points from the top of the PDF page to the current line; text is placed at
    ''' PageSize.Height minus this value.
    ''' </summary>
    Dim Posicion_Linea As Double
    ''' <summary>
    ''' x positions of the five report columns, set by Cabecera and reused by Crear_Pdf for every
    ''' data row.
    ''' </summary>
    Dim Columnas(13) As Double
    Dim myfont10 As New iTextSharp.text.Font(iTextSharp.text.FontFactory.GetFont("Tahoma", 10, 0))
    Dim myfont9 As New iTextSharp.text.Font(iTextSharp.text.FontFactory.GetFont("Tahoma", 9, 0))
    Dim myfont8 As New iTextSharp.text.Font(iTextSharp.text.FontFactory.GetFont("Tahoma", 8, 0))
    Dim myfont10B As New iTextSharp.text.Font(iTextSharp.text.FontFactory.GetFont("Tahoma", 10, 1))
    Dim myfont9B As New iTextSharp.text.Font(iTextSharp.text.FontFactory.GetFont("Tahoma", 9, 1))
    Dim myfont8B As New iTextSharp.text.Font(iTextSharp.text.FontFactory.GetFont("Tahoma", 8, 1))

    ''' <summary>
    ''' Contador_Lineas counts lines on the current PDF page; Cabecera leaves it at 3 and Crear_Pdf
    ''' breaks the page once it exceeds 43.
    ''' </summary>
    Dim Contador_Paginas, Contador_Lineas As Double
    Dim Texto As New iTextSharp.text.Phrase
    ''' <summary>
    ''' Direct content of the PDF being written; Crear_Pdf must set it before calling Cabecera,
    ''' which draws through it.
    ''' </summary>
    Dim cb As PdfContentByte
    #End Region

#Region "Windows Form Designer generated code "
    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub
    ''' <summary>
    ''' Returns one shared form instance, creating a new one when none exists or the previous one
    ''' was disposed; the setter replaces it outright.
    ''' </summary>
    Public Shared Property DefInstance() As Ctrl017
        Get
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New Ctrl017()
                m_InitializingDefInstance = False
            End If
            DefInstance = m_vb6FormDefInstance
        End Get
        Set(ByVal Value As Ctrl017)
            m_vb6FormDefInstance = Value
        End Set
    End Property
    Private Shared m_vb6FormDefInstance As Ctrl017
    Private Shared m_InitializingDefInstance As Boolean
#End Region

#Region "Eventos"
    ''' <summary>
    ''' Sets captions and tooltips, fills the filter combos, sets the default date range, centres
    ''' the hidden export panel and builds the empty grid.
    ''' </summary>
    Private Sub Ctrl017_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        Me.Text = Cargar_Idioma("Ctrl001", "MTS")
        ToolTip1.SetToolTip(Command3, Cargar_Idioma(Me.Name, "Command3"))
        ToolTip1.SetToolTip(Command2, Cargar_Idioma(Me.Name, "Command2"))
        ToolTip1.SetToolTip(Button8, Cargar_Idioma(Me.Name, "Command1"))
        ToolTip1.SetToolTip(btnImprimirOk, Cargar_Idioma("Ctrl063", "Command1"))
        ToolTip1.SetToolTip(btnImprimirSalir, Cargar_Idioma("Ctrl063", "Command2"))

        Label7.Text = Cargar_Idioma("Ctrl005", "label14")

        Label17.Text = Cargar_Idioma(Me.Name, "label2(0)")
        Label1.Text = Cargar_Idioma(Me.Name, "label2(1)")
        Label2.Text = Cargar_Idioma(Me.Name, "label2(2)")
        Label3.Text = Cargar_Idioma(Me.Name, "label2(3)")
        Label4.Text = Cargar_Idioma(Me.Name, "label2(4)")
        Label5.Text = Cargar_Idioma(Me.Name, "label2(5)")
        Label6.Text = Cargar_Idioma(Me.Name, "label2(6)")
        Label9.Text = Cargar_Idioma(Me.Name, "label2(7)")

        Label8.Text = ""

        Cargar_Combos()

        Dim Fecha As DateTime
        Fecha = Now()

        ' Dates go in through Value: Mono's Text setter reads only the picker's own format.
        DateTimePicker3.Value = Fecha
        DateTimePicker2.Text = "00:00:00"

        ' The range defaults to one month back at 00:00:00 through today at 23:59:59; for a load
        ' on the 15th it starts on the 15th of the previous month.
        Fecha = DateAdd("m", -1, Fecha)
        DateTimePicker1.Value = Fecha
        DateTimePicker4.Text = "23:59:59"

        PanelImprimir.Visible = False
        ' Centres the export panel within the form using the form's current size.
        PanelImprimir.Top = (Me.Height / 2) - PanelImprimir.Height / 2
        PanelImprimir.Left = (Me.Width / 2) - PanelImprimir.Width / 2

        Configurar_Columnas()

    End Sub
    Private Sub Añadir_Movimientos()
        Cargar_Grid()

    End Sub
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
    ''' Re-enables the run and close buttons after a load or column setup.
    ''' </summary>
    Private Sub Habilitar_Controles()

        Command3.Enabled = True
        Command2.Enabled = True

    End Sub
    ''' <summary>
    ''' Disables the run and close buttons while the grid is being loaded.
    ''' </summary>
    Private Sub Deshabilitar_Controles()

        Command3.Enabled = False
        Command2.Enabled = False

    End Sub
    ''' <summary>
    ''' Shows the export panel with three choices; index 0, the PDF entry, is preselected.
    ''' </summary>
    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click

        PanelImprimir.Visible = True

        ComboImpre.Items.Clear()

        ComboImpre.Items.Add(Mensaje(Me.Name, 101))
        ComboImpre.Items.Add(".xls")
        ComboImpre.Items.Add(".txt")

        ComboImpre.SelectedIndex = 0

        ComboImpre.Focus()

    End Sub
    ''' <summary>
    ''' The choice is matched by text, not by index; each check is a separate If, so a text that
    ''' matches more than one pattern runs every matching export in turn.
    ''' </summary>
    Private Sub Imprimir_Datos()

        ' PDF is chosen when the text contains "PDF" in any case or equals Mensaje("Ctrl063",
        ' 101).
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
    Private Sub btnImprimirSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImprimirSalir.Click
        PanelImprimir.Visible = False
    End Sub
    ''' <summary>
    ''' Runs the chosen export, then hides the panel whether or not the export succeeded.
    ''' </summary>
    Private Sub btnImprimirOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImprimirOk.Click
        Imprimir_Datos()
        PanelImprimir.Visible = False
    End Sub
    ''' <summary>
    ''' Changing the site rebuilds the group range combos for that site.
    ''' </summary>
    Private Sub ComboBox6_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox6.SelectedIndexChanged
        Comprobar_Combos()
    End Sub
#End Region

#Region "Procedimientos"
    ''' <summary>
    ''' Fills the tag, site, group and zone filter combos; each gets a blank first entry, which
    ''' Cargar_Grid treats as "no filter" because Valor of that text is compared with 0.
    ''' </summary>
    Private Sub Cargar_Combos()
        Combobox1.Items.Clear()
        ComboBox2.Items.Clear()

        ComboBox3.Items.Clear()
        ComboBox4.Items.Clear()

        ComboBox6.Items.Clear()
        ComboBox7.Items.Clear()

        Combobox1.Items.Add("")
        ComboBox2.Items.Add("")

        ComboBox3.Items.Add("")
        ComboBox4.Items.Add("")

        ComboBox6.Items.Add("")
        ComboBox7.Items.Add("")

        Db.Open()

        Criterio = "Select * from FTag "
        ' Lists only tags that have a non-blank name or whose xId differs from the fixed value in
        ' the query.
        Criterio = Criterio & " Where ((trim(xName) <> '' and Not IsNull(xName)) or xId <> 'FFFFFFFF')"
        Criterio = Criterio & " Order by xTag "


        Da = New OleDbDataAdapter(Criterio, Db)
        FSites.Clear()
        Da.SelectCommand.CommandText = Criterio
        Da.Fill(FSites)

        For I = 0 To FSites.Tables(0).Rows.Count - 1

            ' Items read "tag - name"; Combobox1 and ComboBox2 are the lower and upper bounds of
            ' the tag range in Cargar_Grid.
            Combobox1.Items.Add(Valor(Validar(FSites.Tables(0).Rows(I).Item("xTag"))) & " - " & Trim(Validar(FSites.Tables(0).Rows(I).Item("xName"))))
            ComboBox2.Items.Add(Valor(Validar(FSites.Tables(0).Rows(I).Item("xTag"))) & " - " & Trim(Validar(FSites.Tables(0).Rows(I).Item("xName"))))

        Next

        Criterio = "Select xSite, XName from FSites Order by xSite "
        Da = New OleDbDataAdapter(Criterio, Db)
        FSites.Clear()
        Da.SelectCommand.CommandText = Criterio
        Da.Fill(FSites)

        For I = 0 To FSites.Tables(0).Rows.Count - 1

            ComboBox6.Items.Add(Valor(Validar(FSites.Tables(0).Rows(I).Item("xSite"))) & " - " & Trim(Validar(FSites.Tables(0).Rows(I).Item("xName"))))

        Next

        ' Lists every group number found in FGroups across all sites, formatted with two digits,
        ' so group 3 shows as "03".
        Criterio = "Select Distinct xGroups from FGroups Order by xGroups"
        Da = New OleDbDataAdapter(Criterio, Db)
        FSites.Clear()
        Da.SelectCommand.CommandText = Criterio
        Da.Fill(FSites)

        For I = 0 To FSites.Tables(0).Rows.Count - 1

            ComboBox3.Items.Add(Format(Valor(Validar(FSites.Tables(0).Rows(I).Item("xGroups"))), "00"))
            ComboBox4.Items.Add(Format(Valor(Validar(FSites.Tables(0).Rows(I).Item("xGroups"))), "00"))


        Next

        ' Closed before ComboBox6.SelectedIndex is set below, because that raises
        ' SelectedIndexChanged and Comprobar_Combos opens Db itself.
        Db.Close()

        ' Zone choices; Cargar_Grid compares the selected index with xZone, so index 0 means every
        ' zone and index n selects zone n.
        ComboBox7.Items.Add(Cargar_Idioma("Ctrl048", "lbltexto(0)"))
        ComboBox7.Items.Add(Cargar_Idioma("Ctrl048", "lbltexto(1)"))
        ComboBox7.Items.Add(Cargar_Idioma("Ctrl048", "lbltexto(2)"))
        ComboBox7.Items.Add(Cargar_Idioma("Ctrl048", "lbltexto(3)"))

        Combobox1.SelectedIndex = 0
        ComboBox2.SelectedIndex = 0
        ComboBox3.SelectedIndex = 0
        ComboBox4.SelectedIndex = 0

        ' Moving from no selection to index 0 raises SelectedIndexChanged, so Comprobar_Combos
        ' runs here and rebuilds ComboBox3 and ComboBox4 from the site just selected.
        ComboBox6.SelectedIndex = 0
        ComboBox6.SelectedIndex = 0

        ComboBox7.SelectedIndex = 0

    End Sub
    ''' <summary>
    ''' Rebuilds the five grid columns from scratch, which also discards any rows from a previous
    ''' load, and starts with 50 empty rows.
    ''' </summary>
    Private Sub Configurar_Columnas()

        On Error GoTo Error_Configurar_Columnas

        Reloj(Me)

        With DataGrid1

            .Columns.Clear()

            .Columns.Add("Usuario", Mensaje(Me.Name, 9))
            .Columns.Add("Nombre", Mensaje(Me.Name, 10))
            .Columns.Add("Grupo", Mensaje(Me.Name, 11))
            .Columns.Add("Entradas", Mensaje(Me.Name, 12))
            .Columns.Add("Horas", Mensaje(Me.Name, 14))

            .Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            .Columns(0).SortMode = DataGridViewColumnSortMode.NotSortable
            .Columns(1).SortMode = DataGridViewColumnSortMode.NotSortable
            .Columns(2).SortMode = DataGridViewColumnSortMode.NotSortable
            .Columns(3).SortMode = DataGridViewColumnSortMode.NotSortable
            .Columns(4).SortMode = DataGridViewColumnSortMode.NotSortable

            .Columns(0).Width = 60
            .Columns(1).Width = 250
            .Columns(2).Width = 250
            .Columns(3).Width = 70
            .Columns(4).Width = 70

            .RowHeadersVisible = False
            ' Cargar_Grid grows this count as it writes, keeping at least five spare rows below
            ' the last one used.
            .RowCount = 50
        End With
        Flecha(Me)

        Habilitar_Controles()


        Exit Sub

' On failure the buttons are still re-enabled so the form stays usable.
Error_Configurar_Columnas:

        Habilitar_Controles()

        Visualizar_Error(Me.Name + " - Config. Cols.")

    End Sub
    ''' <summary>
    ''' Loads the movements matching the filters and writes, per user, a header row, one row per day
    ''' with that day's entry count and hours, and a total row, separated by a blank row.
    ''' </summary>
    Private Sub Cargar_Grid()

        Dim Proceso As String

        On Error GoTo Error_Cargar_Grid

        Label8.Text = ""

        Deshabilitar_Controles()

        ' Proceso records the current stage so the error message can show where the load failed.
        Proceso = "P-01"

        Ultima_Fila = 0

        ' Clearing the columns here empties the grid before the new rows are written.
        Configurar_Columnas()

        Proceso = "P-02"

        Db.Open()

        Criterio = "Select * from FMvtos"

        Criterio = Criterio & " where 1 = 1 "

        ' Expects picker text in dd/MM/yyyy form and rearranges characters 4-5, 1-2 and 7-10 into
        ' month-day-year between # delimiters, the order the database reads date literals in; both
        ' bounds are strict.
        Criterio = Criterio & " and xDate > #" & Mid(DateTimePicker1.Text, 4, 2) & "-" & Mid(DateTimePicker1.Text, 1, 2) & "-" & Mid(DateTimePicker1.Text, 7, 4) & " " & DateTimePicker2.Text & "# "
        Criterio = Criterio & " and xDate < #" & Mid(DateTimePicker3.Text, 4, 2) & "-" & Mid(DateTimePicker3.Text, 1, 2) & "-" & Mid(DateTimePicker3.Text, 7, 4) & " " & DateTimePicker4.Text & "# "
        ' Movements with tag 0, or with an xType other than '0', never reach the report.
        Criterio = Criterio & " and xTag <> 0"
        Criterio = Criterio & " and xType = '0' "

        ' A blank or zero combo value leaves that bound off; otherwise the range includes both
        ' ends.
        If Valor(Combobox1.Text) <> 0 Then
            Criterio = Criterio & " and xTag >= " & Valor(Combobox1.Text)
        End If

        If Valor(ComboBox2.Text) <> 0 Then
            Criterio = Criterio & " and xTag <= " & Valor(ComboBox2.Text)
        End If

        If Valor(ComboBox6.Text) <> 0 Then
            Criterio = Criterio & " and xSite = " & Valor(ComboBox6.Text)
        End If

        ' The loop detects a new user and a new day only by comparing each row with the previous
        ' one, so rows must arrive grouped by tag and in time order.
        Criterio = Criterio & " order by xTag, xDate, xLine "

        Da = New OleDbDataAdapter(Criterio, Db)
        FMvtos.Clear()
        Da.SelectCommand.CommandText = Criterio
        Da.Fill(FMvtos)

        ' Starts at -2 so the first user header, written at Fila_Linea + 2, lands on row 0.
        Dim Fila_Linea As Integer = -2

        ' Sentinel meaning "no user yet"; it stops a total row from being written before the first
        ' user.
        Dim Tag_Ant As Double = 999999999
        Dim Tag_Group As Double
        Dim Zona As Double
        Dim Tiem_Parc_Usua, Tiem_Parc_Grup, Tiem_Paso As Double
        Dim Hora_Entrada As Date
        Dim Fecha_Ant As String
        Dim Texto, Visualizar, Usuario As String
        Dim Tiem_Parc_Marca As Double
        Dim Entradas_Usua As Double
        Dim Tiem_Parc_Dia As Double

        Tiem_Parc_Usua = 0
        Tiem_Parc_Grup = 0
        Tiem_Parc_Dia = 0
        Tiem_Parc_Marca = 0
        Entradas_Usua = 0

        Fecha_Ant = ""

        ' Grows the grid to the movement count plus five; inside the loop it is grown again by
        ' five whenever the next row comes within five of the end.
        If FMvtos.Tables(0).Rows.Count > DataGrid1.RowCount Then
            DataGrid1.RowCount = FMvtos.Tables(0).Rows.Count + 5
        End If

        For I = 0 To FMvtos.Tables(0).Rows.Count - 1

            Proceso = "P-04 I:" & Fila_Linea

            Fila = FMvtos.Tables(0).Rows(I)

            'PRECEDE LA MARCA DEL USUARIO
            Tag_Group = 0

            Proceso = "P-05 I:" & Fila_Linea

            ' Looks up the movement's tag for its group and name; with no match the group stays 0
            ' and the name blank.
            Criterio = "Select * from FTag where xTag = " & Valor(Validar(Fila.Item("xTag")))

            Da = New OleDbDataAdapter(Criterio, Db)
            FTag.Clear()
            Da.SelectCommand.CommandText = Criterio
            Da.Fill(FTag)

            Proceso = "P-09 I:" & Fila_Linea

            Visualizar = ""

            If FTag.Tables(0).Rows.Count <> 0 Then
                Tag_Group = Valor(Validar(FTag.Tables(0).Rows(0).Item("xGroups")))
                Visualizar = Trim(Validar(FTag.Tables(0).Rows(0).Item("xName")))

            End If

            ' Group range filter: with bounds 02 and 05, a tag in group 7 or group 1 is skipped.
            If Valor(ComboBox3.Text) <> 0 Then

                If Tag_Group < Valor(ComboBox3.Text) Then
                    GoTo sig_marca
                End If

            End If

            If Valor(ComboBox4.Text) <> 0 Then

                If Tag_Group > Valor(ComboBox4.Text) Then
                    GoTo sig_marca
                End If

            End If

            Usuario = ""

            Usuario = Mensaje(Me.Name, 11) & ": " & Tag_Group

            Zona = 0

            Texto = ""

            ' Looks up the door for its zone and its xIO flag, where "E" marks an entry and "S" an
            ' exit; an unknown door gives zone 0 and an empty flag, so the movement can still open
            ' a user or a day but adds no count or hours.
            Criterio = "Select xZone, xDescription, xIO from FDoor where xSite = " & Valor(Validar(Fila.Item("xSite"))) & " and xDoor = " & Fila.Item("xDoor")

            Da = New OleDbDataAdapter(Criterio, Db)
            FDoor.Clear()
            Da.SelectCommand.CommandText = Criterio
            Da.Fill(FDoor)

            Proceso = "P-09 I:" & Fila_Linea

            If FDoor.Tables(0).Rows.Count <> 0 Then
                Zona = Valor(Validar(FDoor.Tables(0).Rows(0).Item("xZone")))
                Texto = Trim(Validar(FDoor.Tables(0).Rows(0).Item("xIO")))

            End If

            ' An exit is ignored while the day's entry count is still zero, so hours are only
            ' taken once an entry has set Hora_Entrada. The count tested here is the one in effect
            ' before the user and day breaks below are applied, so a user's first movement being an
            ' exit is ignored too: Hora_Entrada still holds the previous user's entry.
            If Texto = "S" And (Tiem_Parc_Usua = 0 Or Tag_Ant <> Valor(Validar(Fila.Item("xTag")))) Then
                GoTo sig_marca
            End If

            ' With a zone selected, movements through doors of any other zone are skipped before
            ' they can affect any count.
            If ComboBox7.SelectedIndex <> 0 Then
                If Zona <> ComboBox7.SelectedIndex Then ' Solo las seleccionadas
                    GoTo sig_marca
                End If
            End If

            'INICIO CAMBIO USUARIO

            If Tag_Ant <> Valor(Validar(Fila.Item("xTag"))) Then 'cambia usuario

                ' Writes the last pending day row of the previous user before that user's total.
                If Fecha_Ant <> "" Then
                    Fila_Linea = Fila_Linea + 1

                    If Fila_Linea > DataGrid1.RowCount - 5 Then
                        DataGrid1.RowCount = DataGrid1.RowCount + 5
                    End If

                    DataGrid1.Item(2, Fila_Linea).Value = Fecha_Ant
                    DataGrid1.Item(3, Fila_Linea).Value = Tiem_Parc_Usua
                    DataGrid1.Item(4, Fila_Linea).Value = Format(Tiem_Parc_Grup, "0.00")

                End If

                ' Total del usuario anterior
                If Tag_Ant <> 999999999 Then
                    Fila_Linea = Fila_Linea + 1
                    If Fila_Linea > DataGrid1.RowCount - 5 Then
                        DataGrid1.RowCount = DataGrid1.RowCount + 5
                    End If

                    DataGrid1.Item(2, Fila_Linea).Value = Mensaje(Me.Name, 17) & " ..."
                    DataGrid1.Item(3, Fila_Linea).Value = Entradas_Usua
                    DataGrid1.Item(4, Fila_Linea).Value = Format(Tiem_Parc_Marca, "0.00")

                End If

                ' Skipping two rows leaves one blank row between the previous user's block and the
                ' new header.
                Fila_Linea = Fila_Linea + 2

                If Fila_Linea > DataGrid1.RowCount - 5 Then
                    DataGrid1.RowCount = DataGrid1.RowCount + 5
                End If

                DataGrid1.Item(0, Fila_Linea).Value = Fila.Item("xTag")
                DataGrid1.Item(1, Fila_Linea).Value = Visualizar
                DataGrid1.Item(2, Fila_Linea).Value = Usuario

                DataGrid1.Item(0, Fila_Linea).Style.BackColor = System.Drawing.Color.Lavender
                DataGrid1.Item(1, Fila_Linea).Style.BackColor = System.Drawing.Color.Lavender
                DataGrid1.Item(2, Fila_Linea).Style.BackColor = System.Drawing.Color.Lavender
                DataGrid1.Item(3, Fila_Linea).Style.BackColor = System.Drawing.Color.Lavender
                DataGrid1.Item(4, Fila_Linea).Style.BackColor = System.Drawing.Color.Lavender

                ' Per-user counters restart here; Tiem_Parc_Dia is left alone because it
                ' accumulates the grand total across all users.
                Tiem_Parc_Marca = 0
                Entradas_Usua = 0
                Tiem_Parc_Grup = 0
                Tiem_Parc_Usua = 0
                Tag_Ant = Valor(Validar(Fila.Item("xTag")))
                Fecha_Ant = ""
            End If


            'FIN CAMBIO USUARIO

            If Fecha_Ant <> Format(Fila.Item("xDate"), "dd/MM/yyyy") Then

                If Fecha_Ant <> "" Then
                    Fila_Linea = Fila_Linea + 1

                    If Fila_Linea > DataGrid1.RowCount - 5 Then
                        DataGrid1.RowCount = DataGrid1.RowCount + 5
                    End If

                    DataGrid1.Item(2, Fila_Linea).Value = Fecha_Ant
                    DataGrid1.Item(3, Fila_Linea).Value = Tiem_Parc_Usua
                    DataGrid1.Item(4, Fila_Linea).Value = Format(Tiem_Parc_Grup, "0.00")

                End If

                Tiem_Parc_Grup = 0
                Tiem_Parc_Usua = 0
            End If

            ' Set after the break checks so that the first movement of each day opens that day
            ' instead of closing it.
            Fecha_Ant = Format(Fila.Item("xDate"), "dd/MM/yyyy")

            'DETERMINAR SI ENTRADA O SALIDA
            If Texto = "E" Then
                ' A second entry before an exit replaces Hora_Entrada, so only the latest entry is
                ' paired with the next exit.
                Tiem_Parc_Usua = Tiem_Parc_Usua + 1
                Entradas_Usua = Entradas_Usua + 1
                Hora_Entrada = Fila.Item("xDate")
            End If

            If Texto = "S" Then
                ' Hours come from whole minutes divided by 60: an entry at 08:00 and an exit at
                ' 13:30 give 330 / 60 = 5.5. Because the exit check runs before the day break, an
                ' entry at 22:00 followed by an exit at 06:00 the next day adds 8.0 hours to the
                ' new day.
                Tiem_Paso = DateDiff(DateInterval.Minute, Hora_Entrada, Fila.Item("xDate")) / 60
                ' Exits do not reset the entry count or Hora_Entrada, so several exits after one
                ' entry each add the time since that same entry.
                Tiem_Parc_Grup = Tiem_Parc_Grup + Tiem_Paso
                Tiem_Parc_Marca = Tiem_Parc_Marca + Tiem_Paso
                Tiem_Parc_Dia = Tiem_Parc_Dia + Tiem_Paso
            End If

            Proceso = "P-08 I:" & Fila_Linea

            'FIN BUCLE FMVTOS
sig_marca:
        Next

        Proceso = "P-15"

        ' After the loop the last day row and the last user's total are written, mirroring the
        ' user-change logic.
        If Fecha_Ant <> "" Then
            Fila_Linea = Fila_Linea + 1
            If Fila_Linea > DataGrid1.RowCount - 5 Then
                DataGrid1.RowCount = DataGrid1.RowCount + 5
            End If
            DataGrid1.Item(2, Fila_Linea).Value = Fecha_Ant
            DataGrid1.Item(3, Fila_Linea).Value = Tiem_Parc_Usua
            DataGrid1.Item(4, Fila_Linea).Value = Format(Tiem_Parc_Grup, "0.00")
        End If

        If Tag_Ant <> 999999999 Then
            Fila_Linea = Fila_Linea + 1
            If Fila_Linea > DataGrid1.RowCount - 5 Then
                DataGrid1.RowCount = DataGrid1.RowCount + 5
            End If
            DataGrid1.Item(2, Fila_Linea).Value = Mensaje(Me.Name, 17) & " ..."
            DataGrid1.Item(3, Fila_Linea).Value = Entradas_Usua
            DataGrid1.Item(4, Fila_Linea).Value = Format(Tiem_Parc_Marca, "0.00")
        End If

        ' Grand total of hours for every user and day shown.
        Label8.Text = Mensaje(Me.Name, 13) & " ...    " & Format(Tiem_Parc_Dia, "0.00")


        ' Row 1 always exists because Configurar_Columnas creates 50 rows before any load.
        DataGrid1.CurrentCell = DataGrid1.Rows(1).Cells(3)

        Db.Close()

        Command2.Focus()
        Habilitar_Controles()
        Exit Sub

' Reports the error number, the stage in Proceso and the movement index I, then closes the
' connection.
Error_Cargar_Grid:
        DataGrid1.Visible = True
        Habilitar_Controles()
        Flecha(Me)

        MsgBox("Perm. Grid:" & Err.Description & " Process: " & Proceso, MsgBoxStyle.Information, Err.Number & " " & I)
        Db.Close()

    End Sub
    ''' <summary>
    ''' Draws one page's frame and header block through cb, increments the page number, and sets
    ''' Columnas, Posicion_Linea and Contador_Lineas for the data rows that follow.
    ''' </summary>
    Private Sub Cabecera(ByVal writer As iTextSharp.text.pdf.PdfWriter, ByVal Document As iTextSharp.text.Document)

        Dim ColumnText As New iTextSharp.text.pdf.ColumnText(cb)

        ' Rectangles with a negative height extend downward from the given y: a header box from 20
        ' to 140 points below the top, then a 15-point column-title band starting 150 points below
        ' the top.
        cb.Rectangle(25, Document.PageSize.Height - 20, 550, -120)
        cb.Stroke()
        cb.Rectangle(25, Document.PageSize.Height - 150, 550, -15)
        cb.Stroke()

        ' Four nested body boxes, all starting at x = 25 and 635 points tall; their right edges at
        ' 265, 455, 515 and 575 draw the vertical column separators.
        cb.Rectangle(25, Document.PageSize.Height - 150, 240, -635)
        cb.SetLineWidth(0.5)
        cb.Stroke()
        cb.Rectangle(25, Document.PageSize.Height - 150, 430, -635)
        cb.SetLineWidth(0.5)
        cb.Stroke()
        cb.Rectangle(25, Document.PageSize.Height - 150, 490, -635)
        cb.SetLineWidth(0.5)
        cb.Stroke()
        cb.Rectangle(25, Document.PageSize.Height - 150, 550, -635)
        cb.SetLineWidth(0.5)
        cb.Stroke()

        Contador_Paginas = Contador_Paginas + 1

        Posicion_Linea = 25

        '*****************************************************************************
        'CABECERA
        '*****************************************************************************

        Texto = New iTextSharp.text.Phrase(12, Mensaje(Me.Name, 1), myfont10B)
        ' Each phrase uses 12-point leading; the first x is 700 and the third is 30, so the text
        ' may run from x = 30 to x = 700, with its top 25 points below the top of the page.
        ColumnText.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, 30, Document.PageSize.Height - Posicion_Linea, 20, Element.ALIGN_LEFT)
        ColumnText.AddText(Texto)
        ColumnText.Go()

        Texto = New iTextSharp.text.Phrase(12, Format(Now, "dd/MM/yyyy HH:mm:ss"), myfont8)
        ColumnText.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, 400, Document.PageSize.Height - Posicion_Linea, 20, Element.ALIGN_LEFT)
        ColumnText.AddText(Texto)
        ColumnText.Go()

        Texto = New iTextSharp.text.Phrase(12, Mensaje(Me.Name, 8) & " " & Format(Contador_Paginas, "##0"), myfont8)
        ColumnText.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, 520, Document.PageSize.Height - Posicion_Linea, 20, Element.ALIGN_LEFT)
        ColumnText.AddText(Texto)
        ColumnText.Go()

        Posicion_Linea = Posicion_Linea + 30

        Texto = New iTextSharp.text.Phrase(12, Label7.Text & " " & ComboBox6.Text, myfont9)
        ColumnText.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, 30, Document.PageSize.Height - Posicion_Linea, 20, Element.ALIGN_LEFT)
        ColumnText.AddText(Texto)
        ColumnText.Go()

        Posicion_Linea = Posicion_Linea + 15

        Texto = New iTextSharp.text.Phrase(12, Mensaje(Me.Name, 2) & " " & DateTimePicker1.Text & " " & DateTimePicker2.Text, myfont9)
        ColumnText.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, 30, Document.PageSize.Height - Posicion_Linea, 20, Element.ALIGN_LEFT)
        ColumnText.AddText(Texto)
        ColumnText.Go()

        Texto = New iTextSharp.text.Phrase(12, Mensaje(Me.Name, 3) & " " & DateTimePicker3.Text & " " & DateTimePicker4.Text, myfont9)
        ColumnText.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, 300, Document.PageSize.Height - Posicion_Linea, 20, Element.ALIGN_LEFT)
        ColumnText.AddText(Texto)
        ColumnText.Go()

        'CORTE
        Contador_Lineas = 0
        Contador_Lineas = Contador_Lineas + 1

        Posicion_Linea = Posicion_Linea + 15

        Texto = New iTextSharp.text.Phrase(12, Mensaje(Me.Name, 4) & " " & Combobox1.Text, myfont9)
        ColumnText.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, 30, Document.PageSize.Height - Posicion_Linea, 20, Element.ALIGN_LEFT)
        ColumnText.AddText(Texto)
        ColumnText.Go()

        Texto = New iTextSharp.text.Phrase(12, Mensaje(Me.Name, 5) & " " & ComboBox2.Text, myfont9)
        ColumnText.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, 300, Document.PageSize.Height - Posicion_Linea, 20, Element.ALIGN_LEFT)
        ColumnText.AddText(Texto)
        ColumnText.Go()

        'CORTE
        Contador_Lineas = Contador_Lineas + 1

        Posicion_Linea = Posicion_Linea + 15

        Texto = New iTextSharp.text.Phrase(12, Mensaje(Me.Name, 6) & " " & ComboBox3.Text, myfont9)
        ColumnText.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, 30, Document.PageSize.Height - Posicion_Linea, 20, Element.ALIGN_LEFT)
        ColumnText.AddText(Texto)
        ColumnText.Go()

        Texto = New iTextSharp.text.Phrase(12, Mensaje(Me.Name, 7) & " " & ComboBox4.Text, myfont9)
        ColumnText.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, 300, Document.PageSize.Height - Posicion_Linea, 20, Element.ALIGN_LEFT)
        ColumnText.AddText(Texto)
        ColumnText.Go()

        Contador_Lineas = Contador_Lineas + 1

        Posicion_Linea = Posicion_Linea + 15

        Texto = New iTextSharp.text.Phrase(12, Label9.Text & " " & ComboBox7.Text, myfont9)
        ColumnText.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, 30, Document.PageSize.Height - Posicion_Linea, 20, Element.ALIGN_LEFT)
        ColumnText.AddText(Texto)
        ColumnText.Go()

        Columnas(0) = 30
        Columnas(1) = 70
        Columnas(2) = 280
        Columnas(3) = 470
        Columnas(4) = 520

        Posicion_Linea = Posicion_Linea + 25

        Dim Tit_Columnas As String

        Tit_Columnas = Mensaje(Me.Name, 9)
        ' Strips a single trailing colon from a caption, so "User:" becomes "User".
        If Mid(Tit_Columnas, Len(Tit_Columnas), 1) = ":" Then Tit_Columnas = Mid(Tit_Columnas, 1, Len(Tit_Columnas) - 1)
        Texto = New iTextSharp.text.Phrase(12, Tit_Columnas, myfont9B)
        ColumnText.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(0), Document.PageSize.Height - Posicion_Linea, 20, Element.ALIGN_LEFT)
        ColumnText.AddText(Texto)
        ColumnText.Go()

        Tit_Columnas = Mensaje(Me.Name, 10)
        If Mid(Tit_Columnas, Len(Tit_Columnas), 1) = ":" Then Tit_Columnas = Mid(Tit_Columnas, 1, Len(Tit_Columnas) - 1)
        Texto = New iTextSharp.text.Phrase(12, Tit_Columnas, myfont9B)
        ColumnText.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(1), Document.PageSize.Height - Posicion_Linea, 20, Element.ALIGN_LEFT)
        ColumnText.AddText(Texto)
        ColumnText.Go()

        Tit_Columnas = Mensaje(Me.Name, 11)
        If Mid(Tit_Columnas, Len(Tit_Columnas), 1) = ":" Then Tit_Columnas = Mid(Tit_Columnas, 1, Len(Tit_Columnas) - 1)
        Texto = New iTextSharp.text.Phrase(12, Tit_Columnas, myfont9B)
        ColumnText.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(2), Document.PageSize.Height - Posicion_Linea, 20, Element.ALIGN_LEFT)
        ColumnText.AddText(Texto)
        ColumnText.Go()

        Tit_Columnas = Mensaje(Me.Name, 12)
        If Mid(Tit_Columnas, Len(Tit_Columnas), 1) = ":" Then Tit_Columnas = Mid(Tit_Columnas, 1, Len(Tit_Columnas) - 1)
        Texto = New iTextSharp.text.Phrase(12, Tit_Columnas, myfont9B)
        ' With x values 510 and 470 this title is centred between 470 and 510; the next one is
        ' right-aligned between 520 and 560.
        ColumnText.SetSimpleColumn(510, MARGEN_INFERIOR, Columnas(3), Document.PageSize.Height - Posicion_Linea, 20, Element.ALIGN_CENTER)
        ColumnText.AddText(Texto)
        ColumnText.Go()

        Tit_Columnas = Mensaje(Me.Name, 14)
        If Mid(Tit_Columnas, Len(Tit_Columnas), 1) = ":" Then
            Tit_Columnas = Mid(Tit_Columnas, 1, Len(Tit_Columnas) - 1)
        End If

        Texto = New iTextSharp.text.Phrase(12, Tit_Columnas, myfont9B)
        ColumnText.SetSimpleColumn(560, MARGEN_INFERIOR, Columnas(4), Document.PageSize.Height - Posicion_Linea, 20, Element.ALIGN_RIGHT)
        ColumnText.AddText(Texto)
        ColumnText.Go()

        ' Ends at 25 + 30 + 15 + 15 + 15 + 15 + 25 + 5 = 145, so the first data row, 15 points
        ' lower at 160, sits just below the title band.
        Posicion_Linea = Posicion_Linea + 5

    End Sub
    ''' <summary>
    ''' Writes the grid rows to a timestamped PDF, starting a new page with its header every 43
    ''' lines, adds the grand total, and opens the file.
    ''' </summary>
    Private Sub Crear_Pdf()

        Dim Archivo As String
        Dim Documento As Document
        Dim writer As PdfWriter
        Dim Process As Process
        Dim ColumnText As iTextSharp.text.pdf.ColumnText

        ' The name carries the time to the second, so a second export within the same second
        ' overwrites the first file.
        Archivo = UNIDAD_WINDOWS & ":\LANRAREX\Temp\F" & Format(Now, "yyyyMMddHHmmss") & ".pdf"

        On Error GoTo Error_Crear_Pdf

        Db.Open()

        Documento = New Document(PageSize.A4)

        Documento.PageSize.Rotate()


        Documento.AddAuthor("Jalnotor+Net")
        Documento.AddCreator("Jalnotor+Net")
        Documento.AddCreationDate()
        Documento.AddTitle(Mensaje(Me.Name, 1))
        Documento.AddSubject("")

        ' Binds the writer to the document through a new file stream; the document must be opened
        ' before its direct content is drawn on.
        writer = PdfWriter.GetInstance(Documento, New FileStream(Archivo, FileMode.Create))
        writer.ViewerPreferences = PdfWriter.PageLayoutSinglePage
        Documento.Open()

        cb = writer.DirectContent

        ' Reset so page numbering starts at 1; Cabecera increments it before printing.
        Contador_Paginas = 0

        Cabecera(writer, Documento)

        Barra1.Minimum = 0
        ' The maximum is the full row count, but only non-blank rows advance the bar.
        Barra1.Maximum = DataGrid1.RowCount
        Barra1.Value = 0
        Barra1.Visible = True

        ColumnText = New iTextSharp.text.pdf.ColumnText(cb)


        For I = 0 To DataGrid1.RowCount - 1

            ' A row is skipped only when columns 0, 1, 3 and 4 are all blank; column 2 is not
            ' tested.
            If Trim(Validar(DataGrid1.Item(0, I).Value)) = "" And
                Trim(Validar(DataGrid1.Item(1, I).Value)) = "" And
                Trim(Validar(DataGrid1.Item(3, I).Value)) = "" And
                Trim(Validar(DataGrid1.Item(4, I).Value)) = "" Then
                GoTo Sig_Fila
            End If

            Barra1.Value = Barra1.Value + 1

            'Verifica si se debe saltar de página
            '*************************************************************
            Contador_Lineas = Contador_Lineas + 1

            ' With the header leaving the count at 3, the first page takes 40 rows; after a break
            ' the header resets the count to 3 and the row that caused the break is drawn on the
            ' new page.
            If Contador_Lineas > 43 Then
                Documento.NewPage()
                Cabecera(writer, Documento)
            End If

            '*************************************************************

            Posicion_Linea = Posicion_Linea + 15

            'DataGrid1
            Texto = New iTextSharp.text.Phrase(12, DataGrid1.Item(0, I).Value, myfont8)
            ' The tag is right-aligned between x = 30 and x = 50; entries, below, are
            ' right-aligned between 470 and 500.
            ColumnText.SetSimpleColumn(50, MARGEN_INFERIOR, Columnas(0), Documento.PageSize.Height - Posicion_Linea, 15, Element.ALIGN_RIGHT)
            ColumnText.AddText(Texto)
            ColumnText.Go()

            Texto = New iTextSharp.text.Phrase(12, DataGrid1.Item(1, I).Value, myfont8)
            ColumnText.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(1), Documento.PageSize.Height - Posicion_Linea, 15, Element.ALIGN_LEFT)
            ColumnText.AddText(Texto)
            ColumnText.Go()

            Texto = New iTextSharp.text.Phrase(12, DataGrid1.Item(2, I).Value, myfont8)
            ColumnText.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(2), Documento.PageSize.Height - Posicion_Linea, 15, Element.ALIGN_LEFT)
            ColumnText.AddText(Texto)
            ColumnText.Go()

            Texto = New iTextSharp.text.Phrase(12, DataGrid1.Item(3, I).Value, myfont8)
            ColumnText.SetSimpleColumn(500, MARGEN_INFERIOR, Columnas(3), Documento.PageSize.Height - Posicion_Linea, 15, Element.ALIGN_RIGHT)
            ColumnText.AddText(Texto)
            ColumnText.Go()

            Texto = New iTextSharp.text.Phrase(12, DataGrid1.Item(4, I).Value, myfont8)
            ColumnText.SetSimpleColumn(560, MARGEN_INFERIOR, Columnas(4), Documento.PageSize.Height - Posicion_Linea, 15, Element.ALIGN_RIGHT)
            ColumnText.AddText(Texto)
            ColumnText.Go()


            ' After a user total row, draws a box from 20 points below that line down to the
            ' bottom of the body frame: its height, Posicion_Linea - 765, puts the lower edge at
            ' PageSize.Height - 785, which is 150 + 635 below the top, for any line position.
            If DataGrid1.Item(2, I).Value = Mensaje(Me.Name, 17) & " ..." And Contador_Lineas < 43 Then
                cb.Rectangle(25, Documento.PageSize.Height - Posicion_Linea - 20, 550, Posicion_Linea - 765)
                cb.Stroke()
            End If

Sig_Fila:

        Next

        ' Makes the text's top y equal to 20, so the grand total is printed near the bottom of the
        ' last page, right-aligned between x = 450 and x = 560.
        Posicion_Linea = Documento.PageSize.Height - 20

        Texto = New iTextSharp.text.Phrase(12, Label8.Text, myfont8)
        ColumnText.SetSimpleColumn(560, MARGEN_INFERIOR, 450, Documento.PageSize.Height - Posicion_Linea, 15, Element.ALIGN_RIGHT)
        ColumnText.AddText(Texto)
        ColumnText.Go()

        Db.Close()

        Barra1.Visible = False

        ' Closing the document writes out the remaining PDF data and closes the file before it is
        ' opened.
        Documento.Close()

        ' Starting a process with the file name hands the file to the program associated with its
        ' extension.
        Process = New Process()
        With Process
            .StartInfo.FileName = Archivo
            .Start()
        End With

        Exit Sub

Error_Crear_Pdf:

        MsgBox("Process 1: " & Err.Number & " - " & Err.Description, MsgBoxStyle.Critical, Me.Name)

        Db.Close()

        Barra1.Visible = False

        ' The document is closed only if the writer was created, since only then was a file stream
        ' attached.
        If writer IsNot Nothing Then

            Documento.Close()

            writer = Nothing

        End If
    End Sub
    ''' <summary>
    ''' Writes the grid as fixed-width text with columns of 10, 40, 40, 10 and 10 characters, one
    ''' line per non-blank row, then opens the file.
    ''' </summary>
    Private Sub Crear_Txt()

        Dim Archivo As String
        Dim Process As Process

        On Error GoTo Error_Crear_Txt

        Archivo = UNIDAD_WINDOWS & ":\LANRAREX\Temp\F" & Format(Now, "yyyyMMddHHmmss") & ".txt"

        ' Uses file number 1 throughout; the error path closes that same number.
        FileOpen(1, Archivo, OpenMode.Output)

        Dim Tit_Columnas, Texto As String


        Tit_Columnas = Mensaje(Me.Name, 9)
        If Mid(Tit_Columnas, Len(Tit_Columnas), 1) = ":" Then Tit_Columnas = Mid(Tit_Columnas, 1, Len(Tit_Columnas) - 1)
        ' Print writes without ending the line, and PrintLine ends it; padding with spaces and
        ' cutting to the width gives a fixed column, so "Tag" becomes "Tag" plus seven spaces and
        ' longer text is truncated.
        Print(1, Mid(Tit_Columnas & Space(10), 1, 10))


        Tit_Columnas = Mensaje(Me.Name, 10)
        If Mid(Tit_Columnas, Len(Tit_Columnas), 1) = ":" Then Tit_Columnas = Mid(Tit_Columnas, 1, Len(Tit_Columnas) - 1)
        Print(1, Mid(Tit_Columnas & Space(40), 1, 40))

        Tit_Columnas = Mensaje(Me.Name, 11)
        If Mid(Tit_Columnas, Len(Tit_Columnas), 1) = ":" Then Tit_Columnas = Mid(Tit_Columnas, 1, Len(Tit_Columnas) - 1)
        Print(1, Mid(Tit_Columnas & Space(40), 1, 40))

        Tit_Columnas = Mensaje(Me.Name, 12)
        If Mid(Tit_Columnas, Len(Tit_Columnas), 1) = ":" Then Tit_Columnas = Mid(Tit_Columnas, 1, Len(Tit_Columnas) - 1)
        Print(1, Mid(Tit_Columnas & Space(10), 1, 10))

        Tit_Columnas = Mensaje(Me.Name, 14)
        If Mid(Tit_Columnas, Len(Tit_Columnas), 1) = ":" Then Tit_Columnas = Mid(Tit_Columnas, 1, Len(Tit_Columnas) - 1)
        PrintLine(1, Mid(Tit_Columnas & Space(10), 1, 10))


        Barra1.Minimum = 0
        Barra1.Maximum = DataGrid1.RowCount
        Barra1.Value = 0
        Barra1.Visible = True

        For I = 0 To DataGrid1.RowCount - 1

            If Trim(Validar(DataGrid1.Item(0, I).Value)) = "" And
               Trim(Validar(DataGrid1.Item(1, I).Value)) = "" And
               Trim(Validar(DataGrid1.Item(3, I).Value)) = "" And
               Trim(Validar(DataGrid1.Item(4, I).Value)) = "" Then
                GoTo Sig_Fila
            End If

            Barra1.Value = Barra1.Value + 1

            ' An empty cell concatenates as empty text, so its column is written as spaces only.
            Texto = DataGrid1.Item(0, I).Value
            Print(1, Mid(Texto & Space(10), 1, 10))

            Texto = DataGrid1.Item(1, I).Value
            Print(1, Mid(Texto & Space(40), 1, 40))

            Texto = DataGrid1.Item(2, I).Value
            Print(1, Mid(Texto & Space(40), 1, 40))

            Texto = DataGrid1.Item(3, I).Value
            Print(1, Mid(Texto & Space(10), 1, 10))

            Texto = DataGrid1.Item(4, I).Value
            PrintLine(1, Mid(Texto & Space(10), 1, 10))


            ' Adds a blank line after each user total row, subject to the shared Contador_Lineas
            ' value, which this method does not change.
            If DataGrid1.Item(2, I).Value = Mensaje(Me.Name, 17) & " ..." And Contador_Lineas < 43 Then
                PrintLine(1, " ")
            End If

Sig_Fila:

        Next

        FileClose(1)

        Barra1.Visible = False

        Process = New Process()
        With Process
            .StartInfo.FileName = Archivo
            .Start()
        End With

        Exit Sub

Error_Crear_Txt:

        MsgBox("Process 1: " & Err.Number & " - " & Err.Description, MsgBoxStyle.Critical, Me.Name)

        Db.Close()
        FileClose(1)

        Barra1.Visible = False

    End Sub
    ''' <summary>
    ''' Writes every grid row, blank ones included, into a hidden Excel workbook starting at row 6
    ''' under a title and column captions, saves it as .xls and opens it.
    ''' </summary>
    Private Sub Crear_Xls()

        Dim Archivo As String

        Dim Process As Process

        ' Local row number in the sheet; it hides the form-level field of the same name.
        Dim Posicion_Linea As Double


        On Error GoTo Error_Crear_Xls

        Archivo = UNIDAD_WINDOWS & ":\LANRAREX\Temp\F" & Format(Now, "yyyyMMddHHmmss") & ".xls"

        Db.Open()

        Dim app As Excel.Application
        Dim libro As Excel.Workbook
        Dim hoja1 As Excel.Worksheet

        ' Starts a separate Excel instance that stays hidden; it must be quit on both the success
        ' and error paths or it is left running.
        app = New Excel.ApplicationClass()
        app.Visible = False

        libro = app.Workbooks.Add()
        hoja1 = libro.Worksheets(1)
        hoja1.Visible = Excel.XlSheetVisibility.xlSheetVisible
        hoja1.Activate()

        hoja1.Cells.Font.Name = "Tahoma"
        hoja1.Cells.Font.Size = 8
        hoja1.Cells.Font.Bold = False

        Barra1.Minimum = 0
        Barra1.Maximum = DataGrid1.RowCount
        Barra1.Value = 0
        Barra1.Visible = True

        hoja1.Range("B1").Value = Mensaje(Me.Name, 1)
        hoja1.Range("B1").Font.Bold = True
        hoja1.Range("B1").Font.Size = 10

        Posicion_Linea = 3

        Dim Tit_Columnas As String

        Tit_Columnas = Mensaje(Me.Name, 9)
        If Mid(Tit_Columnas, Len(Tit_Columnas), 1) = ":" Then Tit_Columnas = Mid(Tit_Columnas, 1, Len(Tit_Columnas) - 1)
        hoja1.Range("A" & Posicion_Linea).Value = Tit_Columnas

        Tit_Columnas = Mensaje(Me.Name, 10)
        If Mid(Tit_Columnas, Len(Tit_Columnas), 1) = ":" Then Tit_Columnas = Mid(Tit_Columnas, 1, Len(Tit_Columnas) - 1)
        hoja1.Range("B" & Posicion_Linea).Value = Tit_Columnas


        Tit_Columnas = Mensaje(Me.Name, 11)
        If Mid(Tit_Columnas, Len(Tit_Columnas), 1) = ":" Then Tit_Columnas = Mid(Tit_Columnas, 1, Len(Tit_Columnas) - 1)
        hoja1.Range("C" & Posicion_Linea).Value = Tit_Columnas

        Tit_Columnas = Mensaje(Me.Name, 12)
        If Mid(Tit_Columnas, Len(Tit_Columnas), 1) = ":" Then Tit_Columnas = Mid(Tit_Columnas, 1, Len(Tit_Columnas) - 1)
        hoja1.Range("D" & Posicion_Linea).Value = Tit_Columnas

        Tit_Columnas = Mensaje(Me.Name, 14)
        If Mid(Tit_Columnas, Len(Tit_Columnas), 1) = ":" Then Tit_Columnas = Mid(Tit_Columnas, 1, Len(Tit_Columnas) - 1)
        hoja1.Range("E" & Posicion_Linea).Value = Tit_Columnas

        hoja1.Range("A" & Posicion_Linea & ":" & "E" & Posicion_Linea).Font.Bold = True

        ' Each pass increments the row before writing, so the first grid row goes to sheet row 6,
        ' leaving row 4 and row 5 empty.
        Posicion_Linea = 5

        For I = 0 To DataGrid1.RowCount - 1

            Barra1.Value = Barra1.Value + 1

            Posicion_Linea = Posicion_Linea + 1

            hoja1.Range("A" & Posicion_Linea).Value = Trim(Validar(DataGrid1.Item(0, I).Value))
            ' Number formats: column A shows four digits with leading zeros, D a whole number, and
            ' E two decimals.
            hoja1.Range("A" & Posicion_Linea).NumberFormat = "0000"

            hoja1.Range("B" & Posicion_Linea).Value = Trim(Validar(DataGrid1.Item(1, I).Value))

            ' The text format is applied before the value, so day labels such as dd/MM/yyyy are
            ' stored as typed rather than converted to dates.
            hoja1.Range("C" & Posicion_Linea).NumberFormat = "@"
            hoja1.Range("C" & Posicion_Linea).Value = Trim(Validar(DataGrid1.Item(2, I).Value))

            hoja1.Range("D" & Posicion_Linea).Value = Trim(Validar(DataGrid1.Item(3, I).Value))
            hoja1.Range("D" & Posicion_Linea).NumberFormat = "0"

            hoja1.Range("E" & Posicion_Linea).Value = Trim(Validar(DataGrid1.Item(4, I).Value))
            hoja1.Range("E" & Posicion_Linea).NumberFormat = "0.00"


        Next

        Db.Close()

        hoja1.Columns.AutoFit()

        ' Saved under the timestamped name; a second export within the same second would reuse
        ' that name.
        libro.SaveAs(Archivo)

        If app IsNot Nothing Then
            app.Quit()
            app = Nothing
        End If

        Barra1.Visible = False

        Process = New Process()
        With Process
            .StartInfo.FileName = Archivo
            .Start()
        End With

        Exit Sub

Error_Crear_Xls:

        MsgBox("Process 1: " & Err.Number & " - " & Err.Description, MsgBoxStyle.Critical, Me.Name)

        Barra1.Visible = False

        Db.Close()

        If app IsNot Nothing Then
            ' Alerts are turned off first so that quitting with an unsaved workbook does not wait
            ' on a save prompt.
            app.DisplayAlerts = False
            app.Quit()
            app = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds the group range combos from the chosen site; with no site they hold only a blank
    ''' entry and are disabled, which leaves the group filter off.
    ''' </summary>
    Private Sub Comprobar_Combos()

        If Valor(ComboBox6.Text) = 0 Then
            '*******************************
            ' Carga los combos con Fgroups 
            '*******************************
            ComboBox3.Items.Clear()
            ComboBox4.Items.Clear()

            ComboBox3.Items.Add("")
            ComboBox4.Items.Add("")

            ComboBox3.Enabled = False
            ComboBox4.Enabled = False

        Else

            ComboBox3.Items.Clear()
            ComboBox4.Items.Clear()

            ComboBox3.Items.Add("")
            ComboBox4.Items.Add("")

            Db.Open()

            ' Lists only the groups of the selected site, as "NN - name", so group 4 named "Night"
            ' shows as "04 - Night".
            Criterio = "Select xGroups, xName from FGroups Where xSite = " & Valor(ComboBox6.Text) & " Order by xGroups"

            Da = New OleDbDataAdapter(Criterio, Db)
            FSites.Clear()
            Da.SelectCommand.CommandText = Criterio
            Da.Fill(FSites)

            For I = 0 To FSites.Tables(0).Rows.Count - 1

                ComboBox3.Items.Add(Format(Valor(Validar(FSites.Tables(0).Rows(I).Item("xGroups"))), "00") & " - " & Trim(Validar(FSites.Tables(0).Rows(I).Item("xName"))))
                ComboBox4.Items.Add(Format(Valor(Validar(FSites.Tables(0).Rows(I).Item("xGroups"))), "00") & " - " & Trim(Validar(FSites.Tables(0).Rows(I).Item("xName"))))

            Next

            Db.Close()
            ' Index 0 is the blank entry, so a site change always resets both group bounds to no
            ' filter.
            ComboBox3.SelectedIndex = 0
            ComboBox4.SelectedIndex = 0
            ComboBox3.Enabled = True
            ComboBox4.Enabled = True

        End If

    End Sub
#End Region

End Class
