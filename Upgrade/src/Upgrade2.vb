' Migrates an older Access database, opened through the Jet OLE DB provider, into a fresh copy of
' the template DatsysNet.mdb. Command1_Click_1 validates the two text boxes, requires a login at
' user level 0, copies the template into a folder built from the typed name, and then calls
' Convertir_BD. Convertir_BD empties every destination table and copies each source row into the
' destination column of the same name prefixed with "x", fixing some tables as it goes. It then
' copies hour and visit rows once per site and makes sure a site record exists. The bolConvertido
' field carries success back to the click handler, which only then enables the export controls on
' Upgrade1.
Imports System.Data.OleDb

Public Class Upgrade2

    ''' <summary>
    ''' Set to False when Convertir_BD starts and to True only just before its success path closes
    ''' the form; Command1_Click_1 reads it after the call to decide whether to continue.
    ''' </summary>
    Private bolConvertido As Boolean
    
    ''' <summary>
    ''' The progress bars and the status label stay hidden and empty until a conversion starts.
    ''' </summary>
    Private Sub Upgrade2_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        Traducir_Principal()

        Barra1.Visible = False
        Barra2.Visible = False
        Label4.Text = ""

    End Sub
    ''' <summary>
    ''' Each caption is looked up by section "Upgrade" and a per-control key, so the form shows text
    ''' in the loaded language.
    ''' </summary>
    Private Sub Traducir_Principal()

        Me.Text = Cargar_Idioma("Upgrade", "Upgrade")
        Label1.Text = Cargar_Idioma("Upgrade", "label1")
        Label2.Text = Cargar_Idioma("Upgrade", "label2")
        ToolTip1.SetToolTip(Command1, Cargar_Idioma("Upgrade", "Command1"))

    End Sub
    ''' <summary>
    ''' Runs the whole copy from the database named in TextBox1 to the connection in CONEXIONMDB,
    ''' which the method opens as its destination. Errors go to one of three labels according to the
    ''' stage. Rt_Error_1 covers building the connections, Rt_Error_2 covers opening and emptying
    ''' them, and Rt_Error covers the copy itself. PosError is set before each risky step so the
    ''' final error text names the stage that failed.
    ''' </summary>
    Private Sub Convertir_BD()
        Dim DB_Orginal As String
        Dim ADOConnOrigen, ADOConn As OleDbConnection
        Dim SQL As String
        Dim ADOComm As OleDbCommand
        Dim NumReg As Double
        Dim n, p As Integer
        Dim B, B1, B2, B3 As New DataSet
        Dim CONSLT As New DataSet
        Dim CONSLT4 As New DataSet
        Dim ADOADT0 As New OleDbDataAdapter
        Dim CONSLT_DESTINO As New DataSet
        Dim ADOADT As New OleDbDataAdapter
        Dim Dt As DataTable
        Dim Campo As String
        Dim NombreCampo As String
        Dim NombreTabla As String
        Dim ADOADT2 As New OleDbDataAdapter
        Dim ADOADT3 As New OleDbDataAdapter
        Dim ADOADT4 As New OleDbDataAdapter
        Dim cmbInsert_LaBased As OleDbCommandBuilder
        Dim CONSLTSites As New DataSet
        Dim OleDbDataAdapter1 As OleDbDataAdapter
        Dim aCons As New DataSet
        Dim ADOADT5 As New OleDbDataAdapter
        Dim aCons2 As New DataSet
        Dim ADOADT6 As New OleDbDataAdapter
        Dim Glb_Campos As Integer
        Dim Glb_Tabla As String
        Dim Resp As Double
        Dim objArgs() As Object
        Dim reg As DataRow
        Dim bolInsert As Boolean
        Dim bolExistTable As Boolean
        Dim PosError As String

        ' bolInsert is True only between adding a row and a successful Update, which lets Rt_Error
        ' tell an insert failure apart from other errors.
        On Error GoTo Rt_Error

        bolInsert = False
        bolConvertido = False

        ' Every exit path that leaves the method calls Flecha(Me) to undo this.
        Reloj(Me)

        PosError = "01"

        ' The button stays disabled during the run so it cannot be started twice, including while
        ' DoEvents lets clicks through. Each exit path enables it again.
        Command1.Enabled = False
        Barra1.Maximum = 100 : Barra1.Minimum = 0
        Barra2.Maximum = 100 : Barra2.Minimum = 0
        Barra1.Value = 0 : Barra2.Value = 0
        Barra1.Visible = True : Barra2.Visible = True

        DB_Orginal = Trim(TextBox1.Text)

        PosError = "02"
        SQL = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & DB_Orginal
        PosError = "03"

        ' Constructing a connection with a malformed string fails here. Nothing is open yet, so
        ' Rt_Error_1 only shows a message and leaves.
        On Error GoTo Rt_Error_1
        PosError = "04"
        ADOConnOrigen = New OleDbConnection(SQL)
        PosError = "05"
        ADOConn = New OleDbConnection(CONEXIONMDB)

        cmbInsert_LaBased = New OleDbCommandBuilder

        ' The fourth schema restriction is TABLE_TYPE, so the schema queries below list only user
        ' tables, not views or system tables.
        objArgs = New Object() {Nothing, Nothing, Nothing, "TABLE"}

        ' From here until the table list is read, a failure closes both connections in Rt_Error_2
        ' before anything has been copied.
        On Error GoTo Rt_Error_2
        PosError = "06"

        ADOConnOrigen.Open()
        ADOConn.Open()

        'Primero Borro las tablas del Destion (FAccess y FUser y FGroup)
        SQL = "Delete * from FAccess "
        ADOComm = New OleDbCommand(SQL, ADOConn)
        Resp = ADOComm.ExecuteNonQuery

        SQL = "Delete * from FUser "
        ADOComm = New OleDbCommand(SQL, ADOConn)
        Resp = ADOComm.ExecuteNonQuery

        SQL = "Delete * from FGroup"
        ADOComm = New OleDbCommand(SQL, ADOConn)
        Resp = ADOComm.ExecuteNonQuery

        ' FGroups, FHour and FInput are also cleared here.
        SQL = "Delete * from FGroups "
        ADOComm = New OleDbCommand(SQL, ADOConn)
        Resp = ADOComm.ExecuteNonQuery

        SQL = "Delete * from FHour "
        ADOComm = New OleDbCommand(SQL, ADOConn)
        Resp = ADOComm.ExecuteNonQuery

        SQL = "Delete * from FInput"
        ADOComm = New OleDbCommand(SQL, ADOConn)
        Resp = ADOComm.ExecuteNonQuery

        ' Every user table of the destination is then emptied too, whether or not it was cleared
        ' above, so the copy always starts from empty tables.
        Dt = ADOConn.GetOleDbSchemaTable(OleDbSchemaGuid.Tables, objArgs)
      
        For n = 0 To Dt.Rows.Count - 1
            Campo = Dt.Rows(n)("TABLE_NAME").ToString
            SQL = "Delete * from " & Campo
            ADOComm = New OleDbCommand(SQL, ADOConn)
            Resp = ADOComm.ExecuteNonQuery
        Next n
        
        PosError = "07"
        ' The source table list drives the main loop. Barra1's maximum is the count minus one
        ' because the loop index n goes from 0 to that value. With no tables the loop body never
        ' runs.
        Dt = ADOConnOrigen.GetOleDbSchemaTable(OleDbSchemaGuid.Tables, objArgs)
        PosError = "08"
        If Dt.Rows.Count > 0 Then Barra1.Maximum = Dt.Rows.Count - 1

        PosError = "09"
        On Error GoTo Rt_Error
        PosError = "10"

        ' The check is case-insensitive and is made before the copy. It decides which extra
        ' destination tables each source table is written to, and whether the per-site replication
        ' after the main loop runs.
        bolExistTable = False

        For n = 0 To Dt.Rows.Count - 1

            Campo = Dt.Rows(n)("TABLE_NAME").ToString

            If UCase(Campo) = "FSITES" Then bolExistTable = True : Exit For

        Next n

        For n = 0 To Dt.Rows.Count - 1

            PosError = "11"
            Barra1.Value = n

            Campo = Dt.Rows(n)("TABLE_NAME").ToString

            Label4.Text = Campo
            
            PosError = "12"
            ' B holds only this table, so B.Tables(Campo) and B.Tables(0) below are the same
            ' table. B2 runs the same query and is used only for its row count.
            B = New DataSet : SQL = "Select * from " & Campo
            Dim adoAdap As New OleDbDataAdapter(SQL, ADOConnOrigen)
            adoAdap.Fill(B, Campo)

            PosError = "13"
            SQL = "Select * from " & Campo
            ADOADT3 = New OleDbDataAdapter(SQL, ADOConnOrigen)
            B2.Clear()
            ADOADT3.SelectCommand.CommandText = SQL
            ADOADT3.Fill(B2)

            PosError = "14"
            ' Glb_Tabla is the destination table. It starts equal to the source name, but the
            ' jumps back to label 15 change it while B still holds the same source rows, so one
            ' source table can be written to several destination tables.
            Glb_Tabla = Campo
15:

            ' Re-entry point for each destination pass. The destination rows are reloaded so that
            ' NewRow has that table's columns.
            PosError = "15"
            'Busco Datos en base al criterio pasado
            SQL = "Select * from " & Glb_Tabla
            ADOADT = New OleDbDataAdapter(SQL, ADOConn)
            CONSLT_DESTINO.Clear()
            ADOADT.SelectCommand.CommandText = SQL
            ' The command builder derives the INSERT and UPDATE statements from this SELECT.
            ' Update below sends only rows in the Added state.
            cmbInsert_LaBased = New OleDbCommandBuilder(ADOADT)
            ADOADT.UpdateCommand = cmbInsert_LaBased.GetUpdateCommand
            ADOADT.InsertCommand = cmbInsert_LaBased.GetInsertCommand
            ADOADT.Fill(CONSLT_DESTINO)
          
            PosError = "16"
            ' With an empty source table the maximum is left as it was and the row loop does not
            ' run.
            If B2.Tables(0).Rows.Count > 0 Then Barra2.Maximum = B2.Tables(0).Rows.Count - 1

            For p = 0 To B2.Tables(0).Rows.Count - 1

                PosError = "17"
                Barra2.Value = p

                reg = CONSLT_DESTINO.Tables(0).NewRow()

                Label4.Text = Campo & " - Reg: " & p & " / " & Barra2.Maximum

                'guardo todos los campos
                For Glb_Campos = 0 To B.Tables(Campo).Columns.Count - 1

                    PosError = "18"
                    NombreCampo = B.Tables(Campo).Columns(Glb_Campos).ColumnName

                    ' Every source column must have a destination column with the same name plus
                    ' an "x" prefix. For example, source "Groups" fills "xGroups" and "Site" fills
                    ' "xSite".
                    reg("x" & NombreCampo) = B.Tables(0).Rows(p).Item(NombreCampo)

                Next Glb_Campos


                PosError = "19"

                ' A site that Valor(Validar()) turns into 0 becomes site 1, so rows from a source
                ' with no site column land in site 1.
                If Valor(Validar(reg("xSite"))) = 0 Then reg("xSite") = 1

                'Esto corrige el bug del firmware
                If UCase(Glb_Tabla) = "FGROUPS" Then
                    ' This runs only on a pass whose destination is FGroups. The FPrf fixes below
                    ' run on the following pass, on a row rebuilt fresh from the source.
                    reg("xPrf1") = reg("xGroups")
                    reg("xAntipass") = "S"
                End If

                PosError = "20"
                If UCase(Glb_Tabla) = "FPRF" Then
                    PosError = "210"
                    ' The profile number is taken from the group number.
                    reg("xPrf") = reg("xGroups")
                    reg("xActiveRelay") = "10"
                End If

                If UCase(Glb_Tabla) = "FPRF" Or UCase(Glb_Tabla) = "FGROUPS" Then

                    ' The group's Text is read from the source FGroup table by group number. When
                    ' no row matches, xName keeps whatever the column copy gave it.
                    SQL = "Select Text from FGroup Where Groups = " & Valor(Validar(reg("xGroups")))
                    OleDbDataAdapter1 = New OleDbDataAdapter(SQL, ADOConnOrigen)
                    PosError = "211"
                    aCons.Clear()
                    OleDbDataAdapter1.SelectCommand.CommandText = SQL
                    PosError = "212"

                    OleDbDataAdapter1.Fill(aCons)
                    PosError = "213"

                    If aCons.Tables(0).Rows.Count <> 0 Then
                        reg("xName") = Trim(Validar(aCons.Tables(0).Rows(0).Item("Text")))
                    End If
                End If

                PosError = "22"
                If UCase(Glb_Tabla) = "FCONFIG" Then
                    PosError = "23"
                    ' Only the exact trimmed value "USB" changes. Other port types are kept as
                    ' they are.
                    If Trim(Validar(reg("xText1"))) = "USB" Then reg("xText1") = "USBHID"
                End If

                PosError = "24"
                If UCase(Glb_Tabla) = "FTAG" Then
                    reg("xActiveRelay") = "00"
                End If

                ' Each row is written with its own Update call, so a failure is tied to exactly
                ' this reg. On success the adapter marks the row Unchanged, so the next Update
                ' does not send it again.
                CONSLT_DESTINO.Tables(0).Rows.Add(reg)
                bolInsert = True

                PosError = "25"
                ADOADT.Update(CONSLT_DESTINO)
                bolInsert = False

                PosError = "26"
                ' DoEvents keeps the progress bars and label repainting during long tables.
                DoEvents()

            Next p

            ' Worked case with FSites present: source FGroups is written to FGroups, Glb_Tabla
            ' becomes FPrf and the same rows go to FPrf, and then the test fails and the loop
            ' moves on. Source FVisit goes to FVisit and then to FVisitEx. Without FSites, source
            ' FGroup goes to FGroup, then FGroups, then FPrf, which is three destination tables
            ' from one source table.
            If bolExistTable = True Then

                If UCase(Campo) = "FGROUPS" And UCase(Glb_Tabla) <> "FPRF" Then

                    PosError = "27"
                    Glb_Tabla = "FPrf"

                    GoTo 15

                ElseIf UCase(Glb_Tabla) = "FVISIT" Then

                    PosError = "271"
                    Glb_Tabla = "FVisitEx"

                    GoTo 15
                End If
            Else

                If UCase(Glb_Tabla) = "FGROUP" Then

                    Glb_Tabla = "FGroups"

                    GoTo 15

                ElseIf UCase(Glb_Tabla) = "FGROUPS" Then

                    PosError = "27"
                    Glb_Tabla = "FPrf"

                    GoTo 15

                End If
            End If

            PosError = "28"

        Next n

        ' Only the destination is reopened. The source adapters below still work because Fill
        ' opens a closed connection and closes it again afterwards.
        ADOConnOrigen.Close()
        ADOConn.Close()

        PosError = "41"

        Esperar(1)

        ADOConn.Open()

        PosError = "42"
        ' There is no WHERE clause, so every zone row of every site gets these counters and zone
        ' numbers.
        SQL = "Update FZones Set xCountA = 3000, xCountB = 3000, xCountC = 3000, xCountD = 3000, xCtrlZone1 = 1, xCtrlZone2 = 2, xCtrlZone3 = 3, xCtrlZone4 = 4 "

        PosError = "43"

        ADOComm = New OleDbCommand(SQL, ADOConn)
        PosError = "44"

        Resp = ADOComm.ExecuteNonQuery

        ' Source FHour rows and then source FVisit rows are copied once for each source site, with
        ' xSite forced to that site. For example, 3 sites and 10 hour rows give up to 30 FHour
        ' inserts.
        If bolExistTable = True Then

            PosError = "46"
            SQL = "Select * from FSites order by Site"
            ADOADT2 = New OleDbDataAdapter(SQL, ADOConnOrigen)
            PosError = "47"

            CONSLTSites.Clear()

            ADOADT2.SelectCommand.CommandText = SQL

            PosError = "48"

            ADOADT2.Fill(CONSLTSites)

            PosError = "49"
            For NumReg = 0 To CONSLTSites.Tables(0).Rows.Count - 1

                PosError = "50"
                ' The destination FHour table is reloaded for each site so the adapter and NewRow
                ' match the table's current rows.
                SQL = "Select * from FHour"
                ADOADT = New OleDbDataAdapter(SQL, ADOConn)
                PosError = "51"
                CONSLT_DESTINO.Clear()
                ADOADT.SelectCommand.CommandText = SQL
                cmbInsert_LaBased = New OleDbCommandBuilder(ADOADT)
                PosError = "52"
                ADOADT.UpdateCommand = cmbInsert_LaBased.GetUpdateCommand
                ADOADT.InsertCommand = cmbInsert_LaBased.GetInsertCommand
                ADOADT.Fill(CONSLT_DESTINO)

                PosError = "53"
                SQL = "Select * from FHour  "
                ADOADT4 = New OleDbDataAdapter(SQL, ADOConnOrigen)

                CONSLT4.Clear()
                PosError = "54"
                ADOADT4.SelectCommand.CommandText = SQL
                ADOADT4.Fill(CONSLT4)

                PosError = "55"
                If CONSLT4.Tables(0).Rows.Count > 0 Then Barra2.Maximum = CONSLT4.Tables(0).Rows.Count - 1

                For p = 0 To CONSLT4.Tables(0).Rows.Count - 1

                    Barra2.Value = p

                    Label4.Text = Valor(Validar(CONSLTSites.Tables(0).Rows(NumReg).Item("Site"))) & " - Reg: " & p & " / " & Barra2.Maximum

                    PosError = "56"
                    reg = CONSLT_DESTINO.Tables(0).NewRow()

                    For Glb_Campos = 0 To CONSLT4.Tables(0).Columns.Count - 1

                        PosError = "57"
                        NombreCampo = CONSLT4.Tables(0).Columns(Glb_Campos).ColumnName

                        PosError = "58"
                        reg("x" & NombreCampo) = CONSLT4.Tables(0).Rows(p).Item(NombreCampo)

                    Next Glb_Campos

                    PosError = "59"
                    reg("xSite") = Valor(Validar(CONSLTSites.Tables(0).Rows(NumReg).Item("Site")))

                    PosError = "60"

                    CONSLT_DESTINO.Tables(0).Rows.Add(reg)
                    bolInsert = True

                    PosError = "61"
                    'Por si hubiese problemas con claves duplicadas
                    On Error Resume Next
                    ADOADT.Update(CONSLT_DESTINO)
                    ' RejectChanges removes the Added row that failed, so a clashing row is
                    ' skipped and the next Update does not send it again.
                    If Err.Number <> 0 Then CONSLT_DESTINO.RejectChanges()
                    On Error GoTo Rt_Error

                    PosError = "62"
                    DoEvents()

                Next p

                PosError = "500"
                ' The FVisitEx destination adapter is rebuilt for each site in the same way as
                ' FHour above.
                SQL = "Select * from FVisitEx"
                ADOADT5 = New OleDbDataAdapter(SQL, ADOConn)

                PosError = "510"
                aCons2.Clear()
                ADOADT5.SelectCommand.CommandText = SQL

                cmbInsert_LaBased = New OleDbCommandBuilder(ADOADT5)
                PosError = "520"

                ADOADT5.UpdateCommand = cmbInsert_LaBased.GetUpdateCommand
                ADOADT5.InsertCommand = cmbInsert_LaBased.GetInsertCommand
                ADOADT5.Fill(aCons2)

                PosError = "530"
                SQL = "Select * from FVisit  "
                ADOADT6 = New OleDbDataAdapter(SQL, ADOConnOrigen)
                B3.Clear()
                PosError = "540"
                ADOADT6.SelectCommand.CommandText = SQL
                ADOADT6.Fill(B3)

                PosError = "550"
                If B3.Tables(0).Rows.Count > 0 Then Barra2.Maximum = B3.Tables(0).Rows.Count - 1

                For p = 0 To B3.Tables(0).Rows.Count - 1

                    Barra2.Value = p
                    Label4.Text = Valor(Validar(CONSLTSites.Tables(0).Rows(NumReg).Item("Site"))) & " - Reg: " & p & " / " & Barra2.Maximum

                    PosError = "560"
                    reg = aCons2.Tables(0).NewRow()

                    For Glb_Campos = 0 To B3.Tables(0).Columns.Count - 1

                        PosError = "570"
                        NombreCampo = B3.Tables(0).Columns(Glb_Campos).ColumnName

                        PosError = "580"
                        reg("x" & NombreCampo) = B3.Tables(0).Rows(p).Item(NombreCampo)

                    Next Glb_Campos

                    PosError = "590"
                    reg("xSite") = Valor(Validar(CONSLTSites.Tables(0).Rows(NumReg).Item("Site")))

                    PosError = "600"
                    aCons2.Tables(0).Rows.Add(reg)
                    bolInsert = True

                    PosError = "610"
                    'Por si hubiese problemas con claves duplicadas
                    On Error Resume Next

                    ADOADT5.Update(aCons2)
                    ' As with FHour, a visit row that fails to insert is dropped and the site loop
                    ' continues.
                    If Err.Number <> 0 Then aCons2.RejectChanges()

                    On Error GoTo Rt_Error

                    PosError = "620"
                    DoEvents()

                Next p
            Next NumReg

        End If

        PosError = "63.1"

        'Actualizo las tareas para que tengan site. Pues por defecto todas las bases de datos va a asignarle el site 1
        On Error Resume Next
        ' Tables that have no xSite column fail their UPDATE, and Resume Next moves on to the next
        ' table.
        Dt = ADOConn.GetOleDbSchemaTable(OleDbSchemaGuid.Tables, objArgs)
      
        For n = 0 To Dt.Rows.Count - 1
            NombreTabla = Dt.Rows(n)("TABLE_NAME").ToString
            SQL = "Update " & NombreTabla & " Set xSite = 1 where Isnull(xSite) or xSite = 0 "
            ADOComm = New OleDbCommand(SQL, ADOConn)
            Resp = ADOComm.ExecuteNonQuery
        Next n


        On Error GoTo Rt_Error

        PosError = "63.2"
        ' The destination FSites table is read after all the copying, so it shows whether any site
        ' rows arrived.
        SQL = "Select * from FSites"
        ADOADT2 = New OleDbDataAdapter(SQL, ADOConn)
        PosError = "63.3"

        CONSLTSites.Clear()

        ADOADT2.SelectCommand.CommandText = SQL
        PosError = "63.4"
        cmbInsert_LaBased = New OleDbCommandBuilder(ADOADT2)

        ADOADT2.UpdateCommand = cmbInsert_LaBased.GetUpdateCommand
        ADOADT2.InsertCommand = cmbInsert_LaBased.GetInsertCommand
        PosError = "63.5"

        ADOADT2.Fill(CONSLTSites)

        PosError = "63.6"
        'Inserto un Registro de Site vacio
        If CONSLTSites.Tables(0).Rows.Count = 0 Then

            PosError = "63.7"
            reg = CONSLTSites.Tables(0).NewRow()

            reg("xSite") = 1
            reg("XName") = ""
            reg("XCodC") = "0000"
            reg("XIden") = "00"
            reg("XCodS") = "00000000"
            reg("XPort") = 1
            reg("XSettings") = "115200,e,8,2"
            reg("XMax") = 5
            reg("XBufI") = "1024"
            reg("XBufO") = "512"
            reg("XMaxInac") = 10
            reg("XPointer") = 0

            SQL = "Select * from FConfig Where xCode = 1 "
            ADOADT3 = New OleDbDataAdapter(SQL, ADOConn)
            CONSLT.Clear()
            ADOADT3.SelectCommand.CommandText = SQL
            ADOADT3.Fill(CONSLT)
            ' The fixed defaults above stay in place when FConfig has no xCode 1 or xCode 3 row.
            If CONSLT.Tables(0).Rows.Count <> 0 Then
                reg("XSettings") = Trim(Validar(CONSLT.Tables(0).Rows(0).Item("xText1")))
                reg("xIden") = Trim(Validar(CONSLT.Tables(0).Rows(0).Item("xText11")))
                reg("xBufO") = Trim(Validar(CONSLT.Tables(0).Rows(0).Item("xText")))
            End If

            SQL = "Select * from FConfig Where xCode = 3 "
            ADOADT3 = New OleDbDataAdapter(SQL, ADOConn)
            CONSLT.Clear()
            ADOADT3.SelectCommand.CommandText = SQL
            ADOADT3.Fill(CONSLT)
            If CONSLT.Tables(0).Rows.Count <> 0 Then
                reg("XCodC") = Trim(Validar(CONSLT.Tables(0).Rows(0).Item("xText2")))
            End If
            
            PosError = "63.8"

            CONSLTSites.Tables(0).Rows.Add(reg)

            PosError = "63.9"
            ' Only this one Added row is inserted.
            ADOADT2.Update(CONSLTSites)
        End If

        PosError = "63.10"

        ADOConn.Close()

        PosError = "66"

        Command1.Enabled = True
        Flecha(Me)

        'Fin del proceso
        Label4.Text = ""
        Barra1.Visible = False
        Barra2.Visible = False

        MsgBox(Mensaje("Upgrade40", 3), MsgBoxStyle.Information, Me.Name)

        ' Set before Close, so Command1_Click_1 sees success once this method returns.
        bolConvertido = True
        Me.Close()
        Exit Sub
' Reached only when a connection object could not be built. Nothing was opened, so nothing is
' closed here.
Rt_Error_1:

        Command1.Enabled = True
        Flecha(Me)

        MsgBox(Mensaje("Upgrade40", 4), MsgBoxStyle.Information, Me.Name)

        Exit Sub
' Opening a connection or emptying the destination failed. Both connection objects exist at this
' point, so both are closed.
Rt_Error_2:

        ADOConnOrigen.Close() : ADOConn.Close()
        Command1.Enabled = True
        Flecha(Me)

        MsgBox(Mensaje("Upgrade", 11), MsgBoxStyle.Information, Me.Name)

        Exit Sub
' Error number 5 during an insert tries to remove the existing destination row that has the same
' key as reg. Tables are matched on the source name Campo for FCONFIG, FDOOR, FSITES and FZONES,
' and on the destination pass Glb_Tabla for FGROUP, FGROUPS, FPRF and FTAG.
Rt_Error:

        If Err.Number = 5 Then
            If bolInsert = True Then
                ' Starting at -1 means that when no listed table matches, the retry test below
                ' fails and the error is reported.
                Resp = -1
                If UCase(Campo) = "FCONFIG" Then
                    'Tengo problemas en ajs importa primero los 8 parametros
                    PosError = "90"
                    SQL = "Delete * from FConfig Where xCode = " & Valor(Validar(reg("xCode")))
                    ADOComm = New OleDbCommand(SQL, ADOConn)
                    Resp = ADOComm.ExecuteNonQuery
                End If

                If UCase(Campo) = "FDOOR" Then
                    'Tengo problemas en ajs importa primero los 8 parametros
                    PosError = "91"
                    SQL = "Delete * from FDoor Where xSite = " & Valor(Validar(reg("xSite"))) & " and xDoor = " & Valor(Validar(reg("xDoor")))
                    ADOComm = New OleDbCommand(SQL, ADOConn)
                    Resp = ADOComm.ExecuteNonQuery
                End If

                If UCase(Glb_Tabla) = "FGROUP" Then
                    PosError = "92"
                    SQL = "Delete * from FGroup Where xGroups = " & Valor(Validar(reg("xGroups")))
                    ADOComm = New OleDbCommand(SQL, ADOConn)
                    Resp = ADOComm.ExecuteNonQuery
                End If

                If UCase(Glb_Tabla) = "FGROUPS" Then
                    PosError = "92b"
                    SQL = "Delete * from FGroups Where xSite = " & Valor(Validar(reg("xSite"))) & " and xGroups = " & Valor(Validar(reg("xGroups")))
                    ADOComm = New OleDbCommand(SQL, ADOConn)
                    Resp = ADOComm.ExecuteNonQuery
                End If

                If UCase(Glb_Tabla) = "FPRF" Then
                    PosError = "93"
                    SQL = "Delete * from FPrf Where xSite = " & Valor(Validar(reg("xSite"))) & " and xPrf = " & Valor(Validar(reg("xPrf")))
                    ADOComm = New OleDbCommand(SQL, ADOConn)
                    Resp = ADOComm.ExecuteNonQuery
                End If

                If UCase(Glb_Tabla) = "FTAG" Then
                    PosError = "94"
                    ' Worked case: inserting xTag 7 fails because FTag already holds 7. This
                    ' delete returns 1, and Resume runs the Update at the same point again. The
                    ' failed row is still in the Added state, so it is sent again.
                    SQL = "Delete * from FTag Where xTag = " & Valor(Validar(reg("xTag")))
                    ADOComm = New OleDbCommand(SQL, ADOConn)
                    Resp = ADOComm.ExecuteNonQuery
                End If

                If UCase(Campo) = "FSITES" Then
                    'Tengo problemas en ajs importa primero los 8 parametros
                    PosError = "95"
                    SQL = "Delete * from FSites Where xSite = " & Valor(Validar(reg("xSite")))
                    ADOComm = New OleDbCommand(SQL, ADOConn)
                    Resp = ADOComm.ExecuteNonQuery
                End If

                If UCase(Campo) = "FZONES" Then
                    PosError = "96"
                    SQL = "Delete * from FZones Where xSite = " & Valor(Validar(reg("xSite")))
                    ADOComm = New OleDbCommand(SQL, ADOConn)
                    Resp = ADOComm.ExecuteNonQuery
                End If

                ' Resume re-runs the failed Update once the destination row with the same key has
                ' been deleted. For these tables a later row therefore replaces an earlier one
                ' with the same key. An error number 5 raised outside an insert is skipped with
                ' Resume Next. When no clashing row was deleted, the error is reported.
                If Resp > 0 Then Resume
            Else
                Resume Next
            End If
        End If

        ' Any error not cleared above ends here. Each connection is closed only if it was created.
        Command1.Enabled = True
        Flecha(Me)

        If Not ADOConnOrigen Is Nothing Then ADOConnOrigen.Close()
        If Not ADOConn Is Nothing Then ADOConn.Close()

        ' The text names the step, the source table and the last column. For example, PosError
        ' "18" with a column name points at the column copy for that source table.
        Visualizar_Error(Me.Name & " - Conversion (" & PosError & ":" & Campo & " - " & NombreCampo & ") ")

    End Sub

    ''' <summary>
    ''' Checks the inputs, prepares the destination copy and runs the conversion. Order matters
    ''' here: the template is copied before Iniciar_BD and Crear_Bd run, and Convertir_BD comes
    ''' last.
    ''' </summary>
    Private Sub Command1_Click_1(sender As Object, e As System.EventArgs) Handles Command1.Click
        Dim Login_CTEvo As Ctrl002
        Dim NombreBase As String
        Dim tamano As Double

        If Trim(TextBox1.Text) = "" Then
            MsgBox(Mensaje("Upgrade", 10), 64, "Información")
            Exit Sub
        End If

        If Trim(TextBox2.Text) = "" Then
            MsgBox(Mensaje("Upgrade40", 1), 64, "Información")
            Exit Sub
        End If

        tamano = 0
        ' From here to the end of the handler, errors continue with the next statement. A missing
        ' source file makes FileLen fail and leaves tamano at 0, which is handled in the same way
        ' as an empty file.
        On Error Resume Next
        tamano = FileLen(Trim(TextBox1.Text))
        If tamano = 0 Then
            MsgBox(Mensaje("Upgrade40", 4), MsgBoxStyle.Information, Me.Name)
            TextBox1.Focus()
            Exit Sub
        End If

        ' The shared connection string points at the source database while the login dialog runs.
        CONEXIONMDB = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & Trim(TextBox1.Text)
        Usuario = ""

        Me.Enabled = False
        Login_CTEvo = New Ctrl002 : Login_CTEvo.ShowDialog(Me)
        Me.Enabled = True

        ' End terminates the whole application. A failed login, or any user level other than 0,
        ' stops the program here.
        If LoginSucceeded = False Then
            End
        ElseIf Valor(Nivel_Usuario) <> 0 Then
            MsgBox(Mensaje("Upgrade1", 1), MsgBoxStyle.Information, Me.Name)
            End
        End If

        NombreBase = Trim(TextBox2.Text)

        BASE_DATOS = "DatsysNet.mdb"
        ' Paths are relative to the current directory. A name "Norte" gives the folder
        ' "Jalnotor+Data_Norte" and the database "Jalnotor+Data_Norte\DatsysNet.mdb".
        BASE_DATOS = "Jalnotor+Data_" & NombreBase & "\DatsysNet.mdb"
        Directorio_Trabajo = "Jalnotor+Data_" & NombreBase & "\"

        ' With Resume Next in effect, MkDir failing on an existing folder is ignored. Kill removes
        ' any earlier copy before the template is copied in from the current directory.
        MkDir("Jalnotor+Data_" & NombreBase)
        On Error Resume Next
        Kill(Directorio_Trabajo & "DatsysNet.mdb")

        FileCopy("DatsysNet.mdb", Directorio_Trabajo & "DatsysNet.mdb")

        Iniciar_BD()

        Crear_Bd()

        Convertir_BD()
        If bolConvertido = False Then Exit Sub

        ' Convertir_BD reports its own errors and returns in every case. These lines run only
        ' after a successful conversion.
        Directorio_Upgrade = "Jalnotor+Data_" & NombreBase & "\DatsysNet.mdb"

        ' The export controls on the default Upgrade1 instance are enabled only after a successful
        ' conversion.
        My.Forms.Upgrade1.cmdExportar.Enabled = True
        My.Forms.Upgrade1.lblBoton2.Enabled = True

    End Sub
    ''' <summary>
    ''' The Enter key moves focus from the path box to the name box and then to the convert button.
    ''' </summary>
    Private Sub TextBox1_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        If e.KeyCode = Keys.Enter Then
            TextBox2.Focus()
        End If
    End Sub
    Private Sub TextBox2_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        If e.KeyCode = Keys.Enter Then
            Command1.Focus()
        End If
    End Sub
    
    ''' <summary>
    ''' Cancelling the file dialog leaves the current path unchanged.
    ''' </summary>
    Private Sub Button1_Click_1(sender As System.Object, e As System.EventArgs) Handles Button1.Click

        If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            TextBox1.Text = OpenFileDialog1.FileName
        End If

    End Sub

End Class
