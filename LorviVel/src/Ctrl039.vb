' Edits, for one site chosen in ComboSites, a visit window (from date and hour, to date and hour)
' and an access counter for each of the 600 user codes 2000 to 2599, one grid row per code.
' Cargar_Grid rebuilds the grid through Configurar_Columnas and fills the windows from table
' FVisitEx. When SW_CONECTADO is set, it also fills the counters from blocks 436 to 454 read
' through LorviVelF, and keeps the shown counters in Tabla_Contadores. Cells are edited in
' TextBox1, which Posicionar_Celda lays over the current cell and TextBox1_KeyDown validates and
' writes back. Grabar_Visitas stores the windows in one transaction and writes changed counters
' back into the blocks, while SwCambio makes closing the form offer to save.
Option Strict Off
Option Explicit On
Imports System.Data.OleDb

Friend Class Ctrl039
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Shared connection for Cargar_Grid, Grabar_Visitas and btnBorrar_Click. Each opens and closes
    ''' it around its own work, so it is closed between operations.
    ''' </summary>
    Dim Db As New OleDbConnection(CONEXIONMDB)
    Dim Da As New OleDbDataAdapter
    ''' <summary>
    ''' Reused by each query and cleared before every Fill, so rows from an earlier site or user
    ''' don't remain.
    ''' </summary>
    Dim FVisit As New DataSet
    Dim FSites As New DataSet
    Dim Fila As DataRow
    Dim FilaV As DataRow
    Dim FilaS As DataRow
    ''' <summary>
    ''' Holds the latest SQL text, with the site number joined into it directly.
    ''' </summary>
    Dim Criterio As String
    ''' <summary>
    ''' Field used as the loop counter by btnBorrarContadores_Click_1 and btnBorrarFechas_Click,
    ''' which declare no local I.
    ''' </summary>
    Dim I As Integer
    Dim SwPrim As Boolean
    ''' <summary>
    ''' Set by any change of TextBox1's text and cleared after each load. When it is still set at
    ''' closing, the form offers to save.
    ''' </summary>
    Dim SwCambio As Boolean
    ''' <summary>
    ''' Counter text as shown after the last load, indexed by user code minus 2000, so code 2015
    ''' uses entry 15. An empty entry means no counter was read. Grabar_Visitas compares the cells
    ''' against it so that only changed counters are rewritten.
    ''' </summary>
    Dim Tabla_Contadores(599) As String
    ''' <summary>
    ''' Column and row of the cell under TextBox1, kept so that scrolling can move the editor to the
    ''' cell now beneath it.
    ''' </summary>
    Dim Columna_Actual As Integer
    Dim Fila_Actual As Integer
    ''' <summary>
    ''' Index of the first visible grid row. DataGrid1_Scroll keeps it up to date and
    ''' Posicionar_Celda uses it to place the editor on screen.
    ''' </summary>
    Dim TopRow As Integer
    Dim Numero_Sitios As Integer

    Private Sub Ctrl039_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Closing with unsaved edits runs the full save, which still asks for confirmation, so
        ' answering No closes without saving.
        If SwCambio Then
            Grabar_Visitas("TODO")
        End If
    End Sub
    Private Sub Ctrl039_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Me.Text = Cargar_Idioma(Me.Name, Me.Name)

        ToolTip1.SetToolTip(Command3, Cargar_Idioma(Me.Name, "Command1"))
        ToolTip1.SetToolTip(Command2, Cargar_Idioma(Me.Name, "Command2"))
        ToolTip1.SetToolTip(btnBorrar, Cargar_Idioma(Me.Name, "Command3"))
        ToolTip1.SetToolTip(btnBorrarContadores, Cargar_Idioma(Me.Name, "Command4"))
        ToolTip1.SetToolTip(btnBorrarFechas, Cargar_Idioma(Me.Name, "Command5"))
        Label1.Text = Mensaje("Ctrl063", 21) & ":"

        Salir.Text = Cargar_Idioma("Ctrl001", "MAS")
        Archivo.Text = Cargar_Idioma("Ctrl001", "MA")


        SwPrim = True
        SwCambio = False
        Barra.Visible = False
        ' Posicionar_Celda turns column 0 into column 1 before any editing starts.
        Columna_Actual = 0
        Fila_Actual = 0

        ' Sites are loaded first because Cargar_Grid reads the chosen site from ComboSites.Text.
        ' With a single site, Cargar_Sitios selects it and SelectedIndexChanged loads the grid
        ' before this call loads it again.
        Cargar_Sitios()
        Cargar_Grid()
    End Sub
    ''' <summary>
    ''' Rebuilds the six grid columns and 600 blank rows, so every load starts from empty cells.
    ''' </summary>
    Private Sub Configurar_Columnas()
        Dim Db1 As New OleDbConnection(CONEXIONMDB)
        Dim Da1 As New OleDbDataAdapter
        Dim Da2 As New OleDbDataAdapter
        Dim FPalabras As New DataSet
        Dim J As Integer
        Dim FControles As New DataSet

        On Error GoTo Err_Renamed

        ' The buttons stay disabled while the grid is rebuilt, and both exits enable them again.
        Deshabilitar_Controles()
        Reloj(Me)

        J = -1
        With DataGrid1
            .Columns.Clear()
            .Columns.Add("Usuario", Mensaje(Me.Name, 9))
            .Columns.Add("DesdeF", Mensaje(Me.Name, 1))
            .Columns.Add("DesdeH", Mensaje(Me.Name, 2))
            .Columns.Add("HastaF", Mensaje(Me.Name, 4))
            .Columns.Add("HastaH", Mensaje(Me.Name, 5))
            .Columns.Add("Accesos", Mensaje(Me.Name, 11))

            .Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

            .Columns(0).Width = 100
            .Columns(1).Width = 100
            .Columns(2).Width = 100
            .Columns(3).Width = 100
            .Columns(4).Width = 100
            .Columns(5).Width = 95
            .RowHeadersVisible = False
            ' One row per user code: row J shows code J + 2000, so row 0 is 2000 and row 599 is
            ' 2599. Cargar_Grid relies on this row-to-code mapping when filling cells.
            .RowCount = 600
            For J = 0 To .Rows.Count - 1
                .Item(0, J).Value = Format(J + 2000, "0000")
            Next J
        End With

        Flecha(Me)
        TopRow = 0

        Habilitar_Controles()
        ' Filling the grid is not an edit, so the flag is cleared.
        SwCambio = False
        Exit Sub
Err_Renamed:
        Habilitar_Controles()
        Visualizar_Error("Ctrl039 - Config. Cols.")
        Exit Sub
    End Sub
    ''' <summary>
    ''' Loads the chosen site into a freshly built grid. I_Sub records the current step so the error
    ''' message can name it.
    ''' </summary>
    Private Sub Cargar_Grid()
        Dim I_Sub As String
        Dim I, J As Integer
        Dim K As Integer
        Dim Col5, Col6, Col7, Col8 As String
        Dim Columnas As String
        Dim Bloque As String
        Dim Numero As Double
        Dim Bloque1 As String

        On Error GoTo Err_Renamed
        Configurar_Columnas()

        ' Without a chosen site, the grid keeps only the user codes.
        If Valor(ComboSites.Text) = 0 Then Exit Sub

        Deshabilitar_Controles()

        TextBox1.Visible = False

        I_Sub = "P-01"
        ' Clears the counter snapshot, so a site with no counters, or an offline one, compares
        ' against empty text when saving.
        For K = 0 To 599
            Tabla_Contadores(K) = ""
        Next K
        Bloque1 = ""

        I_Sub = "P-02"
        ' Counters come only from a connected site. Offline, Bloque1 stays empty and the counter
        ' column is left blank.
        If Not SW_CONECTADO Then
        Else
            I_Sub = "P-03"
            ' Reads the 19 blocks 436 to 454 and joins them in order; together they hold two
            ' characters per user code.
            For K = 436 To 454
                Bloque = ""
                LorviVelF.Leer_Bloque(Valor(ComboSites.Text), K, Bloque)
                ' A failed or empty read ends the load with only user codes shown, and the visit
                ' windows aren't loaded either.
                If Trim(Bloque) = "ERROR" Or Trim(Bloque) = "" Then Habilitar_Controles() : Exit Sub

                Bloque1 = Bloque1 & Bloque
            Next K
            Db.Close()
        End If

        I_Sub = "P-05"
        Db.Open()
        ' xUsr is the user code that picks the grid row for each record.
        Criterio = "Select * from FVisitEx where xSite = " & Valor(ComboSites.Text) & " order by xUsr "
        Da = New OleDbDataAdapter(Criterio, Db)
        FVisit.Clear()
        Da.SelectCommand.CommandText = Criterio
        Da.Fill(FVisit)

        For I = 0 To FVisit.Tables(0).Rows.Count - 1
            I_Sub = "P-06 I:" & I
            FilaV = FVisit.Tables(0).Rows(I)

            ' Row index is user code minus 2000, so xUsr 2015 fills row 15. A code outside 2000 to
            ' 2599 raises an error and ends in the handler.
            J = Valor(Validar(FilaV.Item("xUsr"))) - 2000

            If IsDate(Validar(FilaV.Item("xDate1"))) Then DataGrid1.Item(1, J).Value = Format(FilaV.Item("xDate1"), "dd/MM/yy")
            ' Hours are stored as HHMM numbers, so 830 formats as 08:30.
            DataGrid1.Item(2, J).Value = Format(Valor(Validar(FilaV.Item("xHour1"))), "00:00")
            If IsDate(Validar(FilaV.Item("xDate2"))) Then DataGrid1.Item(3, J).Value = Format(FilaV.Item("xDate2"), "dd/MM/yy")
            DataGrid1.Item(4, J).Value = Format(Valor(Validar(FilaV.Item("xHour2"))), "00:00")
        Next I

        ' ************ CARGAR TODOS LOS CONTADORES
        J = -1
        For I = 2000 To 2599
            J = J + 1
            I_Sub = "P-08 I:" & I
            If Bloque1 <> "" Then
                ' K is the 1-based user index, so the pair is characters K*2-1 and K*2. Code 2000
                ' uses characters 1 and 2, and code 2005 uses 11 and 12, the same layout
                ' Grabar_Visitas writes.
                K = I - 1999
                ' Two Chr(255) characters mark a user without a counter, so both the cell and its
                ' snapshot entry stay empty.
                If Mid(Bloque1, K * 2 - 1, 2) = Chr(255) & Chr(255) Then
                Else
                    ' Each of the two characters gives two four-character pieces of its
                    ' Pasar_Ascii_a_8_Bits result, the first half and the second half, for four
                    ' pieces in all.
                    Col5 = Mid(Pasar_Ascii_a_8_Bits(Asc(Mid(Bloque1, K * 2 - 1, 1))), 1, 4)
                    Col6 = Mid(Pasar_Ascii_a_8_Bits(Asc(Mid(Bloque1, K * 2 - 1, 1))), 5, 4)
                    Col7 = Mid(Pasar_Ascii_a_8_Bits(Asc(Mid(Bloque1, K * 2, 1))), 1, 4)
                    Col8 = Mid(Pasar_Ascii_a_8_Bits(Asc(Mid(Bloque1, K * 2, 1))), 5, 4)

                    ' The four results are joined as text and then parsed, so each piece supplies
                    ' one decimal digit of the counter, most significant first.
                    Columnas = Pasar_Bits_A_Numero(Col5) & Pasar_Bits_A_Numero(Col6) & Pasar_Bits_A_Numero(Col7) & Pasar_Bits_A_Numero(Col8)
                    Numero = Valor(Columnas)

                    DataGrid1.Item(5, J).Value = Format(Numero, "#,##0")
                    ' The snapshot keeps the formatted text (for example 1,234) so that it matches
                    ' the cell text compared when saving.
                    Tabla_Contadores(I - 2000) = Trim(DataGrid1.Item(5, J).Value)
                End If
            End If
        Next I

        I_Sub = "P-10"
        Db.Close()
        TextBox1.Visible = False

        Command2.Focus()
        ' Selects the first editable cell, because column 0 holds the user code and is never
        ' edited.
        DataGrid1.CurrentCell = DataGrid1.Rows(0).Cells(1)
        TopRow = 0
        Habilitar_Controles()
        ' Loading changed the grid and TextBox1 without any user edit, so the flag is cleared
        ' last.
        SwCambio = False
        Exit Sub
Err_Renamed:
        Habilitar_Controles()
        Flecha(Me)
        MsgBox("Grab. Vis:" & Err.Description & " Process: " & I_Sub, MsgBoxStyle.Information, Err.Number & " " & I)
        Db.Close()
        Exit Sub
    End Sub
    Private Sub Salir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Salir.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Saves the grid. Tipo "CONTADORES" skips the database part and only writes counters to the
    ''' site. Any other value asks first and stores every row's window in FVisitEx in one
    ''' transaction. It then writes the counters and sends the visits to the central through
    ''' Grabar_Central.
    ''' </summary>
    Private Sub Grabar_Visitas(ByVal Tipo As String)
        Dim Archivo, Bloque, Bloque1 As String
        Dim Col21, Col22, Col23, Col24, Col5, Col6, Col11, Col12, Col13, Col14, Col15, Col16 As String
        Dim K, Hora As Integer
        Dim I As Integer
        Dim Cadena As String
        Dim X, Y As Integer
        Dim ImprovedTransaction As OleDbTransaction
        Dim Codigo As Long
        Dim Error_Texto As String

        If Tipo = "CONTADORES" Then
        Else
            ' Answering No leaves everything unsaved, including when called from FormClosing.
            If MsgBox(Mensaje(Me.Name, 8), MsgBoxStyle.YesNo + MsgBoxStyle.Question, Me.Text) = MsgBoxResult.No Then Exit Sub

            On Error GoTo Err_Renamed

            Deshabilitar_Controles()

            Error_Texto = "01-1"

            Reloj(Me)
            Bloque = ""
            Error_Texto = "01-2"
            Db.Open()
            ' All 600 row writes share this transaction, which is committed after the loop.
            ImprovedTransaction = Db.BeginTransaction()

            Error_Texto = "01-3"
            ' One select and one insert-or-update per grid row. The user code is taken from column
            ' 0 of that row, so rows still match their codes after a sort.
            For I = 0 To DataGrid1.Rows.Count - 1
                Error_Texto = "04 - I:" & I
                Codigo = Valor(Valor(Validar(DataGrid1.Item(0, I).Value)))
                Criterio = "Select * from FVisitEx where xSite = " & Valor(ComboSites.Text) & " and xUsr = " & Codigo
                Da = New OleDbDataAdapter(Criterio, Db)
                FVisit.Clear()
                Error_Texto = "05 - I: " & I
                Da.SelectCommand.CommandText = Criterio
                Da.SelectCommand.Transaction = ImprovedTransaction
                ' The command builder derives the insert and update commands from the select. They
                ' must join the open transaction as well, because OleDb refuses commands without
                ' it while the transaction is pending.
                Dim Comando = New OleDbCommandBuilder(Da)
                Da.UpdateCommand = Comando.GetUpdateCommand
                Da.InsertCommand = Comando.GetInsertCommand
                Da.UpdateCommand.Transaction = ImprovedTransaction
                Da.InsertCommand.Transaction = ImprovedTransaction
                Error_Texto = "06 - I: " & I
                Da.Fill(FVisit)

                ' When no row exists yet for this site and user, a new one is built and only added
                ' to the table once its values are set.
                If FVisit.Tables(0).Rows.Count = 0 Then
                    Error_Texto = "07 - I: " & I
                    FilaV = FVisit.Tables(0).NewRow
                Else
                    Error_Texto = "08 - I: " & I
                    FilaV = FVisit.Tables(0).Rows(0)
                End If

                Error_Texto = "09 - I: " & I
                FilaV.Item("xSite") = Valor(ComboSites.Text)
                FilaV.Item("xUsr") = Codigo

                ' Values are reset first, so a cleared cell also clears the stored date or hour.
                FilaV.Item("xDate1") = DBNull.Value
                FilaV.Item("xHour1") = 0
                FilaV.Item("xDate2") = DBNull.Value
                FilaV.Item("xHour2") = 0
                Error_Texto = "10 - I: " & I
                If IsDate(DataGrid1.Item(1, I).Value) Then _
                    FilaV.Item("xDate1") = DataGrid1.Item(1, I).Value
                Error_Texto = "11 - I: " & I
                ' An empty hour becomes 00:00 so that the Mid and CDbl below get digits, and 0 is
                ' stored.
                If DataGrid1.Item(2, I).Value = "" Then DataGrid1.Item(2, I).Value = "00:00"
                Error_Texto = "12 - I: " & I
                ' HH:MM becomes HHMM: 08:30 gives 8*100 + 30 = 830, the number Cargar_Grid formats
                ' back.
                FilaV.Item("xHour1") = Valor(CDbl(Mid(DataGrid1.Item(2, I).Value, 1, 2)) * 100 + CDbl(Mid(DataGrid1.Item(2, I).Value, 4, 2)))
                Error_Texto = "13 - I: " & I
                If IsDate(DataGrid1.Item(3, I).Value) Then _
                    FilaV.Item("xDate2") = DataGrid1.Item(3, I).Value
                Error_Texto = "14 - I: " & I
                If DataGrid1.Item(4, I).Value = "" Then DataGrid1.Item(4, I).Value = "00:00"
                Error_Texto = "15 - I: " & I
                FilaV.Item("xHour2") = Valor(CDbl(Mid(DataGrid1.Item(4, I).Value, 1, 2)) * 100 + CDbl(Mid(DataGrid1.Item(4, I).Value, 4, 2)))
                Error_Texto = "16 - I: " & I

                ' Only a new row is added; an existing one is changed in place, and Update then
                ' issues an insert or an update to match.
                If FVisit.Tables(0).Rows.Count = 0 Then FVisit.Tables(0).Rows.Add(FilaV)
                Error_Texto = "17 - I: " & I
                Da.Update(FVisit)

                Error_Texto = "18 - I: " & I
                If Trim(DataGrid1.Item(5, I).Value) = "" Then
                    Error_Texto = "19 - I: " & I
                    Bloque = Bloque & Chr(255) & Chr(255)
                Else
                    Col23 = Mid(Format(Valor(DataGrid1.Item(Hora, I).Value), "0000"), 1, 2)
                    Col24 = Mid(Format(Valor(DataGrid1.Item(Hora, I).Value), "0000"), 3, 2)
                    Error_Texto = "20 - I: " & I
                    Bloque = Bloque & Chr(Pasar_Bits_A_Numero(Mid(Pasar_Ascii_a_8_Bits(Mid(Col23, 1, 1)), 5, 4) & Mid(Pasar_Ascii_a_8_Bits(Mid(Col23, 2, 1)), 5, 4)))
                    Bloque = Bloque & Chr(Pasar_Bits_A_Numero(Mid(Pasar_Ascii_a_8_Bits(Mid(Col24, 1, 1)), 5, 4) & Mid(Pasar_Ascii_a_8_Bits(Mid(Col24, 2, 1)), 5, 4)))
                End If
            Next I
            Error_Texto = "40"
            ImprovedTransaction.Commit()
            Db.Close()
            Error_Texto = "41"
        End If
        ' Counters are written only to a connected site. Offline, a message is shown and nothing
        ' is written to the site.
        If SW_CONECTADO Then
            Error_Texto = "42"
            Bloque = ""

            Error_Texto = "43"
            Error_Texto = "44"
            Barra.Minimum = 0
            Barra.Maximum = 600
            Barra.Value = 0
            Barra.Visible = True

            ' The current blocks are read again, so users whose counters didn't change keep their
            ' characters exactly as read.
            For I = 436 To 454
                Bloque1 = ""
                LorviVelF.Leer_Bloque(Valor(ComboSites.Text), I, Bloque1)
                ' A failed read skips the writes and Grabar_Central and goes to the common exit,
                ' which only re-enables controls.
                If Trim(Bloque1) = "ERROR" Then Barra.Visible = False : GoTo Error_Grabacion

                Bloque = Bloque & Bloque1
            Next I
            Error_Texto = "45"
            Error_Texto = "46 "
            For I = 0 To DataGrid1.Rows.Count - 1
                Barra.Value = Barra.Value + 1
                Error_Texto = "47 "
                Codigo = Valor(DataGrid1.Item(0, I).Value)
                Error_Texto = "48 "
                ' Only counters whose cell text differs from the snapshot are rewritten; clearing
                ' a cell that held a counter counts as a change.
                If Trim(DataGrid1.Item(5, I).Value) <> Tabla_Contadores(Codigo - 2000) Then
                    Error_Texto = "49 "
                    ' The counter is padded to four digits and split into two pairs, so 1234 gives
                    ' 12 and 34. Above 9999, Format gives more digits and only the first four are
                    ' taken.
                    Col5 = Mid(Format(Valor(DataGrid1.Item(5, I).Value), "0000"), 1, 2)
                    Col6 = Mid(Format(Valor(DataGrid1.Item(5, I).Value), "0000"), 3, 2)

                    ' Each user owns two characters of Bloque, at positions N*2+1 and N*2+2, where N
                    ' is the user code minus 2000. Col11 keeps everything before them and Col12
                    ' everything after. For N = 5, Col11 is characters 1 to 10 and Col12 starts at 13.
                    Col11 = Mid(Bloque, 1, (Codigo - 2000 + 1) * 2 - 2)
                    Col12 = Mid(Bloque, (Codigo - 2000 + 1) * 2 + 1, 1300)
                    Error_Texto = "50 "
                    Bloque = Col11
                    If Trim(DataGrid1.Item(5, I).Value) = "" Then
                        Error_Texto = "51 "
                        ' An empty cell stores the two-Chr(255) marker that Cargar_Grid reads as
                        ' no counter.
                        Bloque = Bloque & Chr(255) & Chr(255)
                    Else
                        Error_Texto = "52 "
                        ' Each character packs two digits. The last four characters of each
                        ' digit's Pasar_Ascii_a_8_Bits result are joined into eight, and
                        ' Pasar_Bits_A_Numero turns them into the character code.
                        Bloque = Bloque & Chr(Pasar_Bits_A_Numero(Mid(Pasar_Ascii_a_8_Bits(Mid(Col5, 1, 1)), 5, 4) & Mid(Pasar_Ascii_a_8_Bits(Mid(Col5, 2, 1)), 5, 4)))
                        Bloque = Bloque & Chr(Pasar_Bits_A_Numero(Mid(Pasar_Ascii_a_8_Bits(Mid(Col6, 1, 1)), 5, 4) & Mid(Pasar_Ascii_a_8_Bits(Mid(Col6, 2, 1)), 5, 4)))
                    End If
                    Error_Texto = "53 "
                    ' Reassembles the text at the same length, so users after this one keep their
                    ' positions.
                    Bloque = Bloque & Col12
                End If
            Next I
            Error_Texto = "54 "
            ' The padding keeps the 20 slices of 64 characters below (1,280 in all) full length
            ' even when the joined reads are shorter.
            Bloque = Bloque & New String("0", 200)

            Db.Open()
            Error_Texto = "55 "
            Criterio = "Select * from FSites where xSite = " & Valor(ComboSites.Text)
            Da = New OleDbDataAdapter(Criterio, Db)
            Error_Texto = "56 "
            FSites.Clear()
            Da.SelectCommand.CommandText = Criterio
            Da.Fill(FSites)

            Error_Texto = "57 "
            ' Blocks are written only when the site exists in FSites.
            If FSites.Tables(0).Rows.Count Then
                Error_Texto = "58 "
                For K = 0 To 19
                    Error_Texto = "59 "
                    ' Slice K goes to block 436 + K. K = 0 writes characters 1 to 64 to block 436,
                    ' and K = 19 writes characters 1217 to 1280 to block 455.
                    LorviVelF.Grabar_Bloque(Valor(ComboSites.Text), K + 436, Mid(Bloque, K * 64 + 1, 64))
                    ' A failed block write stops the remaining writes and skips Grabar_Central.
                    If LorviVelF.Error_Grabar_Datos Then GoTo Error_Grabacion
                Next K
            End If

            Error_Texto = "60 "
            Db.Close()


            Error_Texto = "61"
            If Tipo = "CONTADORES" Then
                Barra.Visible = False
            Else
                Grabar_Central("VISITAS", Valor(ComboSites.Text), 0)
                Barra.Visible = False
            End If
        Else
            MsgBox(Mensaje("Ctrl001", 32), , Me.Text)
        End If
' Common exit for success and for failed reads or writes; it re-enables controls and closes the
' connection.
Error_Grabacion:
        Error_Texto = "62"
        Habilitar_Controles()
        Flecha(Me)
        Db.Close()
        Exit Sub
Err_Renamed:
        Habilitar_Controles()
        Flecha(Me)
        MsgBox("Grab. Vis:" & Err.Description & " Process: " & Error_Texto, MsgBoxStyle.Information, Err.Number & " " & I)
        Db.Close()
    End Sub
    ''' <summary>
    ''' Lays TextBox1 over the current cell so it can be edited. Column 0 is moved to column 1
    ''' because user codes aren't edited.
    ''' </summary>
    Private Sub Posicionar_Celda()
        Dim I, J As Integer
        Dim Xfin, Yfin As Double
        Dim tam As System.Drawing.Size
        Dim X, Y As Integer

        Y = DataGrid1.CurrentCellAddress.Y
        X = DataGrid1.CurrentCellAddress.X

        Y = DataGrid1.CurrentCell.RowIndex
        X = DataGrid1.CurrentCell.ColumnIndex

        If X = 0 Then X = 1 : DataGrid1.CurrentCell = DataGrid1.Rows(Y).Cells(X)
        Columna_Actual = X
        Fila_Actual = Y

        ' Position is the grid origin plus the widths of the columns left of X and the heights of
        ' the visible rows above Y. With 100-wide columns, column 3 starts 300 to the right of the
        ' grid's left edge.
        Xfin = DataGrid1.Left
        Yfin = DataGrid1.Top + DataGrid1.ColumnHeadersHeight
        For J = 0 To X - 1
            Xfin = Xfin + DataGrid1.Item(J, 0).Size.Width
        Next J

        ' Rows above TopRow are scrolled out of view, so only Y - TopRow row heights are added
        ' below the headers.
        For I = 0 To Y - TopRow - 1
            Yfin = Yfin + DataGrid1.Item(0, I).Size.Height
        Next I

        TextBox1.Top = Yfin + 1
        TextBox1.Left = Xfin + 1
        TextBox1.Width = DataGrid1.CurrentCell.Size.Width
        TextBox1.Height = DataGrid1.CurrentCell.Size.Height

        ' Length limits: 10 for dates, 5 for HH:MM hours and 10 for the counter.
        If X = 1 Then TextBox1.MaxLength = 10
        If X = 2 Then TextBox1.MaxLength = 5
        If X = 3 Then TextBox1.MaxLength = 10
        If X = 4 Then TextBox1.MaxLength = 5
        If X > 4 Then TextBox1.MaxLength = 10

        If X > 0 Then
            ' Assigning the text raises TextChanged, which sets SwCambio.
            TextBox1.Text = DataGrid1.Item(X, Y).Value
            TextBox1.Visible = True
            TextBox1.Focus()
        Else
        End If
    End Sub
    Private Sub DataGrid1_Gotfocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
                DataGrid1.GotFocus
        Posicionar_Celda()
    End Sub
    Private Sub TextBox1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
                TextBox1.GotFocus
        TextBox1.SelectAll()
    End Sub
    ''' <summary>
    ''' On Enter, validates the editor text for the current column, stores it in the cell and moves
    ''' to the next cell. Here X holds the row index and Y the column index, the reverse of
    ''' Posicionar_Celda.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles _
                TextBox1.KeyDown
        Dim A, C, X, Y, Z As Integer

        If e.KeyCode <> System.Windows.Forms.Keys.Enter Then Exit Sub

        X = DataGrid1.CurrentCellAddress.Y
        Y = DataGrid1.CurrentCellAddress.X

        If Y = 1 Or Y = 3 Then
            If Not Trim(TextBox1.Text) = "" Then
                ' Digits without separators are read as ddMMyy, so 150324 becomes 15/03/24.
                If Not IsDate(TextBox1.Text) Then TextBox1.Text = Format(Valor(TextBox1.Text), "00/00/00")
                If Not IsDate(TextBox1.Text) Then
                    MsgBox(Mensaje(Me.Name, 10), MsgBoxStyle.OkOnly, Me.Text)
                    TextBox1.Focus()
                    Exit Sub
                End If
                ' Normalizes to dd/MM/yy so the fixed Mid positions below pick out the day, the
                ' month and the two-digit year.
                TextBox1.Text = Format(CDate(TextBox1.Text), "dd/MM/yy")
            End If
        End If
        If (Y = 1 Or Y = 3) And Not TextBox1.Text = "" Then
            C = CInt(Mid(TextBox1.Text, 1, 2))
            Z = CInt(Mid(TextBox1.Text, 4, 2))
            A = CInt(Mid(TextBox1.Text, 7, 2))

            ' Day 1 to 31 and month 1 to 12 are checked first, then 30-day months and February.
            If C < 1 Or C > 31 Or Z < 1 Or Z > 12 Then
                MsgBox(Mensaje(Me.Name, 10), MsgBoxStyle.OkOnly, Me.Text)
                TextBox1.Focus()
                Exit Sub
            End If

            If Z = 4 Or Z = 6 Or Z = 9 Or Z = 11 Then
                If C > 30 Then
                    MsgBox(Mensaje(Me.Name, 10), MsgBoxStyle.OkOnly, Me.Text)
                    TextBox1.Focus()
                    Exit Sub
                End If
            End If

            ' Leap years are judged on the two-digit year alone, so 29/02/24 passes and 29/02/23
            ' is rejected.
            If Z = 2 And A Mod 4 = 0 Then
                If C > 29 Then
                    MsgBox(Mensaje(Me.Name, 10), MsgBoxStyle.OkOnly, Me.Text)
                    TextBox1.Focus()
                    Exit Sub
                End If
            End If
            If Z = 2 And Not A Mod 4 = 0 Then
                If C > 28 Then
                    MsgBox(Mensaje(Me.Name, 10), MsgBoxStyle.OkOnly, Me.Text)
                    TextBox1.Focus()
                    Exit Sub
                End If
            End If

        End If

        If Y = 2 Or Y = 4 Then
            ' Digits without a colon become HH:MM, so 930 becomes 09:30.
            If InStr(TextBox1.Text, ":") = 0 Then TextBox1.Text = Format(Valor(TextBox1.Text), "00:00")
            If Valor(Mid(TextBox1.Text, 1, 2)) < 0 Or Valor(Mid(TextBox1.Text, 1, 2)) > 23 Then
                MsgBox(Mensaje(Me.Name, 6), MsgBoxStyle.OkOnly, Me.Text)
                TextBox1.Focus()
                Exit Sub
            End If
            If Valor(Mid(TextBox1.Text, 4, 2)) < 0 Or Valor(Mid(TextBox1.Text, 4, 2)) > 59 Then
                MsgBox(Mensaje(Me.Name, 7), MsgBoxStyle.OkOnly, Me.Text)
                TextBox1.Focus()
                Exit Sub
            End If
        End If

        ' The normalized text is stored, because Grabar_Visitas parses it at fixed positions.
        DataGrid1.Item(Y, X).Value = TextBox1.Text
        TextBox1.Visible = False

        ' Moves one column right. After the counter column it wraps to column 1 of the next row,
        ' and on the last cell of the last row it stays put.
        If Y = DataGrid1.ColumnCount - 1 And X = DataGrid1.RowCount - 1 Then
            Exit Sub
        ElseIf Y = DataGrid1.ColumnCount - 1 Then
            X = X + 1
            Y = 1
            DataGrid1.CurrentCell = DataGrid1.Rows(X).Cells(Y)
            DataGrid1.Focus()
        Else
            Y = Y + 1
            DataGrid1.CurrentCell = DataGrid1.Rows(X).Cells(Y)
            DataGrid1.Focus()
        End If
    End Sub
    Private Sub TextBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
               TextBox1.TextChanged
        ' Any change of the editor text marks unsaved edits, including text set when the editor
        ' moves to a cell.
        SwCambio = True
    End Sub
    Private Sub DataGrid1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles _
                DataGrid1.MouseUp
        Dim X As Integer

        ' A left click on an editable column opens the editor, while a click on column 0 leaves it
        ' closed.
        If e.Button = MouseButtons.Left Then
            X = DataGrid1.CurrentCellAddress.X
            If X > 0 Then Posicionar_Celda()
        End If
    End Sub

    Private Sub btnBorrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBorrar.Click
        Dim Comando As OleDbCommand
        Dim Cambios As Double

        If MsgBox(Mensaje("General", 2), MsgBoxStyle.YesNo + MsgBoxStyle.Question, Me.Text) = MsgBoxResult.No Then
            Exit Sub
        End If

        Db.Open()

        ' Clears the chosen site's visits, the rows this form shows, then sends that site's
        ' visits to its central.
        Criterio = "Delete from FVisitEx where xSite = ?"
        Comando = New OleDbCommand(Criterio, Db)
        Comando.Parameters.AddWithValue("?", Valor(ComboSites.Text))

        Cambios = Comando.ExecuteNonQuery

        Db.Close()
        If SW_CONECTADO Then
            Grabar_Central("VISITAS", Valor(ComboSites.Text), 0)
        Else
            MsgBox(Mensaje("Ctrl001", 32), , Me.Text)
        End If

        ' Reloading shows the emptied windows, and the counters are read from the site again.
        Cargar_Grid()
    End Sub
    Private Sub DataGrid1_Scroll(ByVal sender As Object, ByVal EventArg As System.Windows.Forms.ScrollEventArgs) Handles _
                DataGrid1.Scroll
        On Error GoTo Err_Renamed

        ' TopRow follows the scroll by the change in value, so scrolling from 0 to 3 makes row 3
        ' the first visible one.
        TopRow = TopRow + EventArg.NewValue - EventArg.OldValue
        If TextBox1.Visible = True Then
            ' The editor stays in place on screen, so it now edits the cell that scrolled under
            ' it: with row 5 open, scrolling down 3 moves it to row 8.
            Fila_Actual = Fila_Actual + EventArg.NewValue - EventArg.OldValue
            TextBox1.Text = DataGrid1.Item(Columna_Actual, Fila_Actual).Value
            DataGrid1.CurrentCell = DataGrid1.Rows(Fila_Actual).Cells(Columna_Actual)
        End If
' Any error, such as a row index past the grid, ends the handler silently.
Err_Renamed:
    End Sub
    ''' <summary>
    ''' Re-enables the five action buttons after a load or a save.
    ''' </summary>
    Private Sub Habilitar_Controles()
        Command3.Enabled = True
        Command2.Enabled = True
        btnBorrar.Enabled = True
        btnBorrarContadores.Enabled = True
        btnBorrarFechas.Enabled = True
    End Sub
    ''' <summary>
    ''' Disables the action buttons while a load or save runs, so another one can't start midway.
    ''' </summary>
    Private Sub Deshabilitar_Controles()
        Command3.Enabled = False
        Command2.Enabled = False
        btnBorrar.Enabled = False
        btnBorrarContadores.Enabled = False
        btnBorrarFechas.Enabled = False
    End Sub

    Private Sub btnBorrarContadores_Click_1(sender As Object, e As EventArgs) Handles btnBorrarContadores.Click
        If MsgBox(Mensaje(Me.Name, 12), MsgBoxStyle.YesNo + MsgBoxStyle.Question, Me.Text) = MsgBoxResult.No Then
            Exit Sub
        End If
        ' Empties every counter cell, so each user that had a counter now differs from the
        ' snapshot and gets the empty marker when saved. The visit windows are not touched.
        For I = 0 To DataGrid1.RowCount - 1
            DataGrid1.Item(5, Me.I).Value = ""
        Next

        ' Writes only the counters to the site, with no confirmation and no database change.
        Grabar_Visitas("CONTADORES")
    End Sub

    Private Sub Command2_Click(sender As Object, e As EventArgs) Handles Command2.Click
        Me.Close()
    End Sub

    Private Sub Command3_Click(sender As Object, e As EventArgs) Handles Command3.Click
        ' Saves after confirmation, then reloads to show what is stored.
        Grabar_Visitas("TODO")
        Cargar_Grid()
        DataGrid1.CurrentCell = DataGrid1.Rows(0).Cells(1)
        DataGrid1.CurrentCell.Selected = True
        DataGrid1.Focus()
    End Sub

    ''' <summary>
    ''' Fills ComboSites with "number - name" for each site in FSites, and other methods read the
    ''' site number back from this text through Valor. It uses its own local connection and data set
    ''' rather than the form's fields.
    ''' </summary>
    Private Sub Cargar_Sitios()
        Dim Db As New OleDbConnection(CONEXIONMDB)
        Dim Da As New OleDbDataAdapter
        Dim FSites As New DataSet
        Dim Criterio As String

        ComboSites.Items.Clear()
        Db.Open()

        Criterio = "Select * from FSites Order by xSite "
        Da = New OleDbDataAdapter(Criterio, Db)
        FSites.Clear()
        Da.SelectCommand.CommandText = Criterio
        Da.Fill(FSites)
        For I As Integer = 0 To FSites.Tables(0).Rows.Count - 1
            ComboSites.Items.Add(Valor(Validar(FSites.Tables(0).Rows(I)("xSite"))) & " - " & Trim(Validar(FSites.Tables(0).Rows(I)("xName"))))
        Next
        Db.Close()
        ' A single site is selected at once, which triggers Cargar_Grid.
        If FSites.Tables(0).Rows.Count = 1 Then ComboSites.SelectedIndex = 0
    End Sub

    Private Sub ComboSites_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboSites.SelectedIndexChanged
        ' Each new choice rebuilds the grid from the chosen site, dropping unsaved grid edits
        ' without asking.
        Cargar_Grid()
    End Sub

    ''' <summary>
    ''' Clears the date and hour cells in the grid only; the change reaches the database only when
    ''' Grabar_Visitas runs.
    ''' </summary>
    Private Sub btnBorrarFechas_Click(sender As Object, e As EventArgs) Handles btnBorrarFechas.Click
        If MsgBox(Mensaje(Me.Name, 13), MsgBoxStyle.YesNo + MsgBoxStyle.Question, Me.Text) = MsgBoxResult.No Then
            Exit Sub
        End If
        For I = 0 To DataGrid1.RowCount - 1
            DataGrid1.Item(1, Me.I).Value = ""
            DataGrid1.Item(2, Me.I).Value = ""
            DataGrid1.Item(3, Me.I).Value = ""
            DataGrid1.Item(4, Me.I).Value = ""
        Next
    End Sub

    ''' <summary>
    ''' A sort moves the current cell back to the first row's first editable cell and resets TopRow
    ''' to the top.
    ''' </summary>
    Private Sub DataGrid1_Sorted(sender As Object, e As EventArgs) Handles DataGrid1.Sorted
        DataGrid1.CurrentCell = DataGrid1.Rows(0).Cells(1)
        TopRow = 0
    End Sub

    Private Sub DataGrid1_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGrid1.CellContentClick

    End Sub
End Class
