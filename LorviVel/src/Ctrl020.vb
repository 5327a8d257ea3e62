' Lists movement records from the FMvtos table in a grid, grouped by door, and exports that grid
' as a PDF, a fixed-width text file or an Excel workbook. On load the site, door and group combos
' are filled, and the date range is set to the last month. Picking a site runs Comprobar_Combos,
' which limits the door and group lists to that site. Command3 and each timer tick call
' Cargar_Grid, which builds one SQL filter from the combos and pickers, looks up each record's
' tag, group and door, and writes heading and detail rows. The three exporters read only
' DataGrid1, so they show whatever the last load left there. The connection Db is opened and
' closed inside each operation, and the DataSets and the Criterio string are reused between
' queries.
Option Strict Off
Option Explicit On

Imports System.Data.OleDb
Imports System.IO
Imports LorviVel.LorviVel

Imports iTextSharp
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.html

Partial Friend Class Ctrl020
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' One connection, built from LorviVel.CONEXIONMDB, serves every query on the form. Each method
    ''' opens it before its queries and closes it afterwards, including in its error handler.
    ''' </summary>
    Dim Db As New OleDbConnection(LorviVel.CONEXIONMDB)
    Dim Da As New OleDbDataAdapter
    Dim DaG As New OleDbDataAdapter
    ''' <summary>
    ''' Holds the movement rows for one grid load. It is cleared before each Fill, so Tables(0) only
    ''' ever has the latest query's rows.
    ''' </summary>
    Dim FMvtos As New DataSet
    ''' <summary>
    ''' Scratch DataSet shared by Cargar_Combos and Comprobar_Combos for the door, site and group
    ''' lists. It is cleared before each Fill, so Tables(0) only holds rows from the query just run.
    ''' </summary>
    Dim FSites As New DataSet
    Dim FDoor As New DataSet
    Dim FTag As New DataSet
    Dim FGroup As New DataSet
    Dim Fila, FilaD, FilaS, FilaT, FilaG As DataRow
    Dim Criterio As String
    Dim I As Integer
    ''' <summary>
    ''' Reset to 0 at the start of each grid load.
    ''' </summary>
    Dim Ultima_Fila As Integer
    'Control Impresión PDF
    Dim MARGEN_DERECHO As Double = 700
    ''' <summary>
    ''' Lower limit, in points, of every ColumnText box in the PDF. MARGEN_DERECHO (700) is the far
    ''' x edge of the left-aligned boxes.
    ''' </summary>
    Dim MARGEN_INFERIOR As Double = 40
    Dim INTERLINEADO As Double = 80
    Dim Posicion_Linea As Double
    ''' <summary>
    ''' Left x positions of the PDF columns. Cabecera sets indices 0 to 4 before any detail row
    ''' reads them, so the detail code depends on Cabecera having run on the current document.
    ''' </summary>
    Dim Columnas(13) As Double
    ''' <summary>
    ''' Tahoma fonts in 8, 9 and 10 point, plain and bold, used by Cabecera for titles and by
    ''' Crear_Pdf for detail lines.
    ''' </summary>
    Dim myfont10 As New iTextSharp.text.Font(FontFactory.GetFont("Tahoma", 10, iTextSharp.text.Font.NORMAL))
    Dim myfont9 As New iTextSharp.text.Font(FontFactory.GetFont("Tahoma", 9, iTextSharp.text.Font.NORMAL))
    Dim myfont8 As New iTextSharp.text.Font(FontFactory.GetFont("Tahoma", 8, iTextSharp.text.Font.NORMAL))
    Dim myfont10B As New iTextSharp.text.Font(FontFactory.GetFont("Tahoma", 10, iTextSharp.text.Font.BOLD))
    Dim myfont9B As New iTextSharp.text.Font(FontFactory.GetFont("Tahoma", 9, iTextSharp.text.Font.BOLD))
    Dim myfont8B As New iTextSharp.text.Font(FontFactory.GetFont("Tahoma", 8, iTextSharp.text.Font.BOLD))
    ''' <summary>
    ''' Contador_Paginas is numbered per PDF: Crear_Pdf resets it and Cabecera adds one per page.
    ''' Contador_Lineas counts lines on the current page and decides when a new page is needed.
    ''' </summary>
    Dim Contador_Paginas As Double
    Dim Contador_Lineas As Double
    Dim Texto As New iTextSharp.text.Phrase
    Dim cb As PdfContentByte

    ''' <summary>
    ''' Builds the designer controls. Combos, grid columns and dates are only set up later, in the
    ''' Load handler.
    ''' </summary>
    Public Sub New()

        MyBase.New()
        'This call is required by the Windows Form Designer.
        Me.InitializeComponent()

    End Sub
#Region "Upgrade Support "
	''' <summary>
	''' Shared single instance of the form, in the style of the default form instance from classic
	''' Visual Basic.
	''' </summary>
	Private Shared m_vb6FormDefInstance As Ctrl020
	Private Shared m_InitializingDefInstance As Boolean
	Public Shared Property DefInstance() As Ctrl020
		Get
			' A new form is created when none exists yet or the previous one was closed and
			' disposed, so callers always get a usable instance.
			If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
				m_InitializingDefInstance = True
                m_vb6FormDefInstance = New Ctrl020()
				m_InitializingDefInstance = False
			End If
			DefInstance = m_vb6FormDefInstance
		End Get
		Set(ByVal Value As Ctrl020)
			m_vb6FormDefInstance = Value
		End Set
	End Property
#End Region
    ''' <summary>
    ''' Stops the refresh timer, so that a Tick after closing cannot run Cargar_Grid against a
    ''' closed form.
    ''' </summary>
    Private Sub Ctrl020_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Timer1.Enabled = False
    End Sub
    ''' <summary>
    ''' Sets the translated captions, fills the combos, sets the default date range and sets up the
    ''' empty grid. The timer stays off until the first successful Cargar_Grid.
    ''' </summary>
    Private Sub Ctrl020_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' Texts come from LorviVel.Cargar_Idioma by form name and key. Some keys are borrowed from
        ' other forms (Ctrl001, Ctrl063, Ctrl005) so that shared captions match.
        Me.Text = LorviVel.Cargar_Idioma("Ctrl001", "MTM")
        ToolTip1.SetToolTip(Command3, LorviVel.Cargar_Idioma(Me.Name, "Command3"))
        ToolTip1.SetToolTip(Command2, LorviVel.Cargar_Idioma(Me.Name, "Command2"))
        ToolTip1.SetToolTip(Button8, LorviVel.Cargar_Idioma(Me.Name, "Command1"))

        ToolTip1.SetToolTip(btnImprimirOk, LorviVel.Cargar_Idioma("Ctrl063", "Command1"))
        ToolTip1.SetToolTip(btnImprimirSalir, LorviVel.Cargar_Idioma("Ctrl063", "Command2"))

        Label7.Text = LorviVel.Cargar_Idioma("Ctrl005", "label14")

        Label17.Text = LorviVel.Cargar_Idioma(Me.Name, "label2(0)")
        Label1.Text = LorviVel.Cargar_Idioma(Me.Name, "label2(1)")
        Label2.Text = LorviVel.Cargar_Idioma(Me.Name, "label2(2)")
        Label3.Text = LorviVel.Cargar_Idioma(Me.Name, "label2(3)")
        Label4.Text = LorviVel.Cargar_Idioma(Me.Name, "label2(4)")
        Label5.Text = LorviVel.Cargar_Idioma(Me.Name, "label2(5)")
        Label6.Text = LorviVel.Cargar_Idioma(Me.Name, "label2(6)")
        Label8.Text = ""

        ' Must run before the combos are read. Selecting the blank site entry at its end raises
        ' ComboBox6.SelectedIndexChanged, which calls Comprobar_Combos and rebuilds the door and
        ' group lists for that site.
        Cargar_Combos()

        Timer1.Enabled = False
        ' SEGUNDOS_REFRESCO_GRID is in seconds and Interval is in milliseconds; for example, 30
        ' gives 30000.
        Timer1.Interval = SEGUNDOS_REFRESCO_GRID * 1000
        Dim aux As Date

        aux = Now
        ' Dates go in through Value: Mono's Text setter reads only the picker's own format.
        DateTimePicker3.Value = aux
        ' Start of range: today's date is set into DateTimePicker3 (the end date), and the start
        ' time is midnight.
        DateTimePicker2.Text = "00:00:00"

        ' DateTimePicker1, the start date, is one calendar month before now, and the end time is
        ' 23:59:59. Together the pickers cover the past month up to the end of today.
        aux = DateAdd("m", -1, aux)
        DateTimePicker1.Value = aux
        DateTimePicker4.Text = "23:59:59"

        PanelImprimir.Visible = False
        ' Centres the print panel on the form. For example, a form 600 high with a panel 200 high
        ' gives Top = 300 - 100 = 200.
        PanelImprimir.Top = Me.Height / 2 - PanelImprimir.Height / 2
        PanelImprimir.Left = Me.Width / 2 - PanelImprimir.Width / 2

        ' Sets up the grid's six empty columns and 50 rows so the form shows an empty grid before
        ' any search.
        Configurar_Columnas()

    End Sub
    ''' <summary>
    ''' Fills the door-from/door-to, group-from/group-to and site combos from all sites. Each list
    ''' starts with a blank entry, which is selected at the end, so every filter begins unset.
    ''' </summary>
    Private Sub Cargar_Combos()
        Combobox1.Items.Clear()
        ComboBox2.Items.Clear()
        ComboBox3.Items.Clear()
        ComboBox4.Items.Clear()
        ComboBox6.Items.Clear()
        Combobox1.Items.Add("")
        ComboBox2.Items.Add("")

        ComboBox3.Items.Add("")
        ComboBox4.Items.Add("")
        ComboBox6.Items.Add("")

        Db.Open()
        ' Holds the previous door number. Because the query is ordered by xDoor, equal door
        ' numbers from different sites come one after another, and only the first of them is
        ' added. For example, doors 1, 1, 2 give the entries "1 - …" and "2 - …".
        Dim Auxiliar As Double = 9999
        Criterio = "Select xDoor, xDescription from FDoor Order by xDoor "
        Da = New OleDbDataAdapter(Criterio, Db)
        FSites.Clear()
        Da.SelectCommand.CommandText = Criterio
        Da.Fill(FSites)

        For I = 0 To FSites.Tables(0).Rows.Count - 1
            If Auxiliar <> LorviVel.Valor(LorviVel.Validar(FSites.Tables(0).Rows(I).Item("xDoor"))) Then
                Combobox1.Items.Add(LorviVel.Valor(LorviVel.Validar(FSites.Tables(0).Rows(I).Item("xDoor"))) & " - " & Trim(LorviVel.Validar(FSites.Tables(0).Rows(I).Item("xDescription"))))
                ComboBox2.Items.Add(LorviVel.Valor(LorviVel.Validar(FSites.Tables(0).Rows(I).Item("xDoor"))) & " - " & Trim(LorviVel.Validar(FSites.Tables(0).Rows(I).Item("xDescription"))))
            End If
            Auxiliar = LorviVel.Valor(LorviVel.Validar(FSites.Tables(0).Rows(I).Item("xDoor")))
        Next I

        ' Sites go only to ComboBox6, as "number - name". The door combos are filled from FDoor,
        ' not from this list.
        Criterio = "Select xSite, XName from FSites Order by xSite "
        Da = New OleDbDataAdapter(Criterio, Db)
        FSites.Clear()
        Da.SelectCommand.CommandText = Criterio
        Da.Fill(FSites)

        For I = 0 To FSites.Tables(0).Rows.Count - 1
            ComboBox6.Items.Add(LorviVel.Valor(LorviVel.Validar(FSites.Tables(0).Rows(I).Item("xSite"))) & " - " & Trim(LorviVel.Validar(FSites.Tables(0).Rows(I).Item("xName"))))
        Next I

        ' Distinct group numbers from every site go into both group combos with two digits, so
        ' group 3 shows as "03".
        Criterio = "Select Distinct xGroups from FGroups Order by xGroups"
        Da = New OleDbDataAdapter(Criterio, Db)
        FSites.Clear()
        Da.SelectCommand.CommandText = Criterio
        Da.Fill(FSites)

        For I = 0 To FSites.Tables(0).Rows.Count - 1
            ComboBox3.Items.Add(Format(LorviVel.Valor(LorviVel.Validar(FSites.Tables(0).Rows(I).Item("xGroups"))), "00"))
            ComboBox4.Items.Add(Format(LorviVel.Valor(LorviVel.Validar(FSites.Tables(0).Rows(I).Item("xGroups"))), "00"))
        Next I

        Db.Close()
        ' Index 0 is the blank entry added above, so each filter starts empty.
        Combobox1.SelectedIndex = 0
        ComboBox2.SelectedIndex = 0
        ComboBox3.SelectedIndex = 0
        ComboBox4.SelectedIndex = 0
        ComboBox6.SelectedIndex = 0
        ComboBox6.SelectedIndex = 0
    End Sub
    ''' <summary>
    ''' Rebuilds the grid's six columns (user, date, in/out, tag, name, group) and resets it to 50
    ''' blank rows. Because Cargar_Grid calls this first, it also wipes the previous rows and their
    ''' heading colours.
    ''' </summary>
    Private Sub Configurar_Columnas()
        On Error GoTo Err_Config
        Reloj(Me)
        With DataGrid1
            .Columns.Clear()
            ' Headers are translated texts. The column names given here ("Usuario", "Fecha", …)
            ' are only internal keys; the code addresses columns by index 0 to 5.
            .Columns.Add("Usuario", Mensaje("Ctrl999", 201))
            .Columns.Add("Fecha", Mensaje(Me.Name, 9))
            .Columns.Add("ES", Mensaje(Me.Name, 10))
            .Columns.Add("CodPer", Mensaje("Ctrl010", 4))
            .Columns.Add("Periferico", Mensaje(Me.Name, 11))
            .Columns.Add("Horas", Mensaje(Me.Name, 12))
            .Columns.Item(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns.Item(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns.Item(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns.Item(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns.Item(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns.Item(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns.Item(0).SortMode = DataGridViewColumnSortMode.NotSortable
            .Columns.Item(1).SortMode = DataGridViewColumnSortMode.NotSortable
            .Columns.Item(2).SortMode = DataGridViewColumnSortMode.NotSortable
            .Columns.Item(3).SortMode = DataGridViewColumnSortMode.NotSortable
            .Columns.Item(4).SortMode = DataGridViewColumnSortMode.NotSortable
            .Columns.Item(5).SortMode = DataGridViewColumnSortMode.NotSortable
            .Columns.Item(0).Width = 200
            .Columns.Item(1).Width = 150
            .Columns.Item(2).Width = 40
            .Columns.Item(3).Width = 40
            .Columns.Item(4).Width = 200
            .Columns.Item(5).Width = 70
            .RowHeadersVisible = False
            ' Starting size of the grid. Cargar_Grid enlarges it when there are more rows.
            .RowCount = 50

        End With
        Flecha(Me)
        Habilitar_Controles()
        Exit Sub
' On any error the buttons are turned back on, so the form is not left locked, and the error is
' shown with a context label.
Err_Config:
        Habilitar_Controles()
        Visualizar_Error("Ctrl020 - Config. Cols.")
    End Sub
    ''' <summary>
    ''' Runs the movement query for the current filters and fills the grid with one coloured heading
    ''' row per door and one detail row per kept movement. It disables the buttons and the timer
    ''' while it runs and turns them back on only when it finishes without error.
    ''' </summary>
    Private Sub Cargar_Grid()
        On Error GoTo Err_Cargar
        Dim Periferico As String
        Dim Door_Ant As Double
        Dim [Lib] As Double
        Dim Grupo As Double
        Dim NomGrupo, NomPer, NomPuerta As String
        Dim Quien As String
        Dim FilaAux As Integer
        Dim I As Integer
        Dim Proceso As String
        ' Proceso records which step is running. Inside the loop the current grid row is added to
        ' it, so the error message shows where the failure happened.
        Proceso = "P-01"
        ' Stops the timer so a Tick cannot start a second load while this one is running.
        Timer1.Enabled = False
        Label8.Text = ""
        Deshabilitar_Controles()

        Ultima_Fila = 0
        ' Clears the grid and puts back its 50 empty rows before the new data is written.
        Configurar_Columnas()
        Proceso = "P-02"
        Db.Open()
        Criterio = "Select * from FMvtos"
        ' "1 = 1" lets every later condition be added with a leading "and", whichever filters are
        ' set.
        Criterio = Criterio & " where 1 = 1 "

        ' The picker text is read as dd/MM/yyyy and rearranged into #MM-DD-YYYY hh:mm:ss#, the
        ' month-first literal that Access SQL expects. For example, a text DD/MM/YYYY with time
        ' 00:00:00 gives #MM-DD-YYYY 00:00:00#. Both bounds are strict: movements exactly at a
        ' bound are left out.
        Criterio = Criterio & " and xDate > #" & Mid(DateTimePicker1.Text, 4, 2) & "-" & Mid(DateTimePicker1.Text, 1, 2) & "-" & Mid(DateTimePicker1.Text, 7, 4) & " " & DateTimePicker2.Text & "# "

        Criterio = Criterio & " and xDate < #" & Mid(DateTimePicker3.Text, 4, 2) & "-" & Mid(DateTimePicker3.Text, 1, 2) & "-" & Mid(DateTimePicker3.Text, 7, 4) & " " & DateTimePicker4.Text & "# "

        ' Movements with door 0 are never listed.
        Criterio = Criterio & " and xDoor <> 0"

        ' The door combos add an inclusive range on xDoor, and ComboBox6 adds an exact site. Each
        ' condition is added only when LorviVel.Valor of the combo text is non-zero.
        If LorviVel.Valor(Combobox1.Text) <> 0 Then
            Criterio = Criterio & " and xDoor >= " & LorviVel.Valor(Combobox1.Text)
        End If
        If LorviVel.Valor(ComboBox2.Text) <> 0 Then
            Criterio = Criterio & " and xDoor <= " & LorviVel.Valor(ComboBox2.Text)
        End If
        If LorviVel.Valor(ComboBox6.Text) <> 0 Then
            Criterio = Criterio & " and xSite = " & LorviVel.Valor(ComboBox6.Text)
        End If
        ' The order by xDoor is required: a heading is written every time the door changes, so
        ' unsorted rows would give one door several headings.
        Criterio = Criterio & " order by xDoor, xDate, xLine "
        Da = New OleDbDataAdapter(Criterio, Db)
        FMvtos.Clear()
        Da.SelectCommand.CommandText = Criterio
        Da.Fill(FMvtos)

        ' FilaAux is the last grid row written. Starting at -2 makes the first heading land on row
        ' 0; later doors skip one blank row. For example, door A with three movements uses rows 0
        ' to 3, and door B's heading goes on row 5.
        FilaAux = -2
        ' A value no real door is expected to have, so the first movement always starts a heading.
        Door_Ant = 999999999
        Quien = ""
        ' Sizes the grid ahead of time for large results. The checks inside the loop still add 5
        ' rows whenever the writing position gets within 5 of the end.
        If FMvtos.Tables(0).Rows.Count > 50 Then
            DataGrid1.RowCount = FMvtos.Tables(0).Rows.Count + 5
        End If

        ' For each movement: look up the tag's group and name, apply the group range, look up the
        ' group and door names, then write the rows. A filtered-out movement jumps to
        ' Pasar_Siguiente before anything is written, so a door whose movements are all filtered
        ' out gets no heading.
        For I = 0 To FMvtos.Tables(0).Rows.Count - 1
            Proceso = "P-04 I:" & FilaAux
            Fila = FMvtos.Tables(0).Rows(I)
            Grupo = 0
            Proceso = "P-05 I:" & FilaAux
            ' A tag missing from FTag leaves Grupo at 0 and the name blank. With a non-zero
            ' group-from filter, such movements are therefore skipped.
            Criterio = "Select * from FTag where xTag = " & LorviVel.Valor(LorviVel.Validar(Fila.Item("xTag")))
            Da = New OleDbDataAdapter(Criterio, Db)
            FTag.Clear()
            Da.SelectCommand.CommandText = Criterio
            Da.Fill(FTag)
            Proceso = "P-09 I:" & FilaAux
            NomPer = ""
            If FTag.Tables(0).Rows.Count <> 0 Then
                Grupo = LorviVel.Valor(LorviVel.Validar(FTag.Tables(0).Rows(0).Item("xGroups")))
                NomPer = Trim(LorviVel.Validar(FTag.Tables(0).Rows(0).Item("xName")))
            End If
            ' The group range is applied here in code rather than in SQL, because the group comes
            ' from FTag and is not stored in FMvtos.
            If LorviVel.Valor(ComboBox3.Text) <> 0 Then
                If Grupo < LorviVel.Valor(ComboBox3.Text) Then
                    GoTo Pasar_Siguiente
                End If
            End If
            If LorviVel.Valor(ComboBox4.Text) <> 0 Then
                If Grupo > LorviVel.Valor(ComboBox4.Text) Then
                    GoTo Pasar_Siguiente
                End If
            End If
            ' FTag is cleared and reused for the FGroups lookup, so the tag's values must already
            ' be copied into Grupo and NomPer. The group name is searched by group number and the
            ' movement's site.
            NomGrupo = ""
            Criterio = "Select * from FGroups where xGroups = " & Grupo & " and xSite = " & LorviVel.Valor(LorviVel.Validar(Fila.Item("xSite")))
            Da = New OleDbDataAdapter(Criterio, Db)
            FTag.Clear()
            Da.SelectCommand.CommandText = Criterio
            Da.Fill(FTag)
            Proceso = "P-09 I:" & FilaAux
            If FTag.Tables(0).Rows.Count <> 0 Then
                NomGrupo = Trim(LorviVel.Validar(FTag.Tables(0).Rows(0).Item("xName")))
            End If
            [Lib] = 0
            Periferico = ""
            NomPuerta = ""
            ' The door record for the movement's site and door gives the description for the
            ' heading and xIO, which sets the in/out column.
            Criterio = "Select xZone, xDescription, xIO from FDoor where xSite = " & LorviVel.Valor(LorviVel.Validar(Fila.Item("xSite"))) & " and xDoor = " & Fila("xDoor")
            Da = New OleDbDataAdapter(Criterio, Db)
            FDoor.Clear()
            Da.SelectCommand.CommandText = Criterio
            Da.Fill(FDoor)
            Proceso = "P-09 I:" & FilaAux
            If FDoor.Tables(0).Rows.Count <> 0 Then
                [Lib] = LorviVel.Valor(LorviVel.Validar(FDoor.Tables(0).Rows(0).Item("xZone")))
                Periferico = Trim(LorviVel.Validar(FDoor.Tables(0).Rows(0).Item("xIO")))
                NomPuerta = Trim(LorviVel.Validar(FDoor.Tables(0).Rows(0).Item("xDescription")))
            End If
            ' A new door: move two rows on (one blank separator row, then the heading), write
            ' "door - description" in column 0 and colour all six cells lavender.
            If Door_Ant <> LorviVel.Valor(LorviVel.Validar(Fila.Item("xDoor"))) Then
                FilaAux = FilaAux + 2
                ' Adds 5 rows when the heading would land within 5 rows of the end, so the row
                ' index stays inside the grid.
                If FilaAux > DataGrid1.RowCount - 5 Then DataGrid1.RowCount = DataGrid1.RowCount + 5
                DataGrid1.Item(0, FilaAux).Value = Fila.Item("xDoor") & " - " & NomPuerta

                DataGrid1.Item(0, FilaAux).Style.BackColor = System.Drawing.Color.Lavender
                DataGrid1.Item(1, FilaAux).Style.BackColor = System.Drawing.Color.Lavender
                DataGrid1.Item(2, FilaAux).Style.BackColor = System.Drawing.Color.Lavender
                DataGrid1.Item(3, FilaAux).Style.BackColor = System.Drawing.Color.Lavender
                DataGrid1.Item(4, FilaAux).Style.BackColor = System.Drawing.Color.Lavender
                DataGrid1.Item(5, FilaAux).Style.BackColor = System.Drawing.Color.Lavender

                Door_Ant = LorviVel.Valor(LorviVel.Validar(Fila.Item("xDoor")))
                Quien = ""
            End If

            ' Detail rows leave column 0 empty. The exporters rely on this: a filled column 0
            ' marks a door heading.
            FilaAux = FilaAux + 1
            If FilaAux > DataGrid1.RowCount - 5 Then DataGrid1.RowCount = DataGrid1.RowCount + 5
            DataGrid1.Item(1, FilaAux).Value = Format(Fila.Item("xDate"), "dd/MM/yyyy HH:mm:ss")

            ' The in/out text comes from messages 401 and 402 for xIO "E" and "S". Any other value
            ' leaves the column blank.
            If Periferico = "E" Then DataGrid1.Item(2, FilaAux).Value = Mensaje("Ctrl001", 401)
            If Periferico = "S" Then DataGrid1.Item(2, FilaAux).Value = Mensaje("Ctrl001", 402)

            DataGrid1.Item(3, FilaAux).Value = LorviVel.Valor(LorviVel.Validar(Fila.Item("xTag")))

            DataGrid1.Item(4, FilaAux).Value = NomPer
            DataGrid1.Item(5, FilaAux).Value = NomGrupo
            Quien = Format(Fila.Item("xDate"), "dd/MM/yyyy")
            Proceso = "P-08 I:" & FilaAux
Pasar_Siguiente:
        Next I
        Proceso = "P-15"

        ' Moves the current cell back to the top of the grid after loading.
        DataGrid1.CurrentCell = DataGrid1.Rows(0).Cells(3)
        Db.Close()
        Command2.Focus()
        Habilitar_Controles()
        ' The timer is turned back on only here, so automatic refresh stops after a failed load
        ' until Command3 succeeds.
        Timer1.Enabled = True
        Exit Sub
' Puts the form back into a usable state and reports the error with the Proceso stage and the loop
' index. The timer stays off.
Err_Cargar:
        DataGrid1.Visible = True
        Habilitar_Controles()
        Flecha(Me)

        MsgBox("Perm. Grid:" & Err.Description & " Process: " & Proceso, MsgBoxStyle.Information, Err.Number & " " & I)
        Db.Close()
    End Sub
    Private Sub Añadir_Movimientos()

        Cargar_Grid()

    End Sub


    ''' <summary>
    ''' Command3 runs a search with the current filters.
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
    ''' Both the search button (Command3) and the close button (Command2) are turned off during a
    ''' load and turned back on afterwards.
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
    ''' Periodic refresh with the same filters. Cargar_Grid turns the timer off at its start and
    ''' back on at its end, so Ticks never overlap.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Cargar_Grid()
    End Sub
    ''' <summary>
    ''' Opens the export panel with three formats: the translated PDF entry (index 0, selected by
    ''' default), ".xls" and ".txt".
    ''' </summary>
    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        'PDFxls
        PanelImprimir.Visible = True
        ComboImpre.Items.Clear()
        ComboImpre.Items.Add(LorviVel.Mensaje(Me.Name, 101))
        ComboImpre.Items.Add(".xls")
        ComboImpre.Items.Add(".txt")
        ComboImpre.SelectedIndex = 0
        ComboImpre.Focus()
    End Sub
    ''' <summary>
    ''' Chooses the exporter by the panel combo's text. Each check is a separate If, so a text that
    ''' matches more than one pattern runs each matching exporter.
    ''' </summary>
    Private Sub Imprimir_Datos()
        ' The PDF entry is a translated message, so besides the "PDF" pattern it is also matched
        ' against Ctrl063's message 101.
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
    ''' Draws one PDF page frame and its heading: title, print time, page number, site, date range,
    ''' door and group ranges, the door heading given in Tag, and column titles. It leaves
    ''' Posicion_Linea just under the titles for the detail lines, and it resets Contador_Lineas.
    ''' </summary>
    Private Sub Cabecera(ByVal writer As PdfWriter, ByVal Document As Document, ByVal Tag As String)
        Dim columns As ColumnText = New ColumnText(cb)
        ' The rectangles grow downward from the top of the page (negative height): a 120-point
        ' heading box, a 15-point title strip, and then four 635-point boxes. All four start at x
        ' 25 with widths 130, 185, 470 and 550, so their right edges form the column dividers.
        cb.Rectangle(25, Document.PageSize.Height - 20, 550, -120)
        cb.Stroke()
        cb.Rectangle(25, Document.PageSize.Height - 150, 550, -15)
        cb.Stroke()
        cb.Rectangle(25, Document.PageSize.Height - 165, 130, -635) 'Codigo
        cb.SetLineWidth(0.5)
        cb.Stroke()
        cb.Rectangle(25, Document.PageSize.Height - 165, 185, -635) 'Fecha
        cb.SetLineWidth(0.5)
        cb.Stroke()
        cb.Rectangle(25, Document.PageSize.Height - 165, 470, -635) 'Perif
        cb.SetLineWidth(0.5)
        cb.Stroke()
        cb.Rectangle(25, Document.PageSize.Height - 165, 550, -635) 'Horas
        cb.SetLineWidth(0.5)
        cb.Stroke()
        ' Each call is a new page, so the page number printed below goes up by one.
        Contador_Paginas = Contador_Paginas + 1
        ' Posicion_Linea is the distance from the top of the page. Each text line is placed at
        ' page height minus this value.
        Posicion_Linea = 25
        Texto = New iTextSharp.text.Phrase(12, LorviVel.Mensaje(Me.Name, 1), myfont10B)
        ' ColumnText uses the smaller x as the left edge, so the third argument (30) is where the
        ' text starts, and it can run up to x 700. The leading is 20 and alignment 0 means left.
        columns.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, 30, Document.PageSize.Height - Posicion_Linea, 20, 0)
        columns.AddText(Texto)
        columns.Go()

        Texto = New iTextSharp.text.Phrase(12, Format(Now, "dd/MM/yyyy HH:mm:ss"), myfont8)
        columns.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, 400, Document.PageSize.Height - Posicion_Linea, 20, 0)
        columns.AddText(Texto)
        columns.Go()
        Texto = New iTextSharp.text.Phrase(12, LorviVel.Mensaje(Me.Name, 8) & " " & Format(Contador_Paginas, "##0"), myfont8)
        columns.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, 520, Document.PageSize.Height - Posicion_Linea, 20, 0)
        columns.AddText(Texto)
        columns.Go()
        ' Heading lines from the top: 25 for title, time and page; 55 for site; 70 for dates; 85
        ' for doors; 100 for groups; 115 for the door heading; 140 for the column titles.
        Posicion_Linea = Posicion_Linea + 30
        Texto = New iTextSharp.text.Phrase(12, Label7.Text & " " & ComboBox6.Text, myfont9)
        columns.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, 30, Document.PageSize.Height - Posicion_Linea, 20, 0)
        columns.AddText(Texto)
        columns.Go()
        Posicion_Linea = Posicion_Linea + 15
        Texto = New iTextSharp.text.Phrase(12, LorviVel.Mensaje(Me.Name, 2) & " " & DateTimePicker1.Text & " " & DateTimePicker2.Text, myfont9)
        columns.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, 30, Document.PageSize.Height - Posicion_Linea, 20, 0)
        columns.AddText(Texto)
        columns.Go()
        Texto = New iTextSharp.text.Phrase(12, LorviVel.Mensaje(Me.Name, 3) & " " & DateTimePicker3.Text & " " & DateTimePicker4.Text, myfont9)
        columns.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, 300, Document.PageSize.Height - Posicion_Linea, 20, 0)
        columns.AddText(Texto)
        columns.Go()
        ' Reset here and raised by the three filter lines, so each page starts with 3 lines
        ' counted.
        Contador_Lineas = 0

        Contador_Lineas = Contador_Lineas + 1
        Posicion_Linea = Posicion_Linea + 15
        Texto = New iTextSharp.text.Phrase(12, LorviVel.Mensaje(Me.Name, 4) & " " & Combobox1.Text, myfont9)
        columns.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, 30, Document.PageSize.Height - Posicion_Linea, 20, 0)
        columns.AddText(Texto)
        columns.Go()
        Texto = New iTextSharp.text.Phrase(12, LorviVel.Mensaje(Me.Name, 5) & " " & ComboBox2.Text, myfont9)
        columns.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, 300, Document.PageSize.Height - Posicion_Linea, 20, 0)
        columns.AddText(Texto)
        columns.Go()
        Contador_Lineas = Contador_Lineas + 1
        Posicion_Linea = Posicion_Linea + 15
        Texto = New iTextSharp.text.Phrase(12, LorviVel.Mensaje(Me.Name, 6) & " " & ComboBox3.Text, myfont9)
        columns.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, 30, Document.PageSize.Height - Posicion_Linea, 20, 0)
        columns.AddText(Texto)
        columns.Go()
        Texto = New iTextSharp.text.Phrase(12, LorviVel.Mensaje(Me.Name, 7) & " " & ComboBox4.Text, myfont9)
        columns.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, 300, Document.PageSize.Height - Posicion_Linea, 20, 0)
        columns.AddText(Texto)
        columns.Go()
        Contador_Lineas = Contador_Lineas + 1
        Posicion_Linea = Posicion_Linea + 15
        Texto = New iTextSharp.text.Phrase(12, LorviVel.Mensaje(Me.Name, 21) & " " & Tag, myfont9B)
        columns.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, 30, Document.PageSize.Height - Posicion_Linea, 20, 0)
        columns.AddText(Texto)
        columns.Go()
        ' Left x of the detail columns: date 50, in/out 180, (blank) 200, name 250, group 500.
        Columnas(0) = 50
        Columnas(1) = 130 + 50
        Columnas(2) = 145 + 55
        Columnas(3) = 200 + 50
        Columnas(4) = 300 + 200
        Posicion_Linea = Posicion_Linea + 25

        Dim Texto_Columna As String
        Texto_Columna = LorviVel.Mensaje(Me.Name, 9)
        ' A trailing colon is removed from the message so it can serve as a column title; for
        ' example, "Date:" becomes "Date".
        If Mid(Texto_Columna, Len(Texto_Columna), 1) = ":" Then
            Texto_Columna = Mid(Texto_Columna, 1, Len(Texto_Columna) - 1)
        End If
        Texto = New iTextSharp.text.Phrase(12, Texto_Columna, myfont9B)
        columns.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(0), Document.PageSize.Height - Posicion_Linea, 20, 0)
        columns.AddText(Texto)
        columns.Go()

        Texto_Columna = LorviVel.Mensaje(Me.Name, 10)
        If Mid(Texto_Columna, Len(Texto_Columna), 1) = ":" Then
            Texto_Columna = Mid(Texto_Columna, 1, Len(Texto_Columna) - 1)
        End If
        Texto = New iTextSharp.text.Phrase(12, Texto_Columna, myfont9B)
        columns.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(1), Document.PageSize.Height - Posicion_Linea, 20, 0)
        columns.AddText(Texto)
        columns.Go()

        ' The tag column has no title, matching the empty third column in the text and Excel
        ' exports.
        Texto_Columna = ""
        Texto = New iTextSharp.text.Phrase(12, Texto_Columna, myfont9B)
        columns.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(2), Document.PageSize.Height - Posicion_Linea, 20, 0)
        columns.AddText(Texto)
        columns.Go()

        Texto_Columna = LorviVel.Mensaje(Me.Name, 11)
        If Mid(Texto_Columna, Len(Texto_Columna), 1) = ":" Then
            Texto_Columna = Mid(Texto_Columna, 1, Len(Texto_Columna) - 1)
        End If
        Texto = New iTextSharp.text.Phrase(12, Texto_Columna, myfont9B)
        columns.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(3), Document.PageSize.Height - Posicion_Linea, 20, 0)
        columns.AddText(Texto)
        columns.Go()
        Texto_Columna = LorviVel.Mensaje(Me.Name, 12)
        If Mid(Texto_Columna, Len(Texto_Columna), 1) = ":" Then
            Texto_Columna = Mid(Texto_Columna, 1, Len(Texto_Columna) - 1)
        End If
        Texto = New iTextSharp.text.Phrase(12, Texto_Columna, myfont9B)
        ' Alignment 2 is right-aligned, so the last column's title sits flush against x 560 within
        ' the 500 to 560 box.
        columns.SetSimpleColumn(560, MARGEN_INFERIOR, Columnas(4), Document.PageSize.Height - Posicion_Linea, 20, 2)
        columns.AddText(Texto)
        columns.Go()
        Posicion_Linea = Posicion_Linea + 5
    End Sub
    ''' <summary>
    ''' Writes the grid as a PDF under the Windows drive's LANRAREX\Temp folder and opens it with
    ''' the program the system associates with PDF files. Each door starts on a new page, and long
    ''' doors carry over with a repeated heading.
    ''' </summary>
    Private Sub Crear_Pdf()
        Dim columns As ColumnText
        Dim document As Document
        Dim aux_file As String
        Dim aux As Boolean = False
        Dim Process As Process

        ' The file name carries the time down to the second, so two exports in the same second
        ' would use the same name, and FileMode.Create replaces the earlier file.
        aux_file = LorviVel.UNIDAD_WINDOWS & ":\LANRAREX\Temp\F" & Format(Now, "yyyyMMddHHmmss") & ".pdf"
        On Error GoTo Err_Imprimir
        Db.Open()
        document = New iTextSharp.text.Document(PageSize.A4)
        document.PageSize.Rotate()
        document.AddAuthor("PelviTor")
        document.AddCreator("PelviTor")
        document.AddCreationDate()
        document.AddTitle(LorviVel.Mensaje(Me.Name, 1))
        document.AddSubject("")
        Dim writer As PdfWriter = PdfWriter.GetInstance(document, New FileStream(aux_file, FileMode.Create))
        ' cb must be set after document.Open and before the first Cabecera call, because Cabecera
        ' draws through it.
        writer.ViewerPreferences = PdfWriter.PageLayoutSinglePage
        document.Open()
        cb = writer.DirectContent

        Dim headers As String
        ' Page numbering starts again for each export.
        Contador_Paginas = 0
        Barra1.Minimum = 0
        Barra1.Maximum = DataGrid1.RowCount
        Barra1.Value = 0
        Barra1.Visible = True

        ' "@@@@" marks that no door heading has been printed yet.
        headers = "@@@@"
        columns = New ColumnText(cb)
        For I = 0 To DataGrid1.RowCount - 1

            ' A row with columns 0, 1, 3 and 4 all blank is a separator or an unused row and is
            ' skipped. These rows also do not move the progress bar.
            If Trim(LorviVel.Validar(DataGrid1.Item(0, I).Value)) = "" And Trim(LorviVel.Validar(DataGrid1.Item(1, I).Value)) = "" And Trim(LorviVel.Validar(DataGrid1.Item(3, I).Value)) = "" And Trim(LorviVel.Validar(DataGrid1.Item(4, I).Value)) = "" Then
            Else

                aux = True
                Barra1.Value = Barra1.Value + 1
                Contador_Lineas = Contador_Lineas + 1
                ' After 44 counted lines a new page starts with the same door heading, so a long
                ' door continues under its own title.
                If Contador_Lineas > 44 Then
                    document.NewPage()
                    Cabecera(writer, document, headers)
                End If

                ' A filled column 0 is a door heading. The first one starts the first page; each
                ' later door starts a new page, so each page holds only one door.
                If Trim(LorviVel.Validar(DataGrid1.Item(0, I).Value)) <> "" Then
                    If headers = "@@@@" Then
                        headers = Trim(LorviVel.Validar(DataGrid1.Item(0, I).Value))
                        Cabecera(writer, document, headers)
                    End If
                    If headers <> Trim(LorviVel.Validar(DataGrid1.Item(0, I).Value)) Then
                        document.NewPage()
                        headers = Trim(LorviVel.Validar(DataGrid1.Item(0, I).Value))
                        Cabecera(writer, document, headers)
                    End If
                Else
                    ' Detail line: 15 points lower, with date, in/out, tag, name and group in the
                    ' columns set by Cabecera.
                    Posicion_Linea = Posicion_Linea + 15
                    Texto = New iTextSharp.text.Phrase(12, DataGrid1.Item(1, I).Value, myfont8)
                    columns.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(0), document.PageSize.Height - Posicion_Linea, 15, 0)
                    columns.AddText(Texto)
                    columns.Go()
                    Texto = New iTextSharp.text.Phrase(12, DataGrid1.Item(2, I).Value, myfont8)
                    columns.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(1), document.PageSize.Height - Posicion_Linea, 15, 0)
                    columns.AddText(Texto)
                    columns.Go()
                    Texto = New iTextSharp.text.Phrase(12, DataGrid1.Item(3, I).Value, myfont8)
                    ' The tag is right-aligned in a fixed box from x 220 to x 240.
                    columns.SetSimpleColumn(220, MARGEN_INFERIOR, 240, document.PageSize.Height - Posicion_Linea, 15, 2)
                    columns.AddText(Texto)
                    columns.Go()
                    Texto = New iTextSharp.text.Phrase(12, DataGrid1.Item(4, I).Value, myfont8)
                    columns.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(3), document.PageSize.Height - Posicion_Linea, 15, 0)
                    columns.AddText(Texto)
                    columns.Go()
                    Texto = New iTextSharp.text.Phrase(12, DataGrid1.Item(5, I).Value, myfont8)
                    columns.SetSimpleColumn(560, MARGEN_INFERIOR, Columnas(4), document.PageSize.Height - Posicion_Linea, 15, 2)
                    columns.AddText(Texto)
                    columns.Go()
                End If
            End If
        Next I
        Db.Close()
        Barra1.Visible = False
        ' When no rows were printed, a heading is still drawn. Without any content, iText refuses
        ' to close a document that has no pages.
        If aux = False Then
            Cabecera(writer, document, 0)
        End If
        document.Close()
        ' Opens the finished file through the system's file association.
        Process = New System.Diagnostics.Process
        Process.StartInfo.FileName = aux_file
        Process.Start()
        Process = Nothing
        Exit Sub
' Shows the error and closes the connection. The document is closed only if the writer was
' created, which frees the file.
Err_Imprimir:
        MsgBox("Process 1: " & Err.Number & " - " & Err.Description, MsgBoxStyle.Critical, Me.Name)
        Db.Close()
        Barra1.Visible = False
        If writer Is Nothing = False Then
            document.Close()
            writer = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Writes the grid as a fixed-width text file: a title line, then for each door a blank line
    ''' and the door heading, followed by one line per movement. It then opens the file with its
    ''' associated program.
    ''' </summary>
    Private Sub Crear_Txt()
        On Error GoTo Err_Imprimir
        Dim columns As ColumnText
        Dim aux_file As String, auxiliar As String
        Dim Process As Process
        aux_file = UNIDAD_WINDOWS & ":\LANRAREX\Temp\F" & Format(Now, "yyyyMMddHHmmss") & ".txt"
        ' Uses file number 1. Print writes without ending the line, and PrintLine ends it, so one
        ' line is built from several Print calls.
        FileOpen(1, aux_file, OpenMode.Output)

        Dim headers As String
        auxiliar = LorviVel.Mensaje(Me.Name, 9)
        If Mid(auxiliar, Len(auxiliar), 1) = ":" Then
            auxiliar = Mid(auxiliar, 1, Len(auxiliar) - 1)
        End If
        ' Each field is padded with spaces and then cut to a fixed width, so columns line up: 25,
        ' 10, 5, 40 and 40 characters. For example, "Date" becomes "Date" plus 21 spaces, and
        ' longer texts are cut off.
        Print(1, Mid((auxiliar & Space(25)), 1, 25))
        auxiliar = LorviVel.Mensaje(Me.Name, 10)
        If Mid(auxiliar, Len(auxiliar), 1) = ":" Then
            auxiliar = Mid(auxiliar, 1, Len(auxiliar) - 1)
        End If
        Print(1, Mid((auxiliar & Space(10)), 1, 10))
        ' A blank 5-character title stands over the tag column.
        Print(1, Mid((Space(5)), 1, 5))
        auxiliar = LorviVel.Mensaje(Me.Name, 11)
        If Mid(auxiliar, Len(auxiliar), 1) = ":" Then
            auxiliar = Mid(auxiliar, 1, Len(auxiliar) - 1)
        End If
        Print(1, Mid((auxiliar & Space(40)), 1, 40))
        auxiliar = LorviVel.Mensaje(Me.Name, 12)
        If Mid(auxiliar, Len(auxiliar), 1) = ":" Then
            auxiliar = Mid(auxiliar, 1, Len(auxiliar) - 1)
        End If
        PrintLine(1, Mid((auxiliar & Space(40)), 1, 40))

        Barra1.Minimum = 0
        Barra1.Maximum = DataGrid1.RowCount
        Barra1.Value = 0
        Barra1.Visible = True
        ' Same heading logic as in Crear_Pdf, but a door change adds a blank line and the door
        ' name instead of a new page.
        headers = "@@@@"
        columns = New ColumnText(cb)
        For I = 0 To DataGrid1.RowCount - 1
            If Trim(LorviVel.Validar(DataGrid1.Item(0, I).Value)) = "" And Trim(LorviVel.Validar(DataGrid1.Item(1, I).Value)) = "" And Trim(LorviVel.Validar(DataGrid1.Item(3, I).Value)) = "" And Trim(LorviVel.Validar(DataGrid1.Item(4, I).Value)) = "" Then
            Else

                Barra1.Value = Barra1.Value + 1

                If Trim(LorviVel.Validar(DataGrid1.Item(0, I).Value)) <> "" Then
                    If headers = "@@@@" Then
                        headers = Trim(LorviVel.Validar(DataGrid1.Item(0, I).Value))
                        PrintLine(1, " ")
                        PrintLine(1, Trim(LorviVel.Validar(DataGrid1.Item(0, I).Value)))
                    End If
                    If headers <> Trim(LorviVel.Validar(DataGrid1.Item(0, I).Value)) Then
                        headers = Trim(LorviVel.Validar(DataGrid1.Item(0, I).Value))
                        PrintLine(1, " ")
                        PrintLine(1, Trim(LorviVel.Validar(DataGrid1.Item(0, I).Value)))
                    End If
                Else
                    ' Detail lines use the same widths as the titles, so a name longer than 40
                    ' characters is cut off.
                    auxiliar = DataGrid1.Item(1, I).Value
                    Print(1, Mid((auxiliar & Space(25)), 1, 25))

                    auxiliar = DataGrid1.Item(2, I).Value
                    Print(1, Mid((auxiliar & Space(10)), 1, 10))

                    auxiliar = DataGrid1.Item(3, I).Value
                    Print(1, Mid((auxiliar & Space(5)), 1, 5))

                    auxiliar = DataGrid1.Item(4, I).Value
                    Print(1, Mid((auxiliar & Space(40)), 1, 40))

                    auxiliar = DataGrid1.Item(5, I).Value
                    PrintLine(1, Mid((auxiliar & Space(40)), 1, 40))

                End If
            End If
        Next I

        ' Closing file number 1 flushes the text before the file is opened for viewing.
        FileClose(1)
        Barra1.Visible = False
        Process = New System.Diagnostics.Process
        Process.StartInfo.FileName = aux_file
        Process.Start()
        Process = Nothing
        Exit Sub
' File number 1 is closed here as well, so it is free for the next export.
Err_Imprimir:
        MsgBox("Process 1: " & Err.Number & " - " & Err.Description, MsgBoxStyle.Critical, Me.Name)
        Db.Close()
        FileClose(1)
        Barra1.Visible = False

    End Sub
    ''' <summary>
    ''' Builds an Excel workbook through the Excel automation objects: a title in A1, column titles
    ''' in row 3, and every grid row from row 6 down. It saves the workbook as .xls, closes Excel
    ''' and opens the file with its associated program.
    ''' </summary>
    Private Sub Crear_Xls()
        On Error GoTo Err_Imprimir
        Dim aux_file As String
        Dim oExcel As Excel.Application
        Dim oBook As Excel.Workbook
        Dim oSheet As Excel.Worksheet

        aux_file = LorviVel.UNIDAD_WINDOWS & ":\LANRAREX\Temp\F" & Format(Now, "yyyyMMddHHmmss") & ".xls"
        Db.Open()
        ' Excel runs hidden; the user only sees the saved file when it is opened at the end.
        oExcel = New Excel.ApplicationClass()
        oExcel.Visible = False
        oBook = oExcel.Workbooks.Add
        oSheet = CType(oBook.Worksheets(1), Excel.Worksheet)
        oSheet.Visible = Excel.XlSheetVisibility.xlSheetVisible
        oSheet.Activate()

        ' The whole sheet uses Tahoma 8, and the title and heading cells are then made bold.
        oSheet.Cells.Font.Name = "Tahoma"
        oSheet.Cells.Font.Size = 8
        oSheet.Cells.Font.Bold = False
        Barra1.Minimum = 0
        Barra1.Maximum = DataGrid1.RowCount
        Barra1.Value = 0
        Barra1.Visible = True

        oSheet.Range("A1").Value = LorviVel.Mensaje(Me.Name, 1)
        oSheet.Range("A1").Font.Bold = True
        oSheet.Range("A1").Font.Size = 10
        ' The column titles go on row 3. Column A is titled with message 21, the same label that
        ' introduces the door name in the PDF, and column D stays untitled, matching the blank tag
        ' title.
        Dim Linea As Double = 3
        Dim aux As String
        aux = LorviVel.Mensaje(Me.Name, 21)
        If Mid(aux, Len(aux), 1) = ":" Then
            aux = Mid(aux, 1, Len(aux) - 1)
        End If
        oSheet.Range("A" & Linea).Value = aux
        aux = LorviVel.Mensaje(Me.Name, 9)
        If Mid(aux, Len(aux), 1) = ":" Then
            aux = Mid(aux, 1, Len(aux) - 1)
        End If
        oSheet.Range("B" & Linea).Value = aux

        aux = LorviVel.Mensaje(Me.Name, 10)
        If Mid(aux, Len(aux), 1) = ":" Then
            aux = Mid(aux, 1, Len(aux) - 1)
        End If
        oSheet.Range("C" & Linea).Value = aux

        aux = ""
        oSheet.Range("D" & Linea).Value = aux

        aux = LorviVel.Mensaje(Me.Name, 11)
        If Mid(aux, Len(aux), 1) = ":" Then
            aux = Mid(aux, 1, Len(aux) - 1)
        End If
        oSheet.Range("E" & Linea).Value = aux

        aux = LorviVel.Mensaje(Me.Name, 12)
        If Mid(aux, Len(aux), 1) = ":" Then
            aux = Mid(aux, 1, Len(aux) - 1)
        End If

        oSheet.Range("F" & Linea).Value = aux

        oSheet.Range("A" & Linea & ":" & "F" & Linea).Font.Bold = True


        ' Data starts at row 6, because Linea is raised before each write. Unlike the PDF and text
        ' exports, every grid row is copied, including the blank separators, so the layout matches
        ' the grid.
        Linea = 5
        For I = 0 To DataGrid1.RowCount - 1
            Barra1.Value = Barra1.Value + 1
            Linea = Linea + 1

            oSheet.Range("A" & Linea).Value = Trim(LorviVel.Validar(DataGrid1.Item(0, I).Value))
            ' Text format "@" keeps the dd/MM/yyyy HH:mm:ss string as written, so Excel does not
            ' turn it into its own date value.
            oSheet.Range("B" & Linea).NumberFormat = "@"
            oSheet.Range("B" & Linea).Value = Trim(LorviVel.Validar(DataGrid1.Item(1, I).Value))
            oSheet.Range("C" & Linea).Value = Trim(LorviVel.Validar(DataGrid1.Item(2, I).Value))
            oSheet.Range("D" & Linea).Value = Trim(LorviVel.Validar(DataGrid1.Item(3, I).Value))
            ' The tag is shown without decimals, and the group column gets the format "0,00".
            oSheet.Range("D" & Linea).NumberFormat = "0"
            oSheet.Range("E" & Linea).Value = Trim(LorviVel.Validar(DataGrid1.Item(4, I).Value))
            oSheet.Range("F" & Linea).Value = Trim(LorviVel.Validar(DataGrid1.Item(5, I).Value))
            oSheet.Range("F" & Linea).NumberFormat = "0,00"
        Next I
        Db.Close()
        oSheet.Columns.AutoFit()
        ' Saves in the default format for the .xls name, without changing access mode, and then
        ' quits Excel so no hidden instance stays running.
        oBook.SaveAs(aux_file, , , , , , Excel.XlSaveAsAccessMode.xlNoChange)
        If oExcel Is Nothing = False Then
            oExcel.Quit()
            oExcel = Nothing
        End If
        Barra1.Visible = False
        Dim Process As Process = New System.Diagnostics.Process

        Process.StartInfo.FileName = aux_file
        Process.Start()
        Process = Nothing
        Exit Sub
' DisplayAlerts is turned off before Quit, so the unsaved workbook does not bring up a hidden save
' prompt that would keep Excel open.
Err_Imprimir:
        MsgBox("Process 1: " & Err.Number & " - " & Err.Description, MsgBoxStyle.Critical, Me.Name)
        Barra1.Visible = False
        Db.Close()
        If oExcel Is Nothing = False Then
            oExcel.DisplayAlerts = False
            oExcel.Quit()
            oExcel = Nothing
        End If

    End Sub

    Private Sub btnImprimirSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImprimirSalir.Click
        PanelImprimir.Visible = False
    End Sub

    ''' <summary>
    ''' Runs the chosen export, then hides the panel. The panel is hidden even when the export has
    ''' shown an error.
    ''' </summary>
    Private Sub btnImprimirOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImprimirOk.Click
        Imprimir_Datos()
        PanelImprimir.Visible = False
    End Sub

    ''' <summary>
    ''' Rebuilds the door and group lists whenever the site changes, including the change made at
    ''' the end of Cargar_Combos.
    ''' </summary>
    Private Sub ComboBox6_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox6.SelectedIndexChanged
        Comprobar_Combos()

    End Sub
    ''' <summary>
    ''' Makes the door and group combos depend on the site. With no site chosen they are reduced to
    ''' the blank entry and disabled. With a site chosen they list only that site's doors and
    ''' groups, are reset to blank and are enabled.
    ''' </summary>
    Private Sub Comprobar_Combos()
        ' ComboBox6 itself is never cleared here, so the site choice stays in place.
        If LorviVel.Valor(ComboBox6.Text) = 0 Then
            Combobox1.Items.Clear()
            ComboBox2.Items.Clear()
            ComboBox3.Items.Clear()
            ComboBox4.Items.Clear()
            Combobox1.Items.Add("")
            ComboBox2.Items.Add("")
            ComboBox3.Items.Add("")
            ComboBox4.Items.Add("")

            Combobox1.Enabled = False
            ComboBox2.Enabled = False
            ComboBox3.Enabled = False
            ComboBox4.Enabled = False

        Else
            Combobox1.Items.Clear()
            ComboBox2.Items.Clear()
            ComboBox3.Items.Clear()
            ComboBox4.Items.Clear()
            Combobox1.Items.Add("")
            ComboBox2.Items.Add("")
            ComboBox3.Items.Add("")
            ComboBox4.Items.Add("")
            Db.Open()
            ' The door list is limited to the chosen site. Unlike Cargar_Combos, it does not skip
            ' repeated numbers, because one site's query is not expected to list a door twice.
            Criterio = "Select xDoor, xDescription from FDoor Where xSite = " & LorviVel.Valor(ComboBox6.Text) & " Order by xDoor "
            Da = New OleDbDataAdapter(Criterio, Db)
            FSites.Clear()
            Da.SelectCommand.CommandText = Criterio
            Da.Fill(FSites)

            For I = 0 To FSites.Tables(0).Rows.Count - 1
                Combobox1.Items.Add(LorviVel.Valor(LorviVel.Validar(FSites.Tables(0).Rows(I).Item("xDoor"))) & " - " & Trim(LorviVel.Validar(FSites.Tables(0).Rows(I).Item("xDescription"))))
                ComboBox2.Items.Add(LorviVel.Valor(LorviVel.Validar(FSites.Tables(0).Rows(I).Item("xDoor"))) & " - " & Trim(LorviVel.Validar(FSites.Tables(0).Rows(I).Item("xDescription"))))
            Next I

            ' Group entries here carry names ("03 - name") while Cargar_Combos lists bare numbers.
            ' Cargar_Grid reads both forms through LorviVel.Valor.
            Criterio = "Select xGroups, xName from FGroups Where xSite = " & LorviVel.Valor(ComboBox6.Text) & " Order by xGroups"
            Da = New OleDbDataAdapter(Criterio, Db)
            FSites.Clear()
            Da.SelectCommand.CommandText = Criterio
            Da.Fill(FSites)

            For I = 0 To FSites.Tables(0).Rows.Count - 1
                ComboBox3.Items.Add(Format(LorviVel.Valor(LorviVel.Validar(FSites.Tables(0).Rows(I).Item("xGroups"))), "00") & " - " & Trim(LorviVel.Validar(FSites.Tables(0).Rows(I).Item("xName"))))
                ComboBox4.Items.Add(Format(LorviVel.Valor(LorviVel.Validar(FSites.Tables(0).Rows(I).Item("xGroups"))), "00") & " - " & Trim(LorviVel.Validar(FSites.Tables(0).Rows(I).Item("xName"))))
            Next I

            Db.Close()
            ' Index 0 is the blank entry, so changing the site clears any earlier door or group
            ' range.
            Combobox1.SelectedIndex = 0
            ComboBox2.SelectedIndex = 0
            ComboBox3.SelectedIndex = 0
            ComboBox4.SelectedIndex = 0
            Combobox1.Enabled = True
            ComboBox2.Enabled = True
            ComboBox3.Enabled = True
            ComboBox4.Enabled = True
        End If
    End Sub

End Class
