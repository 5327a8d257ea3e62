' Edits a fixed list of 50 video recorder connections (number, IP, port, user, password, HTTP
' port, model) kept in the OleDb table FVidWriter. On load the form builds the model list, makes
' sure the xPortHttp column exists, then Cargar_Grid rebuilds the columns through
' Configurar_Columnas and fills each grid row from the record whose xNb equals its row number.
' Cells are edited through a TextBox1 or ComboBox1 that Posicionar_Celda lays over the current
' cell; Enter commits the value and moves on. Grabar, run from the save button or on closing when
' SwCambio is set, deletes every record and writes back each row with an IP. TopRow, Fila_Actual
' and Columna_Actual are shared by the positioning and scroll code.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Data.OleDb
Friend Class Ctrl070
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shared form-level connection, opened and closed by Cargar_Grid and Grabar; Da and FVidWriter
    ''' are reused and cleared before each query.
    ''' </summary>
    Private Db As New OleDbConnection(CONEXIONMDB)
    Dim Da As New OleDbDataAdapter
    Dim FVidWriter As New DataSet

    Dim Fila, FilaV, FilaS As DataRow
    Dim Criterio As String
    Dim I As Integer
    ''' <summary>
    ''' Scratch flags and positions; TopRow is the index of the first visible grid row, which
    ''' Posicionar_Celda needs to turn a row index into a screen position.
    ''' </summary>
    Dim SwPrim As Boolean
    Dim SwCambio As Boolean
    Dim Columna_Actual As Integer
    Dim Fila_Actual As Integer
    Dim TopRow As Integer
    ''' <summary>
    ''' Set while the scroll handler moves the editors, so ComboBox1_TextChanged does not write into
    ''' the grid meanwhile.
    ''' </summary>
    Dim Sw_Posicionando As Boolean
    ''' <summary>
    ''' Highest index of Tabla_Modelos; the load loop adds indexes 0 to 7 to the combo, eight items.
    ''' </summary>
    Const TOPE_MODELOS = 7
    Dim Tabla_Modelos(7) As String

    Public Sub New()
        MyBase.New()
        'Llamada necesaria para el Diseñador de Windows Forms.
        InitializeComponent()
    End Sub

    Private Shared m_vb6FormDefInstance As Ctrl070
    Private Shared m_InitializingDefInstance As Boolean
    ''' <summary>
    ''' Lazily creates one shared form and makes a new one whenever the previous instance has been
    ''' disposed.
    ''' </summary>
    Public Shared Property DefInstance() As Ctrl070
        Get
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New Ctrl070()
                m_InitializingDefInstance = False
            End If
            DefInstance = m_vb6FormDefInstance
        End Get
        Set(ByVal value As Ctrl070)
            m_vb6FormDefInstance = value
        End Set
    End Property

    ''' <summary>
    ''' Saving on close only happens when something is flagged as changed; Grabar still asks for
    ''' confirmation and returns without saving on No, and the form closes either way.
    ''' </summary>
    Private Sub Ctrl070_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If SwCambio = True Then
            Grabar()
        End If
    End Sub

    ''' <summary>
    ''' Adds the xPortHttp column; with On Error Resume Next the failure raised when the column
    ''' already exists is ignored, so this can run on every load.
    ''' </summary>
    Private Sub Anadir_Campos()
        Dim CommandX As OleDbCommand
        Dim CriterioX As String
        Dim ConexionX As New OleDbConnection(CONEXIONMDB)
        Dim Res As Double
        On Error Resume Next

        ConexionX.Open()
        CriterioX = "ALTER TABLE FVidWriter ADD xPortHttp char(20) "
        CommandX = New OleDbCommand(CriterioX, ConexionX)
        Res = CommandX.ExecuteNonQuery()

        ConexionX.Close()
    End Sub
    Private Sub Ctrl070_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load


        Me.Text = Cargar_Idioma("Ctrl001", "MAW")
        Me.ToolTip1.SetToolTip(Me.Command3, Cargar_Idioma("Ctrl009", "Toolbar1(6)"))
        Me.ToolTip1.SetToolTip(Me.Command2, Cargar_Idioma("Ctrl009", "Command8"))
        Sw_Posicionando = False
        Me.Salir.Text = Cargar_Idioma("Ctrl001", "MAS")
        Me.Archivo.Text = Cargar_Idioma("Ctrl001", "MA")
        ' Index 0 is the empty choice; Cargar_Grid shows models through this table, and a model
        ' that resolves to 0 is shown as an empty cell.
        Tabla_Modelos(0) = "                                                                                        ."
        Tabla_Modelos(1) = "01 - ACVISION OVR-7040"
        Tabla_Modelos(2) = "02 - ACVISION NVR32U"
        Tabla_Modelos(3) = "03 - PANASONIC NV200"
        Tabla_Modelos(4) = "04 - DAHUA"
        Tabla_Modelos(5) = "05 - HIKVISION"
        Tabla_Modelos(6) = "06 - SAFIRE"
        Tabla_Modelos(7) = "07 - X-SECURITY"
        ComboBox1.Items.Clear()
        For I As Integer = 0 To TOPE_MODELOS
            ComboBox1.Items.Add(Tabla_Modelos(I))
        Next
        ' The column must exist before Cargar_Grid reads xPortHttp.
        Anadir_Campos()

        SwPrim = True
        SwCambio = False
        Barra.Visible = False
        Columna_Actual = 0
        Fila_Actual = 0
        Cargar_Grid()

    End Sub
    ''' <summary>
    ''' Builds the seven columns with localized headers and 50 fixed rows numbered in column 0;
    ''' Cargar_Grid calls it before loading data, so any reload discards the grid's previous
    ''' contents.
    ''' </summary>
    Private Sub Configurar_Columnas()
        Dim Db As New OleDbConnection(CONEXIONMDB)
        Dim Da, Da_Combo As New OleDbDataAdapter
        Dim DsTabla As New DataSet
        Dim DsTablaCombo As New DataSet
        Dim I As Integer
        On Error GoTo Finx
        Deshabilitar_Controles()
        'Mira si muestra o no el reloj de arena
        Reloj(Me)
        I = -1
        With DataGrid1


            .Columns.Clear()

            .Columns.Add("Nb", Mensaje("Ctrl014", 4))
            .Columns.Add("Ip", Cargar_Idioma("Ctrl065", "lblCab4"))
            .Columns.Add("Puerto", Mensaje(Me.Name, 1))
            .Columns.Add("Usuario", Mensaje("Ctrl041", 41))
            Dim Tmp_Texto As String
            Tmp_Texto = Cargar_Idioma("Ctrl002", "lbllabels(1)")
            ' Strips a trailing colon from the label text, e.g. "Text:" becomes "Text", so it
            ' reads as a column header.
            If Mid(Tmp_Texto, Len(Tmp_Texto), 1) = ":" Then Tmp_Texto = Mid(Tmp_Texto, 1, Len(Tmp_Texto) - 1)
            .Columns.Add("Contraseña", Tmp_Texto)
            Tmp_Texto = Cargar_Idioma("Ctrl008", "label18")
            If Mid(Tmp_Texto, Len(Tmp_Texto), 1) = ":" Then Tmp_Texto = Mid(Tmp_Texto, 1, Len(Tmp_Texto) - 1)
            .Columns.Add("PuertoHTTP", Tmp_Texto & " http")
            .Columns.Add("Modelo", Mensaje(Me.Name, 2))

            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(6).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

            .Columns(0).Width = 45
            .Columns(1).Width = 130
            .Columns(2).Width = 80
            .Columns(3).Width = 80
            .Columns(4).Width = 80
            .Columns(5).Width = 60
            .Columns(6).Width = 150


            .RowHeadersVisible = False
            ' The grid always has exactly 50 rows; column 0 gets "01" to "50", which Grabar later
            ' reads back as xNb.
            .RowCount = 50
            For I = 0 To .Rows.Count - 1
                .Item(0, I).Value = VB.Format(I + 1, "00")
            Next I
        End With

        Flecha(Me)
        TopRow = 0

        Habilitar_Controles()
        SwCambio = False
        Exit Sub
Finx:
        Habilitar_Controles()
        Visualizar_Error("Ctrl070 - Config. Cols.")
    End Sub
    ''' <summary>
    ''' Issues one query per row number 1 to 50 and copies the matching record, if any, into grid
    ''' row J; rows without a record keep only their number.
    ''' </summary>
    Private Sub Cargar_Grid()

        Dim CIn(19) As String
        Dim I, J As Integer
        Dim Comp As String

        On Error GoTo Finx
        Deshabilitar_Controles()
        Me.TextBox1.Visible = False
        Comp = "P-01"
        Configurar_Columnas()
        Comp = "P-02"
        '******************************************************************
        '   Sentencia de Selección 
        Comp = "P-05"

        Db.Open()
        I = -1
        For J = 0 To 49
            Comp = "P-06 I:" & J
            I = I + 1
            Criterio = "Select * from FVidWriter where xNb = " & J + 1
            Da = New OleDbDataAdapter(Criterio, Db)
            ' The DataSet is cleared before each Fill so Tables(0).Rows(0) is always the record
            ' for this J.
            FVidWriter.Clear()
            Da.SelectCommand.CommandText = Criterio
            Da.Fill(FVidWriter)

            If FVidWriter.Tables(0).Rows.Count <> 0 Then
                Comp = "P-07 I:" & J
                FilaV = FVidWriter.Tables(0).Rows(0)
                Me.DataGrid1.Item(1, I).Value() = Trim$(Validar(FilaV.Item("xIP")))

                Me.DataGrid1.Item(2, I).Value() = Trim$(Validar(FilaV.Item("xPort")))
                Me.DataGrid1.Item(3, I).Value() = Trim$(Validar(FilaV.Item("xUser")))


                Me.DataGrid1.Item(4, I).Value() = Trim$(Validar(FilaV.Item("xPassWord")))
                Me.DataGrid1.Item(5, I).Value() = Trim$(Validar(FilaV.Item("xPortHttp")))
                ' An empty HTTP port is shown as 80.
                If Trim(Validar(DataGrid1.Item(5, I).Value)) = "" Then
                    DataGrid1.Item(5, I).Value() = "80"
                End If
                ' xType indexes Tabla_Modelos directly, so a stored value outside 0 to 7 raises an
                ' error and jumps to Finx; a model whose text Valor reads as 0 is blanked.
                Me.DataGrid1.Item(6, I).Value() = Tabla_Modelos(Valor(Validar(FilaV.Item("xType"))))
                If Valor(Me.DataGrid1.Item(6, I).Value()) = 0 Then
                    Me.DataGrid1.Item(6, I).Value() = ""
                End If
            End If


        Next J
        Comp = "P-10"
        Db.Close()


        Me.TextBox1.Visible = False

        ' Focus goes to the button first, so the editor is opened by DataGrid1_Gotfocus only once
        ' the grid is focused again.
        Command2.Focus()


        DataGrid1.CurrentCell = DataGrid1.Rows(0).Cells(1)
        TopRow = 0

        Habilitar_Controles()
        SwCambio = False
        Exit Sub
Finx:
        Habilitar_Controles()
        Flecha(Me)
        ' Comp holds the last step reached and J the row, so the message shows where loading
        ' stopped.
        MsgBox("Grab. Vid.:" & Err.Description & " Process: " & Comp, MsgBoxStyle.Information, Err.Number & " " & J)
        Db.Close()
    End Sub

    Private Sub Salir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Salir.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Rewrites the whole table: all records are deleted, then each grid row with a non-blank IP is
    ''' inserted under its row number, so rows cleared in the grid disappear from the table.
    ''' </summary>
    Private Sub Grabar()
        ' Only values already committed to the grid are saved; text still in the hidden editors is
        ' not copied.
        Me.ComboBox1.Visible = False
        Me.TextBox1.Visible = False
        On Error GoTo Finx
        Dim CX As OleDbCommand
        Dim Jota As Integer
        Dim ResuX As Double
        Dim Tipo_Modelo As Long
        Dim Resp As Object
        Dim Comp As String
        If MsgBox(Mensaje("General", 105), MsgBoxStyle.Question Or _
            MsgBoxStyle.YesNo, Me.Text) = MsgBoxResult.No Then Exit Sub
        Deshabilitar_Controles()
        Comp = "01-1"
        'Muestra o no el reloj de arena
        Reloj(Me)
        Comp = "01-2"


        Db.Open()
        CX = New OleDbCommand("Delete * from FVidWriter", Db)
        ResuX = CX.ExecuteNonQuery

        Comp = "01-3"
        For Jota = 0 To DataGrid1.Rows.Count - 1
            ' A row counts as present only if its IP cell is not blank; its other fields are saved
            ' even when empty.
            If Trim(DataGrid1.Item(1, Jota).Value) <> "" Then
                Comp = "04 - I:" & Jota
                ' Holds the row number from column 0 (for example "07"), used as the record key
                ' xNb, not a model type.
                Tipo_Modelo = Valor(Valor(Validar(Me.DataGrid1.Item(0, Jota).Value())))
                Criterio = "Select * from FVidWriter where xNb = " & Tipo_Modelo
                Da = New OleDbDataAdapter(Criterio, Db)
                FVidWriter.Clear()

                Comp = "05 - I: " & Jota
                Da.SelectCommand.CommandText = Criterio
                ' The command builder derives the insert and update commands from this
                ' single-table select, so Da.Update can write the row.
                Resp = New OleDbCommandBuilder(Da)
                Da.UpdateCommand = Resp.GetUpdateCommand()
                Da.InsertCommand = Resp.GetInsertCommand()

                Comp = "06 - I: " & Jota
                Da.Fill(FVidWriter)


                ' After the delete above, this query finds a record only if an earlier iteration
                ' wrote the same number; otherwise a new row is built.
                If FVidWriter.Tables(0).Rows.Count = 0 Then
                    Comp = "07 - I: " & Jota
                    FilaV = FVidWriter.Tables(0).NewRow

                Else
                    Comp = "08 - I: " & Jota
                    FilaV = FVidWriter.Tables(0).Rows(0)
                End If
                Comp = "09 - I: " & Jota
                FilaV.Item("xNb") = Tipo_Modelo
                FilaV.Item("xIP") = Trim$(Me.DataGrid1.Item(1, Jota).Value())
                FilaV.Item("xPort") = Trim$(Me.DataGrid1.Item(2, Jota).Value())
                FilaV.Item("xUser") = Trim$(Me.DataGrid1.Item(3, Jota).Value())
                FilaV.Item("xPassWord") = Trim$(Me.DataGrid1.Item(4, Jota).Value())
                FilaV.Item("xPortHttp") = Trim$(Me.DataGrid1.Item(5, Jota).Value())
                FilaV.Item("xType") = Trim$(Valor(Validar(Me.DataGrid1.Item(6, Jota).Value())))
                '
                Comp = "16 - I: " & Jota

                ' A new row must be added to the table for Da.Update to send it as an insert; an
                ' existing one is sent as an update.
                If FVidWriter.Tables(0).Rows.Count = 0 Then FVidWriter.Tables(0).Rows.Add(FilaV)
                Comp = "17 - I: " & Jota
                Da.Update(FVidWriter)

                ' Models 4 to 7 get an informational message per saved row, shown after the row is
                ' written.
                If Valor(Validar(Me.DataGrid1.Item(6, Jota).Value())) = 4 Or _
                Valor(Validar(Me.DataGrid1.Item(6, Jota).Value())) = 5 Or _
                Valor(Validar(Me.DataGrid1.Item(6, Jota).Value())) = 6 Or _
                Valor(Validar(Me.DataGrid1.Item(6, Jota).Value())) = 7 Then '1 y 2 son de DVR

                    MsgBox(Mensaje("Ctrl014", 4) & " " & Tipo_Modelo & ": " & Mensaje(Me.Name, 3), MsgBoxStyle.Information, Me.Name)
                End If
            End If
        Next Jota

        Comp = "40"
        Db.Close()
        Comp = "41"
        Comp = "62"
        Habilitar_Controles()
        Flecha(Me)

        SwCambio = False
        Exit Sub
Finx:
        Habilitar_Controles()
        Flecha(Me)
        ' Same error pattern as Cargar_Grid: the step tag and row index show where saving stopped,
        ' and the connection is closed.
        MsgBox("Grab. Vis:" & Err.Description & " Process: " & Comp, MsgBoxStyle.Information, Err.Number & " " & Jota)
        Db.Close()
    End Sub
    ''' <summary>
    ''' Lays the editor over the current cell by adding widths of the columns to its left and
    ''' heights of the visible rows above it, e.g. column 2 gives Left = grid Left + 45 + 130 + 1.
    ''' </summary>
    Private Sub Posicionar_Celda()

        Dim Y, X As Integer
        Y = DataGrid1.CurrentCellAddress.Y
        X = DataGrid1.CurrentCellAddress.X

        Y = DataGrid1.CurrentCell.RowIndex
        X = DataGrid1.CurrentCell.ColumnIndex
        ' Column 0 holds the row number and is never edited, so the editor moves to column 1.
        If X = 0 Then
            X = 1
        End If
        Columna_Actual = X
        Fila_Actual = Y

        Dim XX, YY As Double
        Dim I As Integer
        XX = DataGrid1.Left
        YY = DataGrid1.Top + DataGrid1.ColumnHeadersHeight
        For I = 0 To X - 1
            XX = XX + DataGrid1.Item(I, 0).Size.Width
        Next
        ' Rows above TopRow are scrolled out, so only Y - TopRow row heights are added; row
        ' heights are read from the first rows, since the loop index starts at 0.
        For I = 0 To Y - TopRow - 1
            YY = YY + DataGrid1.Item(0, I).Size.Height
        Next


        TextBox1.Top = YY + 1
        TextBox1.Left = XX + 1
        TextBox1.Width = DataGrid1.CurrentCell.Size.Width
        TextBox1.Height = DataGrid1.CurrentCell.Size.Height

        ComboBox1.Top = YY + 1
        ComboBox1.Left = XX + 1
        ComboBox1.Width = DataGrid1.CurrentCell.Size.Width
        ComboBox1.Height = DataGrid1.CurrentCell.Size.Height

        ' Columns 1 to 5 use the text box, column 6 the model combo.
        If X > 0 And X < 6 Then
            TextBox1.Text = DataGrid1.Item(X, Y).Value()
            TextBox1.Visible = True
            ComboBox1.Visible = False
            TextBox1.Focus()

        ElseIf X = 6 Then

            ' Resetting SelectedIndex on each pass leaves nothing selected when no item's Valor
            ' matches the cell; a match raises ComboBox1_TextChanged, which writes the item text
            ' back into the cell.
            For I = 0 To ComboBox1.Items.Count - 1
                ComboBox1.SelectedIndex = -1
                If Valor(ComboBox1.Items.Item(I)) = Valor(DataGrid1.Item(X, Y).Value()) Then
                    ComboBox1.SelectedIndex = I
                    Exit For
                End If
            Next I
            TextBox1.Visible = False
            ComboBox1.Visible = True
            ComboBox1.Focus()
        End If
    End Sub
    Private Sub DataGrid1_Gotfocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGrid1.GotFocus
        Posicionar_Celda()
    End Sub

    Private Sub TextBox1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.GotFocus
        TextBox1.SelectAll()
    End Sub


    ''' <summary>
    ''' Enter writes the text into the cell and moves right; from the last column it wraps to column
    ''' 1 of the next row, e.g. X 6, Y 3 becomes X 1, Y 4, and on the last cell it only commits.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        If e.KeyCode <> Keys.Enter Then Exit Sub
        Dim Y, X As Integer
        Y = DataGrid1.CurrentCellAddress.Y
        X = DataGrid1.CurrentCellAddress.X

        Me.DataGrid1.Item(X, Y).Value() = TextBox1.Text
        TextBox1.Visible = False
        If X = DataGrid1.ColumnCount - 1 And Y = DataGrid1.RowCount - 1 Then
            Exit Sub
        ElseIf X = DataGrid1.ColumnCount - 1 Then
            Y = Y + 1
            X = 1
        Else
            X = X + 1
        End If
        DataGrid1.CurrentCell = DataGrid1.Rows(Y).Cells(X)

        ' Refocusing the grid raises DataGrid1_Gotfocus, which opens the editor on the new cell.
        DataGrid1.Focus()

    End Sub


    Private Sub ComboBox1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.Click

    End Sub


    ''' <summary>
    ''' Enter commits the combo text and moves to column 1 of the next row, staying on the last row;
    ''' SwCambio is set here because the text box change event does not cover combo edits.
    ''' </summary>
    Private Sub Combobox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ComboBox1.KeyDown
        If e.KeyCode <> Keys.Enter Then Exit Sub
        Dim Y, X As Integer

        Y = DataGrid1.CurrentCellAddress.Y

        X = DataGrid1.CurrentCellAddress.X

        Me.DataGrid1.Item(X, Y).Value() = ComboBox1.Text
        TextBox1.Visible = False
        ComboBox1.Visible = False
        If Y < DataGrid1.RowCount - 1 Then
            Y = Y + 1
        End If
        X = 1

        DataGrid1.CurrentCell = DataGrid1.Rows(Y).Cells(X)
        DataGrid1.Focus()

        SwCambio = True
    End Sub

    ''' <summary>
    ''' Setting TextBox1.Text in Posicionar_Celda also raises this, so moving to a cell whose value
    ''' differs from the box's marks the form as changed.
    ''' </summary>
    Private Sub TextBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        SwCambio = True

    End Sub

    ''' <summary>
    ''' Left clicks open the editor, except on the number column.
    ''' </summary>
    Private Sub DataGrid1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGrid1.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Left Then
            If Me.DataGrid1.CurrentCellAddress.X > 0 Then
                Posicionar_Celda()
            End If
        End If


    End Sub

    ''' <summary>
    ''' The editors stay at their screen position while rows move under them, so Fila_Actual shifts
    ''' by the same amount as TopRow, e.g. an editor on row 5 after scrolling 2 rows now edits row
    ''' 7.
    ''' </summary>
    Private Sub DataGrid1_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles DataGrid1.Scroll
        ' Any error, such as a row index past the last row, jumps to Fin so Sw_Posicionando is
        ' always cleared.
        On Error GoTo Fin
        Sw_Posicionando = True
        TopRow = TopRow + e.NewValue - e.OldValue 'Al scroll nunca desciende
        If TextBox1.Visible = True Then
            Fila_Actual = Fila_Actual + e.NewValue - e.OldValue
            TextBox1.Text = DataGrid1.Item(Columna_Actual, Fila_Actual).Value()

            DataGrid1.CurrentCell = DataGrid1.Rows(Fila_Actual).Cells(Columna_Actual)
        End If
        If ComboBox1.Visible = True Then
            Fila_Actual = Fila_Actual + e.NewValue - e.OldValue
            For I = 0 To ComboBox1.Items.Count - 1
                ComboBox1.SelectedIndex = -1
                If DataGrid1.Item(Columna_Actual, Fila_Actual).Value() <> "" Then
                    If Valor(ComboBox1.Items.Item(I)) = Valor(DataGrid1.Item(Columna_Actual, Fila_Actual).Value()) Then
                        ComboBox1.SelectedIndex = I
                        Exit For
                    End If
                End If
            Next I
            DataGrid1.CurrentCell = DataGrid1.Rows(Fila_Actual).Cells(Columna_Actual)
        End If
Fin:

        Sw_Posicionando = False

    End Sub
    ''' <summary>
    ''' The save and close buttons are disabled while loading or saving and enabled again on both
    ''' the success and error paths.
    ''' </summary>
    Private Sub Habilitar_Controles()
        Command3.Enabled() = True : Command2.Enabled() = True
    End Sub
    Private Sub Deshabilitar_Controles()
        Command3.Enabled() = False : Command2.Enabled() = False
    End Sub
    Private Sub Command2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command2.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Saves, then reloads from the table, so the grid shows what was stored; if the user declines
    ''' the save, the reload drops unsaved edits.
    ''' </summary>
    Private Sub Command3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command3.Click
        Grabar()
        Cargar_Grid()
        DataGrid1.CurrentCell = DataGrid1.Rows(0).Cells(1)
        DataGrid1.CurrentCell.Selected = True

        DataGrid1.Focus()
        SwCambio = False
    End Sub

    ''' <summary>
    ''' After sorting, the selection and TopRow go back to the top so the editor position stays
    ''' consistent.
    ''' </summary>
    Private Sub DataGrid1_Sorted(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGrid1.Sorted
        DataGrid1.CurrentCell = DataGrid1.Rows(0).Cells(1)
        TopRow = 0
    End Sub


    Private Sub DataGrid1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGrid1.CellContentClick

    End Sub

    ''' <summary>
    ''' Copies a chosen model into the current cell as soon as the text changes, except while
    ''' scrolling or when the text is empty, e.g. after SelectedIndex is set to -1.
    ''' </summary>
    Private Sub ComboBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.TextChanged
        Dim Y, X As Integer
        If Sw_Posicionando = True Then Exit Sub
        If ComboBox1.Text <> "" Then
            Y = DataGrid1.CurrentCellAddress.Y

            X = DataGrid1.CurrentCellAddress.X

            Me.DataGrid1.Item(X, Y).Value() = ComboBox1.Text

        End If
    End Sub
End Class
