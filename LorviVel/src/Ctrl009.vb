Option Strict Off
Option Explicit On
Imports System.Data.OleDb

''' <summary>
''' Cardholders: the FTag records (tag 1 to 3000, name, card ID, group, relays, plate, class,
''' comments, photo). Each saved or deleted tag is sent to the connected panels. Opened from the
''' menu (MAU), from Ctrl018 with an unknown card's ID in xID_DESCONOCIDO, and from Ctrl008 with
''' the last plate read in xULTIMA_MATRICULA; either value goes into a new record.
''' </summary>
Friend Class Ctrl009
    Inherits System.Windows.Forms.Form

    Private Db As New OleDbConnection(CONEXIONMDB)
    Dim Da As New OleDbDataAdapter
    Dim FTag As New DataSet
    Dim FilaT As DataRow
    Dim Criterio As String
    Dim I As Integer
    Dim SwCambio As Boolean
    ''' <summary>
    ''' The panel keeps 3008 tag slots; the import (Ctrl021) reads tags 1 to 3000.
    ''' </summary>
    Const TOPE_TAG = 3000

    Private Sub Ctrl009_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If SwCambio = True Then
            Grabar_Registro()
        End If
    End Sub

    Private Sub Ctrl009_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Me.Text = Cargar_Idioma("Ctrl001", "MAU")
        Label1.Text = Cargar_Idioma(Me.Name, "Label1(0)")
        Label2.Text = Cargar_Idioma(Me.Name, "Label1(1)")
        Label3.Text = Cargar_Idioma(Me.Name, "Label1(5)")
        Label4.Text = Cargar_Idioma(Me.Name, "Label1(3)")
        Label5.Text = Cargar_Idioma(Me.Name, "Label1(2)")
        Label6.Text = Cargar_Idioma(Me.Name, "Label1(4)")
        Label7.Text = Cargar_Idioma(Me.Name, "Label1(6)")
        Label8.Text = Cargar_Idioma(Me.Name, "Label1(7)")
        Label9.Text = Cargar_Idioma(Me.Name, "Label1(8)")
        chkRele1.Text = Cargar_Idioma(Me.Name, "Check1(0)")
        chkRele2.Text = Cargar_Idioma(Me.Name, "Check1(1)")
        ToolTip1.SetToolTip(btnNuevo, Cargar_Idioma(Me.Name, "Toolbar1(1)"))
        ToolTip1.SetToolTip(Command3, Cargar_Idioma(Me.Name, "Toolbar1(6)"))
        ToolTip1.SetToolTip(btnBorrar, Cargar_Idioma(Me.Name, "Toolbar1(9)"))
        ToolTip1.SetToolTip(Command2, Cargar_Idioma(Me.Name, "Command8"))
        Salir.Text = Cargar_Idioma("Ctrl001", "MAS")
        Archivo.Text = Cargar_Idioma("Ctrl001", "MA")

        Cargar_Grupos()
        Configurar_Columnas()
        Cargar_Grid()
        Nuevo_Registro()
    End Sub

    ''' <summary>
    ''' The group list offers the groups the sites have; any other number can be typed.
    ''' </summary>
    Private Sub Cargar_Grupos()
        Dim FGroups As New DataSet
        ComboBox1.Items.Clear()
        Db.Open()
        Criterio = "Select Distinct xGroups from FGroups Order by xGroups"
        Da = New OleDbDataAdapter(Criterio, Db)
        Da.SelectCommand.CommandText = Criterio
        Da.Fill(FGroups)
        Db.Close()
        For I = 0 To FGroups.Tables(0).Rows.Count - 1
            ComboBox1.Items.Add(Format(Valor(Validar(FGroups.Tables(0).Rows(I).Item("xGroups"))), "00"))
        Next I
    End Sub

    Private Sub Configurar_Columnas()
        With DataGrid1
            .Columns.Clear()
            .Columns.Add("Tag", Cargar_Idioma(Me.Name, "Label1(0)"))
            .Columns.Add("Nombre", Cargar_Idioma(Me.Name, "Label1(1)"))
            .Columns.Add("Id", Cargar_Idioma(Me.Name, "Label1(5)"))
            .Columns.Add("Grupo", Cargar_Idioma(Me.Name, "Label1(3)"))
            .Columns.Add("Matricula", Cargar_Idioma(Me.Name, "Label1(2)"))
            .Columns(0).Width = 60
            .Columns(1).Width = 300
            .Columns(2).Width = 100
            .Columns(3).Width = 60
            .Columns(4).Width = 170
            .Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        End With
    End Sub

    ''' <summary>
    ''' Lists the cardholders whose tag, name, card ID or plate contains the search text (all of
    ''' them when it is blank).
    ''' </summary>
    Private Sub Cargar_Grid()
        Dim Buscar As String = UCase(Trim(TextBox8.Text))
        On Error GoTo Finx
        Reloj(Me)
        DataGrid1.Rows.Clear()
        Db.Open()
        Criterio = "Select * from FTag order by xTag"
        Da = New OleDbDataAdapter(Criterio, Db)
        FTag.Clear()
        Da.SelectCommand.CommandText = Criterio
        Da.Fill(FTag)
        Db.Close()
        For Each FilaT In FTag.Tables(0).Rows
            If Buscar = "" Or InStr(UCase(Valor(Validar(FilaT("xTag"))) & " " & Validar(FilaT("xName")) & " " & Validar(FilaT("xID")) & " " & Validar(FilaT("xPlate"))), Buscar) <> 0 Then
                DataGrid1.Rows.Add(Valor(Validar(FilaT("xTag"))), Trim(Validar(FilaT("xName"))), Trim(Validar(FilaT("xID"))), _
                                   Format(Valor(Validar(FilaT("xGroups"))), "00"), Trim(Validar(FilaT("xPlate"))))
            End If
        Next
        Flecha(Me)
        Exit Sub
Finx:
        Db.Close()
        Flecha(Me)
        Visualizar_Error("Ctrl009 - Cargar")
    End Sub

    ''' <summary>
    ''' Clears the record and proposes the first free tag number. A card ID or plate handed over by
    ''' Ctrl018 or Ctrl008 is filled in and counts as a change, so closing offers to save it.
    ''' </summary>
    Private Sub Nuevo_Registro()
        Limpiar_Campos()
        TextBox1.Text = Primer_Tag_Libre()
        SwCambio = False
        If Trim(xID_DESCONOCIDO) <> "" Then TextBox3.Text = Trim(xID_DESCONOCIDO)
        If Trim(xULTIMA_MATRICULA) <> "" Then TextBox4.Text = Trim(xULTIMA_MATRICULA)
        TextBox2.Focus()
    End Sub

    Private Sub Limpiar_Campos()
        TextBox2.Text = ""
        TextBox3.Text = ""
        ComboBox1.Text = ""
        TextBox4.Text = ""
        TextBox5.Text = ""
        TextBox6.Text = ""
        TextBox7.Text = ""
        chkRele1.Checked = False
        chkRele2.Checked = False
        Mostrar_Foto()
    End Sub

    Private Function Primer_Tag_Libre() As Double
        Primer_Tag_Libre = 1
        Db.Open()
        Criterio = "Select xTag from FTag order by xTag"
        Da = New OleDbDataAdapter(Criterio, Db)
        FTag.Clear()
        Da.SelectCommand.CommandText = Criterio
        Da.Fill(FTag)
        Db.Close()
        For Each FilaT In FTag.Tables(0).Rows
            If Valor(Validar(FilaT("xTag"))) = Primer_Tag_Libre Then Primer_Tag_Libre = Primer_Tag_Libre + 1
        Next
    End Function

    ''' <summary>
    ''' Shows the tag's record; a number with no record leaves the fields empty for a new one.
    ''' </summary>
    Private Sub Leer_Registro()
        Limpiar_Campos()
        Db.Open()
        Criterio = "Select * from FTag where xTag = ?"
        Da = New OleDbDataAdapter(Criterio, Db)
        Da.SelectCommand.Parameters.AddWithValue("?", Valor(TextBox1.Text))
        FTag.Clear()
        Da.Fill(FTag)
        Db.Close()
        If FTag.Tables(0).Rows.Count <> 0 Then
            FilaT = FTag.Tables(0).Rows(0)
            TextBox2.Text = Trim(Validar(FilaT("xName")))
            TextBox3.Text = Trim(Validar(FilaT("xID")))
            ComboBox1.Text = Format(Valor(Validar(FilaT("xGroups"))), "00")
            TextBox4.Text = Trim(Validar(FilaT("xPlate")))
            TextBox5.Text = Trim(Validar(FilaT("xClass")))
            TextBox6.Text = Trim(Validar(FilaT("xComents")))
            TextBox7.Text = Trim(Validar(FilaT("xPhoto")))
            ' The first and second characters of xActiveRelay are the two relay flags.
            chkRele1.Checked = Mid(Trim(Validar(FilaT("xActiveRelay"))), 1, 1) = "1"
            chkRele2.Checked = Mid(Trim(Validar(FilaT("xActiveRelay"))), 2, 1) = "1"
            Mostrar_Foto()
        End If
        SwCambio = False
    End Sub

    Private Sub Grabar_Registro()
        Dim Tag As Double
        Dim Cb As OleDbCommandBuilder
        Tag = Valor(TextBox1.Text)
        If Tag < 1 Or Tag > TOPE_TAG Then
            MsgBox(Mensaje(Me.Name, 1), MsgBoxStyle.Information, Me.Text)
            TextBox1.Focus()
            Exit Sub
        End If
        If MsgBox(Mensaje("General", 105), MsgBoxStyle.Question Or MsgBoxStyle.YesNo, Me.Text) = MsgBoxResult.No Then Exit Sub
        On Error GoTo Finx
        Deshabilitar_Controles()
        Reloj(Me)
        Db.Open()
        Criterio = "Select * from FTag where xTag = ?"
        Da = New OleDbDataAdapter(Criterio, Db)
        Da.SelectCommand.Parameters.AddWithValue("?", Tag)
        FTag.Clear()
        Cb = New OleDbCommandBuilder(Da)
        Da.UpdateCommand = Cb.GetUpdateCommand()
        Da.InsertCommand = Cb.GetInsertCommand()
        Da.Fill(FTag)
        If FTag.Tables(0).Rows.Count = 0 Then
            ' A new tag gets the defaults the text import gives it: no doors, no schedules.
            FilaT = FTag.Tables(0).NewRow
            FilaT("xActiveDoors") = New String("0"c, 30)
            For I = 1 To 8
                FilaT("xH" & I) = ""
            Next I
        Else
            FilaT = FTag.Tables(0).Rows(0)
        End If
        FilaT("xTag") = Tag
        FilaT("xName") = Trim(TextBox2.Text)
        ' Padded with F to the 8 characters the panel stores, as the text import does.
        FilaT("xID") = Mid(Trim(TextBox3.Text) & New String("F"c, 8), 1, 8)
        FilaT("xGroups") = Valor(ComboBox1.Text)
        FilaT("xActiveRelay") = IIf(chkRele1.Checked, "1", "0") & IIf(chkRele2.Checked, "1", "0")
        FilaT("xPlate") = Trim(TextBox4.Text)
        FilaT("xClass") = Trim(TextBox5.Text)
        FilaT("xComents") = Trim(TextBox6.Text)
        FilaT("xPhoto") = Trim(TextBox7.Text)
        If FTag.Tables(0).Rows.Count = 0 Then FTag.Tables(0).Rows.Add(FilaT)
        Da.Update(FTag)
        Db.Close()
        SwCambio = False
        Enviar_Tag(Tag)
        Cargar_Grid()
        Habilitar_Controles()
        Flecha(Me)
        Exit Sub
Finx:
        Db.Close()
        Habilitar_Controles()
        Flecha(Me)
        Visualizar_Error("Ctrl009 - Grab.")
    End Sub

    ''' <summary>
    ''' Sends only the two panel blocks that hold this tag: its card ID (4 bytes from 9728) and its
    ''' group and relay byte (from 21760). Grabar_Central's TAG section with tag 9999 writes just
    ''' the blocks flagged in Bloques_Tag_Grabar, to every connected site.
    ''' </summary>
    Private Sub Enviar_Tag(ByVal Tag As Double)
        If SW_CONECTADO = False Then
            MsgBox(Mensaje("Ctrl001", 32), MsgBoxStyle.OkOnly, Me.Name)
            Exit Sub
        End If
        ReDim Bloques_Tag_Grabar(400)
        Bloques_Tag_Grabar(Convertir_A_Bloque(9728 + (Tag - 1) * 4)) = True
        Bloques_Tag_Grabar(Convertir_A_Bloque(21760 + Tag - 1)) = True
        Grabar_Multicentral("TAG", 9999)
    End Sub

    Private Sub btnBorrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBorrar.Click
        Dim Cmd As OleDbCommand
        Dim Tag As Double = Valor(TextBox1.Text)
        If MsgBox(Mensaje("General", 2), MsgBoxStyle.YesNo + MsgBoxStyle.Question, Me.Text) = MsgBoxResult.No Then Exit Sub
        On Error GoTo Finx
        Db.Open()
        Cmd = New OleDbCommand("Delete from FTag where xTag = ?", Db)
        Cmd.Parameters.AddWithValue("?", Tag)
        Cmd.ExecuteNonQuery()
        Db.Close()
        ' The emptied slot goes to the panels too, so the card stops opening doors.
        If Tag >= 1 And Tag <= TOPE_TAG Then Enviar_Tag(Tag)
        Cargar_Grid()
        Nuevo_Registro()
        Exit Sub
Finx:
        Db.Close()
        Visualizar_Error("Ctrl009 - Borrar")
    End Sub

    Private Sub Mostrar_Foto()
        On Error Resume Next
        PictureBox1.Image = Nothing
        If Trim(TextBox7.Text) <> "" Then PictureBox1.Load(Trim(TextBox7.Text))
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            TextBox7.Text = OpenFileDialog1.FileName
            Mostrar_Foto()
        End If
    End Sub

    ''' <summary>
    ''' Enter on the tag number shows that tag's record.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        If e.KeyCode <> Keys.Enter Then Exit Sub
        Leer_Registro()
        TextBox2.Focus()
    End Sub

    Private Sub TextBox8_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.TextChanged
        Cargar_Grid()
    End Sub

    Private Sub DataGrid1_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGrid1.CellClick
        If e.RowIndex < 0 Then Exit Sub
        TextBox1.Text = DataGrid1.Item(0, e.RowIndex).Value
        Leer_Registro()
    End Sub

    Private Sub Campos_Changed(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged, TextBox3.TextChanged, ComboBox1.TextChanged, TextBox4.TextChanged, TextBox5.TextChanged, TextBox6.TextChanged, TextBox7.TextChanged, chkRele1.CheckedChanged, chkRele2.CheckedChanged
        SwCambio = True
    End Sub

    Private Sub btnNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNuevo.Click
        Nuevo_Registro()
    End Sub

    Private Sub Command3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command3.Click
        Grabar_Registro()
    End Sub

    Private Sub Habilitar_Controles()
        btnNuevo.Enabled = True : Command3.Enabled = True : btnBorrar.Enabled = True : Command2.Enabled = True
    End Sub

    Private Sub Deshabilitar_Controles()
        btnNuevo.Enabled = False : Command3.Enabled = False : btnBorrar.Enabled = False : Command2.Enabled = False
    End Sub

    Private Sub Command2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command2.Click
        Me.Close()
    End Sub

    Private Sub Salir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Salir.Click
        Me.Close()
    End Sub

End Class
