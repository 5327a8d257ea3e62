Option Strict Off
Option Explicit On
Imports System.Data.OleDb
Partial Friend Class Ctrl006
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Creates one shared form instance on first use and creates a new one once the previous
    ''' instance has been disposed; m_InitializingDefInstance is True only while the constructor
    ''' runs.
    ''' </summary>
    Public Shared Property DefInstance() As Ctrl006
        Get
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New Ctrl006()
                m_InitializingDefInstance = False
            End If
            DefInstance = m_vb6FormDefInstance
        End Get
        Set(ByVal Value As Ctrl006)
            m_vb6FormDefInstance = Value
        End Set
    End Property
    ''' <summary>
    ''' Unsaved edits go through Grabar_Datos, which still asks for confirmation; declining, or
    ''' failing validation, does not stop the form from closing.
    ''' </summary>
    Private Sub Ctrl006_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        If SwCambio Then Grabar_Datos()
    End Sub
    Private Sub Ctrl006_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Text = Cargar_Idioma(Name, Name)
        ToolTip1.SetToolTip(Command3, Cargar_Idioma(Name, "Command1"))
        ToolTip1.SetToolTip(Command2, Cargar_Idioma(Name, "Command2"))
        ToolTip1.SetToolTip(btnBorrar, Cargar_Idioma(Name, "Command3"))
        Label1.Text = Mensaje(Name, 9)
        ' The form always opens on the first page, records H01 to H10.
        lblIndicador.Text = "1 / 3"
        Label3.Text = Mensaje(Name, 10)
        Label4.Text = Mensaje(Name, 11)
        Label5.Text = Mensaje(Name, 12)
        Label6.Text = Mensaje(Name, 13)
        Label7.Text = Mensaje(Name, 14)
        Label8.Text = Mensaje(Name, 15)
        Label9.Text = Mensaje(Name, 16)

        Label10.Text = Mensaje(Name, 1001)

        Label11.Text = Mensaje(Name, 1)
        Label12.Text = Mensaje(Name, 2)
        Label13.Text = Mensaje(Name, 4)
        Label14.Text = Mensaje(Name, 5)

        Salir.Text = Cargar_Idioma("Ctrl001", "MAS")
        Archivo.Text = Cargar_Idioma("Ctrl001", "MA")

        ' The order matters: all 30 records must exist before the first page is read.
        Crear_Horarios()
        Cargar_Datos()
    End Sub
    ''' <summary>
    ''' Makes sure records H01 to H30 exist, inserting a default row (zero times, no name, mask
    ''' 0000000) for each missing code and leaving existing rows untouched.
    ''' </summary>
    Private Sub Crear_Horarios()
        Dim DsoComando As OleDbCommandBuilder
        Dim SqlTexto As String
        Dim DtaId As OleDb.OleDbDataAdapter
        Db = New OleDbConnection(CONEXIONMDB)
        DtaId = New OleDb.OleDbDataAdapter
        Dim DstId As New DataSet
        Db.Open()
        Dim FilaTabla As DataRow
        For I = 1 To 30
            ' The select matches only the first three characters because xHour stores the code
            ' followed by the user-entered name.
            SqlTexto = "Select * from FHour Where mid(xHour,1,3) = 'H" & Format(I, "00") & "' "
            DtaId = New OleDbDataAdapter(SqlTexto, Db)
            ' The DataSet is reused for every code, so it is cleared before each Fill; otherwise
            ' Tables(0) would still hold the previous code's row and the count check would be
            ' wrong.
            DstId.Clear()
            DtaId.SelectCommand.CommandText = SqlTexto
            ' The command builder derives the INSERT and UPDATE statements from the select;
            ' GetUpdateCommand needs FHour to expose a primary key or unique column.
            DsoComando = New OleDbCommandBuilder(DtaId)
            DtaId.UpdateCommand = DsoComando.GetUpdateCommand()
            DtaId.InsertCommand = DsoComando.GetInsertCommand()
            DtaId.Fill(DstId)
            If DstId.Tables(0).Rows.Count = 0 Then
                FilaTabla = DstId.Tables(0).NewRow
                FilaTabla.Item("xHour") = "H" & Format(I, "00")
                FilaTabla.Item("xDay") = 0
                FilaTabla.Item("xHourI1") = 0
                FilaTabla.Item("xHourF1") = 0
                FilaTabla.Item("xHourI2") = 0
                FilaTabla.Item("xHourF2") = 0
                FilaTabla.Item("xDayOk") = "0000000"
                DstId.Tables(0).Rows.Add(FilaTabla)
                ' Only the newly added row is pending, so Update sends a single INSERT.
                DtaId.Update(DstId)
            End If
        Next I
        Db.Close()
    End Sub
    Private Sub Cargar_Datos()
        Dim SqlTexto As String
        Dim DtaId As OleDbDataAdapter
        Db = New OleDb.OleDbConnection(CONEXIONMDB)
        DtaId = New OleDb.OleDbDataAdapter
        Dim DiasOk As String
        Dim DstId As New DataSet
        On Error GoTo Err_Cargar_datos
        Reloj(Me)
        Db.Open()
        ' Indice relies on Valor returning the page number from indicator text such as "2 / 3";
        ' every record code below is derived from it.
        Indice = Valor(lblIndicador.Text)
        For I = 1 To 10
            For Each TB In Controls
                ' Like without wildcards is an exact match, so only lbl01 to lbl10 are relabelled
                ' and lblIndicador keeps its text.
                If TB.Name Like "lbl" & Format(I, "00") Then
                    TB.Text = "H" & Format(((Indice - 1) * 10) + I, "00")
                End If
            Next
        Next I

        ' Every field is blanked first, so a row with no stored record shows empty instead of the
        ' previous page's values.
        For Each TB In Controls
            If TB.Name Like "TextBox*" Then
                TB.Text = ""
                ' Characters 8 and 9 after "TextBox" are the field number, so the tab order runs
                ' TextBox01, TextBox02 and onward, row by row.
                TB.TabIndex = Valor(Mid(TB.Name, 8, 2))
            End If
            If TB.Name Like "chk*" Then
                TBc = CType(TB, CheckBox)
                TBc.Checked = False
            End If
        Next
        For I = 1 To 10

            SqlTexto = "Select * from FHour Where mid(xHour, 1, 3) = 'H" & Format(((Indice - 1) * 10) + I, "00") & "' "

            DtaId = New OleDb.OleDbDataAdapter(SqlTexto, Db)
            DstId.Clear()
            DtaId.SelectCommand.CommandText = SqlTexto
            DtaId.Fill(DstId)
            If DstId.Tables(0).Rows.Count <> 0 Then
                Dim NomHora As String
                NomHora = Trim(Validar(DstId.Tables(0).Rows(0).Item("xHour")))
                NomHora = NomHora & Space(50)
                DiasOk = Trim(Validar(DstId.Tables(0).Rows(0).Item("xDayOk")))
                ' A blank mask is read as all days unchecked.
                If DiasOk = "" Then DiasOk = "0000000"
                For Each TB In Controls
                    If TB.Name Like "TextBox" & Format(((I - 1) * 5) + 1, "00") Then
                        ' The stored xHour is the code plus the name, so the characters from
                        ' position 4 onward are the name shown in the row's first box.
                        TB.Text = Trim(Mid(NomHora, 4, 100))
                    End If
                    If TB.Name Like "TextBox" & Format(((I - 1) * 5) + 2, "00") Then
                        ' Times are stored as HHMM numbers, and the "00:00" pattern pads and
                        ' splits them: 830 shows as 08:30 and 0 as 00:00.
                        TB.Text = Format(Valor(Validar(DstId.Tables(0).Rows(0).Item("xHourI1"))), "00:00")
                    End If
                    If TB.Name Like "TextBox" & Format(((I - 1) * 5) + 3, "00") Then
                        TB.Text = Format(Valor(Validar(DstId.Tables(0).Rows(0).Item("xHourF1"))), "00:00")
                    End If
                    If TB.Name Like "TextBox" & Format(((I - 1) * 5) + 4, "00") Then
                        TB.Text = Format(Valor(Validar(DstId.Tables(0).Rows(0).Item("xHourI2"))), "00:00")
                    End If
                    If TB.Name Like "TextBox" & Format(((I - 1) * 5) + 5, "00") Then
                        TB.Text = Format(Valor(Validar(DstId.Tables(0).Rows(0).Item("xHourF2"))), "00:00")
                    End If
                Next
                For Z As Integer = 1 To 7
                    ' Character Z of the mask is day Z; for row 2, a "1" at position 3 checks
                    ' chk10.
                    If Mid(DiasOk, Z, 1) = "1" Then
                        For Each TB In Controls
                            If TB.Name Like "chk" & Format(((I - 1) * 7) + Z, "00") Then
                                TBc = CType(TB, CheckBox)
                                TBc.Checked = True
                            End If
                        Next
                    End If
                Next Z
            End If
        Next I
        Db.Close()
        Flecha(Me)
        TextBox01.Focus()
        Colocar_Barras()
        ' The page just loaded counts as unchanged, so navigating away does not trigger a save.
        SwCambio = False
        Exit Sub
' On any failure the connection is closed and the error is reported; the page may be left partly
' filled.
Err_Cargar_datos:
        Db.Close()
        Visualizar_Error(Me.Name & " - Dat.")
    End Sub
    ''' <summary>
    ''' Saves the current page after confirmation; declining returns at once and leaves SwCambio
    ''' set, so the next page change or close asks again.
    ''' </summary>
    Private Sub Grabar_Datos()
        Dim DsoComando As OleDbCommandBuilder
        Dim SqlTexto As String
        Dim DtaId As OleDb.OleDbDataAdapter
        Db = New OleDbConnection(CONEXIONMDB)
        DtaId = New OleDb.OleDbDataAdapter
        Dim DiasOk As String
        Dim DstId As New DataSet
        On Error GoTo Err_Grabar_Datos
        If MsgBox(Mensaje(Me.Name, 8), MsgBoxStyle.YesNo + MsgBoxStyle.Question, Me.Name) = MsgBoxResult.No Then Exit Sub
        Reloj(Me)
        Deshabilitar_Controles()
        Indice = Valor(lblIndicador.Text)
        For Each TB In Controls
            If TB.Name Like "TextBox*" Then
                ' Fields whose number mod 5 is 2 or 4 are the row's two start times; each is
                ' validated together with the end time in the next field, for example TextBox07
                ' (row 2, first start) with TextBox08.
                If Valor(Mid(TB.Name, 8, 2)) Mod 5 = 2 Or Valor(Mid(TB.Name, 8, 2)) Mod 5 = 4 Then
                    Dim HoraI As Double
                    Dim MinI As Double
                    Dim HoraF As Double
                    Dim MinF As Double
                    ' Hours come from characters 1 and 2 and minutes from 4 and 5, so "08:30"
                    ' gives 8 and 30; the separator at position 3 is ignored.
                    HoraI = Valor(Valor(Mid(TB.Text, 1, 1)) & Valor(Mid(TB.Text, 2, 1)))
                    MinI = Valor(Valor(Mid(TB.Text, 4, 1)) & Valor(Mid(TB.Text, 5, 1)))
                    ' Any rejected field gets focus and the controls are re-enabled before
                    ' returning, with nothing written to the database.
                    If HoraI < 0 Or HoraI > 23 Then
                        MsgBox(Mensaje(Me.Name, 6))
                        TB.Focus()
                        Flecha(Me)
                        Habilitar_Controles()
                        Exit Sub
                    End If
                    If MinI < 0 Or MinI > 59 Then
                        MsgBox(Mensaje(Me.Name, 7))
                        TB.Focus()
                        Flecha(Me)
                        Habilitar_Controles()
                        Exit Sub
                    End If
                    For Each TBt As System.Windows.Forms.Control In Controls
                        If TBt.Name Like "TextBox*" Then
                            If Valor(Mid(TBt.Name, 8, 2)) = Valor(Mid(TB.Name, 8, 2)) + 1 Then
                                HoraF = Valor(Valor(Mid(TBt.Text, 1, 1)) & Valor(Mid(TBt.Text, 2, 1)))
                                MinF = Valor(Valor(Mid(TBt.Text, 4, 1)) & Valor(Mid(TBt.Text, 5, 1)))
                                If HoraF < 0 Or HoraF > 23 Then
                                    MsgBox(Mensaje(Me.Name, 6))
                                    TBt.Focus()
                                    Flecha(Me)
                                    Habilitar_Controles()
                                    Exit Sub
                                End If
                                If MinF < 0 Or MinF > 59 Then
                                    MsgBox(Mensaje(Me.Name, 7))
                                    TBt.Focus()
                                    Flecha(Me)
                                    Habilitar_Controles()
                                    Exit Sub
                                End If
                                ' A range may start and end at the same minute but may not run
                                ' backwards: 09:00 to 08:59 is rejected, while 09:00 to 09:00
                                ' passes.
                                If HoraI > HoraF Or (HoraI = HoraF And MinI > MinF) Then
                                    MsgBox(Mensaje(Me.Name, 3), MsgBoxStyle.Information, Me.Name)
                                    TBt.Focus()
                                    Flecha(Me)
                                    Habilitar_Controles()
                                    Exit Sub
                                End If
                            End If
                        End If
                    Next

                End If
            End If
        Next
        ' The connection opens only after the whole page has passed validation.
        Db.Open()
        For I = 1 To 10
            SqlTexto = "Select * from FHour Where mid(xHour, 1, 3) = 'H" & Format(((Indice - 1) * 10) + I, "00") & "' "
            DtaId = New OleDb.OleDbDataAdapter(SqlTexto, Db)
            DstId.Clear()
            DtaId.SelectCommand.CommandText = SqlTexto
            DsoComando = New OleDbCommandBuilder(DtaId)
            DtaId.UpdateCommand = DsoComando.GetUpdateCommand()
            DtaId.InsertCommand = DsoComando.GetInsertCommand()
            DtaId.Fill(DstId)
            Dim FilaTabla As DataRow
            ' A missing record is created here; an existing one is edited in place, so Update
            ' issues an UPDATE instead of an INSERT.
            If DstId.Tables(0).Rows.Count = 0 Then
                FilaTabla = DstId.Tables(0).NewRow
            Else
                FilaTabla = DstId.Tables(0).Rows(0)
            End If
            FilaTabla.Item("xDay") = 0
            For Each TB In Controls
                If TB.Name Like "TextBox" & Format(((I - 1) * 5) + 1, "00") Then
                    ' xHour is rebuilt as the code plus the trimmed name, keeping the
                    ' three-character prefix that the selects match on.
                    FilaTabla.Item("xHour") = "H" & Format(((Indice - 1) * 10) + I, "00") & Trim(TB.Text)
                End If
                If TB.Name Like "TextBox" & Format(((I - 1) * 5) + 2, "00") Then
                    ' The four digit characters are joined into one number, so "08:30" is stored
                    ' as 830, the form Cargar_Datos formats back into a time.
                    FilaTabla.Item("xHourI1") = Valor(Valor(Mid(TB.Text, 1, 1)) & Valor(Mid(TB.Text, 2, 1)) & Valor(Mid(TB.Text, 4, 1)) & Valor(Mid(TB.Text, 5, 1)))
                End If
                If TB.Name Like "TextBox" & Format(((I - 1) * 5) + 3, "00") Then
                    FilaTabla.Item("xHourF1") = Valor(Valor(Mid(TB.Text, 1, 1)) & Valor(Mid(TB.Text, 2, 1)) & Valor(Mid(TB.Text, 4, 1)) & Valor(Mid(TB.Text, 5, 1)))
                End If
                If TB.Name Like "TextBox" & Format(((I - 1) * 5) + 4, "00") Then
                    FilaTabla.Item("xHourI2") = Valor(Valor(Mid(TB.Text, 1, 1)) & Valor(Mid(TB.Text, 2, 1)) & Valor(Mid(TB.Text, 4, 1)) & Valor(Mid(TB.Text, 5, 1)))
                End If
                If TB.Name Like "TextBox" & Format(((I - 1) * 5) + 5, "00") Then
                    FilaTabla.Item("xHourF2") = Valor(Valor(Mid(TB.Text, 1, 1)) & Valor(Mid(TB.Text, 2, 1)) & Valor(Mid(TB.Text, 4, 1)) & Valor(Mid(TB.Text, 5, 1)))
                End If
            Next
            DiasOk = "0000000"
            For Each TB In Controls
                If TB.Name Like "chk*" Then
                    If Valor(Mid(TB.Name, 4, 2)) >= ((I - 1) * 7 + 1) And Valor(Mid(TB.Name, 4, 2)) <= ((I - 1) * 7 + 7) Then
                        TBc = CType(TB, CheckBox)
                        Dim NumDia As Integer
                        ' The day position is the box number mod 7, with 0 mapped to 7, so chk14
                        ' sets the seventh character and chk08 the first.
                        NumDia = Valor(Mid(TBc.Name, 4, 2)) Mod 7
                        If NumDia = 0 Then NumDia = 7
                        ' Replaces a single character of the mask, so it stays seven characters
                        ' long.
                        If TBc.Checked = True Then DiasOk = Mid(DiasOk, 1, NumDia - 1) & "1" & Mid(DiasOk, NumDia + 1, 10)
                    End If
                End If
            Next
            FilaTabla.Item("xDayOk") = DiasOk
            ' Only a new row needs adding; an edited existing row is already tracked by the table.
            If DstId.Tables(0).Rows.Count = 0 Then
                DstId.Tables(0).Rows.Add(FilaTabla)
            End If
            DtaId.Update(DstId)
        Next I
        Db.Close()
        Flecha(Me)
        ' SwCambio is cleared only after every record has been written; an error leaves it set.
        SwCambio = False
        ' When SW_CONECTADO is set, the change is passed to Grabar_Multicentral with the "HORARIO"
        ' tag; otherwise a message is shown instead.
        If SW_CONECTADO Then
            Grabar_Multicentral("HORARIO", 0)
        Else
            MsgBox(Mensaje("Ctrl001", 32))
        End If

        Habilitar_Controles()
        Exit Sub
Err_Grabar_Datos:
        Habilitar_Controles()
        Db.Close()
        Visualizar_Error(Me.Name & " - Grab. ")
    End Sub
    Private Sub Salir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Salir.Click
        Me.Close()
    End Sub
    Private Sub lblIndicador_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblIndicador.DoubleClick
        If SwCambio Then Grabar_Datos()
        ' Double-clicking the indicator cycles forward through pages 1, 2, 3 and back to 1, saving
        ' pending changes first.
        If Valor(lblIndicador.Text) = 1 Then lblIndicador.Text = "2 / 3" Else If Valor(lblIndicador.Text) = 2 Then lblIndicador.Text = "3 / 3" Else lblIndicador.Text = "1 / 3"
        Cargar_Datos()
    End Sub
    Private Sub btnBorrar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBorrar.Click
        If MsgBox(Mensaje("General", 2), MsgBoxStyle.YesNo + MsgBoxStyle.Question, Me.Name) = MsgBoxResult.No Then Exit Sub
        ' Uses the connection last assigned to Db by Crear_Horarios, Cargar_Datos or Grabar_Datos.
        Db.Open()
        Criterio = "Delete from FHour "
        Dim UpdateID As New OleDb.OleDbCommand(Criterio, Db)
        Dim Filas As Double
        Filas = UpdateID.ExecuteNonQuery
        Db.Close()
        ' After every record is deleted, the 30 default records are recreated blank and page 1 is
        ' reloaded.
        Crear_Horarios()
        ' The indicator shows only "1" until the next page change rewrites it with the " / 3"
        ' suffix.
        lblIndicador.Text = "1"
        Cargar_Datos()
        If SW_CONECTADO Then Grabar_Multicentral("HORARIO", 0) Else MsgBox(Mensaje("Ctrl001", 32), MsgBoxStyle.OkOnly, Me.Name)
    End Sub
    Private Sub Navegador1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Navegador1.Click
        If SwCambio Then Grabar_Datos()
        ' The back button wraps from page 1 to page 3.
        If Valor(lblIndicador.Text) > 1 Then lblIndicador.Text = Valor(lblIndicador.Text) - 1 & " / 3" Else lblIndicador.Text = 3 & " / 3"
        Cargar_Datos()
    End Sub
    Private Sub Navegador2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Navegador2.Click
        If SwCambio Then Grabar_Datos()
        ' The forward button wraps from page 3 to page 1.
        If Valor(lblIndicador.Text) < 3 Then lblIndicador.Text = Valor(lblIndicador.Text) + 1 & " / 3" Else lblIndicador.Text = 1 & " / 3"
        Cargar_Datos()
    End Sub
End Class
