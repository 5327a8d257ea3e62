' Reads a site's tag-permission table and antipassback settings from a device through Leer_Bloque,
' shows them in a grid and combo boxes, and writes edits back through Grabar_Bloque. Load fills
' the lookup lists from the OleDb database, and a one-shot timer then calls Configurar_Columnas.
' That method rebuilds the grid from FTag and decodes device blocks 387, 6, 435, 7 and 456–502
' into the controls. Grabar runs the other way: it re-reads each block, replaces only the bytes
' this form owns, writes the block back, and also updates FZones. The flags Sw_Cargando,
' Sw_Cargando2 and Sw_Cargando_Lineas keep event handlers quiet while code fills controls, and
' SwCambio marks unsaved edits, which are checked on close.
Option Strict Off
Option Explicit On
Friend Class Ctrl053
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Backing store for DefInstance. It is replaced whenever the stored form is Nothing or has
    ''' been disposed.
    ''' </summary>
    Private Shared m_vb6FormDefInstance As Ctrl053
    Private Shared m_InitializingDefInstance As Boolean

    ''' <summary>
    ''' Form-level connection used by Cargar_Perifericos, Grabar and the per-tag group lookup in
    ''' Configurar_Columnas. Most other loaders declare a local Db, Da and dataset that shadow these
    ''' fields.
    ''' </summary>
    Dim Db As New System.Data.OleDb.OleDbConnection(CONEXIONMDB)
    Dim Da As New System.Data.OleDb.OleDbDataAdapter
    Dim FGroups, FGroup As New DataSet
    Dim FTag As New DataSet
    Dim FDoor As New DataSet
    Dim Fila, FilaG, FilaGS As DataRow
    Dim Criterio As String
    Dim I As Integer
    ''' <summary>
    ''' SwCambio marks edits not yet written. FormClosing calls Grabar when it is True, and
    ''' Iniciar_Grid and Configurar_Columnas clear it after a reload.
    ''' </summary>
    Dim SwPrim, SwCambio As Boolean
    Dim Fila_Actual As Integer
    Dim Columna_Actual As Integer
    ''' <summary>
    ''' Index of the first visible grid row. DataGrid1_Scroll adds each scroll delta to it, and it
    ''' is reset to 0 after a reload or a sort. Posicionar_Celda subtracts it when measuring row
    ''' offsets.
    ''' </summary>
    Dim TopRow As Integer
    Dim Fila2_Actual As Integer
    Dim Columna2_Actual As Integer
    Dim TopRow2 As Integer
    Dim Fila_Combo, Columna_Combo As Integer
    ''' <summary>
    ''' Sw_Cargando is True only while Load runs, so the site handler and Configurar_Columnas do
    ''' nothing until the timer fires. Sw_Cargando2 is True while a site change refills ComboBox3,
    ''' so ComboBox3's handler does not start a second reload.
    ''' </summary>
    Dim Sw_Cargando, Sw_Cargando2 As Boolean
    ''' <summary>
    ''' Bloque_Completo holds the 3008-character tag image (47 blocks of 64) that Grabar reads and
    ''' Montar_Bloque patches. Grabar also uses it for the 64-byte block 387. BloqueTag carries
    ''' blocks 6, 435 and 7 while they are edited.
    ''' </summary>
    Dim Bloque_Completo, Bloque, BloqueTag As String
    ''' <summary>
    ''' Raised while Configurar_Columnas rebuilds the grid. Without it, the CheckBox handlers would
    ''' fire when the reload unchecks them and overwrite whole grid columns.
    ''' </summary>
    Dim Sw_Cargando_Lineas As Boolean

    Public Shared Property DefInstance() As Ctrl053
        Get
            ' Creates a fresh form when none exists or the last one was closed and disposed, so
            ' callers never receive a disposed instance.
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New Ctrl053()
                m_InitializingDefInstance = False
            End If
            DefInstance = m_vb6FormDefInstance
        End Get
        Set(ByVal Value As Ctrl053)
            m_vb6FormDefInstance = Value
        End Set
    End Property

    ''' <summary>
    ''' The timer is stopped first so a pending first-load tick cannot start a device read while the
    ''' form closes. Grabar asks the user to confirm before it writes anything.
    ''' </summary>
    Private Sub Ctrl053_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Timer1.Enabled = False
        If SwCambio Then Grabar()
    End Sub

    ''' <summary>
    ''' Load only fills captions and lookup lists. The slow device read is deferred to Timer1, which
    ''' fires after 100 ms, so the form can appear first.
    ''' </summary>
    Private Sub Ctrl053_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        Sw_Cargando = True
        Sw_Cargando2 = False

        ' Captions come from Cargar_Idioma and Mensaje, keyed by a form name and a control or
        ' message number. Several captions reuse entries stored under other forms' names.
        Text = Cargar_Idioma(Me.Name, Me.Name)

        ToolTip1.SetToolTip(Command3, Cargar_Idioma("Ctrl009", "Toolbar1(6)"))
        ToolTip1.SetToolTip(Command2, Cargar_Idioma("Ctrl009", "Command8"))
        ToolTip1.SetToolTip(Button4, Replace(Cargar_Idioma("Ctrl011", "label1(1)"), ":", ""))

        Label1.Text = Mensaje("Ctrl063", 21) & ":"
        Label2.Text = Cargar_Idioma(Me.Name, "label2(1)")

        Label3.Text = Cargar_Idioma("Ctrl040", "label2")
        Label4.Text = Cargar_Idioma("Ctrl040", "label3")
        Label5.Text = Cargar_Idioma("Ctrl040", "label4")
        Label6.Text = Cargar_Idioma("Ctrl040", "label5")
        Label7.Text = Cargar_Idioma("Ctrl053", "label3")

        Label8.Text = Mensaje("Ctrl053", 40)
        Label9.Text = Mensaje("Ctrl053", 41)
        Label10.Text = Mensaje("Ctrl053", 42)
        Label11.Text = Mensaje("Ctrl053", 43)
        Label12.Text = Cargar_Idioma("Ctrl069", "RE")

        Label19.Text = Mensaje("Ctrl006", 10)
        Label18.Text = Mensaje("Ctrl006", 11)
        Label17.Text = Mensaje("Ctrl006", 12)
        Label16.Text = Mensaje("Ctrl006", 13)
        Label15.Text = Mensaje("Ctrl006", 14)
        Label14.Text = Mensaje("Ctrl006", 15)
        Label13.Text = Mensaje("Ctrl006", 16)

        ' Drops a trailing colon from the captions reused from Ctrl040. For example, "Name:"
        ' becomes "Name", because these labels sit above columns rather than beside fields.
        If Mid(Label3.Text, Len(Label3.Text), 1) = ":" Then Label3.Text = Mid(Label3.Text, 1, Len(Label3.Text) - 1)
        If Mid(Label4.Text, Len(Label4.Text), 1) = ":" Then Label4.Text = Mid(Label4.Text, 1, Len(Label4.Text) - 1)
        If Mid(Label5.Text, Len(Label5.Text), 1) = ":" Then Label5.Text = Mid(Label5.Text, 1, Len(Label5.Text) - 1)
        If Mid(Label6.Text, Len(Label6.Text), 1) = ":" Then Label6.Text = Mid(Label6.Text, 1, Len(Label6.Text) - 1)

        Salir.Text = Cargar_Idioma("Ctrl001", "MAS")
        Archivo.Text = Cargar_Idioma("Ctrl001", "MA")

        ' Order matters here. Cargar_Perifericos runs before any site exists and leaves its lists
        ' empty, unless Cargar_Sitios later auto-selects a single site. Iniciar_Grid reads
        ' ComboBox3's group filter before Cargar_Grupos fills it.
        Cargar_Grados()
        Cargar_Dias()
        Cargar_Perifericos()
        Iniciar_Grid()
        Cargar_Sitios()
        Cargar_Grupos()
        Cargar_Tag()

        ' Sw_Cargando is cleared before the timer starts so the tick's Configurar_Columnas can
        ' run. SwCambio is reset because Cargar_Grados setting ComboBox1's index fires that
        ' combo's handler, which sets it to True.
        Sw_Cargando = False
        Timer1.Interval = 100
        Timer1.Enabled = True
        SwCambio = False
    End Sub

    ''' <summary>
    ''' The three grade entries make ComboBox1.SelectedIndex (0–2) the stored value. Grabar saves
    ''' that index to FZones.xGrade and to byte 59 of device block 387.
    ''' </summary>
    Private Sub Cargar_Grados()
        ComboBox1.Items.Clear()
        ComboBox1.Items.Add(Mensaje(Me.Name, 31))
        ComboBox1.Items.Add(Mensaje(Me.Name, 32))
        ComboBox1.Items.Add(Mensaje(Me.Name, 33))
        ComboBox1.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Fills ComboBox14 with a message entry followed by numbers 1–8, so index n selects number n.
    ''' ComboBox13 gets a message entry followed by the site's doors as "door - description".
    ''' ComboBox14 is cleared before the site check, but ComboBox13 only after it.
    ''' </summary>
    Private Sub Cargar_Perifericos()
        ComboBox14.Items.Clear()

        If Valor(ComboBox2.Text) = 0 Then Exit Sub

        ComboBox14.Items.Add(Mensaje(Me.Name, 202))

        For I = 1 To 8
            ComboBox14.Items.Add(I)
        Next I

        ComboBox13.Items.Clear()
        ComboBox13.Items.Add(Mensaje(Me.Name, 202))

        Db.Open()

        ' Valor applied to the "site - name" entry supplies the site number for the filter, the
        ' same way it is used throughout this form.
        Criterio = "Select * from FDoor Where xSite = " & Valor(ComboBox2.Text) & " Order by xDoor "

        Da = New System.Data.OleDb.OleDbDataAdapter(Criterio, Db)

        FDoor.Clear()
        Da.SelectCommand.CommandText = Criterio
        Da.Fill(FDoor)

        For I = 0 To FDoor.Tables(0).Rows.Count - 1
            ComboBox13.Items.Add(Valor(Validar(FDoor.Tables(0).Rows(I).Item("xDoor"))) & " - " & Trim(Validar(FDoor.Tables(0).Rows(I).Item("xDescription"))))
        Next i

        Db.Close()

        ' Index 0 is the message entry in both lists. Configurar_Columnas later selects the real
        ' door and number read from block 435.
        ComboBox13.SelectedIndex = 0
        ComboBox14.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' The hour lists (00–23) and minute lists (00–59) make each SelectedIndex equal the hour or
    ''' minute value. ComboBox10 has a blank entry followed by days 01–31, and ComboBox11 a message
    ''' entry followed by twelve months, so their indexes equal the day and month numbers, with 0
    ''' meaning unset.
    ''' </summary>
    Private Sub Cargar_Dias()
        Dim I As Integer

        ComboBox5.Items.Clear()
        ComboBox6.Items.Clear()
        ComboBox8.Items.Clear()
        ComboBox9.Items.Clear()
        ComboBox10.Items.Clear()
        ComboBox11.Items.Clear()

        ComboBox10.Items.Add("")
        ComboBox11.Items.Add(Mensaje("Ctrl048", 102))

        For I = 0 To 23
            ComboBox5.Items.Add(Format(I, "00") & " h ")
            ComboBox8.Items.Add(Format(I, "00") & " h ")
        Next I

        For I = 0 To 59
            ComboBox6.Items.Add(Format(I, "00") & " ' ")
            ComboBox9.Items.Add(Format(I, "00") & " ' ")
        Next I

        For I = 1 To 31
            ComboBox10.Items.Add(Format(I, "00"))
        Next I

        For I = 1 To 12
            ComboBox11.Items.Add(Mensaje(Me.Name, 80 + I))
        Next I
        ComboBox11.SelectedIndex = 0

        ' Weekday boxes start unchecked. Configurar_Columnas sets them from byte 50 of block 6.
        chk01.Checked = False
        chk02.Checked = False
        chk03.Checked = False
        chk04.Checked = False
        chk05.Checked = False
        chk06.Checked = False
        chk07.Checked = False
    End Sub

    ''' <summary>
    ''' Fills both tag pickers, ComboBox4 and ComboBox12, with the same "tag - name" list after an
    ''' index-0 message entry.
    ''' </summary>
    Private Sub Cargar_Tag()
        Dim Db As New System.Data.OleDb.OleDbConnection(CONEXIONMDB)
        Dim Da As New System.Data.OleDb.OleDbDataAdapter
        Dim FTag As New DataSet
        Dim I As Integer
        Dim Criterio As String

        ComboBox4.Items.Clear()
        ComboBox4.Items.Add(Mensaje(Me.Name, 202))
        ComboBox12.Items.Clear()
        ComboBox12.Items.Add(Mensaje(Me.Name, 202))

        Db.Open()

        Criterio = "Select * from FTag "
        ' Keeps rows whose trimmed xName is non-empty, or whose xId differs from 'FFFFFFFF'.
        ' Ordering by xTag keeps both lists sorted by tag number.
        Criterio = Criterio & " Where ((trim(xName) <> '' and Not IsNull(xName)) or xId <> 'FFFFFFFF')"
        Criterio = Criterio & " Order by xTag "

        Da = New System.Data.OleDb.OleDbDataAdapter(Criterio, Db)

        FTag.Clear()
        Da.SelectCommand.CommandText = Criterio
        Da.Fill(FTag)

        For I = 0 To FTag.Tables(0).Rows.Count - 1
            ComboBox4.Items.Add(Valor(Validar(FTag.Tables(0).Rows(I).Item("xTag"))) & " - " & Trim(Validar(FTag.Tables(0).Rows(I).Item("xName"))))
            ComboBox12.Items.Add(Valor(Validar(FTag.Tables(0).Rows(I).Item("xTag"))) & " - " & Trim(Validar(FTag.Tables(0).Rows(I).Item("xName"))))
        Next I

        Db.Close()

        ComboBox4.SelectedIndex = 0
        ComboBox12.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Lists every site. With exactly one site, it is selected and its groups and doors are loaded
    ''' here, because the ComboBox2 handler returns early while Sw_Cargando is True during Load.
    ''' </summary>
    Private Sub Cargar_Sitios()
        Dim Db As New System.Data.OleDb.OleDbConnection(CONEXIONMDB)
        Dim Da As New System.Data.OleDb.OleDbDataAdapter
        Dim FSites As New DataSet
        Dim I As Integer
        Dim Criterio As String

        ComboBox2.Items.Clear()

        Db.Open()

        Criterio = "Select * from FSites Order by xSite "

        Da = New System.Data.OleDb.OleDbDataAdapter(Criterio, Db)

        FSites.Clear()
        Da.SelectCommand.CommandText = Criterio
        Da.Fill(FSites)

        For I = 0 To FSites.Tables(0).Rows.Count - 1
            ComboBox2.Items.Add(Valor(Validar(FSites.Tables(0).Rows(I).Item("xSite"))) & " - " & Trim(Validar(FSites.Tables(0).Rows(I).Item("xName"))))
        Next I

        Db.Close()

        If FSites.Tables(0).Rows.Count = 1 Then
            ComboBox2.SelectedIndex = 0
            Cargar_Grupos()
            Cargar_Perifericos()
        End If
    End Sub

    ''' <summary>
    ''' ComboBox3 starts with a blank entry, meaning no group filter, followed by the site's groups.
    ''' With no site selected, only that blank entry remains.
    ''' </summary>
    Private Sub Cargar_Grupos()
        Dim Db As New System.Data.OleDb.OleDbConnection(CONEXIONMDB)
        Dim Da As New System.Data.OleDb.OleDbDataAdapter
        Dim FGroups As New DataSet
        Dim I As Integer
        Dim Criterio As String

        ComboBox3.Items.Clear()
        ComboBox3.Items.Add("")

        If Valor(ComboBox2.Text) = 0 Then Exit Sub

        Db.Open()

        Criterio = "Select * from FGroups Where xSite = " & Valor(ComboBox2.Text) & " Order by xGroups "

        Da = New System.Data.OleDb.OleDbDataAdapter(Criterio, Db)

        FGroups.Clear()
        Da.SelectCommand.CommandText = Criterio
        Da.Fill(FGroups)

        For I = 0 To FGroups.Tables(0).Rows.Count - 1
            ComboBox3.Items.Add(Valor(Validar(FGroups.Tables(0).Rows(I).Item("xGroups"))) & " - " & Trim(Validar(FGroups.Tables(0).Rows(I).Item("xName"))))
        Next I

        Db.Close()

        ' Selecting the blank first entry leaves the grid unfiltered by group until the user picks
        ' a group.
        If ComboBox3.Items.Count > 0 Then ComboBox3.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Rebuilds the grid rows from the database only. Each FTag record, filtered by ComboBox3's
    ''' group when one is chosen, gives a row with its tag number and name, and all eight checkbox
    ''' columns start unset. Columns 2–9 alternate entry and exit for four relays.
    ''' </summary>
    Private Sub Iniciar_Grid()
        Dim Db As New System.Data.OleDb.OleDbConnection(CONEXIONMDB)
        Dim Da As New System.Data.OleDb.OleDbDataAdapter
        Dim FTag As New DataSet
        Dim I As Integer
        Dim Criterio As String
        On Error GoTo Err_Renamed

        DataGrid1.Rows.Clear()

        DataGrid1.Columns(0).HeaderText = Mensaje("Ctrl043", 7)         'Ntag

        DataGrid1.Columns(1).HeaderText = Mensaje("Ctrl039", 9)     'Nom. Cred.

        DataGrid1.Columns(2).HeaderText = Mensaje(Me.Name, 34)     'R. Entrada 0
        DataGrid1.Columns(3).HeaderText = Mensaje(Me.Name, 35)     'R. Salida 0

        DataGrid1.Columns(4).HeaderText = Mensaje(Me.Name, 34)     'R. Entrada 1
        DataGrid1.Columns(5).HeaderText = Mensaje(Me.Name, 35)     'R. Salida 1

        DataGrid1.Columns(6).HeaderText = Mensaje(Me.Name, 34)     'R. Entrada 2
        DataGrid1.Columns(7).HeaderText = Mensaje(Me.Name, 35)     'R. Salida 2

        DataGrid1.Columns(8).HeaderText = Mensaje(Me.Name, 34)     'R. Entrada 3
        DataGrid1.Columns(9).HeaderText = Mensaje(Me.Name, 35)     'R. Salida 3

        DataGrid1.Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGrid1.Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        DataGrid1.Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        DataGrid1.Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        DataGrid1.Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        DataGrid1.Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        DataGrid1.Columns(6).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        DataGrid1.Columns(7).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        DataGrid1.Columns(8).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        DataGrid1.Columns(9).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

        ' CampoSort only records how far the method got, and the error handler appends it to the
        ' message. For example, "Process: 08" means the Fill call failed.
        Dim CampoSort As String = "05"

        CampoSort = "07"
        Db.Open()

        Criterio = "Select * from FTag Where 1 = 1 "

        If Valor(ComboBox3.Text) <> 0 Then
            Criterio = Criterio & " and xGroups = " & Valor(ComboBox3.Text)
        End If

        Criterio = Criterio & " Order by xTag "

        Da = New System.Data.OleDb.OleDbDataAdapter(Criterio, Db)

        FTag.Clear()
        Da.SelectCommand.CommandText = Criterio
        CampoSort = "08"
        Da.Fill(FTag)

        ' RowCount is set once to the record count instead of adding rows one by one. With no
        ' records, the grid stays empty after Rows.Clear.
        If FTag.Tables(0).Rows.Count > 0 Then
            DataGrid1.RowCount = FTag.Tables(0).Rows.Count
        End If

        CampoSort = "09"
        For I = 0 To FTag.Tables(0).Rows.Count - 1
            ' Me.Tag only serves as a temporary holder for the tag number written to column 0.
            Me.Tag = Valor(Validar(FTag.Tables(0).Rows(I).Item("xTag")))

            DataGrid1.Item(0, I).Value = Me.Tag
            DataGrid1.Item(1, I).Value = Trim(Validar(FTag.Tables(0).Rows(I).Item("xName")))
        Next I
        CampoSort = "10"
        Db.Close()

        SwCambio = False
        Exit Sub

Err_Renamed:
        Db.Close()
        Visualizar_Error("Ctrl053 - Iniciar Grid - Process: " & CampoSort)
    End Sub

    ''' <summary>
    ''' Main device read. It does nothing while Load runs. Otherwise it rebuilds the grid from the
    ''' database, then reads device blocks in sequence if a site is chosen and SW_CONECTADO is set.
    ''' Any Leer_Bloque result of "ERROR" jumps to Fin_Lectura, leaving the controls not yet reached
    ''' as they were.
    ''' </summary>
    Private Sub Configurar_Columnas()
        Dim Db As New System.Data.OleDb.OleDbConnection(CONEXIONMDB)
        Dim Da As New System.Data.OleDb.OleDbDataAdapter
        Dim Da2 As New System.Data.OleDb.OleDbDataAdapter
        Dim FTag As New DataSet
        Dim Filas As Integer
        Dim FDoors As New DataSet
        Dim Criterio As String
        Dim SW_Existe As Boolean
        Dim Col(7) As Integer
        Dim I, J As Integer
        Dim Numero As Double
        Dim UsuBorrado As String

        On Error GoTo Err_Renamed
        ' Raised before anything else, so unchecking CheckBox1–8 later in this method does not
        ' clear grid columns. It is lowered at the end of the normal path.
        Sw_Cargando_Lineas = True
        SwCambio = False
        If Sw_Cargando Then Exit Sub

        ' Col(k) counts the set flags in grid column k+2, so Col(0) is column 2 and Col(7) is
        ' column 9. A count of zero later resets the matching master checkbox.
        For I = 0 To 7
            Col(I) = 0
        Next I

        ' The grid is reset before the site check, so a blank site shows database rows with no
        ' flags.
        Iniciar_Grid()

        If Valor(ComboBox2.Text) = 0 Then Exit Sub

        Dim Dato, Datox As String
        Dim Campo As String = "01"

        Deshabilitar_Controles()

        Reloj(Me)

        Filas = -1

        Campo = "02"

        Campo = "11"

        If SW_CONECTADO = False Then
            Campo = "12"
            Flecha(Me)
            MsgBox(Mensaje(Me.Name, 3), MsgBoxStyle.Information, Me.Name)
        Else
            Barra.Minimum = 0
            ' 3055 is above the 3051 increments a full read makes: four single blocks, 47 tag
            ' blocks and 3000 tag positions.
            Barra.Maximum = 3055
            Barra.Value = 0
            Barra.Visible = True


            Campo = "13"
            Bloque = ""
            Dato = ""

            ' Buscar el grado del sitio
            Leer_Bloque(Valor(ComboBox2.Text), 387, Dato)

            Barra.Value = Barra.Value + 1

            If Trim(Dato) = "ERROR" Then GoTo Fin_Lectura

            Bloque = Bloque & Dato

            ' Byte 59 of block 387 holds the grade and is used directly as the ComboBox1 index.
            ' Grabar writes Chr(index) back to the same position.
            I = Pasar_Bits_A_Numero(Pasar_Ascii_a_8_Bits(Asc(Mid(Bloque, 59, 1))))

            ComboBox1.SelectedIndex = I

            Campo = "13x"
            Bloque = ""
            Dato = ""

            ' Buscar los datos del día de borrado antipassback
            Leer_Bloque(Valor(ComboBox2.Text), 6, Dato)

            Barra.Value = Barra.Value + 1

            If Trim(Dato) = "ERROR" Then GoTo Fin_Lectura

            ' Bytes 44 and 45 of block 6 are joined as one 16-bit string, with byte 44 first,
            ' matching how Grabar splits Pasar_Ascii_a_16_Bits. Zero means no tag, and ComboBox4
            ' is left unchanged.
            I = Pasar_Bits_A_Numero(Pasar_Ascii_a_8_Bits(Asc(Mid(Dato, 44, 1))) & _
                                    Pasar_Ascii_a_8_Bits(Asc(Mid(Dato, 45, 1))))


            If I <> 0 Then
                SW_Existe = False
                'buscamos si existe el usuario en el combo
                For J = 0 To ComboBox4.Items.Count - 1
                    ' Matches on the leading number of each "tag - name" entry. A tag missing from
                    ' the list, for example one excluded by Cargar_Tag's filter, is appended as a
                    ' bare number and selected.
                    If Valor(ComboBox4.Items(J)) = I Then
                        ComboBox4.SelectedIndex = J
                        SW_Existe = True
                        Exit For
                    End If
                Next J

                'si no existe, lo añadimos
                If SW_Existe = False Then
                    ComboBox4.Items.Add(I)
                    ComboBox4.SelectedIndex = ComboBox4.Items.Count - 1
                End If
            End If


            chk01.Checked = False
            chk02.Checked = False
            chk03.Checked = False
            chk04.Checked = False
            chk05.Checked = False
            chk06.Checked = False
            chk07.Checked = False


            ' The first bit of byte 50 is skipped, and the remaining seven map in order to
            ' chk01–chk07. Grabar writes a 0 into that first bit.
            Datox = Mid(Pasar_Ascii_a_8_Bits(Asc(Mid(Dato, 50, 1))), 2, 7)

            ' The hour and minute bytes hold one decimal digit per 4-bit half, and the two digits
            ' are joined as text. For example, halves 0001 and 0100 give "14", which becomes index
            ' 14 in ComboBox5 (items 00–23).
            UsuBorrado = ""
            'HORA DE BORRADO
            UsuBorrado = UsuBorrado & Pasar_Bits_A_Numero(Mid(Pasar_Ascii_a_8_Bits(Asc(Mid(Dato, 48, 1))), 1, 4))
            UsuBorrado = UsuBorrado & Pasar_Bits_A_Numero(Mid(Pasar_Ascii_a_8_Bits(Asc(Mid(Dato, 48, 1))), 5, 4))
            'MINUTOS DE BORRADO
            UsuBorrado = UsuBorrado & Pasar_Bits_A_Numero(Mid(Pasar_Ascii_a_8_Bits(Asc(Mid(Dato, 49, 1))), 1, 4))
            UsuBorrado = UsuBorrado & Pasar_Bits_A_Numero(Mid(Pasar_Ascii_a_8_Bits(Asc(Mid(Dato, 49, 1))), 5, 4))

            For I = 1 To 7
                If Mid(Datox, I, 1) = "1" Then
                    If I = 1 Then Me.chk01.Checked = True
                    If I = 2 Then Me.chk02.Checked = True
                    If I = 3 Then Me.chk03.Checked = True
                    If I = 4 Then Me.chk04.Checked = True
                    If I = 5 Then Me.chk05.Checked = True
                    If I = 6 Then Me.chk06.Checked = True
                    If I = 7 Then Me.chk07.Checked = True
                End If
            Next I

            ComboBox5.SelectedIndex = Valor(Mid(UsuBorrado, 1, 2))
            ComboBox6.SelectedIndex = Valor(Mid(UsuBorrado, 3, 2))


            ' Buscar el tag de antipassback
            Dim Direccion As Double = 435
            ' Block 435 holds the door and number used for the antipassback erase, in byte 13.
            Campo = "13x25"
            Bloque = ""
            Dato = ""

            Leer_Bloque(Valor(ComboBox2.Text), Direccion, Dato)

            Barra.Value = Barra.Value + 1

            If Trim(Dato) = "ERROR" Then GoTo Fin_Lectura

            Dim Door, Num As Double
            ' Byte 13 packs the number, minus one, into its first three bits and the door into its
            ' last five. For example, 010 00101 decodes to door 5 and number 2+1 = 3.
            Door = Pasar_Bits_A_Numero(Mid(Pasar_Ascii_a_8_Bits(Asc(Mid(Dato, 13, 1))), 4, 5))
            Num = Pasar_Bits_A_Numero(Mid(Pasar_Ascii_a_8_Bits(Asc(Mid(Dato, 13, 1))), 1, 3)) + 1


            SW_Existe = False
            ' Door 0 selects the index-0 message entry. Any other door is looked up by the leading
            ' number of the "door - description" entries and appended as a bare number if it is
            ' absent.
            If Door = 0 Then
                ComboBox13.SelectedIndex = 0
                SW_Existe = True
            Else
                ' buscamos si existe la puerta en el combo
                For J = 0 To ComboBox13.Items.Count - 1
                    If Valor(ComboBox13.Items(J)) = Door Then
                        ComboBox13.SelectedIndex = J
                        SW_Existe = True
                        Exit For
                    End If
                Next J
            End If

            'si no existe, lo añadimos
            If SW_Existe = False Then
                ComboBox13.Items.Add(Door)
                ComboBox13.SelectedIndex = ComboBox13.Items.Count - 1
            End If

            'solo seleccionamos el número
            If ComboBox14.Items.Count > 0 Then
                ' ComboBox14 index n is number n, so the decoded number is used directly as the
                ' index.
                ComboBox14.SelectedIndex = Num
            End If


            Campo = "13x2"
            Bloque = ""
            Dato = ""

            ' Buscar los días de borrado antipassback
            Leer_Bloque(Valor(ComboBox2.Text), 7, Dato)

            Barra.Value = Barra.Value + 1

            If Trim(Dato) = "ERROR" Then GoTo Fin_Lectura

            ' Bytes 5–6 of block 7 hold the second erase time in the same digit-per-half format.
            ' Byte 7 gives the day and byte 8 the month, each used directly as an index into
            ' ComboBox10 or ComboBox11, where 0 is the unset entry.
            UsuBorrado = ""
            'HORA DE BORRADO
            UsuBorrado = UsuBorrado & Pasar_Bits_A_Numero(Mid(Pasar_Ascii_a_8_Bits(Asc(Mid(Dato, 5, 1))), 1, 4))
            UsuBorrado = UsuBorrado & Pasar_Bits_A_Numero(Mid(Pasar_Ascii_a_8_Bits(Asc(Mid(Dato, 5, 1))), 5, 4))
            'MINUTOS DE BORRADO
            UsuBorrado = UsuBorrado & Pasar_Bits_A_Numero(Mid(Pasar_Ascii_a_8_Bits(Asc(Mid(Dato, 6, 1))), 1, 4))
            UsuBorrado = UsuBorrado & Pasar_Bits_A_Numero(Mid(Pasar_Ascii_a_8_Bits(Asc(Mid(Dato, 6, 1))), 5, 4))

            'FRECUENCIA DE BORRADO ANTIPASSBACK
            Numero = Valor(Pasar_Bits_A_Numero(Mid(Pasar_Ascii_a_8_Bits(Asc(Mid(Dato, 7, 1))), 1, 4)) & _
                           Pasar_Bits_A_Numero(Mid(Pasar_Ascii_a_8_Bits(Asc(Mid(Dato, 7, 1))), 5, 4)))

            Dim Num2 As Double
            Num2 = Valor(Pasar_Bits_A_Numero(Mid(Pasar_Ascii_a_8_Bits(Asc(Mid(Dato, 8, 1))), 1, 4)) & _
                           Pasar_Bits_A_Numero(Mid(Pasar_Ascii_a_8_Bits(Asc(Mid(Dato, 8, 1))), 5, 4)))

            ComboBox8.SelectedIndex = Valor(Mid(UsuBorrado, 1, 2))
            ComboBox9.SelectedIndex = Valor(Mid(UsuBorrado, 3, 2))
            ComboBox10.SelectedIndex = Numero
            ComboBox11.SelectedIndex = Num2

            Campo = "14"

            Bloque = ""
            ' Blocks 456–502 are concatenated into 47 × 64 = 3008 characters. Character n is the
            ' flag byte for tag n, for n from 1 to 3000.
            For I = 456 To 502
                Barra.Value = Barra.Value + 1
                Leer_Bloque(Valor(ComboBox2.Text), I, Dato)

                If Trim(Dato) = "ERROR" Then GoTo Fin_Lectura

                Bloque = Bloque & Dato
            Next I

            Filas = -1
            Campo = "15"
            For I = 1 To 3000
                Barra.Value = Barra.Value + 1

                Campo = "16 I: " & I
                Datox = Pasar_Ascii_a_8_Bits(Asc(Mid(Bloque, I, 1)))

                For J = 0 To DataGrid1.RowCount - 1
                    Campo = "16x I: " & I & " J: " & J
                    If Valor(Validar(DataGrid1.Item(0, J).Value)) = I Then GoTo Siguiente_I
                Next J

                Campo = "17 I: " & I

                ' A zero byte means no flags. Tags absent from the grid whose byte is clear
                ' therefore get no row.
                If Datox = "00000000" Then GoTo Siguiente_I2
                ' With a group filter active, each candidate tag is looked up in FTag, and a tag
                ' missing from the table counts as group 1. The row is added only when that group
                ' equals the chosen one.
                If Valor(ComboBox3.Text) <> 0 Then
                    'obtiene el grupo del tag correspondiente
                    Dim group As Integer
                    group = 1
                    Db.Open()
                    Criterio = "Select xGroups from FTag Where xTag = " & I

                    Da = New System.Data.OleDb.OleDbDataAdapter(Criterio, Db)

                    FTag.Clear()
                    Da.SelectCommand.CommandText = Criterio
                    Da.Fill(FTag)

                    If FTag.Tables(0).Rows.Count > 0 Then
                        group = FTag.Tables(0).Rows(0).Item("xGroups")
                    End If
                    Db.Close()
                    If group <> Valor(ComboBox3.Text) Then
                        GoTo Siguiente_I2
                    End If
                End If

                Filas = Filas + 1
                DataGrid1.RowCount = DataGrid1.RowCount + 1
                ' No row matched, so J equals the old RowCount, which is the index of the row just
                ' added by growing the grid. The tag number goes into that new last row, and its
                ' name column stays empty.
                DataGrid1.Item(0, J).Value = I
Siguiente_I:
                Campo = "18 I: " & I
                ' Bits 1–4 set the entry columns 2, 4, 6 and 8, and bits 5–8 set the exit columns
                ' 3, 5, 7 and 9. Montar_Bloque uses the same mapping in reverse. For example,
                ' "10000100" sets columns 2 and 5.
                If Mid(Datox, 1, 1) = "1" Then
                    DataGrid1.Item(2, J).Value = True
                    Col(0) = Col(0) + 1
                End If

                If Mid(Datox, 2, 1) = "1" Then
                    DataGrid1.Item(4, J).Value = True
                    Col(2) = Col(2) + 1
                End If

                If Mid(Datox, 3, 1) = "1" Then
                    DataGrid1.Item(6, J).Value = True
                    Col(4) = Col(4) + 1
                End If

                If Mid(Datox, 4, 1) = "1" Then
                    DataGrid1.Item(8, J).Value = True
                    Col(6) = Col(6) + 1
                End If

                If Mid(Datox, 5, 1) = "1" Then
                    DataGrid1.Item(3, J).Value = True
                    Col(1) = Col(1) + 1
                End If

                If Mid(Datox, 6, 1) = "1" Then
                    DataGrid1.Item(5, J).Value = True
                    Col(3) = Col(3) + 1
                End If

                If Mid(Datox, 7, 1) = "1" Then
                    DataGrid1.Item(7, J).Value = True
                    Col(5) = Col(5) + 1
                End If

                If Mid(Datox, 8, 1) = "1" Then
                    DataGrid1.Item(9, J).Value = True
                    Col(7) = Col(7) + 1
                End If

Siguiente_I2:
                Campo = "19 I: " & I
            Next I

            ' A master checkbox is forced to plain unchecked only when no row has its column set.
            ' Since Sw_Cargando_Lineas is still True, unchecking it does not touch the grid.
            If Col(0) = 0 Then
                CheckBox1.ThreeState = False
                CheckBox1.Checked = False
            End If

            If Col(1) = 0 Then
                CheckBox2.ThreeState = False
                CheckBox2.Checked = False
            End If

            If Col(2) = 0 Then
                CheckBox3.ThreeState = False
                CheckBox3.Checked = False
            End If

            If Col(3) = 0 Then
                CheckBox4.ThreeState = False
                CheckBox4.Checked = False
            End If

            If Col(4) = 0 Then
                CheckBox5.ThreeState = False
                CheckBox5.Checked = False
            End If

            If Col(5) = 0 Then
                CheckBox6.ThreeState = False
                CheckBox6.Checked = False
            End If

            If Col(6) = 0 Then
                CheckBox7.ThreeState = False
                CheckBox7.Checked = False
            End If

            If Col(7) = 0 Then
                CheckBox8.ThreeState = False
                CheckBox8.Checked = False
            End If
' Every "ERROR" jump lands here, inside the connected branch, and hides the bar. Controls filled
' before the failed block keep their new values.
Fin_Lectura:
            Barra.Visible = False
        End If

        Campo = "20"
        Flecha(Me)
        Campo = "21"
        ' Puts the current cell on the first row's name column so the scroll and focus handlers
        ' start from a known cell.
        If DataGrid1.Rows.Count > 0 Then DataGrid1.CurrentCell = DataGrid1.Rows(0).Cells(1)
        Campo = "22"
        TopRow = 0
        Campo = "23"
        Habilitar_Controles()
        Sw_Cargando_Lineas = False
        SwCambio = False
        Exit Sub

' On an exception the buttons are re-enabled, and Campo names the step that failed, such as "16x
' I: 120 J: 4" inside the tag loop.
Err_Renamed:
        Habilitar_Controles()
        Visualizar_Error("Ctrl053 - Config. Cols. - Process: " & Campo)
    End Sub

    Private Sub Salir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Salir.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Saves after the user confirms. Each device block is read fresh and only the form's bytes are
    ''' replaced before writing, so the rest of each block keeps its device contents. A read result
    ''' of "ERROR" or a set Error_Grabar_Datos stops at Fin_Grabar, leaving earlier writes in place
    ''' and SwCambio unchanged.
    ''' </summary>
    Private Sub Grabar()
        Dim I As Integer
        Dim Datox, Datoy, Datoz As String
        Dim Dia, Mes As String
        Dim Cmd As OleDb.OleDbCommand
        Dim Numero As Double
        Dim Registro As Double
        On Error GoTo Err_Renamed
        Dim Campo As String = "01"

        'Grabamos el grado, tiempo antipassback
        If MsgBox(Mensaje("General", 105), MsgBoxStyle.Question + MsgBoxStyle.YesNo, Me.Text) = MsgBoxResult.No Then Exit Sub

        ' Without a device connection nothing is written, not even the database grade.
        If SW_CONECTADO = False Then
            Flecha(Me)
            MsgBox(Mensaje(Me.Name, 3), MsgBoxStyle.Information, Me.Name)
            Exit Sub
        End If

        Deshabilitar_Controles()

        Db.Open()

        ' The grade index is saved to FZones for the site before any device write, so the database
        ' is updated even if a later device step fails.
        Criterio = "Update FZones Set xGrade = " & ComboBox1.SelectedIndex _
                & " Where xSite = " & Valor(ComboBox2.Text)

        Cmd = New System.Data.OleDb.OleDbCommand(Criterio, Db)

        Registro = Cmd.ExecuteNonQuery

        Db.Close()

        Campo = "02"
        Bloque_Completo = ""
        Bloque = ""
        ' Buscar el grado del sitio
        Leer_Bloque(Valor(ComboBox2.Text), 387, Bloque)

        If Trim(Bloque) = "ERROR" Then GoTo Fin_Grabar

        Bloque_Completo = Bloque_Completo & Bloque

        ' Keeps bytes 1–58, puts the grade index at byte 59 and keeps bytes 60–64, giving a
        ' 64-character block.
        Bloque_Completo = Mid(Bloque_Completo, 1, 58) & Chr(ComboBox1.SelectedIndex) & Mid(Bloque_Completo, 60, 5)

        Grabar_Bloque(Valor(ComboBox2.Text), 387, Bloque_Completo)

        If Error_Grabar_Datos Then GoTo Fin_Grabar

        Campo = "03"
        Bloque_Completo = ""
        Bloque = ""
        ' The tag image is read from the device first. Tags without a grid row then keep their
        ' current device flags, and only grid rows overwrite their own byte.
        For I = 456 To 502
            Leer_Bloque(Valor(ComboBox2.Text), I, Bloque)

            If Trim(Bloque) = "ERROR" Then GoTo Fin_Grabar

            Bloque_Completo = Bloque_Completo & Bloque
        Next I

        'grupo elegido
        Dim grupo As Double = 0
        grupo = Valor(ComboBox3.Text)


        Barra.Minimum = 0
        Barra.Maximum = DataGrid1.RowCount
        Barra.Value = 0
        Barra.Visible = True

        Campo = "04"
        For I = 0 To DataGrid1.RowCount - 1

            Campo = "05 I:" & I
            Barra.Value = Barra.Value + 1

            Campo = "06 I:" & I
            ' Rows whose tag number is 0 or blank are skipped.
            If Valor(Validar(DataGrid1.Item(0, I).Value)) <> 0 Then
                Campo = "07 I:" & I
                Montar_Bloque(Valor(DataGrid1.Item(0, I).Value), I)

            End If
        Next I
        Campo = "09"
        ' grabo los bloques 3000 tags
        For I = 0 To 46
            Grabar_Bloque(Valor(ComboBox2.Text), I + 456, Mid(Bloque_Completo, (I * 64) + 1, 64))

            If Error_Grabar_Datos Then GoTo Fin_Grabar
        Next I

        Dim Direccion As Double
        'tag y usuario borrado antipassback
        Campo = "10"
        BloqueTag = ""
        'usuario
        Leer_Bloque(Valor(ComboBox2.Text), 6, BloqueTag)

        If Trim(BloqueTag) = "ERROR" Then GoTo Fin_Grabar

        ' The tag number from ComboBox4 becomes a 16-bit string whose first 8 bits go to byte 44
        ' and last 8 bits to byte 45, matching the read in Configurar_Columnas.
        Numero = Valor(ComboBox4.Text)
        Datox = Pasar_Ascii_a_16_Bits(Numero)

        ' Keeps bytes 1–43, replaces bytes 44–45 and keeps the rest from byte 46.
        BloqueTag = Mid(BloqueTag, 1, 43) _
                    & Chr(Pasar_Bits_A_Numero(Mid(Datox, 1, 8))) _
                    & Chr(Pasar_Bits_A_Numero(Mid(Datox, 9, 8))) _
                    & Mid(BloqueTag, 46, Len(BloqueTag))

        Grabar_Bloque(Valor(ComboBox2.Text), 6, BloqueTag)

        If Error_Grabar_Datos Then GoTo Fin_Grabar

        Direccion = 435
        Campo = "13x002"
        BloqueTag = ""
        'puerta de borrado antipass y relé
        Leer_Bloque(Valor(ComboBox2.Text), Direccion, BloqueTag)

        If Trim(BloqueTag) = "ERROR" Then GoTo Fin_Grabar

        Dim Num As Double
        Dim Puerta As Double

        Puerta = Valor(ComboBox13.Text)
        Num = Valor(ComboBox14.Text)

        Datox = "00000000"

        ' Only the last three bits of number-1 and the last five bits of the door are kept. For
        ' example, number 3 and door 5 give 010 + 00101 = 01000101, which Configurar_Columnas
        ' decodes back to 3 and 5.
        Datoy = Mid(Pasar_Ascii_a_8_Bits(Num - 1), 6, 3)
        Datoy = Datoy & Mid(Pasar_Ascii_a_8_Bits(Puerta), 4, 5)


        ' Keeps bytes 1–12, replaces byte 13 and keeps the rest from byte 14.
        BloqueTag = Mid(BloqueTag, 1, 12) _
                    & Chr(Pasar_Bits_A_Numero(Datoy)) _
                    & Mid(BloqueTag, 14, Len(BloqueTag))

        Grabar_Bloque(Valor(ComboBox2.Text), Direccion, BloqueTag)

        If Error_Grabar_Datos Then GoTo Fin_Grabar

        Campo = "12"

        'grabación del día de la semana
        Bloque = "0000000"

        ' Each checked box sets one of seven positions from left to right, starting with chk01,
        ' leaving the others 0. The leading 0 then makes up the eight bits written to byte 50.
        If Me.chk01.Checked = True Then Bloque = "1" & Mid(Bloque, 2, 6)
        If Me.chk02.Checked = True Then Bloque = Mid(Bloque, 1, 1) & "1" & Mid(Bloque, 3, 5)
        If Me.chk03.Checked = True Then Bloque = Mid(Bloque, 1, 2) & "1" & Mid(Bloque, 4, 4)
        If Me.chk04.Checked = True Then Bloque = Mid(Bloque, 1, 3) & "1" & Mid(Bloque, 5, 3)
        If Me.chk05.Checked = True Then Bloque = Mid(Bloque, 1, 4) & "1" & Mid(Bloque, 6, 2)
        If Me.chk06.Checked = True Then Bloque = Mid(Bloque, 1, 5) & "1" & Mid(Bloque, 7, 1)
        If Me.chk07.Checked = True Then Bloque = Mid(Bloque, 1, 6) & "1"

        ' The erase time is built next as four digits; for example, 07 and 30 give "0730", and
        ' each pair is packed as two 4-bit digits into one byte.
        Bloque = "0" & Bloque

        'grabación de la hora de borrado
        Datoz = Format(Valor(ComboBox5.Text), "00") & Format(Valor(ComboBox6.Text), "00")

        Campo = "13"
        ' Block 6 is read again instead of reusing the earlier copy, so the tag bytes 44–45 just
        ' written are part of the block being patched.
        BloqueTag = ""
        'datos del día de la semana

        Leer_Bloque(Valor(ComboBox2.Text), 6, BloqueTag)

        If Trim(BloqueTag) = "ERROR" Then GoTo Fin_Grabar

        'borrado antipassback
        'Byte 48 datos de la semana y fecha de borrado
        Me.BloqueTag = Mid(BloqueTag, 1, 47) _
                    & Chr(Pasar_Bits_A_Numero(Pasar_Ascii_a_4_Bits(Valor(Mid(Datoz, 1, 1))) & _
                                              Pasar_Ascii_a_4_Bits(Valor(Mid(Datoz, 2, 1))))) _
                    & Chr(Pasar_Bits_A_Numero(Pasar_Ascii_a_4_Bits(Valor(Mid(Datoz, 3, 1))) & _
                                              Pasar_Ascii_a_4_Bits(Valor(Mid(Datoz, 4, 1))))) _
                    & Chr(Pasar_Bits_A_Numero(Bloque)) _
                    & Mid(BloqueTag, 51, Len(BloqueTag))

        ' The block written here keeps bytes 1–47 and 51 onward. Byte 48 now holds the hour, byte
        ' 49 the minute and byte 50 the weekdays.
        Grabar_Bloque(Valor(ComboBox2.Text), 6, BloqueTag)

        If Error_Grabar_Datos Then GoTo Fin_Grabar

        'grabación de la frecuencia de borrado de antipassback
        Campo = "14"
        'frecuencia
        Datoz = Format(Valor(ComboBox8.Text), "00") & Format(Valor(ComboBox9.Text), "00")
        ' The day comes from the item text, so the blank entry gives 00. The month comes from the
        ' index: 00 for the unset entry, otherwise 01–12.
        Dia = Format(Valor(ComboBox10.Text), "00")

        Mes = "00"
        If ComboBox11.SelectedIndex > 0 Then
            Mes = Format(ComboBox11.SelectedIndex, "00")
        End If

        Campo = "15"
        BloqueTag = ""
        Leer_Bloque(Valor(ComboBox2.Text), 7, BloqueTag)

        If Trim(BloqueTag) = "ERROR" Then GoTo Fin_Grabar

        ' Bytes 5–6 of block 7 receive the second erase time in the same digit-per-half format.
        BloqueTag = Mid(BloqueTag, 1, 4) & _
                    Chr(Pasar_Bits_A_Numero(Pasar_Ascii_a_4_Bits(Valor(Mid(Datoz, 1, 1))) & _
                                            Pasar_Ascii_a_4_Bits(Valor(Mid(Datoz, 2, 1))))) & _
                    Chr(Pasar_Bits_A_Numero(Pasar_Ascii_a_4_Bits(Valor(Mid(Datoz, 3, 1))) & _
                                            Pasar_Ascii_a_4_Bits(Valor(Mid(Datoz, 4, 1))))) & _
                    Mid(BloqueTag, 7, Len(BloqueTag))


        ' Bytes 7–8 receive the day and month, each as two decimal digits in 4-bit halves. For
        ' example, day 15 becomes the halves 0001 and 0101.
        BloqueTag = Mid(BloqueTag, 1, 6) & _
                    Chr(Pasar_Bits_A_Numero(Pasar_Ascii_a_4_Bits(Valor(Mid(Dia, 1, 1))) & _
                                            Pasar_Ascii_a_4_Bits(Valor(Mid(Dia, 2, 1))))) & _
                      Chr(Pasar_Bits_A_Numero(Pasar_Ascii_a_4_Bits(Valor(Mid(Mes, 1, 1))) & _
                                            Pasar_Ascii_a_4_Bits(Valor(Mid(Mes, 2, 1))))) & _
                    Mid(BloqueTag, 9, Len(BloqueTag))


        Grabar_Bloque(Valor(ComboBox2.Text), 7, BloqueTag)

        If Error_Grabar_Datos Then GoTo Fin_Grabar
        ' SwCambio is cleared only after every write has succeeded.
        SwCambio = False
        MsgBox(Mensaje(Me.Name, 103), MsgBoxStyle.Information, Me.Name)

Fin_Grabar:
        Barra.Visible = False
        Habilitar_Controles()
        Exit Sub

' On an exception the form-level connection is closed before the buttons are re-enabled and the
' step is reported.
Err_Renamed:
        Db.Close()
        Habilitar_Controles()
        Visualizar_Error("Ctrl053 - Grab. - Process: " & Campo)
    End Sub

    ''' <summary>
    ''' Builds the flag byte for one grid row and stores it at character NTag of Bloque_Completo.
    ''' The entry columns 2, 4, 6 and 8 map to bits 1–4, and the exit columns 3, 5, 7 and 9 to bits
    ''' 5–8.
    ''' </summary>
    Private Sub Montar_Bloque(ByVal NTag As Integer, ByVal Fila As Integer)
        Dim I As Integer

        Dim Dato As String

        Dato = "00000000"

        If DataGrid1.Item(2, Fila).Value = True Then Dato = "1" & Mid(Dato, 2, 7)
        If DataGrid1.Item(4, Fila).Value = True Then Dato = Mid(Dato, 1, 1) & "1" & Mid(Dato, 3, 6)
        If DataGrid1.Item(6, Fila).Value = True Then Dato = Mid(Dato, 1, 2) & "1" & Mid(Dato, 4, 5)
        If DataGrid1.Item(8, Fila).Value = True Then Dato = Mid(Dato, 1, 3) & "1" & Mid(Dato, 5, 4)
        If DataGrid1.Item(3, Fila).Value = True Then Dato = Mid(Dato, 1, 4) & "1" & Mid(Dato, 6, 3)
        If DataGrid1.Item(5, Fila).Value = True Then Dato = Mid(Dato, 1, 5) & "1" & Mid(Dato, 7, 2)
        If DataGrid1.Item(7, Fila).Value = True Then Dato = Mid(Dato, 1, 6) & "1" & Mid(Dato, 8, 1)
        If DataGrid1.Item(9, Fila).Value = True Then Dato = Mid(Dato, 1, 7) & "1"

        I = NTag

        ' Replaces a single character, leaving the image length unchanged. For NTag = 1 the prefix
        ' is empty, the new character comes first, and characters 2 onward follow unchanged.
        Bloque_Completo = Mid(Bloque_Completo, 1, I - 1) & Chr(Pasar_Bits_A_Numero(Dato)) & Mid(Bloque_Completo, I + 1, Len(Bloque_Completo) - I)
    End Sub

    ''' <summary>
    ''' Stores the current cell in Fila_Actual and Columna_Actual only when its column is 1–5.
    ''' Otherwise Fila_Combo and Columna_Combo stay at -1.
    ''' </summary>
    Private Sub Posicionar_Celda()
        Dim X, Y As Integer
        Dim Xs, Ys As Double
        Dim I As Integer
        Fila_Combo = -1
        Columna_Combo = -1

        Y = DataGrid1.CurrentCellAddress.Y
        X = DataGrid1.CurrentCellAddress.X

        ' The earlier reads of CurrentCellAddress do not depend on a current cell. The indexes are
        ' re-read from CurrentCell only after this check.
        If DataGrid1.CurrentCell Is Nothing Then Exit Sub
        Y = DataGrid1.CurrentCell.RowIndex
        X = DataGrid1.CurrentCell.ColumnIndex

        If X = 0 Then Exit Sub
        If X > 5 Then Exit Sub

        Columna_Actual = X
        Fila_Actual = Y
        Fila_Combo = Fila_Actual

        Columna_Combo = Columna_Actual

        ' Xs adds the widths of the columns left of the cell, and Ys adds row heights for the rows
        ' between TopRow and the cell.
        Xs = DataGrid1.Left

        Ys = DataGrid1.Top + DataGrid1.ColumnHeadersHeight

        For I = 0 To X - 1
            Xs = Xs + DataGrid1.Item(I, 0).Size.Width

        Next I

        For I = 0 To Y - TopRow - 1
            Ys = Ys + DataGrid1.Item(0, I).Size.Height

        Next I
    End Sub

    Private Sub DataGrid1_Gotfocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGrid1.GotFocus

        Posicionar_Celda()
    End Sub

    Private Sub DataGrid1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGrid1.MouseUp
        ' Ignores releases in the top 20 pixels and any button other than left. A left click on a
        ' cell in columns 2–9 toggles its value.
        If e.Y <= 20 Then Exit Sub

        If e.Button <> System.Windows.Forms.MouseButtons.Left Then Exit Sub
        If DataGrid1.HitTest(e.X, e.Y).Type = DataGridViewHitTestType.Cell And DataGrid1.CurrentCellAddress.X >= 2 And DataGrid1.CurrentCellAddress.X <= 9 Then
            If DataGrid1.Item(DataGrid1.CurrentCellAddress.X, DataGrid1.CurrentCellAddress.Y).Value = True Then
                DataGrid1.Item(DataGrid1.CurrentCellAddress.X, DataGrid1.CurrentCellAddress.Y).Value = False
            Else
                DataGrid1.Item(DataGrid1.CurrentCellAddress.X, DataGrid1.CurrentCellAddress.Y).Value = True
            End If
        End If
        ' Any left release below that strip marks the form as changed, even outside the checkbox
        ' columns.
        SwCambio = True
    End Sub

    Private Sub DataGrid1_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles DataGrid1.Scroll
        On Error GoTo Err_Renamed
        ' TopRow follows the scroll by the difference between the new and old values. Restoring
        ' the current cell keeps the stored row and column selected, and any error is ignored.
        TopRow = TopRow + e.NewValue - e.OldValue
        DataGrid1.CurrentCell = DataGrid1.Rows(Fila_Actual).Cells(Columna_Actual)
        Exit Sub

Err_Renamed:
    End Sub

    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged

        ' During Load the site lists are handled by Cargar_Sitios instead.
        If Sw_Cargando Then Exit Sub
        ' Cargar_Grupos resets ComboBox3, and this flag keeps that combo's handler from starting a
        ' second device read before Configurar_Columnas runs here.
        Sw_Cargando2 = True
        Cargar_Grupos()
        Cargar_Perifericos()
        Configurar_Columnas()
        Sw_Cargando2 = False
    End Sub

    ''' <summary>
    ''' Habilitar_Controles and Deshabilitar_Controles bracket device reads and writes, so the save,
    ''' close and settings buttons cannot be pressed mid-operation.
    ''' </summary>
    Private Sub Habilitar_Controles()
        Command3.Enabled = True
        Command2.Enabled = True
        Button4.Enabled = True
    End Sub

    Private Sub Deshabilitar_Controles()
        Command3.Enabled = False
        Command2.Enabled = False
        Button4.Enabled = False
    End Sub

    Private Sub ComboBox3_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox3.SelectedIndexChanged
        ' A user change of group filter re-reads the device and rebuilds the grid for that group.
        If Sw_Cargando2 Then Exit Sub
        SwCambio = True
        Configurar_Columnas()

    End Sub

    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Disabled first so the tick runs Configurar_Columnas only once, as the deferred first
        ' load.
        Timer1.Enabled = False
        Configurar_Columnas()
    End Sub

    ''' <summary>
    ''' Master checkbox for grid column 2. It drops the indeterminate state and applies its checked
    ''' state to every row. CheckBox2–8 do the same for columns 3–9, and all are skipped while
    ''' Sw_Cargando_Lineas is set.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        If Sw_Cargando_Lineas Then Exit Sub
        CheckBox1.ThreeState = False
        For I = 0 To DataGrid1.RowCount - 1
            If CheckBox1.Checked = True Then
                DataGrid1.Item(2, I).Value = True
            Else
                DataGrid1.Item(2, I).Value = False
            End If
        Next I
    End Sub

    Private Sub CheckBox2_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox2.CheckedChanged
        If Sw_Cargando_Lineas Then Exit Sub
        CheckBox2.ThreeState = False
        For I = 0 To DataGrid1.RowCount - 1
            If CheckBox2.Checked = True Then
                DataGrid1.Item(3, I).Value = True
            Else
                DataGrid1.Item(3, I).Value = False
            End If
        Next I
    End Sub

    Private Sub CheckBox3_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox3.CheckedChanged
        If Sw_Cargando_Lineas Then Exit Sub
        CheckBox3.ThreeState = False
        For I = 0 To DataGrid1.RowCount - 1
            If CheckBox3.Checked = True Then
                DataGrid1.Item(4, I).Value = True
            Else
                DataGrid1.Item(4, I).Value = False
            End If
        Next I
    End Sub

    Private Sub CheckBox4_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox4.CheckedChanged
        If Sw_Cargando_Lineas Then Exit Sub
        CheckBox4.ThreeState = False
        For I = 0 To DataGrid1.RowCount - 1
            If CheckBox4.Checked = True Then
                DataGrid1.Item(5, I).Value = True
            Else
                DataGrid1.Item(5, I).Value = False
            End If
        Next I
    End Sub

    Private Sub CheckBox5_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox5.CheckedChanged
        If Sw_Cargando_Lineas Then Exit Sub
        CheckBox5.ThreeState = False
        For I = 0 To DataGrid1.RowCount - 1
            If CheckBox5.Checked = True Then
                DataGrid1.Item(6, I).Value = True
            Else
                DataGrid1.Item(6, I).Value = False
            End If
        Next I
    End Sub

    Private Sub CheckBox6_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox6.CheckedChanged
        If Sw_Cargando_Lineas Then Exit Sub
        CheckBox6.ThreeState = False
        For I = 0 To DataGrid1.RowCount - 1
            If CheckBox6.Checked = True Then
                DataGrid1.Item(7, I).Value = True
            Else
                DataGrid1.Item(7, I).Value = False
            End If
        Next I
    End Sub

    Private Sub CheckBox7_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox7.CheckedChanged
        If Sw_Cargando_Lineas Then Exit Sub
        CheckBox7.ThreeState = False
        For I = 0 To DataGrid1.RowCount - 1
            If CheckBox7.Checked = True Then
                DataGrid1.Item(8, I).Value = True
            Else
                DataGrid1.Item(8, I).Value = False
            End If
        Next I
    End Sub

    ''' <summary>
    ''' Controls column 9, the last exit column, which is bit 8 of each tag byte.
    ''' </summary>
    Private Sub CheckBox8_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox8.CheckedChanged
        If Sw_Cargando_Lineas Then Exit Sub
        CheckBox8.ThreeState = False
        For I = 0 To DataGrid1.RowCount - 1
            If CheckBox8.Checked = True Then
                DataGrid1.Item(9, I).Value = True
            Else
                DataGrid1.Item(9, I).Value = False
            End If
        Next I
    End Sub

    Private Sub Command3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command3.Click
        ' Grabar asks for confirmation itself, and focus returns to the site list afterwards.
        Grabar()
        ComboBox2.Focus()
    End Sub

    Private Sub Command2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command2.Click
        Me.Close()
    End Sub


    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        ' A grade change counts as an edit. Configurar_Columnas clears SwCambio at its end, so
        ' grades set while reading the device do not count.
        SwCambio = True
    End Sub


    Private Sub DataGrid1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGrid1.CellContentClick

    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        ' Shows the panel holding the antipassback settings. Its values are written only by
        ' Grabar, not when the panel is closed.
        panelConfig.Visible = True
        ComboBox4.Focus()
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        panelConfig.Visible = False
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        panelConfig.Visible = False
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        panelConfig.Visible = False
    End Sub


    ''' <summary>
    ''' After sorting, the current cell moves to the first row's name column and TopRow returns to
    ''' 0, matching the scroll tracking.
    ''' </summary>
    Private Sub DataGrid1_Sorted(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGrid1.Sorted
        DataGrid1.CurrentCell = DataGrid1.Rows(0).Cells(1)
        TopRow = 0
    End Sub
End Class
