' Edits a per-site plan of four slots and stores it as the single FPlan row for that site. Each
' slot pairs a profile with a start door and number and an end door and number. On load,
' Cargar_Sitios fills the site list, Iniciar_Campos rebuilds the slot combos from FDoor and FPrf
' for the selected site, and Leer_Registro selects the entries that match the saved FPlan row.
' Every selection change in a slot combo sets SwCambio, which closing the form checks before
' offering Grabar_Planes. Grabar_Planes inserts or updates the row through a command builder, then
' calls LorviVelF.Grabar_Central when SW_CONECTADO is set.
Imports System.Data.OleDb
Friend Class Ctrl068
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Backing store for DefInstance; it is replaced with a fresh form once the previous one has
    ''' been disposed.
    ''' </summary>
    Private Shared m_vb6FormDefInstance As Ctrl068
    Private Shared m_InitializingDefInstance As Boolean
    ''' <summary>
    ''' One connection shared by Iniciar_Campos, Leer_Registro and Grabar_Planes, each of which
    ''' opens and closes it; opening an OleDbConnection that is already open throws, so these calls
    ''' must not nest between Open and Close.
    ''' </summary>
    Dim Db As New OleDbConnection(CONEXIONMDB)
    Dim Da As New OleDbDataAdapter
    Dim FPlan As New DataSet
    ''' <summary>
    ''' Scratch dataset refilled by Iniciar_Campos, first with FDoor rows and then with FPrf rows;
    ''' it is cleared before each fill and only its first table is read.
    ''' </summary>
    Dim FSites As New DataSet
    Dim FTabla As New DataSet
    ''' <summary>
    ''' Row being saved by Grabar_Planes: either the site's existing FPlan row or a new detached row
    ''' that is added before the update.
    ''' </summary>
    Dim FilaPlan As DataRow
    Dim Criterio As String
    Dim I As Integer
    Dim SwPrim As Boolean
    ''' <summary>
    ''' Becomes True when any slot combo changes selection; Load and Leer_Registro reset it after
    ''' their own programmatic selections, and a successful save clears it.
    ''' </summary>
    Dim SwCambio As Boolean

    ''' <summary>
    ''' Creates the form lazily on first access or after disposal; m_InitializingDefInstance is True
    ''' only while that constructor runs.
    ''' </summary>
    Public Shared Property DefInstance() As Ctrl068
        Get
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New Ctrl068()
                m_InitializingDefInstance = False
            End If
            DefInstance = m_vb6FormDefInstance
        End Get
        Set(ByVal Value As Ctrl068)
            m_vb6FormDefInstance = Value
        End Set
    End Property

    ''' <summary>
    ''' Unsaved slot changes trigger Grabar_Planes, which asks for confirmation; answering No, or a
    ''' failed save, does not cancel the close.
    ''' </summary>
    Private Sub Ctrl068_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If SwCambio = True Then Grabar_Planes()
    End Sub

    ''' <summary>
    ''' Captions come from Cargar_Idioma, and Label5 and Label6 reuse the texts of Label3 and
    ''' label4.
    ''' </summary>
    Private Sub Ctrl068_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Text = Cargar_Idioma("Ctrl001", "MAE")
        ToolTip1.SetToolTip(Command3, Cargar_Idioma("Ctrl009", "Toolbar1(6)"))
        ToolTip1.SetToolTip(Command2, Cargar_Idioma("Ctrl009", "Command8"))
        Label1.Text = Cargar_Idioma("Ctrl005", "label14")
        Label7.Text = Cargar_Idioma(Me.Name, "label1")
        Label10.Text = Cargar_Idioma(Me.Name, "label2")
        Label11.Text = Cargar_Idioma(Me.Name, "label3")
        Label12.Text = Cargar_Idioma(Me.Name, "label4")
        label2.Text = Cargar_Idioma(Me.Name, "Prf")
        Label8.Text = Cargar_Idioma(Me.Name, "label8")
        Label9.Text = Cargar_Idioma(Me.Name, "label9")
        Label3.Text = Cargar_Idioma(Me.Name, "label10")
        label4.Text = Cargar_Idioma(Me.Name, "label11")
        Label5.Text = Label3.Text
        Label6.Text = label4.Text
        ' Removes one trailing colon from captions used as headings, e.g. "Door:" becomes "Door";
        ' text without a final colon is left unchanged.
        If Mid(label2.Text, Len(label2.Text), 1) = ":" Then
            label2.Text = Mid(label2.Text, 1, Len(label2.Text) - 1)
        End If
        If Mid(Label3.Text, Len(Label3.Text), 1) = ":" Then
            Label3.Text = Mid(Label3.Text, 1, Len(Label3.Text) - 1)
        End If
        If Mid(label4.Text, Len(label4.Text), 1) = ":" Then
            label4.Text = Mid(label4.Text, 1, Len(label4.Text) - 1)
        End If
        If Mid(Label5.Text, Len(Label5.Text), 1) = ":" Then
            Label5.Text = Mid(Label5.Text, 1, Len(Label5.Text) - 1)
        End If
        If Mid(Label6.Text, Len(Label6.Text), 1) = ":" Then
            Label6.Text = Mid(Label6.Text, 1, Len(Label6.Text) - 1)
        End If

        Salir.Text = Cargar_Idioma("Ctrl001", "MAS")
        Archivo.Text = Cargar_Idioma("Ctrl001", "MA")
        SwCambio = False
        ' Setting ComboSites.SelectedIndex inside Cargar_Sitios already raises its
        ' SelectedIndexChanged, which runs Leer_Registro once before Iniciar_Campos and
        ' Leer_Registro are called again here.
        Cargar_Sitios()
        Iniciar_Campos()
        Leer_Registro()
        ' The fills and selections above flip SwCambio to True through the combo handlers, so it
        ' is cleared again to avoid a save prompt when nothing was edited.
        SwCambio = False
    End Sub
    ''' <summary>
    ''' Rebuilds all twenty slot combos for the site currently in ComboSites and leaves each on its
    ''' blank first entry; ComboSites must already hold a site, so Cargar_Sitios has to run first.
    ''' </summary>
    Private Sub Iniciar_Campos()

        ComboPStart1.Items.Clear()
        ComboNStart1.Items.Clear()
        ComboPFin1.Items.Clear()
        ComboNFin1.Items.Clear()
        ComboPStart2.Items.Clear()
        ComboNStart2.Items.Clear()
        ComboPFin2.Items.Clear()
        ComboNFin2.Items.Clear()
        ComboPStart3.Items.Clear()
        ComboNStart3.Items.Clear()
        ComboPFin3.Items.Clear()
        ComboNFin3.Items.Clear()
        ComboPStart4.Items.Clear()
        ComboNStart4.Items.Clear()
        ComboPFin4.Items.Clear()
        ComboNFin4.Items.Clear()

        ' Index 0 of every combo is a single space that stands for an empty slot, and it is what
        ' the SelectedIndex = 0 assignments below select.
        ComboNStart1.Items.Add(" ")
        ComboNFin1.Items.Add(" ")
        ComboNStart2.Items.Add(" ")
        ComboNFin2.Items.Add(" ")
        ComboNStart3.Items.Add(" ")
        ComboNFin3.Items.Add(" ")
        ComboNStart4.Items.Add(" ")
        ComboNFin4.Items.Add(" ")

        ' Number combos offer 1 to 8 after the blank, so their indexes 1 through 8 equal the
        ' number shown.
        For I = 1 To 8
            ComboNStart1.Items.Add(I)
            ComboNFin1.Items.Add(I)
            ComboNStart2.Items.Add(I)
            ComboNFin2.Items.Add(I)
            ComboNStart3.Items.Add(I)
            ComboNFin3.Items.Add(I)
            ComboNStart4.Items.Add(I)
            ComboNFin4.Items.Add(I)
        Next I

        ComboPStart1.Items.Add(" ")
        ComboPFin1.Items.Add(" ")
        ComboPStart2.Items.Add(" ")
        ComboPFin2.Items.Add(" ")
        ComboPStart3.Items.Add(" ")
        ComboPFin3.Items.Add(" ")
        ComboPStart4.Items.Add(" ")
        ComboPFin4.Items.Add(" ")

        ' Door combos list the site's FDoor rows as "door - description", ordered by door.
        Db.Open()
        Criterio = "Select * from FDoor Where xSite = ? Order by xDoor "
        Da = New OleDbDataAdapter(Criterio, Db)
        ' OleDb ignores parameter names and binds "?" markers by position, so this single value
        ' fills the xSite placeholder.
        Da.SelectCommand.Parameters.AddWithValue("?", Valor(ComboSites.Text))
        FSites.Clear()
        Da.SelectCommand.CommandText = Criterio
        Da.Fill(FSites)
        For I = 0 To FSites.Tables(0).Rows.Count - 1

            ComboPStart1.Items.Add(Valor(Validar(FSites.Tables(0).Rows(I)("xDoor"))) & " - " & Trim(Validar(FSites.Tables(0).Rows(I)("xDescription"))))
            ComboPFin1.Items.Add(Valor(Validar(FSites.Tables(0).Rows(I)("xDoor"))) & " - " & Trim(Validar(FSites.Tables(0).Rows(I)("xDescription"))))
            ComboPStart2.Items.Add(Valor(Validar(FSites.Tables(0).Rows(I)("xDoor"))) & " - " & Trim(Validar(FSites.Tables(0).Rows(I)("xDescription"))))
            ComboPFin2.Items.Add(Valor(Validar(FSites.Tables(0).Rows(I)("xDoor"))) & " - " & Trim(Validar(FSites.Tables(0).Rows(I)("xDescription"))))
            ComboPStart3.Items.Add(Valor(Validar(FSites.Tables(0).Rows(I)("xDoor"))) & " - " & Trim(Validar(FSites.Tables(0).Rows(I)("xDescription"))))
            ComboPFin3.Items.Add(Valor(Validar(FSites.Tables(0).Rows(I)("xDoor"))) & " - " & Trim(Validar(FSites.Tables(0).Rows(I)("xDescription"))))
            ComboPStart4.Items.Add(Valor(Validar(FSites.Tables(0).Rows(I)("xDoor"))) & " - " & Trim(Validar(FSites.Tables(0).Rows(I)("xDescription"))))
            ComboPFin4.Items.Add(Valor(Validar(FSites.Tables(0).Rows(I)("xDoor"))) & " - " & Trim(Validar(FSites.Tables(0).Rows(I)("xDescription"))))


        Next I
        Db.Close()

        ComboPStart1.SelectedIndex = 0
        ComboNStart1.SelectedIndex = 0
        ComboPFin1.SelectedIndex = 0
        ComboNFin1.SelectedIndex = 0
        ComboPFin2.SelectedIndex = 0
        ComboNFin2.SelectedIndex = 0
        ComboPStart2.SelectedIndex = 0
        ComboNStart2.SelectedIndex = 0
        ComboPFin3.SelectedIndex = 0
        ComboNFin3.SelectedIndex = 0
        ComboPStart3.SelectedIndex = 0
        ComboNStart3.SelectedIndex = 0
        ComboPFin4.SelectedIndex = 0
        ComboNFin4.SelectedIndex = 0
        ComboPStart4.SelectedIndex = 0
        ComboNStart4.SelectedIndex = 0

        ComboBox1.Items.Clear()
        ComboBox2.Items.Clear()
        ComboBox3.Items.Clear()
        ComboBox4.Items.Clear()

        ComboBox1.Items.Add(" ")
        ComboBox2.Items.Add(" ")
        ComboBox3.Items.Add(" ")
        ComboBox4.Items.Add(" ")

        Db.Open()

        ' Profile combos are filled the same way from FPrf, as "profile - name" ordered by
        ' profile.
        Criterio = "Select * from FPrf Where xSite = ? Order by xPrf "
        Da = New OleDbDataAdapter(Criterio, Db)
        Da.SelectCommand.Parameters.AddWithValue("?", Valor(ComboSites.Text))
        ' Clear removes the door rows already in FSites, and Fill then loads the profile rows into
        ' the same first table that the loop below reads.
        FSites.Clear()
        Da.SelectCommand.CommandText = Criterio
        Da.Fill(FSites)
        For I = 0 To FSites.Tables(0).Rows.Count - 1

            ComboBox1.Items.Add(Valor(Validar(FSites.Tables(0).Rows(I)("xPrf"))) & " - " & Trim(Validar(FSites.Tables(0).Rows(I)("xName"))))
            ComboBox2.Items.Add(Valor(Validar(FSites.Tables(0).Rows(I)("xPrf"))) & " - " & Trim(Validar(FSites.Tables(0).Rows(I)("xName"))))
            ComboBox3.Items.Add(Valor(Validar(FSites.Tables(0).Rows(I)("xPrf"))) & " - " & Trim(Validar(FSites.Tables(0).Rows(I)("xName"))))
            ComboBox4.Items.Add(Valor(Validar(FSites.Tables(0).Rows(I)("xPrf"))) & " - " & Trim(Validar(FSites.Tables(0).Rows(I)("xName"))))


        Next I
        Db.Close()

        ComboBox1.SelectedIndex = 0
        ComboBox2.SelectedIndex = 0
        ComboBox3.SelectedIndex = 0
        ComboBox4.SelectedIndex = 0
    End Sub
    ''' <summary>
    ''' Fills ComboSites with FSites rows as "site - name", using its own local connection, adapter
    ''' and counter that shadow the form fields of the same names.
    ''' </summary>
    Private Sub Cargar_Sitios()
        Dim Db As New OleDbConnection(CONEXIONMDB)
        Dim Da As New OleDbDataAdapter
        Dim Ds As New DataSet
        Dim Criterio As String
        Dim I As Integer
        ComboSites.Items.Clear()
        Db.Open()

        Criterio = "Select * from FSites Order by xSite "
        Da = New OleDbDataAdapter(Criterio, Db)
        Ds.Clear()
        Da.SelectCommand.CommandText = Criterio
        Da.Fill(Ds)
        For I = 0 To Ds.Tables(0).Rows.Count - 1
            ComboSites.Items.Add(Valor(Validar(Ds.Tables(0).Rows(I)("xSite"))) & " - " & Trim(Validar((Ds.Tables(0).Rows(I)("xName")))))
        Next I
        Db.Close()
        ' Needs at least one site row; selecting index 0 also raises
        ' ComboSites.SelectedIndexChanged, which loads that site's plan.
        ComboSites.SelectedIndex = 0
    End Sub
    ''' <summary>
    ''' Shows the saved plan for the selected site by rebuilding the combos, then reading its FPlan
    ''' rows and using only the first; when the site has no row, every combo stays on its blank
    ''' entry.
    ''' </summary>
    Private Sub Leer_Registro()
        Iniciar_Campos()
        Db.Open()
        Criterio = "Select * from FPlan Where xSite = ?"
        Da = New OleDbDataAdapter(Criterio, Db)
        Da.SelectCommand.Parameters.AddWithValue("?", Valor(ComboSites.Text))
        FPlan.Clear()
        Da.SelectCommand.CommandText = Criterio
        Da.Fill(FPlan)
        If FPlan.Tables(0).Rows.Count <> 0 Then

            ' Each search walks the items from last to first and stops at the first item whose
            ' Valor equals the Valor of the stored field, so the item text and the stored code
            ' must reduce to the same value. If nothing matches, the combo ends with no selection
            ' (index -1) rather than on the blank entry.
            For I = ComboBox1.Items.Count - 1 To 0 Step -1
                ComboBox1.SelectedIndex = -1
                If Valor(ComboBox1.Items(I)) = Valor(Validar(FPlan.Tables(0).Rows(0)("xPrf1"))) Then ComboBox1.SelectedIndex = I : Exit For
            Next I
            For I = ComboBox2.Items.Count - 1 To 0 Step -1
                ComboBox2.SelectedIndex = -1
                If Valor(ComboBox2.Items(I)) = Valor(Validar(FPlan.Tables(0).Rows(0)("xPrf2"))) Then ComboBox2.SelectedIndex = I : Exit For
            Next I
            For I = ComboBox3.Items.Count - 1 To 0 Step -1
                ComboBox3.SelectedIndex = -1
                If Valor(ComboBox3.Items(I)) = Valor(Validar(FPlan.Tables(0).Rows(0)("xPrf3"))) Then ComboBox3.SelectedIndex = I : Exit For
            Next I
            For I = ComboBox4.Items.Count - 1 To 0 Step -1
                ComboBox4.SelectedIndex = -1
                If Valor(ComboBox4.Items(I)) = Valor(Validar(FPlan.Tables(0).Rows(0)("xPrf4"))) Then ComboBox4.SelectedIndex = I : Exit For
            Next I

            ' Start combos of slot N read xDoorStartN and xInStartN, the same columns
            ' Grabar_Planes writes from them.
            For I = ComboPStart1.Items.Count - 1 To 0 Step -1
                ComboPStart1.SelectedIndex = -1
                If Valor(ComboPStart1.Items(I)) = Valor(Validar(FPlan.Tables(0).Rows(0)("xDoorStart1"))) Then ComboPStart1.SelectedIndex = I : Exit For
            Next I
            For I = ComboNStart1.Items.Count - 1 To 0 Step -1
                ComboNStart1.SelectedIndex = -1
                If Valor(ComboNStart1.Items(I)) = Valor(Validar(FPlan.Tables(0).Rows(0)("xInStart1"))) Then ComboNStart1.SelectedIndex = I : Exit For
            Next I

            For I = ComboPStart2.Items.Count - 1 To 0 Step -1
                ComboPStart2.SelectedIndex = -1
                If Valor(ComboPStart2.Items(I)) = Valor(Validar(FPlan.Tables(0).Rows(0)("xDoorStart2"))) Then ComboPStart2.SelectedIndex = I : Exit For
            Next I
            For I = ComboNStart2.Items.Count - 1 To 0 Step -1
                ComboNStart2.SelectedIndex = -1
                If Valor(ComboNStart2.Items(I)) = Valor(Validar(FPlan.Tables(0).Rows(0)("xInStart2"))) Then ComboNStart2.SelectedIndex = I : Exit For
            Next I

            For I = ComboPStart3.Items.Count - 1 To 0 Step -1
                ComboPStart3.SelectedIndex = -1
                If Valor(ComboPStart3.Items(I)) = Valor(Validar(FPlan.Tables(0).Rows(0)("xDoorStart3"))) Then ComboPStart3.SelectedIndex = I : Exit For
            Next I
            For I = ComboNStart3.Items.Count - 1 To 0 Step -1
                ComboNStart3.SelectedIndex = -1
                If Valor(ComboNStart3.Items(I)) = Valor(Validar(FPlan.Tables(0).Rows(0)("xInStart3"))) Then ComboNStart3.SelectedIndex = I : Exit For
            Next I

            For I = ComboPStart4.Items.Count - 1 To 0 Step -1
                ComboPStart4.SelectedIndex = -1
                If Valor(ComboPStart4.Items(I)) = Valor(Validar(FPlan.Tables(0).Rows(0)("xDoorStart4"))) Then ComboPStart4.SelectedIndex = I : Exit For
            Next I
            For I = ComboNStart4.Items.Count - 1 To 0 Step -1
                ComboNStart4.SelectedIndex = -1
                If Valor(ComboNStart4.Items(I)) = Valor(Validar(FPlan.Tables(0).Rows(0)("xInStart4"))) Then ComboNStart4.SelectedIndex = I : Exit For
            Next I

            ' End combos of slot N read xDoorFinN and xinFinN, matching the columns Grabar_Planes
            ' writes.
            For I = ComboPFin1.Items.Count - 1 To 0 Step -1
                ComboPFin1.SelectedIndex = -1
                If Valor(ComboPFin1.Items(I)) = Valor(Validar(FPlan.Tables(0).Rows(0)("xDoorFin1"))) Then ComboPFin1.SelectedIndex = I : Exit For
            Next I
            For I = ComboNFin1.Items.Count - 1 To 0 Step -1
                ComboNFin1.SelectedIndex = -1
                If Valor(ComboNFin1.Items(I)) = Valor(Validar(FPlan.Tables(0).Rows(0)("xinFin1"))) Then ComboNFin1.SelectedIndex = I : Exit For
            Next I

            For I = ComboPFin2.Items.Count - 1 To 0 Step -1
                ComboPFin2.SelectedIndex = -1
                If Valor(ComboPFin2.Items(I)) = Valor(Validar(FPlan.Tables(0).Rows(0)("xDoorFin2"))) Then ComboPFin2.SelectedIndex = I : Exit For
            Next I
            For I = ComboNFin2.Items.Count - 1 To 0 Step -1
                ComboNFin2.SelectedIndex = -1
                If Valor(ComboNFin2.Items(I)) = Valor(Validar(FPlan.Tables(0).Rows(0)("xinFin2"))) Then ComboNFin2.SelectedIndex = I : Exit For
            Next I

            For I = ComboPFin3.Items.Count - 1 To 0 Step -1
                ComboPFin3.SelectedIndex = -1
                If Valor(ComboPFin3.Items(I)) = Valor(Validar(FPlan.Tables(0).Rows(0)("xDoorFin3"))) Then ComboPFin3.SelectedIndex = I : Exit For
            Next I
            For I = ComboNFin3.Items.Count - 1 To 0 Step -1
                ComboNFin3.SelectedIndex = -1
                If Valor(ComboNFin3.Items(I)) = Valor(Validar(FPlan.Tables(0).Rows(0)("xinFin3"))) Then ComboNFin3.SelectedIndex = I : Exit For
            Next I
            For I = ComboPFin4.Items.Count - 1 To 0 Step -1
                ComboPFin4.SelectedIndex = -1
                If Valor(ComboPFin4.Items(I)) = Valor(Validar(FPlan.Tables(0).Rows(0)("xDoorFin4"))) Then ComboPFin4.SelectedIndex = I : Exit For
            Next I
            For I = ComboNFin4.Items.Count - 1 To 0 Step -1
                ComboNFin4.SelectedIndex = -1
                If Valor(ComboNFin4.Items(I)) = Valor(Validar(FPlan.Tables(0).Rows(0)("xinFin4"))) Then ComboNFin4.SelectedIndex = I : Exit For
            Next I

        End If
        Db.Close()
        ' Each SelectedIndex assignment above raises a handler that sets SwCambio, so the flag is
        ' cleared after loading to mark the form as unedited.
        SwCambio = False
    End Sub
    ''' <summary>
    ''' Asks for confirmation, then writes the four slots into the site's FPlan row, inserting the
    ''' row when it is absent, and clears SwCambio on success.
    ''' </summary>
    Private Sub Grabar_Planes()

        ' Any runtime error jumps to ErrPlan; PR holds the last step reached and appears in the
        ' error message, e.g. an error during Da.Update reports Process: 10.
        On Error GoTo ErrPlan

        Dim Coma As Integer

        ' Returns before touching the buttons or the connection when the user answers No, leaving
        ' SwCambio unchanged.
        If MsgBox(Mensaje("General", 105), vbQuestion + vbYesNo, Me.Text) = vbNo Then Exit Sub

        Dim CB As Object
        Dim PR As String = "01"
        Deshabilitar_Controles()
        Reloj(Me)
        Db.Open()

        PR = "02"
        Criterio = "Select * from FPlan where xSite = ?"
        Da = New OleDbDataAdapter(Criterio, Db)
        Da.SelectCommand.Parameters.AddWithValue("?", Valor(ComboSites.Text))
        FPlan.Clear()

        PR = "03"
        Da.SelectCommand.CommandText = Criterio
        ' The command builder derives the UPDATE and INSERT statements from this SELECT, and it
        ' can only generate them when the FPlan table exposes a primary key or unique column.
        CB = New OleDbCommandBuilder(Da)
        Da.UpdateCommand = CB.GetUpdateCommand
        Da.InsertCommand = CB.GetInsertCommand

        PR = "04"
        Da.Fill(FPlan)
        ' With no row for the site a new row is built; otherwise the first row is edited in place
        ' and later sent as an update.
        If FPlan.Tables(0).Rows.Count = 0 Then
            FilaPlan = FPlan.Tables(0).NewRow
        Else
            FilaPlan = FPlan.Tables(0).Rows(0)
        End If

        PR = "05"
        FilaPlan("xSite") = Valor(ComboSites.Text)

        PR = "06"
        ' Every combo's text goes through Valor, the same conversion Leer_Registro applies when
        ' matching, so a saved value can be selected again on reload.
        FilaPlan("xPrf1") = Valor(ComboBox1.Text)
        FilaPlan("xPrf2") = Valor(ComboBox2.Text)
        FilaPlan("xPrf3") = Valor(ComboBox3.Text)
        FilaPlan("xPrf4") = Valor(ComboBox4.Text)

        FilaPlan("xDoorStart1") = Valor(ComboPStart1.Text)
        FilaPlan("xInStart1") = Valor(ComboNStart1.Text)
        FilaPlan("xDoorFin1") = Valor(ComboPFin1.Text)
        FilaPlan("xinFin1") = Valor(ComboNFin1.Text)

        FilaPlan("xDoorStart2") = Valor(ComboPStart2.Text)
        FilaPlan("xInStart2") = Valor(ComboNStart2.Text)
        FilaPlan("xDoorFin2") = Valor(ComboPFin2.Text)
        FilaPlan("xinFin2") = Valor(ComboNFin2.Text)

        FilaPlan("xDoorStart3") = Valor(ComboPStart3.Text)
        FilaPlan("xInStart3") = Valor(ComboNStart3.Text)
        FilaPlan("xDoorFin3") = Valor(ComboPFin3.Text)
        FilaPlan("xinFin3") = Valor(ComboNFin3.Text)

        FilaPlan("xDoorStart4") = Valor(ComboPStart4.Text)
        FilaPlan("xInStart4") = Valor(ComboNStart4.Text)
        FilaPlan("xDoorFin4") = Valor(ComboPFin4.Text)
        FilaPlan("xinFin4") = Valor(ComboNFin4.Text)

        PR = "07"

        PR = "09"

        ' The new row is attached only after all its fields are set, so the adapter sees one Added
        ' row and issues an INSERT; an existing row is Modified and gets an UPDATE.
        If FPlan.Tables(0).Rows.Count = 0 Then
            FPlan.Tables(0).Rows.Add(FilaPlan)
        End If

        PR = "10"
        Da.Update(FPlan)

        PR = "25"

        Db.Close()
        PR = "26"
        Flecha(Me)
        ' After the local write, LorviVelF.Grabar_Central is called for "RELOUT" and then "RELENT"
        ' with the site code when SW_CONECTADO is set; otherwise only a message is shown, and the
        ' local save stands in both cases.
        If SW_CONECTADO Then
            LorviVelF.Grabar_Central("RELOUT", Valor(ComboSites.Text), 0)
            LorviVelF.Grabar_Central("RELENT", Valor(ComboSites.Text), 0)
        Else
            MsgBox(Mensaje("Ctrl001", 32), MsgBoxStyle.OkOnly, Me.Name)
        End If
        Habilitar_Controles()
        SwCambio = False
        Exit Sub

' The error path re-enables the buttons and closes Db but leaves SwCambio as it was, so closing
' the form will offer the save again.
ErrPlan:
        Habilitar_Controles()
        Flecha(Me)
        MsgBox(Me.Name & " - " & "Grab. Plan: " & Err.Description & " Process: " & PR, MsgBoxStyle.Information, Err.Number & " " & Coma)
        Db.Close()
    End Sub
    Private Sub btnAceptar_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Click
        Grabar_Planes()
    End Sub
    Private Sub btnCancelar_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
        ' Closing goes through FormClosing, so pending changes still get the save prompt.
        Me.Close()
    End Sub
    Private Sub Salir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Salir.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Despite its name, this handler is wired to ComboSites; switching sites reloads the combos
    ''' and clears SwCambio, so edits made for the previous site are not offered for saving.
    ''' </summary>
    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboSites.SelectedIndexChanged
        Leer_Registro()
    End Sub

    ''' <summary>
    ''' Grabar_Planes disables both buttons while it writes and re-enables them on both its success
    ''' and error paths.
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
    ''' Together with the three handlers below, this one covers all twenty slot combos, and each
    ''' only marks the plan as changed; programmatic selections reach these handlers too.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox4.SelectedIndexChanged, ComboBox3.SelectedIndexChanged, ComboBox2.SelectedIndexChanged, ComboBox1.SelectedIndexChanged
        SwCambio = True
    End Sub

    Private Sub ComboPStart1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboPStart1.SelectedIndexChanged, ComboPStart2.SelectedIndexChanged, ComboPStart3.SelectedIndexChanged, ComboPStart4.SelectedIndexChanged
        SwCambio = True
    End Sub

    Private Sub ComboNStart1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboNStart1.SelectedIndexChanged, ComboNStart2.SelectedIndexChanged, ComboNStart3.SelectedIndexChanged, ComboNStart4.SelectedIndexChanged
        SwCambio = True
    End Sub

    Private Sub ComboPFin1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboPFin1.SelectedIndexChanged, ComboPFin2.SelectedIndexChanged, ComboPFin3.SelectedIndexChanged, ComboPFin4.SelectedIndexChanged
        SwCambio = True
    End Sub

    Private Sub ComboNFin1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboNFin1.SelectedIndexChanged, ComboNFin2.SelectedIndexChanged, ComboNFin3.SelectedIndexChanged, ComboNFin4.SelectedIndexChanged
        SwCambio = True
    End Sub
End Class
