' Edits the weekly time schedules of one site and saves them back to the FHour table.
' Cargar_Sitios fills both site combo boxes from FSites, and Configurar_Columnas rebuilds
' DataGrid1 with 30 schedule rows for the site in ComboBox2. Each row has a name, two from/to time
' ranges, seven day check boxes and 24 hour cells, which Poner_Colores paints green. Cell editing
' goes through two overlaid text boxes that Posicionar_Celda places over the current cell, and the
' class fields TopRow, Fila_Actual and Columna_Actual keep that overlay lined up while scrolling.
' Grabar_Horarios validates every row and then replaces all the site's FHour records inside one
' transaction; SwCambio marks unsaved edits so that closing the form offers to save them.
Option Strict Off
Option Explicit On
Imports System.Data.OleDb

Friend Class Ctrl073
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Single shared instance handed out by DefInstance; it is created again whenever the previous
    ''' one has been disposed.
    ''' </summary>
    Private Shared m_vb6FormDefInstance As Ctrl073
    Private Shared m_InitializingDefInstance As Boolean

    ''' <summary>
    ''' Form-level connection used by Grabar_Horarios and btnBorrar_Click; Cargar_Sitios and
    ''' Configurar_Columnas open their own local connections instead.
    ''' </summary>
    Dim Db As New OleDbConnection(CONEXIONMDB)
    Dim Da As New OleDbDataAdapter
    ''' <summary>
    ''' Reused by Configurar_Columnas to load the site's schedules and by Grabar_Horarios for each
    ''' row it writes, being cleared before every fill.
    ''' </summary>
    Dim FHour As New DataSet
    Dim FPrf As New DataSet
    Dim Fila As DataRow
    Dim FilaG As DataRow
    Dim FilaGS As DataRow


    Dim Criterio As String
    Dim I As Integer
    ''' <summary>
    ''' SwCambio is the unsaved-edit flag: edits set it, and a completed load or save clears it.
    ''' </summary>
    Dim SwPrim, SwCambio As Boolean
    ''' <summary>
    ''' TopRow is the index of the first grid row on screen, kept by DataGrid1_Scroll and reset to 0
    ''' on reload or sort; Posicionar_Celda needs it to find the cell's vertical position.
    ''' </summary>
    Dim Fila_Actual, Columna_Actual, TopRow As Integer
    Dim Fila2_Actual, Columna2_Actual, TopRow2 As Integer
    ''' <summary>
    ''' Both hold -1 when no editable cell (columns 1 to 5) is current, otherwise the row and column
    ''' of the cell being edited.
    ''' </summary>
    Dim Fila_Combo, Columna_Combo As Integer
    Dim Dias As String
    ''' <summary>
    ''' While True, Configurar_Columnas returns at once, so combo index changes made in code do not
    ''' reload the grid.
    ''' </summary>
    Dim Sw_Cargando As Boolean

    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    Public Shared Property DefInstance() As Ctrl073
        Get
            ' IsDisposed is checked as well as Nothing, because a closed form keeps its reference
            ' but cannot be shown again.
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New Ctrl073()
                m_InitializingDefInstance = False
            End If
            Return m_vb6FormDefInstance
        End Get
        Set(ByVal Value As Ctrl073)
            m_vb6FormDefInstance = Value
        End Set
    End Property

    Private Sub Ctrl073_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' The save runs only when something was edited. Grabar_Horarios still asks for
        ' confirmation, and closing goes ahead whatever the answer or validation result, since
        ' e.Cancel is never set.
        If SwCambio Then Grabar_Horarios()
    End Sub


    Private Sub Ctrl073_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Me.Text = Cargar_Idioma("Ctrl006", "Ctrl006")

        ToolTip1.SetToolTip(Command3, Cargar_Idioma("Ctrl009", "Toolbar1(6)"))
        ToolTip1.SetToolTip(Command2, Cargar_Idioma("Ctrl009", "Command8"))

        ToolTip1.SetToolTip(btnBorrar, Cargar_Idioma("Ctrl009", "Toolbar1(9)"))
        ToolTip1.SetToolTip(Button1, Mensaje("Ctrl006", 17))


        Label1.Text = Mensaje("Ctrl063", 21) & ":"

        Label2.Text = Mensaje("Ctrl063", 21) & ":"


        ' Sw_Cargando stays True while Cargar_Sitios sets the combo indexes, so the
        ' SelectedIndexChanged that this raises does not build the grid early; the single build
        ' happens at Configurar_Columnas below, after the flag is cleared.
        Sw_Cargando = True

        frm1.Visible = False

        Me.Salir.Text = Cargar_Idioma("Ctrl001", "MAS")
        Me.Archivo.Text = Cargar_Idioma("Ctrl001", "MA")

        SwPrim = True
        SwCambio = False

        Columna_Actual = 0
        Fila_Actual = 0

        Columna2_Actual = 0
        Fila2_Actual = 0

        ' -1 means no cell is open for editing yet.
        Fila_Combo = -1
        Columna_Combo = -1

        Cargar_Sitios()

        Sw_Cargando = False

        Configurar_Columnas()

    End Sub

    ''' <summary>
    ''' Both combo boxes list the same sites in xSite order. ComboBox2 picks the site being edited,
    ''' and ComboBox1 picks another site inside the frm1 panel.
    ''' </summary>
    Private Sub Cargar_Sitios()
        Dim Db As New OleDbConnection(CONEXIONMDB)
        Dim Da As New OleDbDataAdapter
        Dim DsSitios As New DataSet
        Dim Criterio As String
        Dim I As Integer


        ComboBox2.Items.Clear()
        ComboBox1.Items.Clear()

        Db.Open()

        Criterio = "Select * from FSites Order by xSite "
        Da = New OleDbDataAdapter(Criterio, Db)

        DsSitios.Clear()
        Da.SelectCommand.CommandText = Criterio
        Da.Fill(DsSitios)

        For I = 0 To DsSitios.Tables(0).Rows.Count - 1
            ' Each item reads "code - name". Valor(ComboBox2.Text) is used throughout the form as
            ' the site key, so the code must stay at the front of the text.
            ComboBox2.Items.Add(Valor(Validar(DsSitios.Tables(0).Rows(I)("xSite"))) & " - " & Trim$(Validar(DsSitios.Tables(0).Rows(I)("xName"))))
            ComboBox1.Items.Add(Valor(Validar(DsSitios.Tables(0).Rows(I)("xSite"))) & " - " & Trim$(Validar(DsSitios.Tables(0).Rows(I)("xName"))))
        Next I

        Db.Close()

        ' With no rows in FSites these assignments throw, because index 0 does not exist.
        ComboBox2.SelectedIndex = 0
        ComboBox1.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Rebuilds the whole grid for the site in ComboBox2. Column layout: 0 is the row number, 1 the
    ''' name, 2 to 5 the two from/to ranges, 6 to 12 the day check boxes Day1 to Day7, and 13 onward
    ''' the 24 hour cells. Grabar_Horarios, Poner_Colores and the editing handlers all depend on
    ''' these fixed indexes. It ends by clearing SwCambio, so any edits not yet saved are discarded.
    ''' </summary>
    Private Sub Configurar_Columnas()
        Dim Criterio As String
        Dim Db As New OleDbConnection(CONEXIONMDB)
        Dim Da As New OleDbDataAdapter
        Dim Dc As New OleDbDataAdapter
        Dim ds_Config As New DataSet
        Dim FilaCon As Integer
        Dim FPrf As New DataSet
        Dim I As Integer
        Dim J As Integer
        Dim Data As Integer


        On Error GoTo Error_
        ' Skipped while Sw_Cargando is set, during Load and while btnAceptar_Click_1 restores
        ' ComboBox2.
        If Sw_Cargando Then Exit Sub

        Deshabilitar_Controles()

        Reloj(Me)

        FilaCon = -1

        With DataGrid1
            '*************************************************************
            '* "A continuación, hemos definido las 13 columnas
            '*************************************************************

            .Columns.Clear()
            .Columns.Add("Horario", "")
            .Columns.Add("Nombre", Mensaje("Ctrl006", 1001))
            .Columns.Add("Desde1", Mensaje("Ctrl006", 1))
            .Columns.Add("Hasta1", Mensaje("Ctrl006", 2))
            .Columns.Add("Desde2", Mensaje("Ctrl006", 4))
            .Columns.Add("Hasta2", Mensaje("Ctrl006", 5))

            Dim Dia1 As New DataGridViewCheckBoxColumn
            With Dia1
                .HeaderText = Mensaje("Ctrl006", 10)
                .Name = "Day1"
                .AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
                .FlatStyle = FlatStyle.Standard
                .CellTemplate = New DataGridViewCheckBoxCell()
            End With
            ' Day columns are inserted at 6 to 12 so that day d (1 to 7) sits at column 5 + d, the
            ' mapping used when loading, saving and clicking.
            .Columns.Insert(6, Dia1)

            Dim Dia2 As New DataGridViewCheckBoxColumn
            With Dia2
                .HeaderText = Mensaje("Ctrl006", 11)
                .Name = "Day2"
                .AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
                .FlatStyle = FlatStyle.Standard
                .CellTemplate = New DataGridViewCheckBoxCell()
            End With
            .Columns.Insert(7, Dia2)

            Dim Dia3 As New DataGridViewCheckBoxColumn
            With Dia3
                .HeaderText = Mensaje("Ctrl006", 12)
                .Name = "Day3"
                .AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
                .FlatStyle = FlatStyle.Standard
                .CellTemplate = New DataGridViewCheckBoxCell()
            End With
            .Columns.Insert(8, Dia3)

            Dim Dia4 As New DataGridViewCheckBoxColumn
            With Dia4
                .HeaderText = Mensaje("Ctrl006", 13)
                .Name = "Day4"
                .AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
                .FlatStyle = FlatStyle.Standard
                .CellTemplate = New DataGridViewCheckBoxCell()
            End With
            .Columns.Insert(9, Dia4)

            Dim Dia5 As New DataGridViewCheckBoxColumn
            With Dia5
                .HeaderText = Mensaje("Ctrl006", 14)
                .Name = "Day5"
                .AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
                .FlatStyle = FlatStyle.Standard
                .CellTemplate = New DataGridViewCheckBoxCell()
            End With
            .Columns.Insert(10, Dia5)

            Dim Dia6 As New DataGridViewCheckBoxColumn
            With Dia6
                .HeaderText = Mensaje("Ctrl006", 15)
                .Name = "Day6"
                .AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
                .FlatStyle = FlatStyle.Standard
                .CellTemplate = New DataGridViewCheckBoxCell()
            End With
            .Columns.Insert(11, Dia6)

            Dim Dia7 As New DataGridViewCheckBoxColumn
            With Dia7
                .HeaderText = Mensaje("Ctrl006", 16)
                .Name = "Day7"
                .AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
                .FlatStyle = FlatStyle.Standard
                .CellTemplate = New DataGridViewCheckBoxCell()
            End With
            .Columns.Insert(12, Dia7)

            .Columns.Add("H01", "01")
            .Columns.Add("H02", "02")
            .Columns.Add("H03", "03")
            .Columns.Add("H04", "04")
            .Columns.Add("H05", "05")
            .Columns.Add("H06", "06")
            .Columns.Add("H07", "07")
            .Columns.Add("H08", "08")
            .Columns.Add("H09", "09")
            .Columns.Add("H10", "10")
            .Columns.Add("H11", "11")
            .Columns.Add("H12", "12")
            .Columns.Add("H13", "13")
            .Columns.Add("H14", "14")
            .Columns.Add("H15", "15")
            .Columns.Add("H16", "16")
            .Columns.Add("H17", "17")
            .Columns.Add("H18", "18")
            .Columns.Add("H19", "19")
            .Columns.Add("H20", "20")
            .Columns.Add("H21", "21")
            .Columns.Add("H22", "22")
            .Columns.Add("H23", "23")
            .Columns.Add("H24", "24")

            .Columns.Item(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns.Item(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns.Item(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns.Item(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns.Item(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns.Item(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns.Item(6).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns.Item(7).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns.Item(8).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns.Item(9).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns.Item(10).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns.Item(11).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns.Item(12).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

            '*************************************************************
            '* Cabeceras */
            '*************************************************************

            .RowHeadersVisible = False
            .Columns.Item(0).Width = 20
            .Columns.Item(1).Width = 160
            .Columns.Item(2).Width = 50
            .Columns.Item(3).Width = 50
            .Columns.Item(4).Width = 50
            .Columns.Item(5).Width = 50
            .Columns.Item(6).Width = 10
            .Columns.Item(7).Width = 10
            .Columns.Item(8).Width = 10
            .Columns.Item(9).Width = 10
            .Columns.Item(10).Width = 10
            .Columns.Item(11).Width = 10
            .Columns.Item(12).Width = 10
            ' Columns 13 onward are the narrow hour cells that only show color.
            For J = 13 To .Columns.Count - 1
                .Columns.Item(J).Width = 8
            Next

            ' The grid always has 30 rows, numbered "01" to "30" in column 0. Grabar_Horarios
            ' turns that number back into the record key.
            .RowCount = 30
            For I = 0 To .Rows.Count - 1
                .Item(0, I).Value = Format$(I + 1, "00")
            Next I

            Db.Open()

            '*************************************************************
            '* Sacamos los datos necesarios de la base de datos
            '*************************************************************


            Criterio = "Select * from FHour Where xSite = " & Valor(ComboBox2.Text) & " Order by xHour "
            Da = New OleDbDataAdapter(Criterio, Db)

            FHour.Clear()
            Da.SelectCommand.CommandText = Criterio
            Da.Fill(FHour)

            For I = 0 To FHour.Tables(0).Rows.Count - 1

                ' xHour holds "H", a two-digit row number and then the name. For "H05Night"
                ' characters 2 to 3 give 5, so the data goes into row index 4 and the name "Night"
                ' comes from position 4 on. A number outside 01 to 30 gives a row index that does
                ' not exist, and the error goes to Error_.
                J = CInt(Valor(Mid(Trim$(Validar(FHour.Tables(0).Rows(I)("xHour"))), 2, 2)) - 1)

                .Item(1, J).Value = Mid(Trim$(Validar(FHour.Tables(0).Rows(I)("xHour"))), 4, 100)     'Nombre del Horario
                ' Times are stored as numbers such as 830, which the "00:00" format shows as
                ' "08:30".
                .Item(2, J).Value = Format$(Valor(Validar(FHour.Tables(0).Rows(I)("xHourI1"))), "00:00")
                .Item(3, J).Value = Format$(Valor(Validar(FHour.Tables(0).Rows(I)("xHourF1"))), "00:00")
                .Item(4, J).Value = Format$(Valor(Validar(FHour.Tables(0).Rows(I)("xHourI2"))), "00:00")
                .Item(5, J).Value = Format$(Valor(Validar(FHour.Tables(0).Rows(I)("xHourF2"))), "00:00")

                ' xDayOk is a seven-character string in which character d set to "1" checks day
                ' column 5 + d. An empty value leaves all seven days unchecked.
                Dias = Trim$(Validar(FHour.Tables(0).Rows(I)("xDayOk")))
                If Dias = "" Then Dias = "0000000"

                For Data = 1 To 7
                    .Item(5 + Data, J).Value = False
                    If Mid(Dias, Data, 1) = "1" Then .Item(5 + Data, J).Value = True
                Next Data
            Next I

        End With

        Db.Close()

        Poner_Colores()

        TextBox1.Visible = False
        TextBox2.Visible = False

        Flecha(Me)

        ' Putting the current cell on the name column leaves the editors closed; they open when
        ' the grid gets focus or is clicked.
        DataGrid1.CurrentCell = DataGrid1.Rows(0).Cells(1)

        TopRow = 0

        Habilitar_Controles()

        SwCambio = False

        Exit Sub

' Any failure while loading re-enables the buttons before reporting, so the form is not left
' locked.
Error_:
        Habilitar_Controles()
        Visualizar_Error("Ctrl073 - Config. Cols.")
    End Sub

    ''' <summary>
    ''' Paints the hour cells of every row green for the hours covered by either time range, after
    ''' first resetting them all to white. The times compare correctly as strings only because the
    ''' cells hold the fixed "HH:MM" format.
    ''' </summary>
    Private Sub Poner_Colores()
        Dim HI1 As String
        Dim HI2 As String
        Dim HF1 As String
        Dim HF2 As String
        Dim I As Integer
        Dim J As Integer

        For I = 0 To DataGrid1.RowCount - 1

            For J = 13 To DataGrid1.Columns.Count - 1
                DataGrid1.Item(J, I).Style.BackColor = Color.White
            Next J

            HI1 = DataGrid1.Item(2, I).Value
            HF1 = DataGrid1.Item(3, I).Value

            HI2 = DataGrid1.Item(4, I).Value
            HF2 = DataGrid1.Item(5, I).Value

            ' A range of "00:00" to "00:00" counts as unused and colors nothing. Any other range
            ' is widened to whole hours: "08:30" to "12:15" becomes "08:00" to "12:59".
            If HI1 <> "00:00" Or HF1 <> "00:00" Then
                HI1 = Mid(HI1, 1, 2) & ":00"
                HF1 = Mid(HF1, 1, 2) & ":59"
            End If

            If HI2 <> "00:00" Or HF2 <> "00:00" Then
                HI2 = Mid(HI2, 1, 2) & ":00"
                HF2 = Mid(HF2, 1, 2) & ":59"
            End If


            For J = 13 To DataGrid1.Columns.Count - 1

                If HI1 <> "00:00" Or HF1 <> "00:00" Then
                    ' Column J stands for hour J - 13. With the widened range "08:00" to "12:59",
                    ' hours 8 to 12 pass both tests, so columns 21 to 25 turn green.
                    If Format$(J - 13, "00") & ":00" >= HI1 And Format$(J - 13, "00") & ":59" <= HF1 Then
                        DataGrid1.Item(J, I).Style.BackColor = Color.Green
                    End If
                End If

                If HI2 <> "00:00" Or HF2 <> "00:00" Then
                    If Format$(J - 13, "00") & ":00" >= HI2 And Format$(J - 13, "00") & ":59" <= HF2 Then
                        DataGrid1.Item(J, I).Style.BackColor = Color.Green
                    End If
                End If

            Next J
        Next I

    End Sub


    Private Sub btnAceptar_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Click
        Grabar_Horarios()
    End Sub

    Private Sub btnCancelar_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click

        Me.Close()

    End Sub

	Private Sub Salir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Salir.Click
		Me.Close()
	End Sub

	''' <summary>
	''' First validates every row, and the first bad time stops the save, moves the current cell to
	''' it and shows a message. Then, inside one transaction, it deletes the site's FHour records
	''' and writes all 30 grid rows back, commits, notifies the central side and reloads the grid.
	''' </summary>
	Private Sub Grabar_Horarios()
		Dim MCom As OleDbCommand
		Dim MiTransaction As OleDbTransaction
		Dim R As Double
		Dim H1, H2, M1, M2 As Double
		Dim I, J As Integer
		Dim Hora As String
		Dim Te As String
		Dim A As Double
        Dim Cb As Object

        On Error GoTo Error_

        ' Answering No leaves the grid and SwCambio untouched.
        If MsgBox(Mensaje("Ctrl006", 8), MsgBoxStyle.YesNo + MsgBoxStyle.Question, Me.Name) = MsgBoxResult.No Then Exit Sub

        For I = 0 To DataGrid1.RowCount - 1

            ' Characters 1 to 2 of the cell give the hour and characters 4 to 5 the minutes, so
            ' "08:30" yields H1 = 8 and M1 = 30.
            H1 = Valor(Valor(Mid$(DataGrid1.Item(2, I).Value, 1, 1)) & Valor(Mid$(DataGrid1.Item(2, I).Value, 2, 1)))
            M1 = Valor(Valor(Mid$(DataGrid1.Item(2, I).Value, 4, 1)) & Valor(Mid$(DataGrid1.Item(2, I).Value, 5, 1)))
            If H1 < 0 Or H1 > 23 Then
                MsgBox(Mensaje("Ctrl006", 6), MsgBoxStyle.OkOnly, Me.Name)
                DataGrid1.CurrentCell = DataGrid1.Rows(I).Cells(2)
                Flecha(Me)
                Exit Sub
            End If

            If M1 < 0 Or M1 > 59 Then
                MsgBox(Mensaje("Ctrl006", 7), MsgBoxStyle.OkOnly, Me.Name)
                DataGrid1.CurrentCell = DataGrid1.Rows(I).Cells(2)
                Flecha(Me)
                Exit Sub
            End If

            H2 = Valor(Valor(Mid$(DataGrid1.Item(3, I).Value, 1, 1)) & Valor(Mid$(DataGrid1.Item(3, I).Value, 2, 1)))
            M2 = Valor(Valor(Mid$(DataGrid1.Item(3, I).Value, 4, 1)) & Valor(Mid$(DataGrid1.Item(3, I).Value, 5, 1)))
            If H2 < 0 Or H2 > 23 Then
                MsgBox(Mensaje("Ctrl006", 6), MsgBoxStyle.OkOnly, Me.Name)
                DataGrid1.CurrentCell = DataGrid1.Rows(I).Cells(3)
                Flecha(Me)
                Exit Sub
            End If

            If M2 < 0 Or M2 > 59 Then
                MsgBox(Mensaje("Ctrl006", 7), MsgBoxStyle.OkOnly, Me.Name)
                DataGrid1.CurrentCell = DataGrid1.Rows(I).Cells(3)
                Flecha(Me)
                Exit Sub
            End If

            ' Within one range this rejects an end earlier than the start, e.g. 08:40 to 08:10 or
            ' 10:00 to 09:30.
            If H1 > H2 Or (H1 = H2 And M1 > M2) Then
                MsgBox(Mensaje("Ctrl006", 3), MsgBoxStyle.Information, Me.Name)
                DataGrid1.CurrentCell = DataGrid1.Rows(I).Cells(2)
                Flecha(Me)
                Exit Sub
            End If

            ' Same checks for the second range, columns 4 and 5. The two ranges are not compared
            ' with each other.
            H1 = Valor(Valor(Mid$(DataGrid1.Item(4, I).Value, 1, 1)) & Valor(Mid$(DataGrid1.Item(4, I).Value, 2, 1)))
            M1 = Valor(Valor(Mid$(DataGrid1.Item(4, I).Value, 4, 1)) & Valor(Mid$(DataGrid1.Item(4, I).Value, 5, 1)))
            If H1 < 0 Or H1 > 23 Then
                MsgBox(Mensaje("Ctrl006", 6), MsgBoxStyle.OkOnly, Me.Name)
                DataGrid1.CurrentCell = DataGrid1.Rows(I).Cells(4)
                Flecha(Me)
                Exit Sub
            End If

            If M1 < 0 Or M1 > 59 Then
                MsgBox(Mensaje("Ctrl006", 7), MsgBoxStyle.OkOnly, Me.Name)
                DataGrid1.CurrentCell = DataGrid1.Rows(I).Cells(4)
                Flecha(Me)
                Exit Sub
            End If

            H2 = Valor(Valor(Mid$(DataGrid1.Item(5, I).Value, 1, 1)) & Valor(Mid$(DataGrid1.Item(5, I).Value, 2, 1)))
            M2 = Valor(Valor(Mid$(DataGrid1.Item(5, I).Value, 4, 1)) & Valor(Mid$(DataGrid1.Item(5, I).Value, 5, 1)))
            If H2 < 0 Or H2 > 23 Then
                MsgBox(Mensaje("Ctrl006", 6), MsgBoxStyle.OkOnly, Me.Name)
                DataGrid1.CurrentCell = DataGrid1.Rows(I).Cells(5)
                Flecha(Me)
                Exit Sub
            End If

            If M2 < 0 Or M2 > 59 Then
                MsgBox(Mensaje("Ctrl006", 7), MsgBoxStyle.OkOnly, Me.Name)
                DataGrid1.CurrentCell = DataGrid1.Rows(I).Cells(5)
                Flecha(Me)
                Exit Sub
            End If

            If H1 > H2 Or (H1 = H2 And M1 > M2) Then
                MsgBox(Mensaje("Ctrl006", 3), MsgBoxStyle.Information, Me.Name)
                DataGrid1.CurrentCell = DataGrid1.Rows(I).Cells(4)
                Flecha(Me)
                Exit Sub
            End If


        Next I

        ' Te records the last step reached; the error message shows it so that a failure can be
        ' located.
        Te = "01"
        Reloj(Me)

        Deshabilitar_Controles()

        Db.Open()

        MiTransaction = Db.BeginTransaction

        Te = "01-1"

        ' Every record of the site is removed first, so rows that are now empty in the grid leave
        ' nothing behind, and the loop below rebuilds the set.
        Criterio = "Delete * from FHour Where xSite = " & Valor(ComboBox2.Text)
        Te = "01-2"
        MCom = New OleDbCommand(Criterio, Db)
        MCom.Transaction = MiTransaction
        Te = "01-3"
        R = MCom.ExecuteNonQuery()
        Te = "01-4"

        For I = 0 To DataGrid1.Rows.Count - 1

            Te = "02 U: " & CStr(I)

            A = Valor(Validar(DataGrid1.Item(0, I).Value))

            ' Records are matched on their first three characters, "H" plus the row number, so
            ' renaming a schedule still finds the same record. After the delete in the same
            ' transaction the match is normally empty, and the row is added as new.
            Criterio = "Select * from FHour Where mid(xHour, 1, 3) = 'H" & Format$(A, "00") & "'" & " and xSite = " & Valor(ComboBox2.Text)

            Da = New OleDbDataAdapter(Criterio, Db)

            FHour.Clear()
            Te = "09 U: " & CStr(I)
            Da.SelectCommand.CommandText = Criterio
            ' The select, insert and update commands all need the transaction, because a command
            ' on a connection with an open transaction must be enlisted in it.
            Da.SelectCommand.Transaction = MiTransaction

            Cb = New OleDbCommandBuilder(Da)

            Da.UpdateCommand = Cb.GetUpdateCommand
            Da.UpdateCommand.Transaction = MiTransaction
            Da.InsertCommand = Cb.GetInsertCommand
            Da.InsertCommand.Transaction = MiTransaction

            Te = "10 U: " & CStr(I)
            Da.Fill(FHour)

            If FHour.Tables(0).Rows.Count = 0 Then
                FilaGS = FHour.Tables(0).NewRow
            Else
                FilaGS = FHour.Tables(0).Rows(0)
            End If

            Te = "11 U: " & CStr(I)
            FilaGS.Item("xSite") = Valor(ComboBox2.Text)
            Te = "12 U: " & CStr(I)
            ' The key is rebuilt from the row number and the name, so row "03" named "Day" becomes
            ' "H03Day". Empty rows are written too, with just "H03".
            FilaGS.Item("xHour") = "H" & Format$(A, "00") & Trim$(Validar(DataGrid1.Item(1, I).Value))
            FilaGS.Item("xDay") = 0

            Te = "13 U: " & CStr(I)
            Hora = Trim$(Validar(DataGrid1.Item(2, I).Value))
            ' The colon is dropped to store the time as a number: "08:30" becomes 830, which
            ' Configurar_Columnas formats back to "08:30".
            FilaGS.Item("xHourI1") = Valor(Mid$(Hora, 1, 1) & Mid$(Hora, 2, 1) & Mid$(Hora, 4, 1) & Mid$(Hora, 5, 1))

            Te = "14 U: " & CStr(I)
            Hora = Trim$(Validar(DataGrid1.Item(3, I).Value))
            FilaGS.Item("xHourF1") = Valor(Valor(Mid$(Hora, 1, 1)) & Valor(Mid$(Hora, 2, 1)) & Valor(Mid$(Hora, 4, 1)) & Valor(Mid$(Hora, 5, 1)))

            Te = "15 U: " & CStr(I)
            Hora = Trim$(Validar(DataGrid1.Item(4, I).Value))
            FilaGS.Item("xHourI2") = Valor(Valor(Mid$(Hora, 1, 1)) & Valor(Mid$(Hora, 2, 1)) & Valor(Mid$(Hora, 4, 1)) & Valor(Mid$(Hora, 5, 1)))

            Te = "16 U: " & CStr(I)
            Hora = Trim$(Validar(DataGrid1.Item(5, I).Value))
            FilaGS.Item("xHourF2") = Valor(Valor(Mid$(Hora, 1, 1)) & Valor(Mid$(Hora, 2, 1)) & Valor(Mid$(Hora, 4, 1)) & Valor(Mid$(Hora, 5, 1)))

            Te = "17 U: " & CStr(I)
            ' Builds xDayOk by setting character J to "1" for each checked day; for example, with
            ' days 1 and 3 checked it becomes "1010000".
            Dias = "0000000"
            For J = 1 To 7

                If DataGrid1.Item(5 + J, I).Value = True Then
                    Dias = Mid$(Dias, 1, J - 1) & "1" & Mid$(Dias, J + 1, 7)
                End If
            Next J

            FilaGS.Item("xDayOk") = Dias

            ' Only a new row is added to the table; a row that was found is already in it, and
            ' Update writes back whatever it changed.
            If FHour.Tables(0).Rows.Count = 0 Then
                FHour.Tables(0).Rows.Add(FilaGS)
            End If

            Te = "20 U: " & CStr(I)
            Da.Update(FHour)

        Next I

        Te = "25"
        MiTransaction.Commit()
        Db.Close()
        Te = "26"
        Flecha(Me)

        ' Grabar_Central runs only when SW_CONECTADO is set; otherwise the user is told with a
        ' message instead.
        If SW_CONECTADO Then
            Grabar_Central("HORARIO", Valor(ComboBox2.Text), 0)
        Else
            MsgBox(Mensaje("Ctrl001", 32), MsgBoxStyle.OkOnly, Me.Name)
        End If

        ' The reload also clears SwCambio and closes any open editor.
        Configurar_Columnas()

        Habilitar_Controles()

        SwCambio = False

        Exit Sub

Error_:
        Habilitar_Controles()
        ' After Commit the transaction's Connection is Nothing, so a failure after the commit, for
        ' example in Grabar_Central, rolls nothing back.
        If MiTransaction IsNot Nothing AndAlso MiTransaction.Connection IsNot Nothing Then MiTransaction.Rollback()
        Flecha(Me)
        MsgBox("Grab. Groups: " & Err.Description & " Process: " & Te, MsgBoxStyle.Information, Err.Number & " " & I)

        Db.Close()

    End Sub

    ''' <summary>
    ''' Opens an editor over the current cell: TextBox1 for the name (column 1, at most 27
    ''' characters) and TextBox2 for the times (columns 2 to 5). The row-number and day columns get
    ''' no editor. The local Fila_Actual and Columna_Actual hide the class fields, which are set
    ''' through Me. only once the cell is known to be editable.
    ''' </summary>
    Private Sub Posicionar_Celda()
        Dim Fila_Actual As Integer
        Dim Columna_Actual As Integer
        Dim I, J As Integer
        Dim X, Y As Double

        Fila_Combo = -1
        Columna_Combo = -1

        Fila_Actual = DataGrid1.CurrentCellAddress.Y
        Columna_Actual = DataGrid1.CurrentCellAddress.X

        Fila_Actual = DataGrid1.CurrentCell.RowIndex
        Columna_Actual = DataGrid1.CurrentCell.ColumnIndex

        If Columna_Actual = 0 Then Exit Sub
        If Columna_Actual > 5 Then Exit Sub

        Me.Columna_Actual = Columna_Actual
        Me.Fila_Actual = Fila_Actual

        Fila_Combo = Fila_Actual
        Columna_Combo = Columna_Actual

        ' Position is the sum of the cell sizes before the current cell. For row 12, column 3 with
        ' TopRow 5, X = Left + 20 + 160 + 50 and Y = Top + header height + 7 row heights.
        ' Horizontal scrolling is not taken into account.
        X = DataGrid1.Left
        Y = DataGrid1.Top + DataGrid1.ColumnHeadersHeight

        For J = 0 To Columna_Actual - 1
            X = X + DataGrid1.Item(J, 0).Size.Width
        Next J

        For I = 0 To Fila_Actual - TopRow - 1
            Y = Y + DataGrid1.Item(0, I).Size.Height
        Next I

        TextBox1.Top = Y + 1
        TextBox1.Left = X + 1
        TextBox1.Width = DataGrid1.CurrentCell.Size.Width
        TextBox1.Height = DataGrid1.CurrentCell.Size.Height

        TextBox2.Top = Y + 1
        TextBox2.Left = X + 1
        TextBox2.Width = DataGrid1.CurrentCell.Size.Width
        TextBox2.Height = DataGrid1.CurrentCell.Size.Height

        TextBox1.MaxLength = 0

        If Columna_Actual = 1 Then TextBox1.MaxLength = 27

        If Columna_Actual = 1 Then
            TextBox1.Text = DataGrid1.Item(Columna_Actual, Fila_Actual).Value
            TextBox2.Visible = False
            TextBox1.Visible = True
            TextBox1.Focus()
        ElseIf Columna_Actual >= 2 And Columna_Actual <= 5 Then
            TextBox2.Text = DataGrid1.Item(Columna_Actual, Fila_Actual).Value
            TextBox1.Visible = False
            TextBox2.Visible = True
            TextBox2.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Each time the grid regains focus, for example after an editor commits with Enter, the editor
    ''' for the new current cell opens, which chains editing across a row.
    ''' </summary>
    Private Sub DataGrid1_Gotfocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGrid1.GotFocus
        Posicionar_Celda()
    End Sub

    ''' <summary>
    ''' Enter stores the name in the cell and moves to column 2. DataGrid1.Focus then raises
    ''' GotFocus, and that opens the time editor there.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Dim Fila_Actual As Integer
        Dim Columna_Actual As Integer

        If e.KeyCode <> Keys.Enter Then Exit Sub

        SwCambio = True

        Fila_Actual = DataGrid1.CurrentCellAddress.Y
        Columna_Actual = DataGrid1.CurrentCellAddress.X

        DataGrid1.Item(Columna_Actual, Fila_Actual).Value = TextBox1.Text

        TextBox1.Visible = False
        TextBox2.Visible = False

        Columna_Actual = Columna_Actual + 1
        DataGrid1.CurrentCell = DataGrid1.Rows(Fila_Actual).Cells(Columna_Actual)
        DataGrid1.Focus()

    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        SwCambio = True
    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged
        SwCambio = True
    End Sub


    ''' <summary>
    ''' A left click closes any open editor and then either reopens one on a name or time cell or,
    ''' on a day column, toggles the check box in code and marks the form as changed.
    ''' </summary>
    Private Sub DataGrid1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGrid1.MouseUp

        If e.Button = Windows.Forms.MouseButtons.Left Then
            TextBox1.Visible = False
            TextBox2.Visible = False
            If DataGrid1.CurrentCellAddress.X >= 1 And DataGrid1.CurrentCellAddress.X <= 5 Then
                Posicionar_Celda()
            End If
            ' The hit test makes sure the click landed on a cell, not on a header or empty space,
            ' before the day value is toggled.
            If DataGrid1.HitTest(e.X, e.Y).Type = DataGridViewHitTestType.Cell And DataGrid1.CurrentCellAddress.X >= 6 And DataGrid1.CurrentCellAddress.X <= 12 Then
                If DataGrid1.Item(DataGrid1.CurrentCellAddress.X, DataGrid1.CurrentCellAddress.Y).Value = True Then
                    DataGrid1.Item(DataGrid1.CurrentCellAddress.X, DataGrid1.CurrentCellAddress.Y).Value = False
                Else
                    DataGrid1.Item(DataGrid1.CurrentCellAddress.X, DataGrid1.CurrentCellAddress.Y).Value = True
                End If
                SwCambio = True
            End If
        End If

    End Sub


    ''' <summary>
    ''' Deletes all schedules of the selected site straight away, outside any transaction, and then
    ''' reloads the grid, which shows 30 empty rows.
    ''' </summary>
    Private Sub btnBorrar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBorrar.Click

        Dim MCom As OleDbCommand
        Dim R As Double

        If MsgBox(Mensaje("General", 2), MsgBoxStyle.YesNo + MsgBoxStyle.Question, Me.Name) = MsgBoxResult.No Then Exit Sub
        Db.Open()

        Criterio = "Delete from FHour Where xSite = " & Valor(ComboBox2.Text)
        MCom = New OleDbCommand(Criterio, Db)
        R = MCom.ExecuteNonQuery()
        Db.Close()

        If SW_CONECTADO Then
            Grabar_Central("HORARIO", Valor(ComboBox2.Text), 0)
        Else
            MsgBox(Mensaje("Ctrl001", 32), MsgBoxStyle.OkOnly, Me.Name)
        End If

        Configurar_Columnas()

    End Sub


    ''' <summary>
    ''' Checks a day/month text and returns it as "DD/MM", returns "" for blank input, or shows a
    ''' message and returns "ERROR". Four characters or fewer are read as digits, so "1502" becomes
    ''' "15/02". Months 4, 6, 9 and 11 allow day 30 at most, and February allows 29 since no year is
    ''' known.
    ''' </summary>
    Private Function Validar_Fecha(ByVal Texto As String) As String
        Dim Nu As Double
        Dim Mu As Double

        Validar_Fecha = "ERROR"

        If Trim$(Texto) = "" Then
            Validar_Fecha = ""
            Exit Function
        End If

        If InStr(1, Texto, "/", vbBinaryCompare) <> 0 Then
            ' When a slash is present, only the last five characters are kept, after padding with
            ' zeros on the left.
            Texto = Mid$("00000" & Texto, Len("00000" & Texto) - 4, 5)
        End If


        If Len(Texto) < 5 Then
            Texto = Mid$(Format$(Valor(Texto), "0000"), 1, 2) & "/" & Mid$(Format$(Valor(Texto), "0000"), 3, 2)
        End If

        If Len(Texto) < 5 Then
            MsgBox(Mensaje(Me.Name, 8), MsgBoxStyle.OkOnly, Me.Text)
            Exit Function
        End If

        If InStr(1, Texto, "/", vbBinaryCompare) = 0 Then
            MsgBox(Mensaje(Me.Name, 8), MsgBoxStyle.Information, Me.Text)
            Exit Function
        End If

        If Valor(Mid$(Texto, 1, 2)) < 1 Or Valor(Mid$(Texto, 1, 2)) > 31 Then
            MsgBox(Mensaje(Me.Name, 8), MsgBoxStyle.Information, Me.Text)
            Exit Function
        End If

        If Valor(Mid$(Texto, 4, 2)) < 1 Or Valor(Mid$(Texto, 4, 2)) > 12 Then
            MsgBox(Mensaje(Me.Name, 9), MsgBoxStyle.Information, Me.Text)
            Exit Function
        End If

        Nu = Valor(Mid$(Texto, 1, 2))
        Mu = Valor(Mid$(Texto, 4, 2))

        If Mu = 4 Or Mu = 6 Or Mu = 9 Or Mu = 11 Then
            If Nu > 30 Then
                MsgBox(Mensaje(Me.Name, 8), MsgBoxStyle.Information, Me.Text)
                Exit Function
            End If
        End If

        If Mu = 2 Then
            If Nu > 29 Then
                MsgBox(Mensaje(Me.Name, 8), MsgBoxStyle.Information, Me.Text)
                Exit Function
            End If
        End If

        Validar_Fecha = Texto

    End Function


    ''' <summary>
    ''' TopRow follows vertical scrolling by adding each scroll step. If an editor is open, the
    ''' edited row moves by the same step and the editor is refilled from the new cell, so it keeps
    ''' its place on screen. Errors, such as moving past the last row, are ignored through Salir.
    ''' </summary>
    Private Sub DataGrid1_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles DataGrid1.Scroll
        On Error GoTo Salir

        If e.ScrollOrientation = ScrollOrientation.HorizontalScroll Then Exit Sub
        TopRow = TopRow + e.NewValue - e.OldValue

        If TextBox1.Visible = True Then
            Fila_Actual = Fila_Actual + e.NewValue - e.OldValue
            TextBox1.Text = DataGrid1.Item(Columna_Actual, Fila_Actual).Value
            DataGrid1.CurrentCell = DataGrid1.Rows(Fila_Actual).Cells(Columna_Actual)
        End If

        If TextBox2.Visible = True Then
            Fila_Actual = Fila_Actual + e.NewValue - e.OldValue
            TextBox2.Text = DataGrid1.Item(Columna_Actual, Fila_Actual).Value
            DataGrid1.CurrentCell = DataGrid1.Rows(Fila_Actual).Cells(Columna_Actual)
        End If

        Exit Sub
Salir:

    End Sub

    ''' <summary>
    ''' Choosing another site reloads the grid and throws away unsaved edits, because
    ''' Configurar_Columnas clears SwCambio.
    ''' </summary>
    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
        Configurar_Columnas()
    End Sub


    Private Sub Habilitar_Controles()

        Command3.Enabled = True
        Command2.Enabled = True
        btnBorrar.Enabled = True
        Button1.Enabled = True

    End Sub

    ''' <summary>
    ''' Button1 is not disabled here, although Habilitar_Controles enables it.
    ''' </summary>
    Private Sub Deshabilitar_Controles()

        Command3.Enabled = False
        Command2.Enabled = False
        btnBorrar.Enabled = False

    End Sub

    Private Sub TextBox2_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.GotFocus
        TextBox2.SelectAll()
    End Sub

	''' <summary>
	''' Enter checks that the hour is 0 to 23 and the minutes 0 to 59, writes the value back as
	''' "HH:MM" (for example "09:15") and repaints the hour cells. It then moves to the next column,
	''' or from column 5 to the name of the next row; on the last row it stays on that row.
	''' </summary>
	Private Sub TextBox2_KeyDown1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
		Dim Fila_Actual As Integer
		Dim Columna_Actual As Integer

		If e.KeyCode <> Keys.Enter Then Exit Sub

		SwCambio = True

		If Valor(Valor(Mid$(TextBox2.Text, 1, 1)) & Valor(Mid$(TextBox2.Text, 2, 1))) < 0 Or Valor(Valor(Mid$(TextBox2.Text, 1, 1)) & Valor(Mid$(TextBox2.Text, 2, 1))) > 23 Then
			MsgBox(Mensaje("Ctrl006", 6), MsgBoxStyle.OkOnly, Me.Name)
			Exit Sub
		End If

		If Valor(Valor(Mid$(TextBox2.Text, 4, 1)) & Valor(Mid$(TextBox2.Text, 5, 1))) < 0 Or Valor(Valor(Mid$(TextBox2.Text, 4, 1)) & Valor(Mid$(TextBox2.Text, 5, 1))) > 59 Then
			MsgBox(Mensaje("Ctrl006", 7), MsgBoxStyle.OkOnly, Me.Name)
			Exit Sub
		End If

        Fila_Actual = DataGrid1.CurrentCellAddress.Y
        Columna_Actual = DataGrid1.CurrentCellAddress.X

		DataGrid1.Item(Columna_Actual, Fila_Actual).Value = Valor(Mid$(TextBox2.Text, 1, 1)) & Valor(Mid$(TextBox2.Text, 2, 1)) & ":" & Valor(Mid$(TextBox2.Text, 4, 1)) & Valor(Mid$(TextBox2.Text, 5, 1))

        TextBox2.Visible = False
        TextBox1.Visible = False

		Poner_Colores()

        If Columna_Actual = 5 Then
            If Fila_Actual < DataGrid1.RowCount - 1 Then Fila_Actual = Fila_Actual + 1
            Columna_Actual = 1
            DataGrid1.CurrentCell = DataGrid1.Rows(Fila_Actual).Cells(Columna_Actual)
			DataGrid1.Focus()
            Exit Sub
        End If

        Columna_Actual = Columna_Actual + 1
        DataGrid1.CurrentCell = DataGrid1.Rows(Fila_Actual).Cells(Columna_Actual)
        DataGrid1.Focus()

    End Sub




    ''' <summary>
    ''' Shows the frm1 panel, where ComboBox1 picks another site whose schedules can be loaded into
    ''' the grid.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        frm1.Visible = True
        ComboBox1.Focus()
    End Sub


    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        frm1.Visible = False
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        frm1.Visible = False
    End Sub

	''' <summary>
	''' Setting ComboBox2 to the chosen site loads its schedules, then the original index is
	''' restored with Sw_Cargando set so that no reload happens. The grid is left showing the other
	''' site's schedules while ComboBox2, and so any save, points at the original site.
	''' </summary>
	Private Sub btnAceptar_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        Dim Inst As Double
        Inst = ComboBox2.SelectedIndex
        ComboBox2.SelectedIndex = ComboBox1.SelectedIndex
        Configurar_Columnas()
        frm1.Visible = False
        Sw_Cargando = True
        ComboBox2.SelectedIndex = Inst
        Sw_Cargando = False
    End Sub

    ''' <summary>
    ''' Sorting changes which row sits where, so the current cell and TopRow go back to the top to
    ''' keep the editor positioning right.
    ''' </summary>
    Private Sub DataGrid1_Sorted(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGrid1.Sorted
        DataGrid1.CurrentCell = DataGrid1.Rows(0).Cells(1)
        TopRow = 0
    End Sub

End Class
