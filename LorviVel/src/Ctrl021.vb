' Imports the settings stored in access controllers into the local OleDb database, one controller
' for each filled row of the main form's grid. Importar_Datos backs up the database file, then
' calls Grabar_Datos_Central once per controller number. That method reads numbered memory blocks
' through Leer_Bloque and joins them into one text per section. It decodes fixed character offsets
' into rows of tables such as FHour, FDoor, FInput, FVisitEx, FGroupS, FPrf, FTag, FZones, FRelOut
' and FPlan. Shared fields link the two methods: Sw_Primera_Central limits the user import to one
' controller per run, and SwError collects per-controller failures. The chkNA box makes most
' sections read their blocks but skip their writes, although a few deletes and resets placed
' before that test still run.
Option Strict Off
Option Explicit On
Imports System.Data.OleDb
Friend Class Ctrl021
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Form-level connection that Importar_Datos only closes, in its L0 handler. The per-controller
    ''' reads and writes go through the Db_Central connection that Grabar_Datos_Central creates and
    ''' opens itself.
    ''' </summary>
    Dim Db As OleDbConnection = New OleDbConnection(CONEXIONMDB)
    Dim Da As OleDbDataAdapter = New OleDbDataAdapter
    Dim FSites As DataSet = New DataSet
    Dim Fila As DataRow
    Dim Criterio As String
    Dim I As Integer
    Dim SwCancelar As Boolean
    ''' <summary>
    ''' Stage code appended to the error text in the L0 handler: 00 while clearing the old backup,
    ''' 01 while copying backups, and 02 while walking the controllers. The message therefore tells
    ''' which stage the run had reached when it failed.
    ''' </summary>
    Dim SwProceso As String
    ''' <summary>
    ''' Set to True by Grabar_Datos_Central when a controller ends in L4, or when the movement read
    ''' reports SwErrorMvtos. Importar_Datos shows its success message only when this flag is still
    ''' False after every controller.
    ''' </summary>
    Dim SwError As Boolean
    ''' <summary>
    ''' True until a controller reaches the zone section; while it is True, Grabar_Datos_Central
    ''' also imports the user blocks 152..386. Importar_Datos sets it before the loop, so later
    ''' controllers in the same run skip users, unless every earlier one stopped before clearing it.
    ''' </summary>
    Dim Sw_Primera_Central As Boolean

    Private Shared m_vb6FormDefInstance As Ctrl021
    Private Shared m_InitializingDefInstance As Boolean
    ''' <summary>
    ''' Creates a new Ctrl021 when none exists or the last one was disposed.
    ''' m_InitializingDefInstance is True only while that constructor runs.
    ''' </summary>
    Public Shared Property DefInstance() As Ctrl021
        Get
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New Ctrl021()
                m_InitializingDefInstance = False
            End If
            DefInstance = m_vb6FormDefInstance
        End Get
        Set(ByVal Value As Ctrl021)
            m_vb6FormDefInstance = Value
        End Set
    End Property
    ''' <summary>
    ''' Sets the caption and tooltips from the language table under this form's Name; the two menu
    ''' captions borrow keys MA and MAS from the Ctrl001 section. The status labels start blank, and
    ''' the progress bar stays hidden until Grabar_Datos_Central shows it.
    ''' </summary>
    Private Sub Ctrl021_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        Text = Cargar_Idioma(Name, Name)
        ToolTip1.SetToolTip(Command1, Cargar_Idioma(Name, "Command1"))
        ToolTip1.SetToolTip(Command2, Cargar_Idioma(Name, "Command2"))
        Estado.Text = ""
        Estado2.Text = ""

        Salir.Text = Cargar_Idioma("Ctrl001", "MAS")
        Archivo.Text = Cargar_Idioma("Ctrl001", "MA")
        Frame1.Text = Cargar_Idioma(Name, "Frame1")

        Barra.Visible = False
    End Sub
    ''' <summary>
    ''' Runs the import for every listed controller and then closes the form. When SW_CONECTADO is
    ''' False it shows message 40 and stops. In automatic mode it also hides the tray icon of
    ''' Ctrl001 and ends the whole application with End.
    ''' </summary>
    Public Sub btnAceptar_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        If SW_CONECTADO = False Then
            MsgBox(Mensaje(Name, 40))
            If IMPOREXPOR_AUTOMATICA Then
                Ctrl001.NotifyIconIm.Visible = False
                End
            End If
            Exit Sub
        End If
        ' IMPOREXPOR_AUTOMATICA selects the mode. True hides this form while each controller is
        ' processed and sends errors to Grabar_Historico instead of message boxes.
        Importar_Datos(IMPOREXPOR_AUTOMATICA)
        Me.Close()
    End Sub
    ''' <summary>
    ''' Sets the shared Anular_Importacion flag that Grabar_Datos_Central tests after its DoEvents
    ''' calls. Seeing the flag, that method jumps to Salida, which closes its connection without
    ''' setting SwError.
    ''' </summary>
    Private Sub Cancelar_Proceso()
        Anular_Importacion = True
        SwCancelar = True
    End Sub
    ''' <summary>
    ''' Closes the form without importing. While an import runs, Deshabilitar_Botones keeps this
    ''' button disabled, so the close can only happen before or after a run.
    ''' </summary>
    Private Sub btnCancelar_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
        Me.Close()
    End Sub
    Private Sub Salir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Salir.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Returns the form to its idle look after a manual run: a 0..100 bar at 0 and blank status
    ''' labels. It also switches the Command1 tooltip to message 7 and clears SwCancelar.
    ''' </summary>
    Private Sub Iniciar_Etiquetas()
        Barra.Maximum = 100
        Barra.Minimum = 0
        Estado.Text = ""
        Estado2.Text = ""
        Barra.Value = 0
        ToolTip1.SetToolTip(Command1, Mensaje(Name, 7))
        SwCancelar = False
    End Sub

    ''' <summary>
    ''' Drives one import run. It disables the buttons, clears an earlier backup file, rotates the
    ''' numbered copies through Crear_Copia and copies BASE_DATOS to a backup in Directorio_Trabajo.
    ''' It then calls Grabar_Datos_Central for each qualifying grid row of Ctrl001. Failures inside
    ''' that call stay there and only set SwError; any other error in the loop jumps to L0, which
    ''' puts the backup copy back in place.
    ''' </summary>
    Private Sub Importar_Datos(ByVal Automatico As Boolean)
        Dim Cadena As String
        Dim K As Integer
        Dim RT As String
        Dim TG As Long

        Deshabilitar_Botones()

        ' A missing earlier backup is not a failure, so the delete runs under Resume Next.
        On Error Resume Next
        SwProceso = "00"
        Kill("WelneraNet.bak")
        ' From here a failed backup goes to L1, which reports message 17 without restoring
        ' anything, because the database has not been changed yet.
        On Error GoTo L1
        SwProceso = "01"
        Crear_Copia()
        FileCopy(BASE_DATOS, Directorio_Trabajo & "WelneraNet.Bak")

        ' Errors from now on can leave the database half written, so L0 copies the backup taken
        ' above back over BASE_DATOS.
        On Error GoTo L0
        SwProceso = "02"

        Sw_Primera_Central = True
        SwError = False
        ' A row whose column 1 trims to empty is skipped. For the other rows, the column 0 value,
        ' passed through Validar and Valor, becomes the controller number Sitio. A grid with rows
        ' 0 and 2 filled and row 1 blank gives two calls.
        For I = 0 To Ctrl001.DataGrid1.RowCount - 1
            If Trim(Validar(Ctrl001.DataGrid1.Item(1, I).Value)) <> "" Then
                Grabar_Datos_Central(Automatico, Valor(Validar(Ctrl001.DataGrid1.Item(0, I).Value)))
            End If
        Next
        ' SwError is cleared before the loop and set by Grabar_Datos_Central, which handles its own
        ' errors at L4. This test therefore reflects every controller processed. A failure inside
        ' that call never reaches L0.
        If SwError = False Then
            ' An automatic run ends silently on success; only a manual run shows message 18 and
            ' resets the labels.
            If Automatico = False Then
                MsgBox(Mensaje(Name, 18), MsgBoxStyle.Information, Text)
                Iniciar_Etiquetas()
            Else
            End If
        End If

        ' Removes Grace.ini if it exists; Resume Next makes a missing file harmless.
        On Error Resume Next
        Kill("Grace.ini")

        Habilitar_Botones()
        Exit Sub
' Reached only from the controller loop. The form connection is closed, and the error is shown or
' logged together with the stage code. BASE_DATOS is then replaced by the copy taken before the
' loop. Execution continues into L1, so message 17 follows the error report.
L0:
        Db.Close()
        Habilitar_Botones()
        If Automatico = False Then
            MsgBox(Err.Description & " Process: " & SwProceso, MsgBoxStyle.Information, CStr(Err.Number) & " ")
        Else
            Grabar_Historico(Err.Description & ":" & SwProceso, "")
        End If
        Kill(BASE_DATOS)
        FileCopy(Directorio_Trabajo & "WelneraNet.Bak", BASE_DATOS)
' Common end for both failure paths. Manual mode shows message 17 and resets the labels; automatic
' mode writes message 17 to the history through Grabar_Historico.
L1:
        Habilitar_Botones()
        If Automatico = False Then
            MsgBox(Mensaje(Name, 17), MsgBoxStyle.Information, Text)
            Iniciar_Etiquetas()
            Exit Sub
        Else
            Grabar_Historico(Mensaje(Name, 17), "")
        End If
    End Sub

    ''' <summary>
    ''' Imports one controller, Sitio, in sections: schedules, doors, free-access group, entry
    ''' relations, visits, groups, profiles, profile output relations, holidays, users (when
    ''' Sw_Primera_Central is set), zones, output relations and evacuation plans. Each section reads
    ''' a fixed range of block numbers through Leer_Bloque into one text. Unless chkNA is checked,
    ''' it decodes fixed offsets of that text and writes rows with a new OleDbDataAdapter and
    ''' OleDbCommandBuilder for each record. Gosub_Pasado is updated before each risky step, so L4
    ''' can report where the import stopped.
    ''' </summary>
    Private Sub Grabar_Datos_Central(ByVal Automatico As Boolean, ByVal Sitio As Double)
        Dim TH As Integer
        Dim TP As Integer
        Dim TA As Integer
        Dim TL As Integer
        Dim TF As Integer
        Dim TV As Integer
        Dim TU As Integer
        Dim TG As Integer
        Dim Resp As Boolean
        Dim I As Integer
        Dim K As Integer
        Dim I_Tag As Integer
        Dim C2 As String
        Dim Cadena As String
        Dim C0 As String
        Dim Tag As Long
        Dim Cmd As OleDbCommand
        Dim FAgr As Double
        Dim Gosub_Pasado As String

        Dim Mvto As String
        Dim cbLA As Object
        Dim cbZ As Object
        Dim cbPE As Object

        Dim Tabla As String
        ' Shadows the form's Da field; each record below replaces it with a new adapter bound to
        ' Db_Central.
        Dim Da As OleDbDataAdapter = New OleDbDataAdapter
        Dim Fila As DataRow, Fila1 As DataRow, Fila2 As DataRow, Fila3 As DataRow, Fila4 As DataRow, Fila5 As DataRow, Fila6 As DataRow, Fila7 As DataRow, Fila8 As DataRow, Fila9 As DataRow, Fila10 As DataRow, Fila11 As DataRow, Fila12 As DataRow, Fila13 As DataRow, Fila14 As DataRow, Fila15 As DataRow

        ' A private connection kept open for the whole controller, so each Fill and Update below
        ' reuses it instead of opening and closing its own. Salida and L4 close it.
        Dim Db_Central As OleDbConnection = New OleDbConnection(CONEXIONMDB)
        Dim FHorario_Central As DataSet = New DataSet
        Dim FPeriferico_Central As DataSet = New DataSet
        Dim FGrupo_Central As DataSet = New DataSet
        Dim FGrupoS_Central As DataSet = New DataSet
        Dim FVisita_Central As DataSet = New DataSet
        Dim FFestivo_Central As DataSet = New DataSet
        Dim FPlan_Central As DataSet = New DataSet
        Dim FPrf_Central As DataSet = New DataSet
        Dim FPrften_Central As DataSet = New DataSet
        Dim FPrftRO_Central As DataSet = New DataSet
        Dim FPrfIN_Central As DataSet = New DataSet
        Dim FRelO_Central As DataSet = New DataSet
        Dim FUsr_Central As DataSet = New DataSet
        Dim FInput_Central As DataSet = New DataSet
        Dim FZones_Central As DataSet = New DataSet
        Dim Sw_Primera_Central2 As Boolean

        Dim Dato As String
        Dim Rele As String
        Dim Codigo As String
        Dim G1 As String
        Dim Bank As Long
        Dim RT As Long
        Dim IO As String
        Dim IO2 As String
        Dim Nro As Integer
        Dim H_C As Integer
        Dim B_C As Double
        Dim B_C1 As Double
        Dim B_C2 As Double
        Dim B_C3 As Double

        Dim HT As String
        Dim H3 As String
        Dim H4 As String
        Dim H5 As String
        Dim H7 As String
        Dim H8 As String
        Dim H9 As String
        Dim DD As String
        Dim DF As String
        Dim FF As String
        Dim H1 As Integer
        Dim H2 As Integer
        Dim V1 As Integer
        Dim V2 As Integer
        Dim V3 As Integer
        Dim V4 As Integer
        Dim PF As Integer
        Dim PT As Integer
        Dim PA As Double
        Dim Vai As Long
        Dim P As Integer
        Dim WW1 As Double
        Dim WW2 As Double
        Dim WW3 As Double
        Dim WW4 As Double

        Dim Vht(3) As Integer

        ' In automatic mode the form is hidden, and progress is shown in the tray icon text of
        ' Ctrl001 instead.
        If Automatico = True Then
            Me.Hide()
        End If

        Barra.Value = 0
        ' With every loop run and chkNA clear, the code below advances the bar 7298 times when
        ' users are imported. When they are skipped it advances 7263 times, because 3200 replaces
        ' the 3235 user steps. Both totals stay under 7625.
        Barra.Maximum = 7625
        Barra.Visible = True


        ' Every error from here to Salida, including a failed Open, goes to L4. L4 sets SwError
        ' and closes Db_Central.
        On Error GoTo L4
        Db_Central.Open()

        '****************** Horarios

        Traza("Inicio Horarios B")
        Gosub_Pasado = "H-01"
        Estado.Text = CStr(Sitio) & " / " & Mensaje(Name, 20) & "..."

        If IMPOREXPOR_AUTOMATICA Then
            ' The tray text is set only when the global automatic flag is on; later sections test
            ' Automatico before deciding where to show progress.
            Ctrl001.NotifyIconIm.Text = Estado.Text
        End If

        Estado.Refresh()
        Cadena = ""


        '**************************************************************************
x_Hor_B:
        Tag = 0

' Label loop over blocks 0..4. Each pass reads one block and appends it, so Cadena ends up as
' blocks 0 to 4 joined in order. Anular_Importacion is tested after DoEvents, so a cancel takes
' effect between reads.
x_hor_b13:
        '****************************************************************************************************
        '                           H O R A R I O S   B L O Q U E S   0  1  2  3  4
        '****************************************************************************************************
        Gosub_Pasado = "H-02 Block: " & CStr(Tag)

        C2 = ""
        DoEvents()
        If Anular_Importacion Then GoTo Salida

        Estado2.Text = CStr(Sitio) & " / " & Trim(Mensaje("Ctrl032", 50)) & " " & CStr(Tag)

        C2 = ""
        Gosub_Pasado = "H-03 Block: " & CStr(Tag)
        Barra.Value = Barra.Value + 1
        Leer_Bloque(Sitio, Tag, C2)

        Gosub_Pasado = "H-04 Block: " & CStr(Tag)
        ' The same test follows every read in every section. One failed block abandons the whole
        ' controller, and nothing decoded from a partial Cadena is written.
        If Trim(C2) = "ERROR" Then GoTo L4

        Gosub_Pasado = "H-05 Block: " & CStr(Tag)

        Cadena = Cadena & C2
        Tag = Tag + 1
        If Tag <= 4 Then GoTo x_hor_b13

x_Hor_G:
        Traza("Inicio Horarios G")
        ' chkNA skips only the writing half of a section. The blocks above have already been read,
        ' so a read failure is still reported.
        If chkNA.Checked = True Then GoTo x_Horg9

        For Tag = 1 To 30 Step 1

            Gosub_Pasado = "H-06 H: " & CStr(Tag)
            DoEvents()
            If Anular_Importacion Then GoTo Salida
            Gosub_Pasado = "H-07 H: " & CStr(Tag)
            ' Each of the 30 schedules takes 9 characters of Cadena: one for the day flags, then
            ' two for each time. Schedule Tag starts at 1 + (Tag - 1) * 9, so schedule 3 uses
            ' characters 19..27, and the 30 schedules need 270 characters. HT is the bit string of
            ' the first character.
            HT = Pasar_Ascii_a_8_Bits(Asc((Mid(Cadena, 1 + (Tag - 1) * 9, 1))))
            H5 = ""
            H3 = ""
            H7 = ""
            H9 = ""
            ' Each time is four 4-bit fields written as decimal digits and joined as text. Fields
            ' 0, 8, 3 and 0 give 0830, which goes through Valor before it is stored. H5 and H3
            ' come from characters 2..5, and H7 and H9 from characters 6..9.
            H5 = H5 & Pasar_Bits_A_Numero(Mid(Pasar_Ascii_a_8_Bits(Asc(Mid(Cadena, 2 + (Tag - 1) * 9, 1))), 1, 4))
            H5 = H5 & Pasar_Bits_A_Numero(Mid(Pasar_Ascii_a_8_Bits(Asc(Mid(Cadena, 2 + (Tag - 1) * 9, 1))), 5, 4))
            H5 = H5 & Pasar_Bits_A_Numero(Mid(Pasar_Ascii_a_8_Bits(Asc(Mid(Cadena, 3 + (Tag - 1) * 9, 1))), 1, 4))
            H5 = H5 & Pasar_Bits_A_Numero(Mid(Pasar_Ascii_a_8_Bits(Asc(Mid(Cadena, 3 + (Tag - 1) * 9, 1))), 5, 4))

            H3 = H3 & Pasar_Bits_A_Numero(Mid(Pasar_Ascii_a_8_Bits(Asc(Mid(Cadena, 4 + (Tag - 1) * 9, 1))), 1, 4))
            H3 = H3 & Pasar_Bits_A_Numero(Mid(Pasar_Ascii_a_8_Bits(Asc(Mid(Cadena, 4 + (Tag - 1) * 9, 1))), 5, 4))
            H3 = H3 & Pasar_Bits_A_Numero(Mid(Pasar_Ascii_a_8_Bits(Asc(Mid(Cadena, 5 + (Tag - 1) * 9, 1))), 1, 4))
            H3 = H3 & Pasar_Bits_A_Numero(Mid(Pasar_Ascii_a_8_Bits(Asc(Mid(Cadena, 5 + (Tag - 1) * 9, 1))), 5, 4))

            H7 = H7 & Pasar_Bits_A_Numero(Mid(Pasar_Ascii_a_8_Bits(Asc(Mid(Cadena, 6 + (Tag - 1) * 9, 1))), 1, 4))
            H7 = H7 & Pasar_Bits_A_Numero(Mid(Pasar_Ascii_a_8_Bits(Asc(Mid(Cadena, 6 + (Tag - 1) * 9, 1))), 5, 4))
            H7 = H7 & Pasar_Bits_A_Numero(Mid(Pasar_Ascii_a_8_Bits(Asc(Mid(Cadena, 7 + (Tag - 1) * 9, 1))), 1, 4))
            H7 = H7 & Pasar_Bits_A_Numero(Mid(Pasar_Ascii_a_8_Bits(Asc(Mid(Cadena, 7 + (Tag - 1) * 9, 1))), 5, 4))

            H9 = H9 & Pasar_Bits_A_Numero(Mid(Pasar_Ascii_a_8_Bits(Asc(Mid(Cadena, 8 + (Tag - 1) * 9, 1))), 1, 4))
            H9 = H9 & Pasar_Bits_A_Numero(Mid(Pasar_Ascii_a_8_Bits(Asc(Mid(Cadena, 8 + (Tag - 1) * 9, 1))), 5, 4))
            H9 = H9 & Pasar_Bits_A_Numero(Mid(Pasar_Ascii_a_8_Bits(Asc(Mid(Cadena, 9 + (Tag - 1) * 9, 1))), 1, 4))
            H9 = H9 & Pasar_Bits_A_Numero(Mid(Pasar_Ascii_a_8_Bits(Asc(Mid(Cadena, 9 + (Tag - 1) * 9, 1))), 5, 4))
            '  ********************************************************
            Gosub_Pasado = "H-08 H: " & CStr(Tag)
            ' Rows are matched on the first three characters of xHour, H01..H30, plus the site. A
            ' new row receives the same H-code before it is inserted.
            Mvto = ("Select * from FHour where Left(xHour,3) = 'H" & Format(Tag, "00") & "' and xSite = " & CStr(Sitio))
            Da = New OleDbDataAdapter(Mvto, Db_Central)

            ' All 30 passes reuse this DataSet, so it is cleared before Fill. Otherwise Rows(0)
            ' could be a row left over from the previous schedule.
            FHorario_Central.Clear()
            Gosub_Pasado = "H-09 H: " & CStr(Tag)
            Da.SelectCommand.CommandText = Mvto
            ' The builder derives the INSERT and UPDATE statements from the SELECT. The UPDATE
            ' needs the selected table to expose a primary key or unique column; without one,
            ' GetUpdateCommand raises and the controller ends in L4.
            Dim cb As Object = New OleDbCommandBuilder(Da)
            Da.UpdateCommand = cb.GetUpdateCommand
            Da.InsertCommand = cb.GetInsertCommand
            Gosub_Pasado = "H-10 H: " & CStr(Tag)
            Da.Fill(FHorario_Central)

            ' Upsert rule used throughout. With no match, a NewRow is filled and only then added,
            ' so Update inserts it. A match is edited in place, and Update sends an UPDATE.
            If FHorario_Central.Tables(0).Rows.Count = 0 Then
                Fila3 = FHorario_Central.Tables(0).NewRow
                Fila3.Item("xHour") = "H" & Format(Tag, "00")
            Else
                Fila3 = FHorario_Central.Tables(0).Rows(0)
            End If

            Gosub_Pasado = "H-11 H: " & CStr(Tag)

            Fila3.Item("xSite") = Sitio
            Fila3.Item("xDay") = "0" '1 --- 7
            Fila3.Item("xHourI1") = Valor(H5)
            Fila3.Item("xHourF1") = Valor(H3)
            Fila3.Item("xHourI2") = Valor(H7)
            Fila3.Item("xHourF2") = Valor(H9)
            ' Only the first seven of the eight flag bits are kept; the eighth bit of the first
            ' character is dropped.
            Fila3.Item("xDayOK") = Mid(HT, 1, 7)

            Gosub_Pasado = "H-12 H: " & CStr(Tag)
            If FHorario_Central.Tables(0).Rows.Count = 0 Then
                FHorario_Central.Tables(0).Rows.Add(Fila3)
            End If

            Gosub_Pasado = "H-13 H: " & CStr(Tag)
            Da.Update(FHorario_Central)

            Gosub_Pasado = "H-14 H: " & CStr(Tag)

        Next Tag

        Gosub_Pasado = "H-15"

x_Horg9:
        Traza("Fin Horarios")
x_Periferico_B:
        '****************** Perifericos
        Traza("Inicio Perifericos B")
        Gosub_Pasado = "P-01"
        Estado.Text = CStr(Sitio) & " / " & Mensaje(Name, 21) & "..."
        If IMPOREXPOR_AUTOMATICA Then
            Ctrl001.NotifyIconIm.Text = Estado.Text
        End If
        Estado.Refresh()

        Cadena = ""
        '**************************************************************************
x_Pb13:
        '****************************************************************************************************
        '                           P E R I F E R I C O S   B L O Q U E   5
        '****************************************************************************************************
        Tag = 5

' Only block 5 is read. The loop form is kept, and the test after Tag = Tag + 1 ends it after one
' pass.
x_Pb13_Next1:
        Barra.Value = Barra.Value + 1
        Gosub_Pasado = "P-02 Block: " & CStr(Tag)

        C2 = ""
        Estado2.Text = CStr(Sitio) & " / " & Trim(Mensaje("Ctrl032", 50)) & " " & CStr(Tag)

        Gosub_Pasado = "P-03 Block: " & CStr(Tag)
        Leer_Bloque(Sitio, Tag, C2)
        Gosub_Pasado = "P-04 Block: " & CStr(Tag)
        If Trim(C2) = "ERROR" Then GoTo L4

        Gosub_Pasado = "P-05 Block: " & CStr(Tag)

        Cadena = Cadena & C2
        Tag = Tag + 1
        If Tag <= 5 Then GoTo x_Pb13_Next1

x_Pg:
        '*********************************************************************************

        Traza("Inicio Perifericos G")

        If chkNA.Checked = True Then GoTo x_Pg9

        For Tag = 0 To 31

            Gosub_Pasado = "P-05 P: " & CStr(Tag)

            DoEvents()
            If Anular_Importacion Then GoTo Salida
            ' One character per door: doors 0..31 use characters 1..32 of Cadena, so door 0 reads
            ' character 1.
            H8 = Pasar_Ascii_a_8_Bits(Asc(Mid(Cadena, 1 + Tag, 1)))

            Gosub_Pasado = "P-08 P: " & CStr(Tag)
            '************************************************************
            Mvto = ("Select * from FDoor where xSite = " & CStr(Sitio) & " and xDoor = " & CStr(Tag))
            Da = New OleDbDataAdapter(Mvto, Db_Central)

            FPeriferico_Central.Clear()
            Gosub_Pasado = "P-09 P: " & CStr(Tag)
            Da.SelectCommand.CommandText = Mvto
            Dim cb As Object = New OleDbCommandBuilder(Da)
            Da.UpdateCommand = cb.GetUpdateCommand
            Da.InsertCommand = cb.GetInsertCommand
            Gosub_Pasado = "P-10 P: " & CStr(Tag)
            Da.Fill(FPeriferico_Central)

            If FPeriferico_Central.Tables(0).Rows.Count = 0 Then
                Fila = FPeriferico_Central.Tables(0).NewRow
            Else
                Fila = FPeriferico_Central.Tables(0).Rows(0)
            End If

            Fila.Item("xDoor") = Tag
            Gosub_Pasado = "P-11 P: " & CStr(Tag)
            Fila.Item("xSite") = Sitio
            Gosub_Pasado = "P-12 P: " & CStr(Tag)
            ' From that character's bit string, bits 6..8 become xType and bits 2..4 become
            ' xProtection. Bits 1 and 5 are not stored.
            Fila.Item("xType") = Mid(H8, 6, 3)
            Fila.Item("xProtection") = Mid(H8, 2, 3)

            Gosub_Pasado = "P-13 P: " & CStr(Tag)
            Fila.Item("xIO") = ""
            ' xIO follows the protection bits: its second bit gives S and its third bit gives E.
            ' When both are 1 the later test wins, so the value is E; when neither is set, xIO
            ' stays empty.
            If Mid(Fila.Item("xProtection"), 2, 1) = "1" Then
                Fila.Item("xIO") = "S"
            End If

            If Mid(Fila.Item("xProtection"), 3, 1) = "1" Then
                Fila.Item("xIO") = "E"
            End If

            Gosub_Pasado = "P-14 P: " & CStr(Tag)
            ' Type 000 removes the door. An existing row is marked deleted, and the builder
            ' supplies the DELETE at Update time. A new row is not added, so nothing is written.
            If Fila.Item("xType") = "000" Then
                If FPeriferico_Central.Tables(0).Rows.Count <> 0 Then
                    FPeriferico_Central.Tables(0).Rows(0).Delete()
                End If
            Else
                If FPeriferico_Central.Tables(0).Rows.Count = 0 Then
                    FPeriferico_Central.Tables(0).Rows.Add(Fila)
                End If
            End If

            Da.Update(FPeriferico_Central)

            Gosub_Pasado = "P-15 P: " & CStr(Tag)

        Next Tag


x_Pg9:

        Gosub_Pasado = "P-16"
        Traza("Fin Perifericos")

x_la_B:
        '**************************************************************************************

        Traza("Inicio Libre Acceso B")
        ' *********************************************************************************************
        '                       D E S A C T I V A C I O N    L I B R E    A C C E S O
        '*********************************************************************************************

        Gosub_Pasado = "LA-01"
        Estado2.Text = CStr(Sitio) & " / " & Trim(Mensaje("Ctrl032", 50)) & " " & CStr(6)
        DoEvents()
        If Anular_Importacion Then GoTo Salida


        Gosub_Pasado = CStr(6)

        Gosub_Pasado = "LA-02"
        ' The site's free-access rows are deleted before the chkNA test. With chkNA checked, this
        ' table is still emptied for the site and nothing is written back.
        Mvto = ("Delete from FPassGroupEx Where xSite = " & CStr(Sitio))
        Cmd = New OleDbCommand(Mvto, Db_Central)
        FAgr = Cmd.ExecuteNonQuery()

        Gosub_Pasado = "LA-03"
        If Automatico = False Then
            Estado.Text = CStr(Sitio) & " / " & Mensaje(Name, 31) & "..."
            Estado.Refresh()
        Else
            If IMPOREXPOR_AUTOMATICA Then
                Ctrl001.NotifyIconIm.Text = CStr(Sitio) & " / " & Mensaje(Name, 31) & "..."
            End If
        End If

        Cadena = ""
        '*****************************************************************************************************
        '                   B L O Q U E   7
        '*****************************************************************************************************
        DoEvents()

        Gosub_Pasado = "LA-04"
        If Anular_Importacion Then GoTo Salida

        ' A one-pass loop that reads block 7 alone.
        For Tag = 7 To 7

            Barra.Value = Barra.Value + 1
            Gosub_Pasado = "LA-05 Block: " & CStr(Tag)

            C2 = ""
            Estado2.Text = CStr(Sitio) & " / " & Trim(Mensaje("Ctrl032", 50)) & " " & CStr(Tag)
            Gosub_Pasado = "LA-06 Block: " & CStr(Tag)
            Leer_Bloque(Sitio, Tag, C2)
            Gosub_Pasado = "LA-07 Block: " & CStr(Tag)
            If Trim(C2) = "ERROR" Then GoTo L4

            Gosub_Pasado = "LA-08 Block: " & CStr(Tag)
            Cadena = Cadena & C2

        Next Tag
        DoEvents()

        Traza("Inicio Libre Acceso G")

        If chkNA.Checked = True Then GoTo x_la_gf

        Mvto = ("Select * from FPassGroupEx Where xSite = " & CStr(Sitio))
        Da = New OleDbDataAdapter(Mvto, Db_Central)

        FFestivo_Central.Clear()
        Gosub_Pasado = "LA-09 "
        Da.SelectCommand.CommandText = Mvto
        cbLA = New OleDbCommandBuilder(Da)
        Da.UpdateCommand = cbLA.GetUpdateCommand
        Da.InsertCommand = cbLA.GetInsertCommand
        Gosub_Pasado = "LA-10"
        Da.Fill(FFestivo_Central)
        ' The table was emptied for the site above, so exactly one new row is inserted here.
        Fila5 = FFestivo_Central.Tables(0).NewRow
        Fila5.Item("xSite") = Sitio
        Fila5.Item("xGroup1") = 0
        Gosub_Pasado = "LA-11 "
        DoEvents()

        Gosub_Pasado = "LA-12"
        H8 = Pasar_Ascii_a_8_Bits(Asc(Mid(Cadena, 1, 1)))
        Gosub_Pasado = "LA-13"
        ' xGroup1 is the 2-bit field at bits 3..4 times ten, plus the 4-bit field at bits 5..8 of
        ' character 1. Field values 2 and 3 give 23.
        Fila5.Item("xGroup1") = Pasar_Bits_A_Numero(Mid(H8, 3, 2)) * 10 + Pasar_Bits_A_Numero(Mid(H8, 5, 4))

        Gosub_Pasado = "LA-16"
        FFestivo_Central.Tables(0).Rows.Add(Fila5)
        Gosub_Pasado = "LA-17"
        Da.Update(FFestivo_Central)
        Traza("Fin Libre Acceso")
x_la_gf:
        '*********************************************************************************************

x_i_b:
        Traza("Inicio Relaciones Entrada B")

        '********************************************************************************************
        '                      P U E R T A S   D E   R E L A C I O N E S     E N T R A D A
        '********************************************************************************************
        Gosub_Pasado = "E-01"
        DoEvents()
        If Anular_Importacion Then GoTo Salida

        Gosub_Pasado = "E-02"
        ' Entry data is rebuilt rather than merged. The site's FInput rows are deleted, and the
        ' FPlan door and input pairs are zeroed, both before the chkNA test.
        Mvto = ("Delete from FInput where xSite = " & CStr(Sitio))
        Cmd = New OleDbCommand(Mvto, Db_Central)
        FAgr = Cmd.ExecuteNonQuery()

        ' All sixteen columns are reset for the site in one statement. The loop below sets back
        ' only the pairs whose marker value, 3001..3008, it finds, so plans without a marker in
        ' blocks 8..15 stay at zero.
        Mvto = "Update FPlan Set xDoorStart1 = 0, xInStart1 = 0, xDoorFin1 = 0, XInFin1 = 0, "
        Mvto = Mvto & " xDoorStart2 = 0, xInStart2 = 0, xDoorFin2 = 0, XInFin2 = 0, "
        Mvto = Mvto & " xDoorStart3 = 0, xInStart3 = 0, xDoorFin3 = 0, XInFin3 = 0, "
        Mvto = Mvto & " xDoorStart4 = 0, xInStart4 = 0, xDoorFin4 = 0, XInFin4 = 0 "

        Mvto = Mvto & " where xSite = " & CStr(Sitio)
        Cmd = New OleDbCommand(Mvto, Db_Central)
        FAgr = Cmd.ExecuteNonQuery()
        Gosub_Pasado = "E-03"


        If Automatico = False Then
            Estado.Text = CStr(Sitio) & " / " & Mensaje(Name, 23) & "..."
            Estado.Refresh()
        Else
            If IMPOREXPOR_AUTOMATICA Then
                Ctrl001.NotifyIconIm.Text = CStr(Sitio) & " / " & Mensaje(Name, 23) & "..."
            End If
        End If

        Cadena = ""
        Gosub_Pasado = "E-04"


        '*******************************************************************************************************
        '                                  B L O Q U E S   8 a 15
        '********************************************************************************************
        For Tag = 8 To 15

            Barra.Value = Barra.Value + 1
            DoEvents()
            If Anular_Importacion Then GoTo Salida

            C2 = ""
            Estado2.Text = CStr(Sitio) & " / " & Trim(Mensaje("Ctrl032", 50)) & " " & CStr(Tag)
            Gosub_Pasado = "E-06 Block: " & CStr(Tag)
            Leer_Bloque(Sitio, Tag, C2)

            Gosub_Pasado = "E-07 Block: " & CStr(Tag)
            If Trim(C2) = "ERROR" Then GoTo L4
            Cadena = Cadena & C2
        Next Tag

        Traza("Inicio Relaciones Entrada G")

        If chkNA.Checked = True Then GoTo x_66g

        For TP = 0 To 31 ' Puertas

            For TU = 1 To 8

                DoEvents()
                If Anular_Importacion Then GoTo Salida

                ' Each door has 16 characters, two per input. Input TU of door TP uses characters
                ' (TU * 2) - 1 + TP * 16 and the one after, so door 2, input 3 reads characters 37
                ' and 38. The 32 doors need 512 characters.
                H8 = Pasar_Ascii_a_8_Bits(Asc(Mid(Cadena, (TU * 2) - 1 + (TP * 16), 1)))
                H8 = H8 & Pasar_Ascii_a_8_Bits(Asc(Mid(Cadena, (TU * 2) + (TP * 16), 1)))

                ' An input counts as used when any of bits 3..16 is 1; bits 1 and 2 alone do not
                ' make it count.
                If Mid(H8, 3, 14) <> "00000000000000" Then
                    ' The 16 bits are read as four 4-bit fields written as decimal digits. Fields
                    ' 0, 1, 2 and 5 give the text 0125, which goes through Valor into I_Tag.
                    I_Tag = Valor(Pasar_Bits_A_Numero(Mid(H8, 1, 4)) & Pasar_Bits_A_Numero(Mid(H8, 5, 4)) & Pasar_Bits_A_Numero(Mid(H8, 9, 4)) & Pasar_Bits_A_Numero(Mid(H8, 13, 4)))

                    ' Values up to 3000 are user tags, stored in FInput. Values 3001..3004 set the
                    ' start door and input of plans 1..4, and 3005..3008 set the end of plans
                    ' 1..4. A value above 3008 still writes the FPlan row but changes only xSite.
                    If I_Tag < 3001 Then

                        ' ****************************************************'***************************************************
                        ' Entrada de Controles
                        ' ****************************************************'***************************************************
                        Mvto = ("Select * from FInput where xSite = " & CStr(Sitio) & " and xDoor = " & CStr(TP))
                        Da = New OleDbDataAdapter(Mvto, Db_Central)

                        FInput_Central.Clear()
                        Gosub_Pasado = "E-09 "
                        Da.SelectCommand.CommandText = Mvto
                        Dim cb As Object = New OleDbCommandBuilder(Da)
                        Da.UpdateCommand = cb.GetUpdateCommand
                        Da.InsertCommand = cb.GetInsertCommand
                        Gosub_Pasado = "E-10"
                        Da.Fill(FInput_Central)

                        ' Each used input becomes a new row, since FInput was emptied for the
                        ' site. The Fill supplies the schema and any rows already written for this
                        ' door, which are left unchanged.
                        Fila = FInput_Central.Tables(0).NewRow
                        Fila.Item("xSite") = Sitio
                        Fila.Item("xDoor") = TP
                        Fila.Item("xInput") = TU
                        Fila.Item("xTag") = I_Tag
                        Gosub_Pasado = "E-11"
                        FInput_Central.Tables(0).Rows.Add(Fila)
                        Gosub_Pasado = "E-12"
                        Da.Update(FInput_Central)

                    Else

                        ' ****************************************************'***************************************************
                        ' Entrada de Relaciones de Vigilancia y Evacuacion
                        ' ****************************************************'******************************************************
                        Mvto = ("Select * from FPlan where xSite = " & CStr(Sitio))
                        Da = New OleDbDataAdapter(Mvto, Db_Central)

                        FPlan_Central.Clear()
                        Gosub_Pasado = "Ex-09 "
                        Da.SelectCommand.CommandText = Mvto
                        Dim cb As Object = New OleDbCommandBuilder(Da)
                        Da.UpdateCommand = cb.GetUpdateCommand
                        Da.InsertCommand = cb.GetInsertCommand
                        Gosub_Pasado = "Ex-10"
                        Da.Fill(FPlan_Central)

                        ' A missing FPlan row is created with xPrf1..xPrf4 set to 0; the
                        ' evacuation-plan section later overwrites them.
                        If FPlan_Central.Tables(0).Rows.Count = 0 Then
                            Fila7 = FPlan_Central.Tables(0).NewRow
                            Fila7.Item("xPrf1") = 0
                            Fila7.Item("xPrf2") = 0
                            Fila7.Item("xPrf3") = 0
                            Fila7.Item("xPrf4") = 0
                        Else
                            Fila7 = FPlan_Central.Tables(0).Rows(0)
                        End If

                        Fila7.Item("xSite") = Sitio
                        If I_Tag = 3001 Then
                            Fila7.Item("xDoorStart1") = TP
                            Fila7.Item("xInStart1") = TU
                        End If

                        If I_Tag = 3002 Then
                            Fila7.Item("xDoorStart2") = TP
                            Fila7.Item("xInStart2") = TU
                        End If

                        If I_Tag = 3003 Then
                            Fila7.Item("xDoorStart3") = TP
                            Fila7.Item("xInStart3") = TU
                        End If

                        If I_Tag = 3004 Then
                            Fila7.Item("xDoorStart4") = TP
                            Fila7.Item("xInStart4") = TU
                        End If

                        If I_Tag = 3005 Then
                            Fila7.Item("xDoorFin1") = TP
                            Fila7.Item("xInFin1") = TU
                        End If

                        If I_Tag = 3006 Then
                            Fila7.Item("xDoorFin2") = TP
                            Fila7.Item("xInFin2") = TU
                        End If

                        If I_Tag = 3007 Then
                            Fila7.Item("xDoorFin3") = TP
                            Fila7.Item("xInFin3") = TU
                        End If

                        If I_Tag = 3008 Then
                            Fila7.Item("xDoorFin4") = TP
                            Fila7.Item("xInFin4") = TU
                        End If

                        Gosub_Pasado = "Ex-11"
                        If FPlan_Central.Tables(0).Rows.Count = 0 Then
                            FPlan_Central.Tables(0).Rows.Add(Fila7)
                        End If
                        Gosub_Pasado = "Ex-12"
                        Da.Update(FPlan_Central)

                    End If
                End If

            Next TU
        Next TP
x_66g:

        Traza("Fin Relaciones Entrada")
        '********************************************************************************************


        '****************************************************************************************************
        '                               V I S I T A S
        '****************************************************************************************************
        Traza("Inicio Visitas B")
        Gosub_Pasado = "V-01"

L76:
        Gosub_Pasado = "V-02"
        If Automatico = False Then
            Estado.Text = CStr(Sitio) & " / " & Mensaje(Name, 32) & "..."
            Estado.Refresh()
        Else
            If IMPOREXPOR_AUTOMATICA Then
                Ctrl001.NotifyIconIm.Text = CStr(Sitio) & " / " & Mensaje(Name, 32) & "..."
            End If
        End If

        Gosub_Pasado = "V-03"
        Cadena = ""
        '*************************************************************************************************
        '              V I S I T A S   B L O Q U E S   20 a 95
        '*************************************************************************************************
        For Tag = 20 To 95
            Barra.Value = Barra.Value + 1
            Gosub_Pasado = "V-02 Block:" & CStr(Tag)
            DoEvents()

            If Anular_Importacion Then GoTo Salida

            C2 = ""

            Estado2.Text = CStr(Sitio) & " / " & Trim(Mensaje("Ctrl032", 50)) & " " & CStr(Tag)

            Gosub_Pasado = "V-06 Block: " & CStr(Tag)
            Leer_Bloque(Sitio, Tag, C2)
            Gosub_Pasado = "V-07 Block: " & CStr(Tag)
            If Trim(C2) = "ERROR" Then GoTo L4
            Cadena = Cadena & C2

L76G:
        Next Tag

        Traza("Inicio Visitas G")

        If chkNA.Checked = True Then GoTo x76gf

        Gosub_Pasado = "V-08"
        ' Both visit dates are set to Null and both hours to 0 for the site before any record is
        ' written. A visit skipped below, or whose date fails IsDate, keeps these cleared values.
        Mvto = ("Update FVisitEx set xDate1 = Null, xHour1 = 0, xDate2 = Null, xHour2 = 0 Where xSite = " & CStr(Sitio))
        Cmd = New OleDbCommand(Mvto, Db_Central)
        FAgr = Cmd.ExecuteNonQuery()

        Gosub_Pasado = "V-09"

        For Tag = 0 To 599
            Barra.Value = Barra.Value + 1
            Gosub_Pasado = "V-10 V: " & CStr(Tag)
            DoEvents()

            If Anular_Importacion Then GoTo Salida

            Gosub_Pasado = "V-11 V: " & CStr(Tag)
            H3 = ""
            H4 = ""
            H1 = 0
            V1 = 0
            V3 = 0
            H2 = 0
            V2 = 0
            V4 = 0

            Gosub_Pasado = "V-12 V: " & CStr(Tag)
            ' Each of the 600 visits takes 8 characters, starting at 1 + Tag * 8. Two characters
            ' hold three fields of 7, 4 and 5 bits, and two more hold a time as four decimal
            ' digits; the same pattern repeats for the second date and time. Visit 5 uses
            ' characters 41..48, and 4800 characters are needed in all.
            H8 = Pasar_Ascii_a_8_Bits(Asc(Mid(Cadena, 1 + Tag * 8, 1)))
            H8 = H8 & Pasar_Ascii_a_8_Bits(Asc(Mid(Cadena, 2 + Tag * 8, 1)))
            H1 = Pasar_Bits_A_Numero(Mid(H8, 1, 7))
            V1 = Pasar_Bits_A_Numero(Mid(H8, 8, 4))
            H2 = Pasar_Bits_A_Numero(Mid(H8, 12, 5))

            H3 = H3 & Pasar_Bits_A_Numero(Mid(Pasar_Ascii_a_8_Bits(Asc(Mid(Cadena, 3 + Tag * 8, 1))), 1, 4))
            H3 = H3 & Pasar_Bits_A_Numero(Mid(Pasar_Ascii_a_8_Bits(Asc(Mid(Cadena, 3 + Tag * 8, 1))), 5, 4))
            H3 = H3 & Pasar_Bits_A_Numero(Mid(Pasar_Ascii_a_8_Bits(Asc(Mid(Cadena, 4 + Tag * 8, 1))), 1, 4))
            H3 = H3 & Pasar_Bits_A_Numero(Mid(Pasar_Ascii_a_8_Bits(Asc(Mid(Cadena, 4 + Tag * 8, 1))), 5, 4))
            Gosub_Pasado = "V-13 V: " & CStr(Tag)
            H8 = Pasar_Ascii_a_8_Bits(Asc(Mid(Cadena, 5 + Tag * 8, 1)))
            H8 = H8 & Pasar_Ascii_a_8_Bits(Asc(Mid(Cadena, 6 + Tag * 8, 1)))
            V3 = Pasar_Bits_A_Numero(Mid(H8, 1, 7))
            V2 = Pasar_Bits_A_Numero(Mid(H8, 8, 4))
            V4 = Pasar_Bits_A_Numero(Mid(H8, 12, 5))

            H4 = H4 & Pasar_Bits_A_Numero(Mid(Pasar_Ascii_a_8_Bits(Asc(Mid(Cadena, 7 + Tag * 8, 1))), 1, 4))
            H4 = H4 & Pasar_Bits_A_Numero(Mid(Pasar_Ascii_a_8_Bits(Asc(Mid(Cadena, 7 + Tag * 8, 1))), 5, 4))
            H4 = H4 & Pasar_Bits_A_Numero(Mid(Pasar_Ascii_a_8_Bits(Asc(Mid(Cadena, 8 + Tag * 8, 1))), 1, 4))
            H4 = H4 & Pasar_Bits_A_Numero(Mid(Pasar_Ascii_a_8_Bits(Asc(Mid(Cadena, 8 + Tag * 8, 1))), 5, 4))

            ' A slot whose six date fields are all zero is treated as empty. The time digits H3
            ' and H4 are not part of this test.
            If H1 = 0 And V1 = 0 And H2 = 0 And V3 = 0 And V2 = 0 And V4 = 0 Then GoTo Saltar_Visitas

            Gosub_Pasado = "V-14 V: " & CStr(Tag)

            ' Visit slots map to users 2000..2599, so slot 0 is xUsr 2000.
            Mvto = ("Select * from FVisitEx where xUsr = " & CStr(Tag + 2000) & " and xSite = " & CStr(Sitio))
            Da = New OleDbDataAdapter(Mvto, Db_Central)

            FVisita_Central.Clear()
            Gosub_Pasado = "V-15 V: " & CStr(Tag)
            Da.SelectCommand.CommandText = Mvto
            Dim cb As Object = New OleDbCommandBuilder(Da)
            Da.UpdateCommand = cb.GetUpdateCommand
            Da.InsertCommand = cb.GetInsertCommand
            Gosub_Pasado = "V-16 V: " & CStr(Tag)
            Da.Fill(FVisita_Central)

            If FVisita_Central.Tables(0).Rows.Count = 0 Then
                Fila12 = FVisita_Central.Tables(0).NewRow
            Else
                Fila12 = FVisita_Central.Tables(0).Rows(0)
            End If

            Fila12.Item("xSite") = Sitio
            Fila12.Item("xUsr") = Tag + 2000

            ' The fields are joined as H2/V1/2000+H1, so H1 = 24, V1 = 3 and H2 = 15 give
            ' 15/3/2024. IsDate reads the text using the current culture's date order. Text it
            ' rejects leaves the column Null.
            DD = H2 & "/" & V1 & "/" & 2000 + H1
            If IsDate(DD) Then
                Fila12.Item("xDate1") = DD
            End If

            Fila12.Item("xHour1") = Valor(H3)

            DD = V4 & "/" & V2 & "/" & 2000 + V3
            If IsDate(DD) Then
                Fila12.Item("xDate2") = DD
            End If

            Fila12.Item("xHour2") = Valor(H4)

            Gosub_Pasado = "V-17 V: " & CStr(Tag)
            If FVisita_Central.Tables(0).Rows.Count = 0 Then
                FVisita_Central.Tables(0).Rows.Add(Fila12)
            End If
            Gosub_Pasado = "V-18 V: " & CStr(Tag)
            Da.Update(FVisita_Central)

Saltar_Visitas:
        Next Tag


x76gf:
        Gosub_Pasado = "V-20"
        Traza("Fin Visitas")
        '****************************************************************************************************************
        '                                             G R U P O S
        '****************************************************************************************************************
        Traza("Inicio Grupos B")
        DoEvents()
        If Anular_Importacion Then GoTo Salida
        Gosub_Pasado = "G-01"
        If Automatico = False Then
            Estado.Text = CStr(Sitio) & " / " & Mensaje(Name, 34) & "..."
            Estado.Refresh()
        Else
            If IMPOREXPOR_AUTOMATICA Then
                Ctrl001.NotifyIconIm.Text = CStr(Sitio) & " / " & Mensaje(Name, 34) & "..."
            End If
        End If


        Cadena = ""
        '*****************************************************************************************************
        '                                       g r u p o s     bloques 16 17 18
        '*****************************************************************************************************
        For Tag = 16 To 18
            DoEvents()
            If Anular_Importacion Then GoTo Salida

            C2 = ""

            Estado2.Text = CStr(Sitio) & " / " & Trim(Mensaje("Ctrl032", 50)) & " " & CStr(Tag)

            Gosub_Pasado = "G-02 Block: " & CStr(Tag)
            Leer_Bloque(Sitio, Tag, C2)
            Gosub_Pasado = "G-03 Block: " & CStr(Tag)
            If Trim(C2) = "ERROR" Then GoTo L4

            Cadena = Cadena & C2

        Next Tag

        Traza("Inicio Grupos G")

        If chkNA.Checked = True Then GoTo xg9

        For Tag = 1 To 32

            DoEvents()
            If Anular_Importacion Then GoTo Salida
            Barra.Value = Barra.Value + 1
            ' FGroup has one row per group number and no site, so groups 1..32 are created once
            ' and shared by every controller; only xGroups is set.
            Mvto = ("Select * from FGroup where xGroups = " & CStr(Tag))
            Da = New OleDbDataAdapter(Mvto, Db_Central)

            FGrupo_Central.Clear()
            Gosub_Pasado = "G-04 G: " & CStr(Tag)
            Da.SelectCommand.CommandText = Mvto
            Dim cb As Object = New OleDbCommandBuilder(Da)
            Da.UpdateCommand = cb.GetUpdateCommand
            Da.InsertCommand = cb.GetInsertCommand
            Gosub_Pasado = "G-05 G: " & CStr(Tag)
            Da.Fill(FGrupo_Central)
            If FGrupo_Central.Tables(0).Rows.Count = 0 Then
                Fila2 = FGrupo_Central.Tables(0).NewRow
            Else
                Fila2 = FGrupo_Central.Tables(0).Rows(0)
            End If

            Fila2.Item("xGroups") = Tag
            Gosub_Pasado = "G-09 G: " & CStr(Tag)
            If FGrupo_Central.Tables(0).Rows.Count = 0 Then
                FGrupo_Central.Tables(0).Rows.Add(Fila2)
            End If
            Gosub_Pasado = "G-10 G: " & CStr(Tag)
            Da.Update(FGrupo_Central)
            Gosub_Pasado = "G-10x G: " & CStr(Tag)

            Mvto = ("Select * from FGroupS where xSite = " & CStr(Sitio) & " and xGroups = " & CStr(Tag))
            Da = New OleDbDataAdapter(Mvto, Db_Central)

            FGrupoS_Central.Clear()
            Gosub_Pasado = "G-06 G: " & CStr(Tag)
            Da.SelectCommand.CommandText = Mvto
            cb = New OleDbCommandBuilder(Da)
            Da.UpdateCommand = cb.GetUpdateCommand
            Da.InsertCommand = cb.GetInsertCommand
            Gosub_Pasado = "G-07 G: " & CStr(Tag)
            Da.Fill(FGrupoS_Central)
            If FGrupoS_Central.Tables(0).Rows.Count = 0 Then
                Fila4 = FGrupoS_Central.Tables(0).NewRow
            Else
                Fila4 = FGrupoS_Central.Tables(0).Rows(0)
            End If


            Gosub_Pasado = "G-08 G: " & CStr(Tag)
            Fila4.Item("xGroups") = Tag
            Fila4.Item("xSite") = Sitio
            ' Each group has five characters, starting at 1 + (Tag - 1) * 5, so group 3 uses
            ' characters 11..15. The first four character codes are stored directly as profile
            ' numbers xPrf1..xPrf4. A fifth code of 1 sets xAntipass to S; any other value leaves
            ' it empty.
            Fila4.Item("xPrf1") = Asc(Mid(Cadena, 1 + (Tag - 1) * 5, 1))
            Fila4.Item("xPrf2") = Asc(Mid(Cadena, 2 + (Tag - 1) * 5, 1))
            Fila4.Item("xPrf3") = Asc(Mid(Cadena, 3 + (Tag - 1) * 5, 1))
            Fila4.Item("xPrf4") = Asc(Mid(Cadena, 4 + (Tag - 1) * 5, 1))
            Fila4.Item("xAntipass") = ""
            If Asc(Mid(Cadena, 5 + (Tag - 1) * 5, 1)) = 1 Then
                Fila4.Item("xAntipass") = "S"
            End If

            Gosub_Pasado = "G-15 G: " & CStr(Tag)
            If FGrupoS_Central.Tables(0).Rows.Count = 0 Then
                FGrupoS_Central.Tables(0).Rows.Add(Fila4)
            End If

            Gosub_Pasado = "G-16 G: " & CStr(Tag)
            Da.Update(FGrupoS_Central)
            Gosub_Pasado = "G-17 G: " & CStr(Tag)

        Next Tag

xg9:

        Traza("Fin Grupos")
        '********************************************************************************************
        '                                   P E R F I L E S
        '********************************************************************************************
        Traza("Inicio Perfiles B")

        Gosub_Pasado = "PRF-01"
        DoEvents()
        If Anular_Importacion Then GoTo Salida

        Gosub_Pasado = CStr(8)


        Gosub_Pasado = "PRF-02"
        If Automatico = False Then
            Estado.Text = CStr(Sitio) & " / " & Mensaje(Name, 34) & "..."
            Estado.Refresh()
        Else
            If IMPOREXPOR_AUTOMATICA Then
                Ctrl001.NotifyIconIm.Text = CStr(Sitio) & " / " & Mensaje(Name, 34) & "..."
            End If
        End If

        '***************************************************************************************************
        '               P E R F I L E S   BLOQUES 128 a 143
        '***************************************************************************************************
        Gosub_Pasado = "PRF-03"
        Cadena = ""
        For Tag = 128 To 143
            '************************************************'************************************************
            ' AnalizoTAB5
            '************************************************'************************************************
            DoEvents()
            If Anular_Importacion Then GoTo Salida

            C2 = ""
            Estado2.Text = CStr(Sitio) & " / " & Trim(Mensaje("Ctrl032", 50)) & " " & CStr(Tag)

            Gosub_Pasado = "PRF-04 Block: " & CStr(Tag)
            Leer_Bloque(Sitio, Tag, C2)
            Gosub_Pasado = "PRF-05 Block: " & CStr(Tag)
            If Trim(C2) = "ERROR" Then GoTo L4

            Gosub_Pasado = "PRF-06 Block: " & CStr(Tag)
            Cadena = Cadena & C2

        Next Tag

        Traza("Inicio Perfiles G")

        If chkNA.Checked = True Then GoTo x71tg

        For Tag = 1 To 128

            DoEvents()
            If Anular_Importacion Then GoTo Salida
            Barra.Value = Barra.Value + 1
            ' Like FGroup, FPrftxt is keyed by the profile number alone. Rows 1..128 are ensured,
            ' and only xPrf is written.
            Mvto = ("Select * from FPrftxt where xPrf = " & CStr(Tag))
            Da = New OleDbDataAdapter(Mvto, Db_Central)

            FPrften_Central.Clear()
            Gosub_Pasado = "PRF-07 P: " & CStr(Tag)
            Da.SelectCommand.CommandText = Mvto
            Dim cb As Object = New OleDbCommandBuilder(Da)
            Da.UpdateCommand = cb.GetUpdateCommand
            Da.InsertCommand = cb.GetInsertCommand
            Gosub_Pasado = "PRF-08 P: " & CStr(Tag)
            Da.Fill(FPrften_Central)
            If FPrften_Central.Tables(0).Rows.Count = 0 Then
                Fila10 = FPrften_Central.Tables(0).NewRow
            Else
                Fila10 = FPrften_Central.Tables(0).Rows(0)
            End If

            Fila10.Item("xPrf") = Tag
            Gosub_Pasado = "PRF-09 P: " & CStr(Tag)
            If FPrften_Central.Tables(0).Rows.Count = 0 Then
                FPrften_Central.Tables(0).Rows.Add(Fila10)
            End If

            Gosub_Pasado = "PRF-10 P: " & CStr(Tag)
            Da.Update(FPrften_Central)
            Gosub_Pasado = "PRF-11 P: " & CStr(Tag)


            Mvto = ("Select * from FPrf where xSite = " & CStr(Sitio) & " and xPrf = " & CStr(Tag))
            Da = New OleDbDataAdapter(Mvto, Db_Central)

            FPrf_Central.Clear()
            Gosub_Pasado = "PRF-07 P: " & CStr(Tag)
            Da.SelectCommand.CommandText = Mvto
            cb = New OleDbCommandBuilder(Da)
            Da.UpdateCommand = cb.GetUpdateCommand
            Da.InsertCommand = cb.GetInsertCommand
            Gosub_Pasado = "PRF-08 P: " & CStr(Tag)
            Da.Fill(FPrf_Central)
            If FPrf_Central.Tables(0).Rows.Count = 0 Then
                Gosub_Pasado = "PRF-09 P: " & CStr(Tag)
                Fila8 = FPrf_Central.Tables(0).NewRow
            Else
                Gosub_Pasado = "PRF-10 P: " & CStr(Tag)
                Fila8 = FPrf_Central.Tables(0).Rows(0)
            End If
            Gosub_Pasado = "PRF-11 P: " & CStr(Tag)
            Fila8.Item("xPrf") = Tag
            Fila8.Item("xSite") = Sitio
            Gosub_Pasado = "PRF-12 P: " & CStr(Tag)
            ' Defaults are written first: 30 zero door flags, empty xH01..xH30 and relay 00. The
            ' emptied xH slots stop an existing row from keeping entries beyond the profile's
            ' current count.
            Fila8.Item("xActiveDoors") = New String("0", 30)

            For Nro = 1 To 30
                Fila8.Item("xH" & Format(Nro, "00")) = ""
            Next Nro
            Fila8.Item("xActiveRelay") = "00"
            Gosub_Pasado = "PRF-13 P: " & CStr(Tag)
            ' Each profile takes 8 characters, starting at 1 + (Tag - 1) * 8. Characters 1..3 plus
            ' the first six bits of character 4 form a 30-bit string, copied as xActiveDoors; bit
            ' n stands for position n.
            HT = Pasar_Ascii_a_8_Bits(Asc(Mid(Cadena, 1 + (Tag - 1) * 8, 1)))
            HT = HT & Pasar_Ascii_a_8_Bits(Asc(Mid(Cadena, 2 + (Tag - 1) * 8, 1)))
            HT = HT & Pasar_Ascii_a_8_Bits(Asc(Mid(Cadena, 3 + (Tag - 1) * 8, 1)))
            HT = HT & Mid(Pasar_Ascii_a_8_Bits(Asc(Mid(Cadena, 4 + (Tag - 1) * 8, 1))), 1, 6)
            Fila8.Item("xActiveDoors") = ""

            For Nro = 1 To 30
                Fila8.Item("xActiveDoors") = Fila8.Item("xActiveDoors") & Mid(HT, Nro, 1)
            Next Nro

            Gosub_Pasado = "PRF-14 P: " & CStr(Tag)

            HT = Pasar_Ascii_a_8_Bits(Asc(Mid(Cadena, 5 + (Tag - 1) * 8, 1)))
            HT = HT & Pasar_Ascii_a_8_Bits(Asc(Mid(Cadena, 6 + (Tag - 1) * 8, 1)))
            HT = HT & Pasar_Ascii_a_8_Bits(Asc(Mid(Cadena, 7 + (Tag - 1) * 8, 1)))
            HT = HT & Mid(Pasar_Ascii_a_8_Bits(Asc(Mid(Cadena, 8 + (Tag - 1) * 8, 1))), 1, 6)
            Dato = ""
            ' Bits 8 and 7 of character 8, in that order, form xActiveRelay. The first six bits of
            ' the same character complete the 30-bit schedule string in HT.
            Dato = Mid(Pasar_Ascii_a_8_Bits(Asc(Mid(Cadena, 8 + (Tag - 1) * 8, 1))), 8, 1) & Mid(Pasar_Ascii_a_8_Bits(Asc(Mid(Cadena, 8 + (Tag - 1) * 8, 1))), 7, 1)
            Fila8.Item("xActiveRelay") = Dato

            H_C = 0

            Gosub_Pasado = "PRF-15 P: " & CStr(Tag)
            ' Set bits are packed into consecutive xH slots. Bits 2 and 5 set give xH01 = H02 and
            ' xH02 = H05, and xH03 onward stay empty.
            For Nro = 1 To 30
                If Val(Mid(HT, Nro, 1)) = 1 Then
                    H_C = H_C + 1
                    Fila8.Item("xH" & Format(H_C, "00")) = "H" & Format(Nro, "00")
                End If
            Next Nro

            Gosub_Pasado = "PRF-16 P: " & CStr(Tag)
            If FPrf_Central.Tables(0).Rows.Count = 0 Then
                FPrf_Central.Tables(0).Rows.Add(Fila8)
            End If

            Gosub_Pasado = "PRF-17 P: " & CStr(Tag)
            Da.Update(FPrf_Central)
            Gosub_Pasado = "PRF-18 P: " & CStr(Tag)

        Next Tag

        Gosub_Pasado = "PRF-20"


x71tg:
        Traza("Inicio Perfiles Rel Salida B")
        '********************************************************************************************************************
        '                                               P E R F I L E S  " R E L A C I O N E S    D E    S A L I D A "
        Gosub_Pasado = "PRF-101"

        Cadena = ""
        ' Blocks 145..148 are read even when chkNA is checked. Their joined text feeds both the
        ' FPrfRO loop and the FPrfIN loop below.
        For Tag = 145 To 148

            '************************************************'************************************************
            ' AnalizoTAB5
            '************************************************'************************************************
            DoEvents()
            Barra.Value = Barra.Value + 1
            If Anular_Importacion Then GoTo Salida
            C2 = ""
            Estado2.Text = CStr(Sitio) & " / " & Trim(Mensaje("Ctrl032", 50)) & " " & CStr(Tag)

            Gosub_Pasado = "PRF-102 Block: " & CStr(Tag)
            Leer_Bloque(Sitio, Tag, C2)
            Gosub_Pasado = "PRF-103 Block: " & CStr(Tag)
            If Trim(C2) = "ERROR" Then GoTo L4
            Cadena = Cadena & C2
        Next Tag
        Gosub_Pasado = "PRF-104"
        HT = Cadena
        Traza("Inicio Perfiles Rel Salida G")
        If chkNA.Checked = True Then GoTo x73tg9
        '************************************************'************************************************
        ' Grabo TAB5
        '************************************************'************************************************

        For TP = 1 To 128

            Barra.Value = Barra.Value + 1
            Gosub_Pasado = "PRF-105 PRF:" & CStr(TP)

            DoEvents()
            If Anular_Importacion Then GoTo Salida
            Gosub_Pasado = "PRF-106 PRF: " & CStr(TP)

            Mvto = ("Select * from FPrfRO where xSite = " & CStr(Sitio) & " and xPrf = " & CStr(TP))
            Da = New OleDbDataAdapter(Mvto, Db_Central)

            FPrftRO_Central.Clear()
            Gosub_Pasado = "PRF-107 PRF: " & CStr(TP)
            Da.SelectCommand.CommandText = Mvto
            Dim cb As Object = New OleDbCommandBuilder(Da)
            Da.UpdateCommand = cb.GetUpdateCommand
            Da.InsertCommand = cb.GetInsertCommand
            Gosub_Pasado = "PRF-108 PRF: " & CStr(TP)
            Da.Fill(FPrftRO_Central)

            If FPrftRO_Central.Tables(0).Rows.Count <> 0 Then
                Fila15 = FPrftRO_Central.Tables(0).Rows(0)
            Else
                Fila15 = FPrftRO_Central.Tables(0).NewRow
            End If
            Fila15.Item("xPrf") = TP
            Fila15.Item("xSite") = Sitio
            ' Profile TP uses character TP + 1, so this loop does not read character 1. Bits 4..8
            ' give xCardOut, and bits 1..3 plus one give xNbOut, which lies in 1..8.
            Fila15.Item("xCardOut") = Pasar_Bits_A_Numero(Mid(Pasar_Ascii_a_8_Bits(Asc(Mid(HT, TP + 1, 1))), 4, 5))
            Fila15.Item("xNbOut") = Pasar_Bits_A_Numero(Mid(Pasar_Ascii_a_8_Bits(Asc(Mid(HT, TP + 1, 1))), 1, 3)) + 1
            ' A zero xCardOut forces xNbOut to 0, so an unused relation is stored as 0/0 rather
            ' than 0/1.
            If Fila15.Item("xCardOut") = 0 Then
                Fila15.Item("xNbOut") = 0
            End If
            Gosub_Pasado = "PRF-109 PRF: " & CStr(TP)
            If FPrftRO_Central.Tables(0).Rows.Count = 0 Then
                FPrftRO_Central.Tables(0).Rows.Add(Fila15)
            End If

            Gosub_Pasado = "PRF-10 PRF: " & CStr(TP)
            Da.Update(FPrftRO_Central)

        Next TP

        For TP = 1 To 16

            Gosub_Pasado = "PRF-115 PRF:" & CStr(TP)
            DoEvents()
            If Anular_Importacion Then GoTo Salida
            Gosub_Pasado = "PRF-116 PRF: " & CStr(TP)
            Mvto = ("Select * from FPrfIN where xSite = " & CStr(Sitio) & " and xNb = " & CStr(TP))
            Da = New OleDbDataAdapter(Mvto, Db_Central)

            FPrfIN_Central.Clear()
            Gosub_Pasado = "PRF-117 PRF: " & CStr(TP)
            Da.SelectCommand.CommandText = Mvto
            Dim cb As Object = New OleDbCommandBuilder(Da)
            Da.UpdateCommand = cb.GetUpdateCommand
            Da.InsertCommand = cb.GetInsertCommand
            Gosub_Pasado = "PRF-118 PRF: " & CStr(TP)
            Da.Fill(FPrfIN_Central)
            If FPrfIN_Central.Tables(0).Rows.Count <> 0 Then
                Fila6 = FPrfIN_Central.Tables(0).Rows(0)
            Else
                Fila6 = FPrfIN_Central.Tables(0).NewRow
            End If

            PF = 0
            PT = 0
            PA = 0

            Gosub_Pasado = "PRF-119 PRF: " & CStr(TP)

            ' Sixteen two-character entries start at character 161: entry 1 uses 161 and 162, and
            ' entry 16 uses 191 and 192. The first character gives the profile xPrf. The second
            ' gives the door in bits 4..8 and the input in bits 1..3 plus one.
            Vai = 16 * 10 + 1 + (TP - 1) * 2
            PF = Pasar_Bits_A_Numero(Pasar_Ascii_a_8_Bits(Asc(Mid(HT, Vai, 1))))
            PT = Pasar_Bits_A_Numero(Mid(Pasar_Ascii_a_8_Bits(Asc(Mid(HT, Vai + 1, 1))), 4, 5))
            PA = Pasar_Bits_A_Numero(Mid(Pasar_Ascii_a_8_Bits(Asc(Mid(HT, Vai + 1, 1))), 1, 3)) + 1
            Gosub_Pasado = "PRF-120 PRF: " & CStr(TP)
            Fila6.Item("xNb") = TP
            Fila6.Item("xSite") = Sitio
            Fila6.Item("xPrf") = PF
            Fila6.Item("xDoor") = PT
            Fila6.Item("xIn") = PA

            ' No door means no input, so xIn is zeroed in the same way as xNbOut above.
            If Fila6.Item("xDoor") = 0 Then
                Fila6.Item("xIn") = 0
            End If
            Gosub_Pasado = "PRF-121 PRF: " & CStr(TP)
            If FPrfIN_Central.Tables(0).Rows.Count = 0 Then
                FPrfIN_Central.Tables(0).Rows.Add(Fila6)
            End If

            Gosub_Pasado = "PRF-122 PRF: " & CStr(TP)
            Da.Update(FPrfIN_Central)

        Next TP
x73tg9:
        Traza("Fin Perfiles")
        '****************************************************************************************************
        '                            F E S T I V O S
        '****************************************************************************************************
        Traza("Inicio Festivos B")
        Gosub_Pasado = "F-01"
        If Automatico = False Then
            Estado.Text = CStr(Sitio) & " / " & Mensaje(Name, 33)
            Estado.Refresh()
        Else
            If IMPOREXPOR_AUTOMATICA Then
                Ctrl001.NotifyIconIm.Text = CStr(Sitio) & " / " & Mensaje(Name, 33) & "..."
            End If
        End If

        Cadena = ""

        For Tag = 96 To 127
            Barra.Value = Barra.Value + 1
            DoEvents()
            If Anular_Importacion Then GoTo Salida

            C2 = ""

            Estado2.Text = CStr(Sitio) & " / " & Trim(Mensaje("Ctrl032", 50)) & " " & CStr(Tag)

            Gosub_Pasado = "F-02 Block: " & CStr(Tag)
            Leer_Bloque(Sitio, Tag, C2)
            Gosub_Pasado = "F-03 Block: " & CStr(Tag)
            If Trim(C2) = "ERROR" Then GoTo L4
            Cadena = Cadena & C2
        Next Tag

        Traza("Inicio Festivos G")

        If chkNA.Checked = True Then GoTo x80g

        For Tag = 1 To 32
            Gosub_Pasado = "F-4 F: " & CStr(Tag)

            DoEvents()
            If Anular_Importacion Then GoTo Salida
            H8 = ""
            Gosub_Pasado = "F-5 F: " & CStr(Tag)
            ' Copies the 64 characters of group Tag, starting at 1 + (Tag - 1) * 64. Group 2 uses
            ' characters 65..128, and the 32 groups need 2048 characters.
            For P = 1 To 64
                H8 = H8 & Mid(Cadena, P + (Tag - 1) * 64, 1)
            Next P

            Gosub_Pasado = "F-6 F: " & CStr(Tag)
            ' These are the FGroupS rows written in the group section; this pass adds the holiday
            ' columns to the same site and group rows.
            Mvto = ("Select * from FGroupS where xSite = " & CStr(Sitio) & " and xGroups = " & CStr(Tag))
            Da = New OleDbDataAdapter(Mvto, Db_Central)

            FGrupoS_Central.Clear()
            Gosub_Pasado = "F-7 F: " & CStr(Tag)
            Da.SelectCommand.CommandText = Mvto
            Dim cb As Object = New OleDbCommandBuilder(Da)
            Da.UpdateCommand = cb.GetUpdateCommand
            Da.InsertCommand = cb.GetInsertCommand
            Gosub_Pasado = "F-8 F: " & CStr(Tag)
            Da.Fill(FGrupoS_Central)
            If FGrupoS_Central.Tables(0).Rows.Count = 0 Then
                Fila2 = FGrupoS_Central.Tables(0).NewRow
            Else
                Fila2 = FGrupoS_Central.Tables(0).Rows(0)
            End If
            Gosub_Pasado = "F-9 F: " & CStr(Tag)
            Fila2.Item("xSite") = Sitio
            Fila2.Item("xGroups") = Tag
            ' Zero-filled defaults of 96 and 32 digits. They also pad the values built below when
            ' those come out short.
            Fila2.Item("xDF") = New String("0", 96)
            Fila2.Item("xFF") = New String("0", 32)

            Gosub_Pasado = "F-10 F: " & CStr(Tag)
            DF = ""
            FF = ""
            Gosub_Pasado = "F-11 F: " & CStr(Tag)
            For Nro = 1 To 24
                ' Each of the 32 entries takes two characters, and each character becomes two
                ' 4-bit fields written as decimal digits, so fields 1 and 5 give 15. Entries 1..24
                ' add four digits each to DF, 96 in all. Entries 25..32 add 32 digits to FF.
                PF = Pasar_Bits_A_Numero(Mid(Pasar_Ascii_a_8_Bits(Asc(Mid(H8, 1 + (Nro - 1) * 2, 1))), 1, 4)) & Pasar_Bits_A_Numero(Mid(Pasar_Ascii_a_8_Bits(Asc(Mid(H8, 1 + (Nro - 1) * 2, 1))), 5, 4))
                PT = Pasar_Bits_A_Numero(Mid(Pasar_Ascii_a_8_Bits(Asc(Mid(H8, 2 + (Nro - 1) * 2, 1))), 1, 4)) & Pasar_Bits_A_Numero(Mid(Pasar_Ascii_a_8_Bits(Asc(Mid(H8, 2 + (Nro - 1) * 2, 1))), 5, 4))
                DF = DF & Format(PF, "00") & Format(PT, "00")

            Next Nro

            Gosub_Pasado = "F-12 F: " & CStr(Tag)
            For Nro = 25 To 32
                PF = Pasar_Bits_A_Numero(Mid(Pasar_Ascii_a_8_Bits(Asc(Mid(H8, 1 + (Nro - 1) * 2, 1))), 1, 4)) & Pasar_Bits_A_Numero(Mid(Pasar_Ascii_a_8_Bits(Asc(Mid(H8, 1 + (Nro - 1) * 2, 1))), 5, 4))
                PT = Pasar_Bits_A_Numero(Mid(Pasar_Ascii_a_8_Bits(Asc(Mid(H8, 2 + (Nro - 1) * 2, 1))), 1, 4)) & Pasar_Bits_A_Numero(Mid(Pasar_Ascii_a_8_Bits(Asc(Mid(H8, 2 + (Nro - 1) * 2, 1))), 5, 4))
                FF = FF & Format(PF, "00") & Format(PT, "00")

            Next Nro
            Gosub_Pasado = "F-13 F: " & CStr(Tag)
            ' Cuts the results to 96 and 32 characters. A field above 9 writes three digits
            ' instead of two, which lengthens the text, and the cut then drops its tail.
            Fila2.Item("xDF") = Mid(DF & Fila2.Item("xDF"), 1, 96)
            Fila2.Item("xFF") = Mid(FF & Fila2.Item("xFF"), 1, 32)

            Gosub_Pasado = "F-14 F: " & CStr(Tag)
            If FGrupoS_Central.Tables(0).Rows.Count = 0 Then
                FGrupoS_Central.Tables(0).Rows.Add(Fila2)
            End If
            Gosub_Pasado = "F-15 F: " & CStr(Tag)
            Da.Update(FGrupoS_Central)
        Next Tag

x80g:
        Gosub_Pasado = "F-25 "

        Traza("Fin Festivos")

        '*********************************************************************************************************
        If Sw_Primera_Central = False Then
            ' When users are not imported, the bar advances by 3200 in their place. lx029 clears
            ' Sw_Primera_Central, so within a run only the first controller that gets that far
            ' imports users.
            Barra.Value = Barra.Value + 3200
            GoTo lx029
        End If

        Traza("Inicio Usuarios B")
        '****************************** Usuarios ... bloques 152 a 386
        Gosub_Pasado = "U-01"

        If Automatico = False Then
            Estado.Text = CStr(Sitio) & " / " & Mensaje(Name, 22) & "..."
            Estado.Refresh()
        Else
            If IMPOREXPOR_AUTOMATICA Then
                Ctrl001.NotifyIconIm.Text = CStr(Sitio) & " / " & Mensaje(Name, 22) & "..."
            End If
        End If

        Cadena = ""
        ' Blocks 152..339 hold the card codes, four characters per user. Blocks 340..386 go into
        ' Dato, one character per user. Users 1..3000 therefore need 12000 and 3000 characters.
        For Tag = 152 To 339
            DoEvents()
            Barra.Value = Barra.Value + 1

            If Anular_Importacion Then GoTo Salida


            C2 = ""

            Estado2.Text = CStr(Sitio) & " / " & Trim(Mensaje("Ctrl032", 50)) & " " & CStr(Tag)

            Gosub_Pasado = "U-02 Block: " & CStr(Tag)
            Leer_Bloque(Sitio, Tag, C2)

            Gosub_Pasado = "U-03 Block: " & CStr(Tag)
            If Trim(C2) = "ERROR" Then GoTo L4
            Cadena = Cadena & C2

        Next Tag
        Dato = ""
        Gosub_Pasado = "U-04"
        For Tag = 340 To 386
            Barra.Value = Barra.Value + 1
            DoEvents()
            If Anular_Importacion Then GoTo Salida

            C2 = ""

            Estado2.Text = CStr(Sitio) & " / " & Trim(Mensaje("Ctrl032", 50)) & " " & CStr(Tag)

            Gosub_Pasado = "U-05 Block: " & CStr(Tag)
            Leer_Bloque(Sitio, Tag, C2)

            Gosub_Pasado = "U-06 Block: " & CStr(Tag)
            If Trim(C2) = "ERROR" Then GoTo L4

            Dato = Dato & C2

        Next Tag

        Traza("Inicio Usuarios G")

        If chkNA.Checked = True Then GoTo lxg9

        Gosub_Pasado = "U-07"
        ' Resets every FTag row, with no site filter, to code FFFFFFFF, group 1 and relay 00
        ' before the users are written. A user skipped below keeps these values.
        Mvto = "Update FTag set xId = 'FFFFFFFF', xGroups = 1, xActiveRelay = '00' "

        Cmd = New OleDbCommand(Mvto, Db_Central)
        FAgr = Cmd.ExecuteNonQuery

        Gosub_Pasado = "U-08"
        For Tag = 1 To 3000

            Barra.Value = Barra.Value + 1
            DoEvents()
            If Anular_Importacion Then GoTo Salida

            Gosub_Pasado = "U-09 U: " & CStr(Tag)
            H8 = Cadena
            Codigo = ""
            ' User Tag starts at character 1 + (Tag - 1) * 4. Each character gives two hex digits,
            ' one from each 4-bit field through Pasar_A_Hex, so four characters form the 8-digit
            ' xId. User 2 reads characters 5..8.
            Codigo = Codigo & Pasar_A_Hex(Mid(Pasar_Ascii_a_8_Bits(Asc(Mid(H8, 1 + (Tag - 1) * 4, 1))), 1, 4)) & Pasar_A_Hex(Mid(Pasar_Ascii_a_8_Bits(Asc(Mid(H8, 1 + (Tag - 1) * 4, 1))), 5, 4))
            Codigo = Codigo & Pasar_A_Hex(Mid(Pasar_Ascii_a_8_Bits(Asc(Mid(H8, 2 + (Tag - 1) * 4, 1))), 1, 4)) & Pasar_A_Hex(Mid(Pasar_Ascii_a_8_Bits(Asc(Mid(H8, 2 + (Tag - 1) * 4, 1))), 5, 4))
            Codigo = Codigo & Pasar_A_Hex(Mid(Pasar_Ascii_a_8_Bits(Asc(Mid(H8, 3 + (Tag - 1) * 4, 1))), 1, 4)) & Pasar_A_Hex(Mid(Pasar_Ascii_a_8_Bits(Asc(Mid(H8, 3 + (Tag - 1) * 4, 1))), 5, 4))
            Codigo = Codigo & Pasar_A_Hex(Mid(Pasar_Ascii_a_8_Bits(Asc(Mid(H8, 4 + (Tag - 1) * 4, 1))), 1, 4)) & Pasar_A_Hex(Mid(Pasar_Ascii_a_8_Bits(Asc(Mid(H8, 4 + (Tag - 1) * 4, 1))), 5, 4))
            G1 = Pasar_Bits_A_Numero(Mid(Pasar_Ascii_a_8_Bits(Asc(Mid(Dato, Tag, 1))), 3, 6))
            ' A user whose code is FFFFFFFF and whose group is 0 or 1 is skipped and keeps the
            ' reset values. Its character in Dato holds the group in bits 3..8 and the relay in
            ' bits 1..2.
            If Codigo = "FFFFFFFF" And Valor(G1) <= 1 Then GoTo Sgte_Usuario
            '************************************************************
            Mvto = ("Select * from FTag where xTag = " & CStr(Tag))
            Da = New OleDbDataAdapter(Mvto, Db_Central)

            FUsr_Central.Clear()
            Gosub_Pasado = "U-10 U: " & CStr(Tag)
            Da.SelectCommand.CommandText = Mvto
            Dim cb As Object = New OleDbCommandBuilder(Da)
            Da.UpdateCommand = cb.GetUpdateCommand
            Da.InsertCommand = cb.GetInsertCommand
            Gosub_Pasado = "U-11 U: " & CStr(Tag)
            Da.Fill(FUsr_Central)

            If FUsr_Central.Tables(0).Rows.Count = 0 Then
                Fila11 = FUsr_Central.Tables(0).NewRow
            Else
                Fila11 = FUsr_Central.Tables(0).Rows(0)
            End If
            Gosub_Pasado = "U-12 U: " & CStr(Tag)
            Fila11.Item("xTag") = Tag
            Gosub_Pasado = "U-13 U: " & CStr(Tag)
            Fila11.Item("xId") = Codigo
            Gosub_Pasado = "U-14 U: " & CStr(Tag)
            G1 = ""
            Rele = ""
            G1 = G1 & Pasar_Bits_A_Numero(Mid(Pasar_Ascii_a_8_Bits(Asc(Mid(Dato, Tag, 1))), 3, 6))
            Rele = Mid(Pasar_Ascii_a_8_Bits(Asc(Mid(Dato, Tag, 1))), 1, 2)

            Gosub_Pasado = "U-15 U: " & CStr(Tag)
            Fila11.Item("xGroups") = Valor(G1)
            Fila11.Item("xActiveRelay") = Rele

            Gosub_Pasado = "U-16 U: " & CStr(Tag)
            If FUsr_Central.Tables(0).Rows.Count = 0 Then
                FUsr_Central.Tables(0).Rows.Add(Fila11)
            End If
            Gosub_Pasado = "U-17 U: " & CStr(Tag)
            Da.Update(FUsr_Central)
Sgte_Usuario:

        Next Tag

lxg9:

        Gosub_Pasado = "U-18"
        DoEvents()
        If Anular_Importacion Then GoTo Salida
        Traza("Fin Usuarios")

lx029:
        ' Clearing the flag here means that a later failure of this controller does not make the
        ' next controller import users again.
        Sw_Primera_Central = False
        Traza("Inicio Zonas B")
        '***********************************************************************************************
        '                          Z O N A S
        '***********************************************************************************************
        Gosub_Pasado = "Z-01"
        If Automatico = False Then
            Estado.Text = CStr(Sitio) & " / " & Mensaje(Name, 35) & "..."
            Estado.Refresh()
        Else
            If IMPOREXPOR_AUTOMATICA Then
                Ctrl001.NotifyIconIm.Text = CStr(Sitio) & " / " & Mensaje(Name, 35) & "..."
            End If
        End If

        Cadena = ""
        C0 = ""
        Gosub_Pasado = "Z-02"
        ' Block 387 fills Cadena with the zone settings, and block 144 fills C0 with the counters
        ' and output relations. Both are read before the chkNA test.
        For Tag = 387 To 387

            C2 = ""

            Estado2.Text = CStr(Sitio) & " / " & Trim(Mensaje("Ctrl032", 50)) & " " & CStr(Tag)

            Leer_Bloque(Sitio, Tag, C2)
            Gosub_Pasado = "Z-03 Block: " & CStr(Tag)
            If Trim(C2) = "ERROR" Then GoTo L4
            Cadena = Cadena & C2

        Next Tag

        Gosub_Pasado = "Z-04"
        For Tag = 144 To 144
            C2 = ""

            Estado2.Text = CStr(Sitio) & " / " & Trim(Mensaje("Ctrl032", 50)) & " " & CStr(Tag)
            Leer_Bloque(Sitio, Tag, C2)
            Gosub_Pasado = "Z-05 Block: " & CStr(Tag)
            If Trim(C2) = "ERROR" Then GoTo L4
            C0 = C0 & C2
        Next Tag
        Gosub_Pasado = "Z-06 Block: " & CStr(Tag)
        If chkNA.Checked = True Then GoTo lxx69g

        Traza("Inicio Zonas G")
        Barra.Value = Barra.Value + 1
        Gosub_Pasado = "Z-07"
        ' Doors are first moved to zone 0 and the site's FZones row is deleted, so the zone
        ' assignment starts from scratch. The Fill below then finds no row, and a new one is
        ' inserted.
        Mvto = ("Update FDoor set xZone = 0 Where xSite = " & CStr(Sitio))
        Cmd = New OleDbCommand(Mvto, Db_Central)
        FAgr = Cmd.ExecuteNonQuery
        Gosub_Pasado = "Z-08"

        Mvto = ("Delete from FZones where xSite = " & CStr(Sitio))
        Cmd = New OleDbCommand(Mvto, Db_Central)
        FAgr = Cmd.ExecuteNonQuery
        '************************************************************
        Mvto = ("Select * from FZones Where xSite = " & CStr(Sitio))
        Da = New OleDbDataAdapter(Mvto, Db_Central)

        FZones_Central.Clear()
        Gosub_Pasado = "Z-09"
        Da.SelectCommand.CommandText = Mvto
        cbZ = New OleDbCommandBuilder(Da)
        Da.UpdateCommand = cbZ.GetUpdateCommand
        Da.InsertCommand = cbZ.GetInsertCommand
        Gosub_Pasado = "Z-10"
        Da.Fill(FZones_Central)

        If FZones_Central.Tables(0).Rows.Count = 0 Then
            Fila15 = FZones_Central.Tables(0).NewRow
        Else
            Fila15 = FZones_Central.Tables(0).Rows(0)
        End If

        Gosub_Pasado = "Z-11"
        Fila15.Item("xSite") = Sitio
        Gosub_Pasado = "Z-12"
        ' Zone settings sit 16 characters apart in Cadena. Levels are at 5, 21, 37 and 53; control
        ' bytes are at 9, 11, 13 and 15, with their groups at 10, 12, 14 and 16. The grade is at
        ' 59.
        Fila15.Item("xGrade") = Pasar_Bits_A_Numero(Pasar_Ascii_a_8_Bits(Asc(Mid(Cadena, 59, 1))))
        DoEvents()
        If Anular_Importacion Then GoTo Salida
        Gosub_Pasado = "Z-13"

        Fila15.Item("xLebelZone1") = Pasar_Bits_A_Numero(Pasar_Ascii_a_8_Bits(Asc(Mid(Cadena, 5, 1))))
        Fila15.Item("xLebelZone2") = Pasar_Bits_A_Numero(Pasar_Ascii_a_8_Bits(Asc(Mid(Cadena, 21, 1))))
        Fila15.Item("xLebelZone3") = Pasar_Bits_A_Numero(Pasar_Ascii_a_8_Bits(Asc(Mid(Cadena, 37, 1))))
        Fila15.Item("xLebelZone4") = Pasar_Bits_A_Numero(Pasar_Ascii_a_8_Bits(Asc(Mid(Cadena, 53, 1))))

        ' A level of 0 is stored as 1; the control values below follow the same rule.
        If Fila15.Item("xLebelZone1") = 0 Then
            Fila15.Item("xLebelZone1") = 1
        End If
        If Fila15.Item("xLebelZone2") = 0 Then
            Fila15.Item("xLebelZone2") = 1
        End If
        If Fila15.Item("xLebelZone3") = 0 Then
            Fila15.Item("xLebelZone3") = 1
        End If

        If Fila15.Item("xLebelZone4") = 0 Then
            Fila15.Item("xLebelZone4") = 1
        End If

        Fila15.Item("xCtrlZone1") = Pasar_Bits_A_Numero(Pasar_Ascii_a_8_Bits(Asc(Mid(Cadena, 9, 1))))
        Fila15.Item("xCtrlZone2") = Pasar_Bits_A_Numero(Pasar_Ascii_a_8_Bits(Asc(Mid(Cadena, 11, 1))))
        Fila15.Item("xCtrlZone3") = Pasar_Bits_A_Numero(Pasar_Ascii_a_8_Bits(Asc(Mid(Cadena, 13, 1))))
        Fila15.Item("xCtrlZone4") = Pasar_Bits_A_Numero(Pasar_Ascii_a_8_Bits(Asc(Mid(Cadena, 15, 1))))

        If Fila15.Item("xCtrlZone1") = 0 Then
            Fila15.Item("xCtrlZone1") = 1
        End If
        If Fila15.Item("xCtrlZone2") = 0 Then
            Fila15.Item("xCtrlZone2") = 1
        End If
        If Fila15.Item("xCtrlZone3") = 0 Then
            Fila15.Item("xCtrlZone3") = 1
        End If
        If Fila15.Item("xCtrlZone4") = 0 Then
            Fila15.Item("xCtrlZone4") = 1
        End If

        ' Each group character is read as two 4-bit fields written as decimal digits, so fields 1
        ' and 2 give group 12.
        Fila15.Item("xGroup1") = Valor(Pasar_Bits_A_Numero(Mid(Pasar_Ascii_a_8_Bits(Asc(Mid(Cadena, 10, 1))), 1, 4)) & Pasar_Bits_A_Numero(Mid(Pasar_Ascii_a_8_Bits(Asc(Mid(Cadena, 10, 1))), 5, 4)))
        Fila15.Item("xGroup2") = Valor(Pasar_Bits_A_Numero(Mid(Pasar_Ascii_a_8_Bits(Asc(Mid(Cadena, 12, 1))), 1, 4)) & Pasar_Bits_A_Numero(Mid(Pasar_Ascii_a_8_Bits(Asc(Mid(Cadena, 12, 1))), 5, 4)))
        Fila15.Item("xGroup3") = Valor(Pasar_Bits_A_Numero(Mid(Pasar_Ascii_a_8_Bits(Asc(Mid(Cadena, 14, 1))), 1, 4)) & Pasar_Bits_A_Numero(Mid(Pasar_Ascii_a_8_Bits(Asc(Mid(Cadena, 14, 1))), 5, 4)))
        Fila15.Item("xGroup4") = Valor(Pasar_Bits_A_Numero(Mid(Pasar_Ascii_a_8_Bits(Asc(Mid(Cadena, 16, 1))), 1, 4)) & Pasar_Bits_A_Numero(Mid(Pasar_Ascii_a_8_Bits(Asc(Mid(Cadena, 16, 1))), 5, 4)))

        ' C0 holds eight 4-character records. The first two characters form a 16-bit count, and
        ' characters 3 and 4 are two output relations: bits 4..8 give the card output, and bits
        ' 1..3 plus one give the count. Zones 1..4 use records starting at 1, 5, 9 and 13, and
        ' A..D at 17, 21, 25 and 29. The null columns come from the fourth character of each
        ' record.
        Fila15.Item("xCount1") = Pasar_Bits_A_Numero(Pasar_Ascii_a_8_Bits(Asc(Mid(C0, 1, 1))) & Pasar_Ascii_a_8_Bits(Asc(Mid(C0, 2, 1))))
        Fila15.Item("xCount2") = Pasar_Bits_A_Numero(Pasar_Ascii_a_8_Bits(Asc(Mid(C0, 5, 1))) & Pasar_Ascii_a_8_Bits(Asc(Mid(C0, 6, 1))))
        Fila15.Item("xCount3") = Pasar_Bits_A_Numero(Pasar_Ascii_a_8_Bits(Asc(Mid(C0, 9, 1))) & Pasar_Ascii_a_8_Bits(Asc(Mid(C0, 10, 1))))
        Fila15.Item("xCount4") = Pasar_Bits_A_Numero(Pasar_Ascii_a_8_Bits(Asc(Mid(C0, 13, 1))) & Pasar_Ascii_a_8_Bits(Asc(Mid(C0, 14, 1))))

        Fila15.Item("xCardOut1") = Pasar_Bits_A_Numero(Mid(Pasar_Ascii_a_8_Bits(Asc(Mid(C0, 3, 1))), 4, 5))
        Fila15.Item("xCardOut2") = Pasar_Bits_A_Numero(Mid(Pasar_Ascii_a_8_Bits(Asc(Mid(C0, 7, 1))), 4, 5))
        Fila15.Item("xCardOut3") = Pasar_Bits_A_Numero(Mid(Pasar_Ascii_a_8_Bits(Asc(Mid(C0, 11, 1))), 4, 5))
        Fila15.Item("xCardOut4") = Pasar_Bits_A_Numero(Mid(Pasar_Ascii_a_8_Bits(Asc(Mid(C0, 15, 1))), 4, 5))
        Fila15.Item("xNbOut1") = Pasar_Bits_A_Numero(Mid(Pasar_Ascii_a_8_Bits(Asc(Mid(C0, 3, 1))), 1, 3)) + 1
        Fila15.Item("xNbOut2") = Pasar_Bits_A_Numero(Mid(Pasar_Ascii_a_8_Bits(Asc(Mid(C0, 7, 1))), 1, 3)) + 1
        Fila15.Item("xNbOut3") = Pasar_Bits_A_Numero(Mid(Pasar_Ascii_a_8_Bits(Asc(Mid(C0, 11, 1))), 1, 3)) + 1
        Fila15.Item("xNbOut4") = Pasar_Bits_A_Numero(Mid(Pasar_Ascii_a_8_Bits(Asc(Mid(C0, 15, 1))), 1, 3)) + 1
        Fila15.Item("xCardOut1null") = Pasar_Bits_A_Numero(Mid(Pasar_Ascii_a_8_Bits(Asc(Mid(C0, 4, 1))), 4, 5))
        Fila15.Item("xCardOut2null") = Pasar_Bits_A_Numero(Mid(Pasar_Ascii_a_8_Bits(Asc(Mid(C0, 8, 1))), 4, 5))
        Fila15.Item("xCardOut3null") = Pasar_Bits_A_Numero(Mid(Pasar_Ascii_a_8_Bits(Asc(Mid(C0, 12, 1))), 4, 5))
        Fila15.Item("xCardOut4null") = Pasar_Bits_A_Numero(Mid(Pasar_Ascii_a_8_Bits(Asc(Mid(C0, 16, 1))), 4, 5))
        Fila15.Item("xNbOut1null") = Pasar_Bits_A_Numero(Mid(Pasar_Ascii_a_8_Bits(Asc(Mid(C0, 4, 1))), 1, 3)) + 1
        Fila15.Item("xNbOut2null") = Pasar_Bits_A_Numero(Mid(Pasar_Ascii_a_8_Bits(Asc(Mid(C0, 8, 1))), 1, 3)) + 1
        Fila15.Item("xNbOut3null") = Pasar_Bits_A_Numero(Mid(Pasar_Ascii_a_8_Bits(Asc(Mid(C0, 12, 1))), 1, 3)) + 1
        Fila15.Item("xNbOut4null") = Pasar_Bits_A_Numero(Mid(Pasar_Ascii_a_8_Bits(Asc(Mid(C0, 16, 1))), 1, 3)) + 1
        Fila15.Item("xCountA") = Pasar_Bits_A_Numero(Pasar_Ascii_a_8_Bits(Asc(Mid(C0, 17, 1))) & Pasar_Ascii_a_8_Bits(Asc(Mid(C0, 18, 1))))
        Fila15.Item("xCountB") = Pasar_Bits_A_Numero(Pasar_Ascii_a_8_Bits(Asc(Mid(C0, 21, 1))) & Pasar_Ascii_a_8_Bits(Asc(Mid(C0, 22, 1))))
        Fila15.Item("xCountC") = Pasar_Bits_A_Numero(Pasar_Ascii_a_8_Bits(Asc(Mid(C0, 25, 1))) & Pasar_Ascii_a_8_Bits(Asc(Mid(C0, 26, 1))))
        Fila15.Item("xCountD") = Pasar_Bits_A_Numero(Pasar_Ascii_a_8_Bits(Asc(Mid(C0, 29, 1))) & Pasar_Ascii_a_8_Bits(Asc(Mid(C0, 30, 1))))
        Fila15.Item("xCardOutA") = Pasar_Bits_A_Numero(Mid(Pasar_Ascii_a_8_Bits(Asc(Mid(C0, 19, 1))), 4, 5))
        Fila15.Item("xCardOutB") = Pasar_Bits_A_Numero(Mid(Pasar_Ascii_a_8_Bits(Asc(Mid(C0, 23, 1))), 4, 5))
        Fila15.Item("xCardOutC") = Pasar_Bits_A_Numero(Mid(Pasar_Ascii_a_8_Bits(Asc(Mid(C0, 27, 1))), 4, 5))
        Fila15.Item("xCardOutD") = Pasar_Bits_A_Numero(Mid(Pasar_Ascii_a_8_Bits(Asc(Mid(C0, 31, 1))), 4, 5))
        Fila15.Item("xNbOutA") = Pasar_Bits_A_Numero(Mid(Pasar_Ascii_a_8_Bits(Asc(Mid(C0, 19, 1))), 1, 3)) + 1
        Fila15.Item("xNbOutB") = Pasar_Bits_A_Numero(Mid(Pasar_Ascii_a_8_Bits(Asc(Mid(C0, 23, 1))), 1, 3)) + 1
        Fila15.Item("xNbOutC") = Pasar_Bits_A_Numero(Mid(Pasar_Ascii_a_8_Bits(Asc(Mid(C0, 27, 1))), 1, 3)) + 1
        Fila15.Item("xNbOutD") = Pasar_Bits_A_Numero(Mid(Pasar_Ascii_a_8_Bits(Asc(Mid(C0, 31, 1))), 1, 3)) + 1
        Fila15.Item("xCardOutAnull") = Pasar_Bits_A_Numero(Mid(Pasar_Ascii_a_8_Bits(Asc(Mid(C0, 20, 1))), 4, 5))
        Fila15.Item("xCardOutBnull") = Pasar_Bits_A_Numero(Mid(Pasar_Ascii_a_8_Bits(Asc(Mid(C0, 24, 1))), 4, 5))
        Fila15.Item("xCardOutCnull") = Pasar_Bits_A_Numero(Mid(Pasar_Ascii_a_8_Bits(Asc(Mid(C0, 28, 1))), 4, 5))
        Fila15.Item("xCardOutDnull") = Pasar_Bits_A_Numero(Mid(Pasar_Ascii_a_8_Bits(Asc(Mid(C0, 32, 1))), 4, 5))
        Fila15.Item("xNbOutAnull") = Pasar_Bits_A_Numero(Mid(Pasar_Ascii_a_8_Bits(Asc(Mid(C0, 20, 1))), 1, 3)) + 1
        Fila15.Item("xNbOutBnull") = Pasar_Bits_A_Numero(Mid(Pasar_Ascii_a_8_Bits(Asc(Mid(C0, 24, 1))), 1, 3)) + 1
        Fila15.Item("xNbOutCnull") = Pasar_Bits_A_Numero(Mid(Pasar_Ascii_a_8_Bits(Asc(Mid(C0, 28, 1))), 1, 3)) + 1
        Fila15.Item("xNbOutDnull") = Pasar_Bits_A_Numero(Mid(Pasar_Ascii_a_8_Bits(Asc(Mid(C0, 32, 1))), 1, 3)) + 1

        ' Same rule as in FPrfRO and FRelOut: a zero card output zeroes its count, for all sixteen
        ' pairs.
        If Fila15.Item("xCardOut1") = 0 Then
            Fila15.Item("xNbOut1") = 0
        End If

        If Fila15.Item("xCardOut2") = 0 Then
            Fila15.Item("xNbOut2") = 0
        End If

        If Fila15.Item("xCardOut3") = 0 Then
            Fila15.Item("xNbOut3") = 0
        End If

        If Fila15.Item("xCardOut4") = 0 Then
            Fila15.Item("xNbOut4") = 0
        End If

        If Fila15.Item("xCardOut1null") = 0 Then
            Fila15.Item("xNbOut1null") = 0
        End If

        If Fila15.Item("xCardOut2null") = 0 Then
            Fila15.Item("xNbOut2null") = 0
        End If

        If Fila15.Item("xCardOut3null") = 0 Then
            Fila15.Item("xNbOut3null") = 0
        End If

        If Fila15.Item("xCardOut4null") = 0 Then
            Fila15.Item("xNbOut4null") = 0
        End If

        If Fila15.Item("xCardOutA") = 0 Then
            Fila15.Item("xNbOutA") = 0
        End If

        If Fila15.Item("xCardOutB") = 0 Then
            Fila15.Item("xNbOutB") = 0
        End If

        If Fila15.Item("xCardOutC") = 0 Then
            Fila15.Item("xNbOutC") = 0
        End If

        If Fila15.Item("xCardOutD") = 0 Then
            Fila15.Item("xNbOutD") = 0
        End If

        If Fila15.Item("xCardOutAnull") = 0 Then
            Fila15.Item("xNbOutAnull") = 0
        End If

        If Fila15.Item("xCardOutBnull") = 0 Then
            Fila15.Item("xNbOutBnull") = 0
        End If

        If Fila15.Item("xCardOutCnull") = 0 Then
            Fila15.Item("xNbOutCnull") = 0
        End If

        If Fila15.Item("xCardOutDnull") = 0 Then
            Fila15.Item("xNbOutDnull") = 0
        End If

        Gosub_Pasado = "Z-20"
        If FZones_Central.Tables(0).Rows.Count = 0 Then
            FZones_Central.Tables(0).Rows.Add(Fila15)
        End If

        Gosub_Pasado = "Z-21"
        Da.Update(FZones_Central)

        '***********************************************************************************************
        Gosub_Pasado = "Z-22"
        ' Characters 1..4 give a 32-bit mask for zone 1. Bits 1..30 mark doors 1..30, so doors 0
        ' and 31 keep zone 0. The other zones use characters 17..20, 33..36 and 49..52. A door
        ' marked in two masks ends up in the later zone.
        H8 = Pasar_Ascii_a_8_Bits(Asc(Mid(Cadena, 1, 1)))
        H8 = H8 & Pasar_Ascii_a_8_Bits(Asc(Mid(Cadena, 2, 1)))
        H8 = H8 & Pasar_Ascii_a_8_Bits(Asc(Mid(Cadena, 3, 1)))
        H8 = H8 & Pasar_Ascii_a_8_Bits(Asc(Mid(Cadena, 4, 1)))

        For P = 1 To 30
            If Mid(H8, P, 1) = "1" Then
                Mvto = ("Update FDoor set xZone = 1 Where xSite = " & CStr(Sitio) & " and xDoor = " & CStr(P))
                Cmd = New OleDbCommand(Mvto, Db_Central)
                FAgr = Cmd.ExecuteNonQuery()
            End If
        Next P

        Gosub_Pasado = "Z-23"


        H8 = Pasar_Ascii_a_8_Bits(Asc(Mid(Cadena, 17, 1)))
        H8 = H8 & Pasar_Ascii_a_8_Bits(Asc(Mid(Cadena, 18, 1)))
        H8 = H8 & Pasar_Ascii_a_8_Bits(Asc(Mid(Cadena, 19, 1)))
        H8 = H8 & Pasar_Ascii_a_8_Bits(Asc(Mid(Cadena, 20, 1)))


        For P = 1 To 30

            If Mid(H8, P, 1) = "1" Then
                Mvto = ("Update FDoor set xZone = 2 Where xSite = " & CStr(Sitio) & " and xDoor = " & CStr(P))
                Cmd = New OleDbCommand(Mvto, Db_Central)
                FAgr = Cmd.ExecuteNonQuery()

            End If
        Next P
        Gosub_Pasado = "Z-24"
        H8 = Pasar_Ascii_a_8_Bits(Asc(Mid(Cadena, 33, 1)))
        H8 = H8 & Pasar_Ascii_a_8_Bits(Asc(Mid(Cadena, 34, 1)))
        H8 = H8 & Pasar_Ascii_a_8_Bits(Asc(Mid(Cadena, 35, 1)))
        H8 = H8 & Pasar_Ascii_a_8_Bits(Asc(Mid(Cadena, 36, 1)))

        For P = 1 To 30
            If Mid(H8, P, 1) = "1" Then
                Mvto = ("Update FDoor set xZone = 3 Where xSite = " & CStr(Sitio) & " and xDoor = " & CStr(P))
                Cmd = New OleDbCommand(Mvto, Db_Central)
                FAgr = Cmd.ExecuteNonQuery()
            End If
        Next P
        Gosub_Pasado = "Z-25"
        H8 = Pasar_Ascii_a_8_Bits(Asc(Mid(Cadena, 49, 1)))
        H8 = H8 & Pasar_Ascii_a_8_Bits(Asc(Mid(Cadena, 50, 1)))
        H8 = H8 & Pasar_Ascii_a_8_Bits(Asc(Mid(Cadena, 51, 1)))
        H8 = H8 & Pasar_Ascii_a_8_Bits(Asc(Mid(Cadena, 52, 1)))

        For P = 1 To 30
            If Mid(H8, P, 1) = "1" Then
                Mvto = ("Update FDoor set xZone = 4 Where xSite = " & CStr(Sitio) & " and xDoor = " & CStr(P))
                Cmd = New OleDbCommand(Mvto, Db_Central)
                FAgr = Cmd.ExecuteNonQuery()
            End If
        Next P
lxx69g:
        Gosub_Pasado = "Z-26"

        Traza("Fin Zonas")
        '****************************************************************************************************

        '                             R E L A C I O N E S    D E    S A L I D A

        '****************************************************************************************************
        If Automatico = False Then
            Estado.Text = CStr(Sitio) & " / " & Mensaje(Name, 37) & "..."
            Estado.Refresh()
        Else
            If IMPOREXPOR_AUTOMATICA Then
                Ctrl001.NotifyIconIm.Text = CStr(Sitio) & " / " & Mensaje(Name, 37) & "..."
            End If
        End If
x1_s_b:
        Traza("Inicio Relaciones de Salida B")

        Gosub_Pasado = "RS-01"
        Cadena = ""
        For Tag = 388 To 434

            DoEvents()
            Barra.Value = Barra.Value + 1
            If Anular_Importacion Then GoTo Salida
            C2 = ""
            Estado2.Text = CStr(Sitio) & " / " & Trim(Mensaje("Ctrl032", 50)) & " " & CStr(Tag)

            Gosub_Pasado = "RS-02 Block: " & CStr(Tag)
            Leer_Bloque(Sitio, Tag, C2)
            Gosub_Pasado = "RS-03 Block: " & CStr(Tag)
            If Trim(C2) = "ERROR" Then GoTo L4
            Cadena = Cadena & C2

        Next Tag
        ' With chkNA checked this jumps straight to Salida. That also skips the evacuation plans,
        ' the out-of-range cleanup and the movement read below.
        If chkNA.Checked = True Then GoTo lxs74g

        Gosub_Pasado = "RS-04"
        HT = Cadena


        Traza("Inicio Relaciones de Salida G")
        Gosub_Pasado = "RS-041"

        ' All output relations of the site are zeroed first; only tags with a nonzero card output
        ' are written back below.
        Mvto = ("Update FRelOut set xCardOut = 0, xNbOut = 0 Where xSite = " & CStr(Sitio))
        Cmd = New OleDbCommand(Mvto, Db_Central)
        FAgr = Cmd.ExecuteNonQuery()

        Gosub_Pasado = "RS-042"
        For Tag = 1 To 3000

            Barra.Value = Barra.Value + 1
            Gosub_Pasado = "RS-05 RS:" & CStr(Tag)
            DoEvents()
            If Anular_Importacion Then GoTo Salida
            ' Tag T uses character T + 1 of the text from blocks 388..434, so characters 2..3001
            ' cover tags 1..3000. Bits 4..8 give the card output, and bits 1..3 plus one give the
            ' count. A zero card output sets both values to 0, and the tag is skipped.
            RT = Pasar_Bits_A_Numero(Mid(Pasar_Ascii_a_8_Bits(Asc((Mid(HT, Tag + 1, 1)))), 4, 5))
            Bank = Pasar_Bits_A_Numero(Mid(Pasar_Ascii_a_8_Bits(Asc((Mid(HT, Tag + 1, 1)))), 1, 3)) + 1
            If RT = 0 Then
                Bank = 0
            End If

            If RT = 0 And Bank = 0 Then GoTo L222return

            Gosub_Pasado = "RS-06 RS: " & CStr(Tag)
            Mvto = ("Select * from FRelOut where xSite = " & CStr(Sitio) & " and xTag = " & CStr(Tag))
            Da = New OleDbDataAdapter(Mvto, Db_Central)

            FRelO_Central.Clear()
            Gosub_Pasado = "RS-07 RS: " & CStr(Tag)
            Da.SelectCommand.CommandText = Mvto
            Dim cb As Object = New OleDbCommandBuilder(Da)
            Da.UpdateCommand = cb.GetUpdateCommand
            Da.InsertCommand = cb.GetInsertCommand
            Gosub_Pasado = "RS-08 RS: " & CStr(Tag)
            Da.Fill(FRelO_Central)

            If FRelO_Central.Tables(0).Rows.Count <> 0 Then
                Fila13 = FRelO_Central.Tables(0).Rows(0)
            Else
                Fila13 = FRelO_Central.Tables(0).NewRow
            End If

            Fila13.Item("xTag") = Tag
            Fila13.Item("xSite") = Sitio
            Fila13.Item("xCardOut") = RT
            Fila13.Item("xNbOut") = Bank
            If Fila13.Item("xCardOut") = 0 Then
                Fila13.Item("xNbOut") = 0
            End If

            Gosub_Pasado = "RS-09 RS: " & CStr(Tag)
            If FRelO_Central.Tables(0).Rows.Count = 0 Then
                FRelO_Central.Tables(0).Rows.Add(Fila13)
            End If
            Gosub_Pasado = "RS-10 RS: " & CStr(Tag)
            Da.Update(FRelO_Central)

L222return:
        Next Tag
        Traza("Fin Relaciones de Salida")
        '****************************************************************************************************
        '                     P L A N E S   D E   E V A C U A C I O N
        '****************************************************************************************************
        Traza("Inicio Planes Evacuación")
        ' The four plan values are the raw character codes at positions 3002..3005, right after
        ' the last tag; they are stored unchanged as xPrf1..xPrf4.
        WW1 = Asc(Mid(HT, 3002, 1))
        WW2 = Asc(Mid(HT, 3003, 1))
        WW3 = Asc(Mid(HT, 3004, 1))
        WW4 = Asc(Mid(HT, 3005, 1))
        Gosub_Pasado = "PE-05"
        DoEvents()
        If Anular_Importacion Then GoTo Salida

        Gosub_Pasado = "PE-06"
        Mvto = ("Select * from FPlan where xSite = " & CStr(Sitio))
        Da = New OleDbDataAdapter(Mvto, Db_Central)

        FPlan_Central.Clear()
        Gosub_Pasado = "PE-07"
        Da.SelectCommand.CommandText = Mvto
        cbPE = New OleDbCommandBuilder(Da)
        Da.UpdateCommand = cbPE.GetUpdateCommand
        Da.InsertCommand = cbPE.GetInsertCommand
        Gosub_Pasado = "PE-08"
        Da.Fill(FPlan_Central)
        ' The row may already exist from the entry section. Only xSite and the four plan values
        ' are set here, so the door and input pairs stay as they are.
        If FPlan_Central.Tables(0).Rows.Count <> 0 Then
            Fila7 = FPlan_Central.Tables(0).Rows(0)
        Else
            Fila7 = FPlan_Central.Tables(0).NewRow
        End If

        Fila7.Item("xSite") = Sitio

        Fila7.Item("xPrf1") = WW1

        Fila7.Item("xPrf2") = WW2
        Fila7.Item("xPrf3") = WW3
        Fila7.Item("xPrf4") = WW4

        Gosub_Pasado = "PE-09"
        If FPlan_Central.Tables(0).Rows.Count = 0 Then
            FPlan_Central.Tables(0).Rows.Add(Fila7)
        End If
        Gosub_Pasado = "PE-10"
        Da.Update(FPlan_Central)

        ' A plan whose value is 0 loses the start and end door and input that the entry section
        ' may have set from markers 3001..3008.
        If WW1 = 0 Then
            Gosub_Pasado = "PE-11"
            Mvto = ("Update FPlan Set xDoorStart1 = 0, xInStart1 = 0, xDoorFin1 = 0, xInFin1 = 0 Where xSite = " & CStr(Sitio))
            Cmd = New OleDbCommand(Mvto, Db_Central)
            FAgr = Cmd.ExecuteNonQuery
        End If

        If WW2 = 0 Then
            Gosub_Pasado = "PE-12"
            Mvto = ("Update FPlan Set xDoorStart2 = 0, xInStart2 = 0, xDoorFin2 = 0, xInFin2 = 0 Where xSite = " & CStr(Sitio))
            Cmd = New OleDbCommand(Mvto, Db_Central)
            FAgr = Cmd.ExecuteNonQuery
        End If

        If WW3 = 0 Then
            Gosub_Pasado = "PE-13"
            Mvto = ("Update FPlan Set xDoorStart3 = 0, xInStart3 = 0, xDoorFin3 = 0, xInFin3 = 0 Where xSite = " & CStr(Sitio))

            Cmd = New OleDbCommand(Mvto, Db_Central)
            FAgr = Cmd.ExecuteNonQuery

        End If

        If WW4 = 0 Then
            Gosub_Pasado = "PE-14"
            Mvto = ("Update FPlan Set xDoorStart4 = 0, xInStart4 = 0, xDoorFin4 = 0, xInFin4 = 0 Where xSite = " & CStr(Sitio))
            Cmd = New OleDbCommand(Mvto, Db_Central)
            FAgr = Cmd.ExecuteNonQuery
        End If

        Traza("Fin Planes Evacuación")
        '****************************************************************************************************
        '                              U P D A T E S
        '****************************************************************************************************
        Traza("Inicio Updates")
        Gosub_Pasado = "UPD-90"
        DoEvents()

        Gosub_Pasado = "UPD-91"
        ' The cleanup works across all sites. It deletes tag rows outside 0..3000 and door rows
        ' outside 0..31 from FTag, FDoor and FInput, the ranges the sections above write.
        Mvto = "Delete from FTag where xTag < 0 or xTag > 3000 "

        Cmd = New OleDbCommand(Mvto, Db_Central)

        FAgr = Cmd.ExecuteNonQuery

        DoEvents()

        Gosub_Pasado = "UPD-92"
        Mvto = "Delete from FDoor where xDoor < 0 or xDoor > 31 "
        Cmd = New OleDbCommand(Mvto, Db_Central)
        FAgr = Cmd.ExecuteNonQuery

        DoEvents()

        Gosub_Pasado = "UPD-93"
        Mvto = "Delete from FInput where xDoor < 0 or xDoor > 31 "
        Cmd = New OleDbCommand(Mvto, Db_Central)
        FAgr = Cmd.ExecuteNonQuery

        Gosub_Pasado = "UPD-94"
        Mvto = "Delete from FInput where xTag < 0 or xTag > 3000 "
        Cmd = New OleDbCommand(Mvto, Db_Central)
        FAgr = Cmd.ExecuteNonQuery

        Gosub_Pasado = "UPD-95"
        Traza("Fin Updates")

        Gosub_Pasado = "MX-01b"
        ' SwErrorMvtos is cleared before the optional read, so only a failure in this call sets
        ' SwError; outside automatic mode the flag stays False.
        SwErrorMvtos = False
        If IMPOREXPOR_AUTOMATICA Then
            Leer_Movimientos("CENTRAL", Sitio)
        End If
        If SwErrorMvtos Then
            SwError = True
        End If

lxs74g:
Salida:
        ' Both a normal end and a cancel arrive here. Resume Next keeps a failing Close from
        ' raising. SwError is left as it was, so Importar_Datos counts a cancelled controller as
        ' finished.
        On Error Resume Next
        Gosub_Pasado = "UPD-96"
        Db_Central.Close()
        Gosub_Pasado = "UPD-97"
        Gosub_Pasado = "UPD-98"
        Exit Sub

' Reached either by an exception or by a block read returning "ERROR". A block read raises no
' exception, so Err.Description may be empty and the logged text depends on Gosub_Pasado. In
' manual mode the same text is shown in a dialog, and Importar_Datos sees SwError and skips its
' success message.
L4:
        ' Close does nothing on a connection that never opened or is already closed, so this line
        ' runs the same whatever stage failed.
        SwError = True
        Db_Central.Close()
        If Automatico = False Then
            MsgBox(Err.Description & " Process: " & Gosub_Pasado, MsgBoxStyle.Information, Text)
            Exit Sub
        Else
            Grabar_Historico(Err.Description & ":" & Gosub_Pasado, "")
            Exit Sub
        End If

    End Sub
    ''' <summary>
    ''' Keeps up to five numbered copies of BASE_DATOS in Directorio_Trabajo as a ring with one gap.
    ''' It writes the first of slots 1..5 whose length reads as 0 and deletes the slot after it, so
    ''' the next run writes there. For example, with slots 1..3 present and slot 4 missing, it
    ''' writes slot 4 and deletes slot 5; the next run writes slot 5 and deletes slot 1.
    ''' </summary>
    Private Sub Crear_Copia()
        On Error Resume Next
        Dim W_VII As Long
        W_VII = 0
        ' FileLen raises for a missing file. Under Resume Next, W_VII then stays at the 0 set just
        ' before, so a missing file and an empty file both count as free.
        W_VII = FileLen(Directorio_Trabajo & "WelneraNet.ba1")
        If W_VII = 0 Then
            FileCopy(BASE_DATOS, Directorio_Trabajo & "WelneraNet.ba1")
            Kill(Directorio_Trabajo & "WelneraNet.ba2")
        Else
            W_VII = 0
            W_VII = FileLen(Directorio_Trabajo & "WelneraNet.ba2")
            If W_VII = 0 Then
                FileCopy(BASE_DATOS, Directorio_Trabajo & "WelneraNet.ba2")
                Kill(Directorio_Trabajo & "WelneraNet.ba3")
            Else
                W_VII = 0
                W_VII = FileLen(Directorio_Trabajo & "WelneraNet.ba3")
                If W_VII = 0 Then
                    FileCopy(BASE_DATOS, Directorio_Trabajo & "WelneraNet.ba3")
                    Kill(Directorio_Trabajo & "WelneraNet.ba4")
                Else
                    W_VII = 0
                    W_VII = FileLen(Directorio_Trabajo & "WelneraNet.ba4")
                    If W_VII = 0 Then
                        FileCopy(BASE_DATOS, Directorio_Trabajo & "WelneraNet.ba4")
                        Kill(Directorio_Trabajo & "WelneraNet.ba5")
                    Else
                        W_VII = 0
                        W_VII = FileLen(Directorio_Trabajo & "WelneraNet.ba5")
                        If W_VII = 0 Then
                            FileCopy(BASE_DATOS, Directorio_Trabajo & "WelneraNet.ba5")
                            Kill(Directorio_Trabajo & "WelneraNet.ba1")
                        Else
                            ' All five slots present means the gap is gone; slot 1 is rewritten
                            ' and slot 2 deleted to restore it.
                            Kill(Directorio_Trabajo & "WelneraNet.ba1")
                            FileCopy(BASE_DATOS, Directorio_Trabajo & "WelneraNet.ba1")
                            Kill(Directorio_Trabajo & "WelneraNet.ba2")
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns True when any FInput row, on any site, has the given tag. The connection is not
    ''' opened here; Fill opens it for the query and closes it again, so the later Close finds it
    ''' already closed.
    ''' </summary>
    Private Function Esta_En_Entrada(ByVal Tag As Long) As Boolean
        Dim Mvto As String
        Dim Db_Central As OleDbConnection = New OleDbConnection(CONEXIONMDB)
        Dim Da As OleDbDataAdapter = New OleDbDataAdapter
        Dim FInput_Central As DataSet = New DataSet
        Dim Resp As Boolean
        Dim Fila As DataRow

        Resp = False

        Mvto = "Select * from FInput where xTag = " & CStr(Tag)

        Da = New OleDbDataAdapter(Mvto, Db_Central)

        FInput_Central.Clear()
        Da.SelectCommand.CommandText = Mvto
        Da.Fill(FInput_Central)

        If FInput_Central.Tables(0).Rows.Count <> 0 Then
            Resp = True
        End If
        Db_Central.Close()

        Return Resp
    End Function
    ''' <summary>
    ''' Re-enables both buttons; Importar_Datos calls it on success and on both of its error paths.
    ''' </summary>
    Private Sub Habilitar_Botones()
        Command1.Enabled = True
        Command2.Enabled = True
    End Sub
    ''' <summary>
    ''' The DoEvents calls during a run let clicks through. These buttons are disabled so that
    ''' neither a second import nor the Command2 close can start in the middle of a run.
    ''' </summary>
    Private Sub Deshabilitar_Botones()
        Command1.Enabled = False
        Command2.Enabled = False
    End Sub

End Class
