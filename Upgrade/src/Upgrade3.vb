' Lets the user choose an Access database file and sends per-panel configuration from it to each
' panel listed in its FSites table. Load fills TextBox1 with Directorio_Upgrade, and Button1 lets
' the user browse for another file. Command1 checks that the file exists and is not empty, then
' calls Grabar_Perifericos. That method reads block 5 from each panel, patches one byte per door
' from FDoor, and writes two frames back through Grabar_Datos. Convertir_BD copies every user
' table of the chosen file into the database named by the shared CONEXIONMDB, which
' Grabar_Perifericos sets to the chosen file.
Option Strict Off
Option Explicit On

Imports Upgrade.LorviVel
Imports Upgrade.LorviVelF
Imports System.Drawing.Printing
Imports System.Net
Imports HIDLibrary.HidDevices
Imports HIDLibrary.HidDevice
Imports HIDLibrary.HidDeviceAttributes
Imports HIDLibrary
Imports System.Net.Sockets

Public Class Upgrade3

    ''' <summary>
    ''' Filled by HidDevices.Enumerate in the USBHID branch of Grabar_Perifericos; only its length
    ''' is used, to decide whether the panel counts as connected.
    ''' </summary>
    Dim HidDeviceList() As HidDevice

    ''' <summary>
    ''' Both progress bars stay hidden until a copy runs, and Label4 is later used for per-table
    ''' progress text.
    ''' </summary>
    Private Sub Upgrade3_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Traducir_Principal()
        Barra1.Visible = False
        Barra2.Visible = False
        Label4.Text = ""
        TextBox1.Text = Directorio_Upgrade
    End Sub
    ''' <summary>
    ''' Takes the caption, label text and button tooltip from Cargar_Idioma, keyed by section and
    ''' control name.
    ''' </summary>
    Private Sub Traducir_Principal()
        Me.Text = Cargar_Idioma("Upgrade", "Upgrade")
        Label1.Text = Cargar_Idioma("Upgrade3", "label1")
        ToolTip1.SetToolTip(Command1, Cargar_Idioma("Upgrade3", "Command1"))
    End Sub

    ''' <summary>
    ''' Copies every user table of the source file, row by row, into the same-named table of the
    ''' database at CONEXIONMDB. Each source column Name goes into destination column xName. Barra1
    ''' tracks tables and Barra2 tracks rows. Each row is written with its own Update call, so a
    ''' rejected row is dropped without undoing rows already saved.
    ''' </summary>
    Private Sub Convertir_BD()
        Dim Origen As OleDb.OleDbDataAdapter
        Dim DatosTablaOrigen As DataSet
        Dim Destino As OleDb.OleDbDataAdapter
        Dim DatosTablaDestino As DataSet
        Dim Destino2 As OleDb.OleDbDataAdapter
        Dim DatosTablaDestino2 As DataSet
        Dim DeDatos As DataTable
        Dim adaptadorDestino As OleDb.OleDbDataAdapter
        Dim DatosTablaDestino3 As DataSet
        Dim ConexionOrigen As OleDb.OleDbConnection
        Dim ConexionDestino As OleDb.OleDbConnection
        Dim NuevoRegistro As DataRow
        Dim Registro As Integer
        Dim Campo As Integer
        Dim Nombre_Campo As String
        Dim Nombre_Tabla As String
        Dim comandBD As OleDb.OleDbCommandBuilder
        Dim PathBD, Consulta As String
        Dim CONEXIONMDBORIGEN As String
        ' The fourth restriction is TABLE_TYPE, so views and system tables are left out of the
        ' list.
        Dim parametrosRS() As Object = New Object() {Nothing, Nothing, Nothing, "TABLE"}
        Dim SwNR As Boolean

        Origen = New OleDb.OleDbDataAdapter
        DatosTablaOrigen = New DataSet
        Destino = New OleDb.OleDbDataAdapter
        DatosTablaDestino = New DataSet
        Destino2 = New OleDb.OleDbDataAdapter
        DatosTablaDestino2 = New DataSet
        adaptadorDestino = New OleDb.OleDbDataAdapter
        DatosTablaDestino3 = New DataSet

        ' The On Error target moves through the method: Err_BaseDatos while the connections are
        ' built, Err_Tablas while the source is opened and listed, and Err_Grabar for the copy
        ' itself.
        On Error GoTo Err_Grabar
        SwNR = False
        Reloj(Me)
        Command1.Enabled = False
        Barra1.Maximum = 100
        Barra1.Minimum = 0
        Barra2.Maximum = 100
        Barra2.Minimum = 0
        Barra1.Value = 0
        Barra2.Value = 0
        Barra1.Visible = True
        Barra2.Visible = True

        PathBD = Trim(TextBox1.Text)
        CONEXIONMDBORIGEN = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & PathBD

        On Error GoTo Err_BaseDatos
        ConexionOrigen = New OleDb.OleDbConnection(CONEXIONMDBORIGEN)
        ConexionDestino = New OleDb.OleDbConnection(CONEXIONMDB)
        comandBD = New OleDb.OleDbCommandBuilder
        On Error GoTo Err_Tablas
        ConexionOrigen.Open()
        DeDatos = ConexionOrigen.GetOleDbSchemaTable(OleDb.OleDbSchemaGuid.Tables, parametrosRS)
        ' Value starts at 0, so with 4 tables the bar runs 0 to 3. With no tables the loop never
        ' runs.
        If DeDatos.Rows.Count > 0 Then Barra1.Maximum = DeDatos.Rows.Count - 1
        On Error GoTo Err_Grabar
        For Registro = 0 To DeDatos.Rows.Count - 1   'Recorrido de las tablas
            Barra1.Value = Registro
            Nombre_Tabla = DeDatos.Rows(Registro).Item("TABLE_NAME").ToString()
            Label4.Text = Nombre_Tabla
            ' A fresh DataSet per table means the filled table is both Tables(0) and
            ' Tables(Nombre_Tabla), which the column loop relies on.
            DatosTablaOrigen = New DataSet
            Consulta = "Select * from " & Nombre_Tabla
            Origen = New OleDb.OleDbDataAdapter(Consulta, ConexionOrigen)
            Origen.Fill(DatosTablaOrigen, Nombre_Tabla)

            Consulta = "Select * from " & Nombre_Tabla
            ' This second read of the same source table, into DatosTablaDestino2, supplies only
            ' the row count that drives the inner loop.
            Destino = New OleDb.OleDbDataAdapter(Consulta, ConexionOrigen)
            DatosTablaDestino2.Clear()
            Destino.SelectCommand.CommandText = Consulta
            Destino.Fill(DatosTablaDestino2)

            Consulta = "Select * from " & Nombre_Tabla
            adaptadorDestino = New OleDb.OleDbDataAdapter(Consulta, ConexionDestino)
            DatosTablaDestino3.Clear()
            adaptadorDestino.SelectCommand.CommandText = Consulta
            ' The command builder derives INSERT and UPDATE from the SELECT. GetUpdateCommand
            ' raises an error if the destination table returns no key column, and that error goes
            ' to Err_Grabar.
            comandBD = New System.Data.OleDb.OleDbCommandBuilder(adaptadorDestino)
            adaptadorDestino.UpdateCommand = comandBD.GetUpdateCommand()
            adaptadorDestino.InsertCommand = comandBD.GetInsertCommand()
            adaptadorDestino.Fill(DatosTablaDestino3)

            If DatosTablaDestino2.Tables(0).Rows.Count > 0 Then Barra2.Maximum = DatosTablaDestino2.Tables(0).Rows.Count - 1
            For Registro2 As Double = 0 To DatosTablaDestino2.Tables(0).Rows.Count - 1     'Recorrido de los registros de cada tabla
                Barra2.Value = CInt(Registro2)
                ' The new row takes the destination schema. For example, source column Site is
                ' written to xSite. A missing xName column raises an error, and while SwNR is
                ' still False the handler only resumes past that column.
                NuevoRegistro = DatosTablaDestino3.Tables(0).NewRow
                Label4.Text = Nombre_Tabla & " - Reg: " & CStr(Registro2) & " / " & CStr(Barra2.Maximum)
                For Campo = 0 To DatosTablaOrigen.Tables(Nombre_Tabla).Columns.Count - 1    'Recorrido de los campos de cada tabla
                    Nombre_Campo = DatosTablaOrigen.Tables(Nombre_Tabla).Columns(Campo).ColumnName
                    NuevoRegistro("x" & Nombre_Campo) = DatosTablaOrigen.Tables(0).Rows(CInt(Registro2)).Item(Nombre_Campo)
                Next
                ' A zero or empty site number is stored as 1.
                If Valor(Validar(NuevoRegistro("xSite"))) = 0 Then
                    NuevoRegistro("xSite") = 1
                End If
                DatosTablaDestino3.Tables(0).Rows.Add(NuevoRegistro)
                ' SwNR is True only between adding the row and the end of Update, so the handler
                ' knows when the row is already in the table.
                SwNR = True
                ' Rows saved in earlier passes are Unchanged, so each Update sends only the row
                ' just added.
                adaptadorDestino.Update(DatosTablaDestino3)
                SwNR = False
                DoEvents()
            Next
        Next
        ConexionOrigen.Close()
        ConexionDestino.Close()
        Command1.Enabled = True
        Flecha(Me)
        Label4.Text = ""
        Barra1.Visible = False
        Barra2.Visible = False
        MsgBox(Mensaje("Upgrade40", 3), MsgBoxStyle.Information, Me.Name)
        Me.Close()
        Exit Sub

Err_BaseDatos:
        Command1.Enabled = True
        Flecha(Me)
        MsgBox(Mensaje("Upgrade40", 4), MsgBoxStyle.Information, Me.Name)
        Exit Sub

Err_Tablas:
        Command1.Enabled = True
        Flecha(Me)
        MsgBox(Mensaje("Upgrade", 11), MsgBoxStyle.Information, Me.Name)
        Exit Sub

' For error 5, the row just added is removed so the next Update does not send it again, and Resume
' Next continues after the failing statement. Any other error stops the copy and is reported.
Err_Grabar:
        If Err.Number = 5 Then
            If SwNR = True Then
                DatosTablaDestino3.Tables(0).Rows.Remove(NuevoRegistro)
            End If
            Resume Next
        Else
            Command1.Enabled = True
            Flecha(Me)
            Visualizar_Error(Me.Name & " - Conversion")
        End If
    End Sub

    Private Sub Command1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command1.Click
        Dim FileSize As Double = 0

        ' A blank path is refused before any file access.
        If Trim(TextBox1.Text) = "" Then
            MsgBox(Mensaje("Upgrade", 10), MsgBoxStyle.Information, "Información")
            Exit Sub
        End If

        On Error Resume Next
        ' Under Resume Next a missing or unreadable file leaves FileSize at 0 and gets the same
        ' message as an empty file. (Mono's FileLen doesn't map the backslashes of Upgrade2's
        ' "Jalnotor+Data_<name>\DatsysNet.mdb" as MONO_IOMAP does for opening: they become the
        ' system's separator, which on Windows they are.)
        FileSize = FileLen(Replace(Trim(TextBox1.Text), "\", IO.Path.DirectorySeparatorChar))
        If FileSize = 0 Then
            MsgBox(Mensaje("Upgrade40", 4), MsgBoxStyle.Information, Me.Name)
            TextBox1.Focus()
            Exit Sub
        End If

        ' Reached only when the file has a nonzero length.
        Grabar_Perifericos()

    End Sub

    Private Sub Grabar_Perifericos()
        Dim Periferico As OleDb.OleDbDataAdapter
        Dim DatosPeriferico As DataSet
        Dim ConexionDestino As OleDb.OleDbConnection
        Dim DatosCentral As DataRow
        Dim CONEXIONORIGEN As String
        Dim instruccion As String
        Dim CadenaDestino As String
        Dim SENT, Reply As String
        Dim CodigoC, CodigoS, Comando As String
        Dim NumSite As Double
        Dim Dispositivo As String
        Dim SENT1, Reply1, Comando1 As String
        Dim SENTF, Reply3, Segun As String
        Dim DatosPeriferico1 As DataSet
        Dim ConexionDestino1 As OleDb.OleDbConnection
        Dim Puerto As Integer
        Dim comandBD As OleDb.OleDbCommandBuilder
        Dim Fecha As Long

        Periferico = New OleDb.OleDbDataAdapter
        DatosPeriferico = New DataSet
        DatosPeriferico1 = New DataSet

        Command1.Enabled = False

        CONEXIONORIGEN = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & Trim(TextBox1.Text)

        CadenaDestino = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=WelneraNet.mdb"
        ' The shared CONEXIONMDB now points at the chosen file, so later code using it reads that
        ' file.
        CONEXIONMDB = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & Trim(TextBox1.Text)

        On Error GoTo ErrBD
        ConexionDestino = New OleDb.OleDbConnection(CONEXIONORIGEN)
        ConexionDestino1 = New OleDb.OleDbConnection(CadenaDestino)

        'Grabo el centro de control
        On Error GoTo ErrGrabar
        ConexionDestino.Open()
        instruccion = "Select * from FSites order by xSite "
        Periferico = New OleDb.OleDbDataAdapter(instruccion, ConexionDestino)
        DatosPeriferico.Clear()
        Periferico.SelectCommand.CommandText = instruccion
        Periferico.Fill(DatosPeriferico)
        ConexionDestino.Close()

        ' Without any site rows nothing is sent.
        If DatosPeriferico.Tables(0).Rows.Count = 0 Then
            MsgBox("No se han especificado centrales para actualizar en esta base de datos.", vbInformation, "Información")
            Command1.Enabled = True
            Exit Sub
        End If

        On Error GoTo Err_Grabar
        ' Sites are handled in xSite order.
        For C As Integer = 0 To DatosPeriferico.Tables(0).Rows.Count - 1
            DatosCentral = DatosPeriferico.Tables(0).Rows(C)

            NumSite = Valor(Validar(DatosCentral("xSite")))

            CodigoC = Trim(Validar(DatosCentral("xCodC")))
            CodigoS = Trim(Validar(DatosCentral("xCodS")))

            ' SW_CONECTADO is set True first. The IP and USBHID branches clear it on failure, and
            ' the USB branch leaves it to BuscarDispositivo.
            SW_CONECTADO = True   'Buscar la conexión
            If TIPO_CONEXION = "USB" Then
                BuscarDispositivo()
            End If

            ' Only reachability by ping is tested here. A malformed xIP makes IPAddress.Parse
            ' raise an error, which goes to Err_Grabar.
            If TIPO_CONEXION = "IP" Then
                Dim Ping As Net.NetworkInformation.Ping
                Dim IP As Net.IPAddress
                Dim Respuesta As Net.NetworkInformation.PingReply
                Ping = New Net.NetworkInformation.Ping
                Puerto = Valor(Validar(DatosCentral("xPortIP")))
                If Trim(Validar(DatosCentral("xIP"))) = "" Then
                    SW_CONECTADO = False
                    Command1.Enabled = True
                    MsgBox(Mensaje("Ctrl032", 58), vbOKOnly)
                    Exit Sub
                Else
                    IP = Net.IPAddress.Parse(Trim(Validar(DatosCentral("xIP"))))
                End If
                Respuesta = Ping.Send(IP)
                If Respuesta.Status = Net.NetworkInformation.IPStatus.Success Then
                Else
                    SW_CONECTADO = False
                    Command1.Enabled = True
                    MsgBox(Mensaje("Ctrl032", 58), vbOKOnly)
                    Exit Sub
                End If
            End If

            ' XIden is read from the first site row on every pass and parsed as hexadecimal, so
            ' "3F" gives 63. Finding any matching device counts as connected.
            If TIPO_CONEXION = "USBHID" Then
                DatosCentral = DatosPeriferico.Tables(0).Rows(0)
                Dim P As String
                P = Trim(Validar(DatosCentral("XIden")))
                If P = "" Then
                    SW_CONECTADO = False
                    Command1.Enabled = True
                    MsgBox(Mensaje("Ctrl032", 58), vbOKOnly)
                    Exit Sub
                Else
                    HidDeviceList = HidDevices.Enumerate(CInt("&H04D8"), CInt("&H" & P))
                    If HidDeviceList.Length > 0 Then
                        SW_CONECTADO = True
                    Else
                        SW_CONECTADO = False
                        Command1.Enabled = True
                        MsgBox(Mensaje("Ctrl032", 58), vbOKOnly)
                        Exit Sub
                    End If
                End If
            End If

            'Primer bloque 
            Comando1 = ""
            Dispositivo = ""
            ' Reads block 5 of the panel into Dispositivo; the text "ERROR", or the panel's "@E"
            ' reply that Leer_Bloque has already reported, marks a failed read.
            Leer_Bloque(NumSite, 5, Dispositivo)

            If Trim(Dispositivo) = "ERROR" Or Mid(Dispositivo, 1, 2) = "@E" Then
                GoTo Err_Grabar
            Else
                Comando1 = Comando1 & Dispositivo
            End If

            'Empujo el dispositivo
            Reply = ""
            Comando = ""

            ' Characters 1 to 8 of Reply1 are taken in pairs. Each pair's Pasar_A_Binario outputs
            ' are joined and passed through Pasar_Bits_A_Numero and Chr, which builds four
            ' characters. The first four characters of CodigoC give the two characters of Reply in
            ' the same way.
            Reply1 = Encriptar_Comunicacion(CodigoS, CodigoC)
            Comando = Chr(Pasar_Bits_A_Numero(Pasar_A_Binario(Mid$(Reply1, 1, 1)) & Pasar_A_Binario(Mid$(Reply1, 2, 1))))
            Comando = Comando & Chr(Pasar_Bits_A_Numero(Pasar_A_Binario(Mid$(Reply1, 3, 1)) & Pasar_A_Binario(Mid$(Reply1, 4, 1))))
            Comando = Comando & Chr(Pasar_Bits_A_Numero(Pasar_A_Binario(Mid$(Reply1, 5, 1)) & Pasar_A_Binario(Mid$(Reply1, 6, 1))))
            Comando = Comando & Chr(Pasar_Bits_A_Numero(Pasar_A_Binario(Mid$(Reply1, 7, 1)) & Pasar_A_Binario(Mid$(Reply1, 8, 1))))

            Reply = Chr(Pasar_Bits_A_Numero(Pasar_A_Binario(Mid$(CodigoC, 1, 1)) & Pasar_A_Binario(Mid$(CodigoC, 2, 1))))
            Reply = Reply & Chr(Pasar_Bits_A_Numero(Pasar_A_Binario(Mid$(CodigoC, 3, 1)) & Pasar_A_Binario(Mid$(CodigoC, 4, 1))))

            ' The connection stays open only for the door loop and is closed right after it.
            ConexionDestino.Open()


            'Segunda parte que físicamente debería ir en el nuevo programa
            Dispositivo = Comando1

            ' Door Z overwrites character Z+1 of Comando1. For Z=1, character 1 is kept, character
            ' 2 is replaced and everything from character 3 is kept. A door with no FDoor row
            ' writes the value built from "00000000".
            For Z As Double = 1 To 31
                Segun = "00000000"
                instruccion = "Select * from FDoor where xSite = " & NumSite & " and xDoor = " & Z
                Periferico = New OleDb.OleDbDataAdapter(instruccion, ConexionDestino)
                DatosPeriferico1.Clear()
                Periferico.SelectCommand.CommandText = instruccion
                comandBD = New System.Data.OleDb.OleDbCommandBuilder(Periferico)
                Periferico.UpdateCommand = comandBD.GetUpdateCommand()
                Periferico.InsertCommand = comandBD.GetInsertCommand()
                Periferico.Fill(DatosPeriferico1)

                If DatosPeriferico1.Tables(0).Rows.Count <> 0 Then
                    Dim DatosPuerta As DataRow
                    DatosPuerta = DatosPeriferico1.Tables(0).Rows(0)
                    ' With xType "101" and xProtection "011", Segun goes from "00000000" to
                    ' "00000101" and then to "0" & "011" & "0101" = "00110101".
                    Segun = Mid$(Segun, 1, 5) & Trim(Validar(DatosPuerta("xType")))

                    Segun = Mid$(Segun, 1, 1) & Trim(Validar(DatosPuerta("xProtection"))) & Mid$(Segun, 5, 4)
                End If

                Comando1 = Mid$(Comando1, 1, Z) & Chr(Pasar_Bits_A_Numero(Segun)) & Mid$(Comando1, Z + 2, Len(Comando1))
            Next

            ConexionDestino.Close()
            ' SENTF becomes "00005", and its last four characters, "0005", split into "00" and
            ' "05". Each half is read as hexadecimal and turned into one character.
            Fecha = 5
            SENTF = "0000" & CStr(Fecha)

            SENTF = Mid$(SENTF, Len(SENTF) - 3, 4)

            Reply3 = Chr(Val("&H" & CStr(Valor(Mid$(SENTF, 1, 2)))))
            Reply3 = Reply3 & Chr(Val("&H" & CStr(Valor(Mid$(SENTF, 3, 2)))))

            '@HWCodCli Cent, Usuario, Fecha 
            SENT = "@HW" & Comando & Reply & Reply3
            ' Each site gets two frames. The "@HW" frame carries Comando, Reply and Reply3, and
            ' the "@W5" frame carries the same fields followed by the patched block in Comando1.
            Grabar_Datos(NumSite, SENT)

            SENT1 = "@W5" & Comando & Reply & Reply3 & Comando1
            Grabar_Datos(NumSite, SENT1)

        Next

        Command1.Enabled = True
        Flecha(Me)
        Label4.Text = ""
        Barra1.Visible = False
        Barra2.Visible = False

        MsgBox(Mensaje("Upgrade40", 3), MsgBoxStyle.Information, Me.Name)
        Exit Sub

' Reached only from building the two connection objects.
ErrBD:
        Command1.Enabled = True
        Flecha(Me)
        MsgBox(Mensaje("Upgrade40", 4), MsgBoxStyle.Information, Me.Name)
        Exit Sub

' Reached from the FSites read, before any panel is contacted.
ErrGrabar:
        ConexionDestino.Close()
        Command1.Enabled = True
        Flecha(Me)
        MsgBox(Mensaje("Upgrade", 11), MsgBoxStyle.Information, Me.Name)
        Exit Sub

' Reached from errors inside the site loop and from the direct jump after a failed block read;
' reports under the " - Upload" suffix.
Err_Grabar:
        ConexionDestino.Close()
        Command1.Enabled = True
        Flecha(Me)
        Visualizar_Error(Me.Name & " - Upload")

    End Sub

    ''' <summary>
    ''' Enter moves focus from the path box to Command1, so the user can start the upgrade next.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        If e.KeyCode = Keys.Enter Then
            Command1.Focus()
        Else
        End If
    End Sub

    ''' <summary>
    ''' A cancelled dialog leaves the current path unchanged.
    ''' </summary>
    Private Sub Button1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            TextBox1.Text = OpenFileDialog1.FileName
        End If
    End Sub
End Class
