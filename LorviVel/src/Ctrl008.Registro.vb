' Edits and saves one door record from the FDoor table of an OleDb database, picked by site
' (ComboBox1) and door (ComboBox2), including the settings of an associated reader. Load fills the
' combo lists and adds missing columns, then the site and video-writer lists are loaded from
' FSites and FVidWriter. Leer_Registro copies a door row into the controls and Grabar_Registro
' writes the controls back to the same row. The SwCambio flag links them: it is cleared after each
' read or save and set by edits, and FormClosing offers a save only while it is true. IP_Ant,
' CodC_Ant, CodS_Ant, Ratio_Ant and Puerto_Ant keep the reader values last read or saved.
Imports System.Data.OleDb
Imports System.Data.Common
Partial Friend Class Ctrl008
    Inherits System.Windows.Forms.Form

#Region "Upgrade Support"
	''' <summary>
	''' Returns one shared form, building a new one when none exists or the last one was disposed;
	''' m_InitializingDefInstance is true only while that constructor runs, and the setter replaces
	''' the shared instance outright.
	''' </summary>
	Public Shared Property DefInstance() As Ctrl008
		Get
			If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
				m_InitializingDefInstance = True
				m_vb6FormDefInstance = New Ctrl008
				m_InitializingDefInstance = False
			End If
			DefInstance = m_vb6FormDefInstance
		End Get
		Set
			m_vb6FormDefInstance = Value
		End Set
	End Property
#End Region

    Private Sub Ctrl008_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Any error in the steps below is skipped so the close is never blocked; the timers and
        ' connection icon are stopped before udpClient is closed.
        On Error Resume Next

        IconoConexion.Enabled = False
        Timer1.Enabled = False
        Timer2.Enabled = False
        Timer3.Enabled = False

        udpClient.Close()
        ' Grabar_Registro still asks Yes/No here, so pending edits are written only if the user
        ' agrees.
        If SwCambio Then Grabar_Registro()

    End Sub

    ''' <summary>
    ''' Writes the controls into the existing FDoor row for the selected site and door; it never
    ''' adds a row, so a door with no row is left unchanged although an insert command is built.
    ''' </summary>
    Private Sub Grabar_Registro()

        Dim DBGrab As OleDb.OleDbConnection
        Dim FDoorGrab As DataSet
        Dim DaGrab As OleDb.OleDbDataAdapter
        Dim CriteritoGrab As String


        Dim DbCoommandBuilder As OleDbCommandBuilder
        ' Answering No leaves SwCambio true and touches nothing.
        If MsgBox(Mensaje(Me.Name, 2), MsgBoxStyle.YesNo + MsgBoxStyle.Question, Me.Text) = MsgBoxResult.No Then Exit Sub

        DBGrab = New OleDb.OleDbConnection(CONEXIONMDB)
        DaGrab = New OleDb.OleDbDataAdapter()
        FDoorGrab = New DataSet

        ' From here any error jumps to L0, which closes the connection and reports the error
        ' without clearing SwCambio.
        On Error GoTo L0
        ' Reloj is paired with Flecha on both the success path and the error path.
        Reloj(Me)
        Timer3.Enabled = False

        ' Grabar_Configuracion_Lector runs before the database is opened, and only when
        ' SW_MATRICULAS is set and the reader box is checked.
        If SW_MATRICULAS And chkLector.Checked Then Grabar_Configuracion_Lector()

        DBGrab.Open()

        CriteritoGrab = "Select * from FDoor where xSite = " & Valor(ComboBox1.Text) & " and xDoor = " & Valor(ComboBox2.Text)
        DaGrab = New OleDbDataAdapter(CriteritoGrab, DBGrab)
        FDoorGrab.Clear()
        DaGrab.SelectCommand.CommandText = CriteritoGrab
        ' The command builder derives the update and insert commands from this single-table
        ' select, so the select must keep returning the table's key columns for Update to work.
        DbCoommandBuilder = New OleDbCommandBuilder(DaGrab)
        DaGrab.UpdateCommand = DbCoommandBuilder.GetUpdateCommand()
        DaGrab.InsertCommand = DbCoommandBuilder.GetInsertCommand()
        DaGrab.Fill(FDoorGrab)

        ' A row count of zero is False, so only a found row is edited; only the first row is used
        ' if several match.
        If FDoorGrab.Tables(0).Rows.Count Then
            With FDoorGrab.Tables(0).Rows(0)
                .Item("xDescription") = Trim(TextBox2.Text)
                .Item("xWriter") = Valor(ComboBox3.Text)
                .Item("xCameraNb") = Valor(TextBox4.Text)
                .Item("xSgPre") = Valor(TextBox1.Text)
                .Item("xSgPost") = Valor(TextBox3.Text)
                ' Check boxes are stored as "N"/"S" here and for xMode, but xchkExtern stores ""
                ' when unchecked; Leer_Registro only tests for "S", so both read back as
                ' unchecked.
                .Item("xLecSN") = "N"
                If chkLector.Checked Then .Item("xLecSN") = "S"
                .Item("xIPLecExt") = Trim(TextBox6.Text)
                .Item("xIPLec") = Trim(TextBox5.Text)
                .Item("xPortLec") = Valor(ComboBox8.Text)
                .Item("xMode") = "N"
                If chkModo.Checked Then .Item("xMode") = "S"
                .Item("xRatio") = Valor(ComboBox7.Text)
                .Item("xCodCLec") = Trim(TextBox7.Text)
                .Item("xCodSLec") = Trim(TextBox8.Text)
                .Item("xNameLec") = Trim(TextBox9.Text)
                .Item("xPortLecExt") = Valor(ComboBox4.Text)
                .Item("xCodCLecExt") = Trim(TextBox11.Text)
                .Item("xCodSLecExt") = Trim(TextBox10.Text)
                .Item("xchkExtern") = ""
                If chkExterna.Checked Then .Item("xchkExtern") = "S"
            End With
            ' Update sends only the modified row through the generated UpdateCommand.
            DaGrab.Update(FDoorGrab)
        End If
        DBGrab.Close()

        ' The remembered reader values follow the active connection: the internal IP and codes, or
        ' the external ones (TextBox6, TextBox11, TextBox10) when chkExterna is checked.
        IP_Ant = TextBox5.Text
        CodC_Ant = TextBox7.Text
        CodS_Ant = TextBox8.Text
        If chkExterna.Checked Then
            IP_Ant = TextBox6.Text
            CodC_Ant = TextBox11.Text
            CodS_Ant = TextBox10.Text
        End If

        If SW_MATRICULAS And chkLector.Checked Then Leer_Configuracion_Lector()

        Flecha(Me)
        TextBox2.Focus()

        ' Cleared only after a complete save, so a failed save still counts as pending.
        SwCambio = False
        Exit Sub
L0:
        DBGrab.Close()
        Flecha(Me)
        Visualizar_Error(Me.Name & " - Grab. ")
    End Sub
    ''' <summary>
    ''' Clears every control and remembered value, then fills them from the FDoor row of the
    ''' selected site and door, using the shared Db, Da, FDoor and Criterio fields.
    ''' </summary>
    Private Sub Leer_Registro()

        Dim Tipo As String
        Dim xProtection As String

        Label4.Text = "" '    Titulo del tab
        Label6.Text = "" '    Cerrar puerta despues del acceso
        Label8.Text = "" '    Revers
        Label9.Text = "" '    Tipo de salida
        Label10.Text = "" '    Zona

        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        TextBox5.Text = ""
        TextBox7.Text = ""
        TextBox8.Text = ""
        TextBox9.Text = ""
        TextBox6.Text = ""
        TextBox11.Text = ""
        TextBox10.Text = ""

        lblMACx.Text = ""
        lblUltMatricula.Text = ""
        lblSinError.Text = ""
        lblConError.Text = ""

        chkLector.Checked = False
        chkModo.Checked = False
        chkExterna.Checked = False

        'combo de ratio

        ComboBox7.SelectedIndex = 0

        'combo del puerto
        ComboBox8.SelectedIndex = 0

        'combo del puerto
        ComboBox4.SelectedIndex = 0


        CodC_Ant = ""
        CodS_Ant = ""

        Ratio_Ant = ""
        IP_Ant = ""
        Puerto_Ant = 0

        IconoConexion.Enabled = False
        Sw_Icono = 0
        Sw_Lector_Conectado = False


        Tipo = "000"
        xProtection = "000"

        ' Db is opened outside the Try; the Catch only closes it and rethrows, leaving reporting
        ' to the caller.
        Db.Open()
        Try
            Criterio = "Select * from FDoor where xSite = " & Valor(ComboBox1.Text) & " and xDoor = " & Valor(ComboBox2.Text)
            Da = New OleDbDataAdapter(Criterio, Db)
            FDoor.Clear()
            Da.SelectCommand.CommandText = Criterio
            Da.Fill(FDoor)
        Catch
            Db.Close()
            Throw
        End Try


        If FDoor.Tables(0).Rows.Count Then
            TextBox2.Text = Trim(Validar(FDoor.Tables(0).Rows(0).Item("xDescription")))
            TextBox4.Text = Trim(Validar(FDoor.Tables(0).Rows(0).Item("xCameraNb")))
            TextBox1.Text = Trim(Validar(FDoor.Tables(0).Rows(0).Item("xSgPre")))
            TextBox3.Text = Trim(Validar(FDoor.Tables(0).Rows(0).Item("xSgPost")))

            ' Walks the list from the last item down, selecting each until its Valor matches the
            ' stored writer; with no match the loop ends on index 0, the blank entry added by
            ' Cargar_Grabadores.
            For I = ComboBox3.Items.Count - 1 To 0 Step -1
                ComboBox3.SelectedIndex = I
                If Valor(ComboBox3.Text) = Valor(Validar(FDoor.Tables(0).Rows(0).Item("xWriter"))) Then Exit For
            Next I

            Tipo = Trim(Validar(FDoor.Tables(0).Rows(0).Item("xType")))
            xProtection = Trim(Validar(FDoor.Tables(0).Rows(0).Item("xProtection")))
            ' The tab title comes from characters of xType; the checks run in order and a later
            ' match overrides an earlier one. Example: "011" first picks option1(0) from the third
            ' character, then option1(2) since both second and third are "1"; "010" gives
            ' option1(1); "000" leaves the label blank.
            If Mid(Tipo, 3, 1) = "1" Then
                Label4.Text = Cargar_Idioma(Me.Name, "option1(0)")
            End If
            If Mid(Tipo, 2, 1) = "1" And Mid(Tipo, 3, 1) = "0" Then
                Label4.Text = Cargar_Idioma(Me.Name, "option1(1)")
            End If
            If Mid(Tipo, 2, 1) = "1" And Mid(Tipo, 3, 1) = "1" Then
                Label4.Text = Cargar_Idioma(Me.Name, "option1(2)")
            End If

            ' The first character of xProtection picks option2(0) or option2(1); any other value
            ' leaves Label6 blank.
            If Mid(xProtection, 1, 1) = "0" Then
                Label6.Text = Cargar_Idioma(Me.Name, "option2(0)")
            End If
            If Mid(xProtection, 1, 1) = "1" Then
                Label6.Text = Cargar_Idioma(Me.Name, "option2(1)")
            End If

            ' Characters two and three of xProtection: "01" gives option3(2), "10" gives
            ' option3(1) and also fills Label9 from the first character of xType. Example:
            ' xProtection "110" with xType "100" shows option2(1), option3(1) and TipoSalida(1);
            ' "00" or "11" leaves both labels blank.
            If Mid(xProtection, 2, 1) = "0" And Mid(xProtection, 3, 1) = "1" Then
                Label8.Text = Cargar_Idioma(Me.Name, "option3(2)")
            End If
            If Mid(xProtection, 2, 1) = "1" And Mid(xProtection, 3, 1) = "0" Then
                Label8.Text = Cargar_Idioma(Me.Name, "option3(1)")

                If Mid(Tipo, 1, 1) = "0" Then
                    Label9.Text = Cargar_Idioma(Me.Name, "TipoSalida(0)")
                Else
                    Label9.Text = Cargar_Idioma(Me.Name, "TipoSalida(1)")
                End If
            End If

            TextBox5.Text = Trim(Validar(FDoor.Tables(0).Rows(0).Item("xIPLec")))
            TextBox6.Text = Trim(Validar(FDoor.Tables(0).Rows(0).Item("xIPLecExt")))

            If Trim(Validar(FDoor.Tables(0).Rows(0).Item("xLecSN"))) = "S" Then chkLector.Checked = True
            If Trim(Validar(FDoor.Tables(0).Rows(0).Item("xMode"))) = "S" Then chkModo.Checked = True

            TextBox7.Text = Trim(Validar(FDoor.Tables(0).Rows(0).Item("xCodCLec")))
            TextBox8.Text = Trim(Validar(FDoor.Tables(0).Rows(0).Item("xCodSLec")))
            TextBox11.Text = Trim(Validar(FDoor.Tables(0).Rows(0).Item("xCodCLecExt")))
            TextBox10.Text = Trim(Validar(FDoor.Tables(0).Rows(0).Item("xCodSLecExt")))
            TextBox9.Text = Trim(Validar(FDoor.Tables(0).Rows(0).Item("xNameLec")))


            ' Same reverse search as the writer list: an xRatio that matches no item leaves index
            ' 0 selected, and Ratio_Ant records whatever ended up selected, not the raw stored
            ' value.
            For I = ComboBox7.Items.Count - 1 To 0 Step -1
                ComboBox7.SelectedIndex = I
                If Valor(ComboBox7.Text) = Valor(Validar(FDoor.Tables(0).Rows(0).Item("xRatio"))) Then Exit For
            Next I
            Ratio_Ant = Trim(ComboBox7.Text)

            ' Port values outside 18700 to 18799 fall back to the first item, 18700, and
            ' Puerto_Ant takes that value.
            For I = ComboBox8.Items.Count - 1 To 0 Step -1
                ComboBox8.SelectedIndex = I
                If Valor(ComboBox8.Text) = Valor(Validar(FDoor.Tables(0).Rows(0).Item("xPortLec"))) Then Exit For
            Next I
            Puerto_Ant = Valor(ComboBox8.Text)

            For I = ComboBox4.Items.Count - 1 To 0 Step -1
                ComboBox4.SelectedIndex = I
                If Valor(ComboBox4.Text) = Valor(Validar(FDoor.Tables(0).Rows(0).Item("xPortLecExt"))) Then Exit For
            Next I

            If Trim(Validar(FDoor.Tables(0).Rows(0).Item("xchkExtern"))) = "S" Then chkExterna.Checked = True

            ' Set the same way as after a save, so the read and the save leave the same remembered
            ' values.
            IP_Ant = TextBox5.Text
            CodC_Ant = TextBox7.Text
            CodS_Ant = TextBox8.Text
            If chkExterna.Checked Then
                IP_Ant = TextBox6.Text
                CodC_Ant = TextBox11.Text
                CodS_Ant = TextBox10.Text
            End If

            Label10.Text = Trim(Validar(FDoor.Tables(0).Rows(0).Item("xZone")))

            ' SitioAnt and PuertaAnt keep the site and door of the row just shown.
            SitioAnt = Valor(Validar(FDoor.Tables(0).Rows(0).Item("xSite")))
            PuertaAnt = Valor(Validar(FDoor.Tables(0).Rows(0).Item("xDoor")))
        End If

        ' With no row, the reader fields get default values so a new reader has something to start
        ' from; nothing is stored until a row exists.
        If FDoor.Tables(0).Rows.Count = 0 Then
            TextBox5.Text = "192.168.1.100"
            TextBox7.Text = "0000"
            TextBox8.Text = "00000000"
            TextBox9.Text = "LEC_MAT_01"
            ComboBox8.SelectedIndex = 0
            'combo de ratio
            ComboBox7.SelectedIndex = 0
        End If

        If Not chkLector.Checked Then TabControl1.SelectTab(0)
        Db.Close()
        ' The reader group and tab captions are hidden unless SW_MATRICULAS is set and the door
        ' has a reader; this method never shows them again.
        If (Not SW_MATRICULAS) Or (Not chkLector.Checked) Then
            Lector.Text = ""
            ConexionExterna.Text = ""
            grpLector.Enabled = False
            grpLector.Visible = False
        End If

        TextBox2.Focus()

        If SW_MATRICULAS And chkLector.Checked Then Leer_Configuracion_Lector()

        ' Cleared last so the form starts unedited after every read.
        SwCambio = False
    End Sub

    ''' <summary>
    ''' Resets the controls to a blank, unedited state and hides the reader group; chkLector is made
    ''' visible only when SW_MATRICULAS is set.
    ''' </summary>
    Private Sub Iniciar_Campos()

        Label4.Text = "" '    Titulo del tab
        Label6.Text = "" '    Cerrar puerta despues del acceso
        Label8.Text = "" '    Revers
        Label9.Text = "" '    Tipo de salida
        Label10.Text = "" '    Zona

        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox5.Text = ""
        TextBox7.Text = ""
        TextBox8.Text = ""
        TextBox9.Text = ""
        TextBox6.Text = ""
        TextBox4.Text = ""
        TextBox11.Text = ""
        TextBox10.Text = ""

        chkLector.Checked = False
        chkExterna.Checked = False

        Lector.Text = ""
        ConexionExterna.Text = ""
        grpLector.Enabled = False
        grpLector.Visible = False

        chkModo.Checked = False
        'combo de ratio
        ComboBox7.SelectedIndex = 0
        'combo del puerto
        ComboBox8.SelectedIndex = 0
        'combo del puerto
        ComboBox4.SelectedIndex = 0
        SwCambio = False

        IconoConexion.Enabled = False
        Sw_Icono = 0

        chkLector.Visible = False
        Sw_Lector_Conectado = False

        If SW_MATRICULAS Then chkLector.Visible = True

    End Sub

    ''' <summary>
    ''' Adds the xSgPre and xSgPost columns that the read and save use; with errors skipped, a
    ''' failed ALTER, for example because the column already exists, is ignored and the next
    ''' statement still runs.
    ''' </summary>
    Private Sub Crear_Campos()

        Dim Sql As String
        Dim Comando As OleDbCommand
        Dim DBCrear As OleDbConnection
        Dim I As Double

        DBCrear = New OleDbConnection(CONEXIONMDB)

        On Error Resume Next
        DBCrear.Open()

        Sql = "ALTER TABLE FDOOR ADD "
        Sql = Sql & "xSgPre double"
        Comando = New OleDbCommand(Sql, DBCrear)
        I = Comando.ExecuteNonQuery()
        Sql = "ALTER TABLE FDOOR ADD "
        Sql = Sql & "xSgPost double"
        Comando = New OleDbCommand(Sql, DBCrear)
        I = Comando.ExecuteNonQuery()

        DBCrear.Close()

    End Sub

    ''' <summary>
    ''' Order matters here: the combo lists must be filled before Iniciar_Campos sets their
    ''' SelectedIndex to 0, and the columns are added before the lists are loaded.
    ''' </summary>
    Private Sub Ctrl008_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        SitioAnt = 0
        PuertaAnt = 0

        Me.Text = Cargar_Idioma(Me.Name, Me.Name)

        ' Reuses a message of another form for this caption.
        Label14.Text = Mensaje("Ctrl063", 21) & ":" 'numero del registro

        Label1.Text = Cargar_Idioma(Me.Name, "Label1(0)") 'tipo de puerta
        Label2.Text = Cargar_Idioma(Me.Name, "Label1(1)") 'puerta
        Label3.Text = Cargar_Idioma(Me.Name, "Frame1") 'opciones disponibles
        Label5.Text = Cargar_Idioma(Me.Name, "Frame2") 'opciones de apertura
        Label7.Text = Cargar_Idioma(Me.Name, "Frame3") 'detecctor de puerta facilitydors
        Label11.Text = Cargar_Idioma(Me.Name, "Label1(2)") 'entrada
        Label20.Text = Cargar_Idioma(Me.Name, "Label20") 'Preferencia entrada
        Label12.Text = Cargar_Idioma(Me.Name, "Label12") 'descripcion
        Label15.Text = Cargar_Idioma(Me.Name, "Label15") 'grabador de video
        Label13.Text = Cargar_Idioma(Me.Name, "Label13") 'numero de camara
        Label16.Text = Cargar_Idioma(Me.Name, "Label16") 'segundos antes / despues
        chkLector.Text = Cargar_Idioma(Me.Name, "chkLector") 'añadir lector asociado
        Label17.Text = Cargar_Idioma(Me.Name, "Label17") 'direccion ip
        Label18.Text = Cargar_Idioma(Me.Name, "Label18") 'codigo de centro
        Label19.Text = Cargar_Idioma(Me.Name, "Label19") 'codigo de sistema
        chkModo.Text = Cargar_Idioma(Me.Name, "chkModo") 'lector de salida
        Label22.Text = Cargar_Idioma(Me.Name, "Label22") 'ratio del lector
        Label23.Text = Cargar_Idioma("Ctrl005", "Label1(13)") 'puerto
        Label24.Text = Cargar_Idioma("Ctrl005", "Label1(11)") 'codigo de sistema
        Label25.Text = Cargar_Idioma("Ctrl050", "Label1(1)")
        Label31.Text = Cargar_Idioma(Me.Name, "Label31") '    Icovs
        Label26.Text = Cargar_Idioma(Me.Name, "Label26") 'nombre
        Label27.Text = Cargar_Idioma(Me.Name, "Label27") 'mac
        Label28.Text = Cargar_Idioma(Me.Name, "Label28") 'Versión de

        General.Text = Cargar_Idioma(Me.Name, "Tab1") '    General
        Lector.Text = Cargar_Idioma(Me.Name, "Tab2") '    Lector
        ConexionExterna.Text = Cargar_Idioma(Me.Name, "Tab3") '    Conexión con lector externo
        chkExterna.Text = Cargar_Idioma(Me.Name, "chkExterna") '    Salida
        ' Replaces the text set for Label20 above, so this entry is the one shown.
        Label20.Text = Cargar_Idioma("Ctrl005", "lblCab4") 'numero de serie

        ' These labels on the external tab reuse the texts of their internal counterparts.
        Label30.Text = Label18.Text
        Label29.Text = Label24.Text
        Label21.Text = Label23.Text

        Mnu.Items(0).Text = Cargar_Idioma(Me.Name, "M1")
        ComboBox7.Items.Clear()
        ' Three ratio choices, 0 to 2; the index 0 reset selects ratio 0.
        ComboBox7.Items.Add(0)
        ComboBox7.Items.Add(1)
        ComboBox7.Items.Add(2)

        ComboBox8.Items.Clear()
        ComboBox4.Items.Clear()
        ' Both port lists get the same 100 values, 18700 to 18799, so index 0 is always 18700.
        For I = 18700 To 18799
            ComboBox8.Items.Add(I)
            ComboBox4.Items.Add(I)
        Next I

        Iniciar_Campos()
        Crear_Campos()

        Salir.Text = Cargar_Idioma("Ctrl001", "MAS")
        Archivo.Text = Cargar_Idioma("Ctrl001", "MA")

        ToolTip1.SetToolTip(btnAceptar, Cargar_Idioma("Ctrl001", "ME2"))
        ToolTip1.SetToolTip(btnSalir, Cargar_Idioma("Ctrl001", "MAS"))

        Cargar_Grabadores()
        Cargar_Sitios()
        If SW_MATRICULAS Then Visualizar_Lectores_Disponibles()

    End Sub

    ''' <summary>
    ''' Fills ComboBox1 with "site - name" entries ordered by site and selects the first if any; the
    ''' site number leading the text is what the other queries take with Valor(ComboBox1.Text).
    ''' </summary>
    Private Sub Cargar_Sitios()

        Dim DBSite As OleDb.OleDbConnection
        Dim FSites As DataSet
        Dim DaSite As OleDb.OleDbDataAdapter
        Dim Criterito As String
        Dim I As Double

        DBSite = New OleDb.OleDbConnection(CONEXIONMDB)
        DaSite = New OleDb.OleDbDataAdapter()
        FSites = New DataSet

        ComboBox1.Items.Clear()

        DBSite.Open()

        Criterito = "Select * from FSites Order by xSite "
        DaSite = New OleDbDataAdapter(Criterito, DBSite)
        FSites.Clear()
        DaSite.SelectCommand.CommandText = Criterito
        DaSite.Fill(FSites)

        For I = 0 To FSites.Tables(0).Rows.Count - 1
            ComboBox1.Items.Add(Valor(Validar(FSites.Tables(0).Rows(I).Item("xSite"))) & " - " & Trim(Validar(FSites.Tables(0).Rows(I).Item("xName"))))
        Next I

        DBSite.Close()

        If ComboBox1.Items.Count > 0 Then ComboBox1.SelectedIndex = 0

    End Sub

    ''' <summary>
    ''' Lists the door numbers of the site in ComboBox1, ordered, and selects the first; its local
    ''' FDoor is separate from the shared FDoor used by Leer_Registro.
    ''' </summary>
    Private Sub Cargar_Perifericos()

        Dim DBSite As OleDb.OleDbConnection
        Dim FDoor As DataSet
        Dim DaSite As OleDb.OleDbDataAdapter
        Dim Criterito As String
        Dim I As Double

        DBSite = New OleDb.OleDbConnection(CONEXIONMDB)
        DaSite = New OleDb.OleDbDataAdapter()
        FDoor = New DataSet

        ComboBox2.Items.Clear()

        DBSite.Open()

        Criterito = "Select * from FDoor where xSite = " & Valor(ComboBox1.Text) & " Order by xDoor "
        DaSite = New OleDbDataAdapter(Criterito, DBSite)
        FDoor.Clear()
        DaSite.SelectCommand.CommandText = Criterito
        DaSite.Fill(FDoor)

        For I = 0 To FDoor.Tables(0).Rows.Count - 1
            ComboBox2.Items.Add(Valor(Validar(FDoor.Tables(0).Rows(I).Item("xDoor"))))
        Next I

        DBSite.Close()

        If ComboBox2.Items.Count > 0 Then
            ComboBox2.SelectedIndex = 0
        End If

    End Sub

    ''' <summary>
    ''' Fills ComboBox3 with a leading blank entry, for a door with no writer, then "number -
    ''' ip:port" for each writer ordered by xNb.
    ''' </summary>
    Private Sub Cargar_Grabadores()

        Dim DBWriter As OleDb.OleDbConnection
        Dim FWriter As DataSet
        Dim DaWriter As OleDb.OleDbDataAdapter
        Dim Criterito As String
        Dim I As Double

        DBWriter = New OleDb.OleDbConnection(CONEXIONMDB)
        DaWriter = New OleDb.OleDbDataAdapter()
        FWriter = New DataSet

        ComboBox3.Items.Clear()
        ComboBox3.Items.Add("")

        DBWriter.Open()

        Criterito = "Select * from FVidWriter Order by xNb "
        DaWriter = New OleDbDataAdapter(Criterito, DBWriter)
        FWriter.Clear()
        DaWriter.SelectCommand.CommandText = Criterito
        DaWriter.Fill(FWriter)

        For I = 0 To FWriter.Tables(0).Rows.Count - 1
            ComboBox3.Items.Add(Valor(Validar(FWriter.Tables(0).Rows(I).Item("xNb"))) & " - " & Trim(Validar(FWriter.Tables(0).Rows(I).Item("xIP"))) & ":" & Trim(Validar(FWriter.Tables(0).Rows(I).Item("xPort"))))
        Next I

        DBWriter.Close()

        If ComboBox3.Items.Count > 0 Then
            ComboBox3.SelectedIndex = 0
        End If

    End Sub

    Private Sub btnSalir_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnSalir.Click
        Me.Close()
    End Sub

    Private Sub Salir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Salir.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Enter moves focus along TextBox2, ComboBox3, TextBox4, TextBox1, TextBox3; Enter in TextBox3
    ''' starts the save.
    ''' </summary>
    Private Sub TextBox2_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                ComboBox3.Focus()
        End Select
    End Sub
    Private Sub TextBox4_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                TextBox1.Focus()
        End Select
    End Sub
    Private Sub TextBox1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                TextBox3.Focus()
        End Select
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                Grabar_Registro()
        End Select
    End Sub

    ''' <summary>
    ''' Enter in the site list moves on to the door list.
    ''' </summary>
    Private Sub ComboBox1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ComboBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                ComboBox2.Focus()
        End Select
    End Sub

    Private Sub ComboBox3_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ComboBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                ' Choosing a writer with Enter marks the record as changed, so closing will offer
                ' to save it.
                SwCambio = True
                TextBox4.Focus()
        End Select
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        Grabar_Registro()
    End Sub

    ''' <summary>
    ''' Clears the controls without reading anything back; the door row in the database is left
    ''' unchanged.
    ''' </summary>
    Private Sub btnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Iniciar_Campos()
        TextBox2.Focus()
    End Sub

    Private Sub CancelarToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        btnCancelar_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Routes to the same save as the accept button, including its Yes/No prompt.
    ''' </summary>
    Private Sub GrabarToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        btnAceptar_Click(sender, e)
    End Sub

End Class
