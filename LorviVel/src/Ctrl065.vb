Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Data.OleDb

''' <summary>
''' Sites: one FSites row per panel (1 to 16, the connections LorviVelF keeps), with its name,
''' address, port, codes and USB identifier. Lanzador rebuilds the main window's site grid after
''' this dialog closes.
''' </summary>
Friend Class Ctrl065
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each of Cargar_Grid, Grabar and btnBorrar opens this connection and closes it again on both
    ''' its normal and its error path.
    ''' </summary>
    Private Db As New OleDbConnection(CONEXIONMDB)
    Dim Da As New OleDbDataAdapter
    ''' <summary>
    ''' Cargar_Grid fills this with every site, while Grabar reloads it one site at a time; Fill
    ''' appends rows, so each caller clears it first.
    ''' </summary>
    Dim FSites As New DataSet
    Dim FilaS As DataRow
    Dim Criterio As String
    ''' <summary>
    ''' Shared loop counter for Configurar_Columnas, Cargar_Grid, Grabar and btnBorrar; none of them
    ''' calls another from inside its loop.
    ''' </summary>
    Dim I As Integer
    ''' <summary>
    ''' Set by every cell change, including values written by code, and cleared only after a full
    ''' load or a completed save.
    ''' </summary>
    Dim SwCambio As Boolean
    ''' <summary>
    ''' Grid row n is site n + 1; LorviVelF has a connection for sites 1 to 16.
    ''' </summary>
    Const TOPE_SITIOS = 16

    Private Sub Ctrl065_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Commits the cell still being typed, so its value reaches the grid and sets SwCambio
        ' before the check below.
        DataGrid1.EndEdit()
        If SwCambio = True Then
            ' Grabar asks for confirmation first; answering No lets the form close without saving.
            Grabar()
        End If
    End Sub

    Private Sub Ctrl065_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Me.Text = Cargar_Idioma("Ctrl001", "MA8")
        Me.ToolTip1.SetToolTip(Me.Command3, Cargar_Idioma("Ctrl009", "Toolbar1(6)"))
        Me.ToolTip1.SetToolTip(Me.Command2, Cargar_Idioma("Ctrl009", "Command8"))
        Me.ToolTip1.SetToolTip(Me.btnBorrar, Cargar_Idioma("Ctrl009", "Toolbar1(9)"))
        Me.Salir.Text = Cargar_Idioma("Ctrl001", "MAS")
        Me.Archivo.Text = Cargar_Idioma("Ctrl001", "MA")
        ' Cargar_Grid rebuilds the grid from scratch, so the form always opens showing what is
        ' stored.
        Cargar_Grid()
    End Sub

    ''' <summary>
    ''' Column order: 0 site, 1 name, 2 centre code (xCodC), 3 IP (xIP), 4 port (xPortIP), 5 system
    ''' code (xCodS), 6 USB identifier (xIden). Column 0 is fixed; the others are typed in place.
    ''' </summary>
    Private Sub Configurar_Columnas()
        With DataGrid1
            ' Clearing the columns also drops every row, so each reload starts from 16 empty rows.
            .Columns.Clear()
            .Columns.Add("Sitio", Cargar_Idioma(Me.Name, "lblCab1"))
            .Columns.Add("Nombre", Cargar_Idioma(Me.Name, "lblCab2"))
            .Columns.Add("CodC", Cargar_Idioma(Me.Name, "lblCab3"))
            .Columns.Add("Ip", Cargar_Idioma(Me.Name, "lblCab4"))
            .Columns.Add("Puerto", Cargar_Idioma(Me.Name, "lblCab5"))
            .Columns.Add("CodS", Cargar_Idioma(Me.Name, "lblCab6"))
            .Columns.Add("Iden", Cargar_Idioma(Me.Name, "lblCab7"))
            .Columns(0).Width = 40
            .Columns(1).Width = 150
            .Columns(2).Width = 60
            .Columns(3).Width = 110
            .Columns(4).Width = 55
            .Columns(5).Width = 80
            .Columns(6).Width = 70
            .Columns(0).ReadOnly = True
            .Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            CType(.Columns(1), DataGridViewTextBoxColumn).MaxInputLength = 30
            CType(.Columns(2), DataGridViewTextBoxColumn).MaxInputLength = 4
            CType(.Columns(3), DataGridViewTextBoxColumn).MaxInputLength = 50
            CType(.Columns(4), DataGridViewTextBoxColumn).MaxInputLength = 5
            CType(.Columns(5), DataGridViewTextBoxColumn).MaxInputLength = 8
            CType(.Columns(6), DataGridViewTextBoxColumn).MaxInputLength = 4
            For I = 0 To .Columns.Count - 1
                .Columns(I).SortMode = DataGridViewColumnSortMode.NotSortable
            Next I
            .RowHeadersVisible = False
            .RowCount = TOPE_SITIOS
            For I = 0 To .Rows.Count - 1
                ' Row 0 shows "01" and row 15 shows "16"; these values are what later gives the
                ' site number Sitio = I + 1.
                .Item(0, I).Value = VB.Format(I + 1, "00")
            Next I
        End With
    End Sub

    Private Sub Cargar_Grid()
        On Error GoTo Finx
        Deshabilitar_Controles()
        Reloj(Me)
        Configurar_Columnas()
        Db.Open()
        Criterio = "Select * from FSites order by xSite"
        Da = New OleDbDataAdapter(Criterio, Db)
        ' Clears the previous load, because Fill adds to rows already present.
        FSites.Clear()
        Da.SelectCommand.CommandText = Criterio
        Da.Fill(FSites)
        Db.Close()
        For Each FilaS In FSites.Tables(0).Rows
            ' A stored site of 3 gives I = 2, so it fills the row labelled "03".
            I = Valor(Validar(FilaS.Item("xSite"))) - 1
            ' Sites outside 1 to 16 have no connection and are not shown.
            If I >= 0 And I < TOPE_SITIOS Then
                DataGrid1.Item(1, I).Value = Trim(Validar(FilaS.Item("xName")))
                DataGrid1.Item(2, I).Value = Trim(Validar(FilaS.Item("xCodC")))
                DataGrid1.Item(3, I).Value = Trim(Validar(FilaS.Item("xIP")))
                DataGrid1.Item(4, I).Value = Trim(Validar(FilaS.Item("xPortIP")))
                DataGrid1.Item(5, I).Value = Trim(Validar(FilaS.Item("xCodS")))
                DataGrid1.Item(6, I).Value = Trim(Validar(FilaS.Item("xIden")))
            End If
        Next
        ' Starts on the name column, because column 0 is read-only.
        DataGrid1.CurrentCell = DataGrid1.Rows(0).Cells(1)
        Flecha(Me)
        Habilitar_Controles()
        ' Filling the cells above raised CellValueChanged, so the flag is reset here or closing
        ' would offer to save unchanged data.
        SwCambio = False
        Exit Sub
Finx:
        Db.Close()
        Habilitar_Controles()
        Visualizar_Error("Ctrl065 - Cargar")
    End Sub

    ''' <summary>
    ''' Writes every row with a name, address or identifier. A site keeps its event pointer
    ''' (xPointer); a new site starts reading its log from 0. Rows left blank are not written;
    ''' btnBorrar removes a site.
    ''' </summary>
    Private Sub Grabar()
        Dim Sitio As Integer
        Dim Cb As OleDbCommandBuilder
        ' The prompt comes before On Error; answering No leaves SwCambio set.
        If MsgBox(Mensaje("General", 105), MsgBoxStyle.Question Or MsgBoxStyle.YesNo, Me.Text) = MsgBoxResult.No Then Exit Sub
        On Error GoTo Finx
        Deshabilitar_Controles()
        Reloj(Me)
        Db.Open()
        For I = 0 To DataGrid1.RowCount - 1
            ' The three trimmed texts are joined, so a row counts as used if any one of name, IP
            ' or identifier has text; a row holding only a code or a port is skipped.
            If Trim(Validar(DataGrid1.Item(1, I).Value)) & Trim(Validar(DataGrid1.Item(3, I).Value)) & Trim(Validar(DataGrid1.Item(6, I).Value)) <> "" Then
                Sitio = I + 1
                Criterio = "Select * from FSites where xSite = ?"
                Da = New OleDbDataAdapter(Criterio, Db)
                ' OleDb binds "?" placeholders by position; the parameter name plays no part.
                Da.SelectCommand.Parameters.AddWithValue("?", Sitio)
                FSites.Clear()
                Cb = New OleDbCommandBuilder(Da)
                ' The builder derives these commands from the select on FSites; if it cannot, the
                ' error goes to Finx and the remaining rows are not saved.
                Da.UpdateCommand = Cb.GetUpdateCommand()
                Da.InsertCommand = Cb.GetInsertCommand()
                Da.Fill(FSites)
                If FSites.Tables(0).Rows.Count = 0 Then
                    ' NewRow does not attach the row, so Rows.Count stays 0 until the Add below.
                    FilaS = FSites.Tables(0).NewRow
                    FilaS.Item("xPointer") = 0
                Else
                    FilaS = FSites.Tables(0).Rows(0)
                End If
                FilaS.Item("xSite") = Sitio
                FilaS.Item("xName") = Trim(Validar(DataGrid1.Item(1, I).Value))
                FilaS.Item("xCodC") = Trim(Validar(DataGrid1.Item(2, I).Value))
                FilaS.Item("xIP") = Trim(Validar(DataGrid1.Item(3, I).Value))
                ' The port is stored through Valor, so the typed text "10001" is saved as the
                ' number 10001.
                FilaS.Item("xPortIP") = Valor(Validar(DataGrid1.Item(4, I).Value))
                FilaS.Item("xCodS") = Trim(Validar(DataGrid1.Item(5, I).Value))
                FilaS.Item("xIden") = Trim(Validar(DataGrid1.Item(6, I).Value))
                ' Only a new row is added; an existing row was edited in place, so Update runs an
                ' insert for the first case and an update for the second.
                If FSites.Tables(0).Rows.Count = 0 Then FSites.Tables(0).Rows.Add(FilaS)
                ' Each site is saved as soon as it is built, so sites written before an error stay
                ' saved.
                Da.Update(FSites)
            End If
        Next I
        Db.Close()
        Flecha(Me)
        Habilitar_Controles()
        SwCambio = False
        Exit Sub
Finx:
        Db.Close()
        Habilitar_Controles()
        Flecha(Me)
        Visualizar_Error("Ctrl065 - Grab.")
    End Sub

    Private Sub Command3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command3.Click
        ' Commits a pending edit so Grabar reads the latest cell text.
        DataGrid1.EndEdit()
        Grabar()
        ' Reloading shows what is stored, so edits declined at the prompt are discarded.
        Cargar_Grid()
    End Sub

    ''' <summary>
    ''' Deletes the site of the current row from FSites and empties the row.
    ''' </summary>
    Private Sub btnBorrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBorrar.Click
        Dim Cmd As OleDbCommand
        Dim Fila As Integer
        ' With no current cell there is no row, and so no site, to delete.
        If DataGrid1.CurrentCell Is Nothing Then Exit Sub
        If MsgBox(Mensaje("General", 2), MsgBoxStyle.YesNo + MsgBoxStyle.Question, Me.Text) = MsgBoxResult.No Then Exit Sub
        On Error GoTo Finx
        Fila = DataGrid1.CurrentCell.RowIndex
        Db.Open()
        Cmd = New OleDbCommand("Delete from FSites where xSite = ?", Db)
        ' The grid row index plus 1 is the site, so row 4 deletes site 5.
        Cmd.Parameters.AddWithValue("?", Fila + 1)
        ' A site with no stored row affects nothing and raises no error.
        Cmd.ExecuteNonQuery()
        Db.Close()
        ' Starts at 1 so the site number in column 0 stays; the blanked cells set SwCambio, but
        ' Grabar skips blank rows, so the deleted site is not written back.
        For I = 1 To DataGrid1.ColumnCount - 1
            DataGrid1.Item(I, Fila).Value = ""
        Next I
        Exit Sub
Finx:
        Db.Close()
        Visualizar_Error("Ctrl065 - Borrar")
    End Sub

    Private Sub DataGrid1_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGrid1.CellValueChanged
        ' Any change marks the grid dirty; FormClosing uses this to decide whether to offer a
        ' save.
        SwCambio = True
    End Sub

    Private Sub Habilitar_Controles()
        Command3.Enabled = True : Command2.Enabled = True : btnBorrar.Enabled = True
    End Sub

    Private Sub Deshabilitar_Controles()
        ' Kept off while Cargar_Grid or Grabar runs, so no second load, save or delete starts
        ' midway.
        Command3.Enabled = False : Command2.Enabled = False : btnBorrar.Enabled = False
    End Sub

    Private Sub Command2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command2.Click
        ' Closing raises FormClosing, which may still save pending edits.
        Me.Close()
    End Sub

    Private Sub Salir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Salir.Click
        ' Same path as Command2: FormClosing decides whether to save.
        Me.Close()
    End Sub

End Class
