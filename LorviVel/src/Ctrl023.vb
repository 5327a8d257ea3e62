' Exports a fixed set of tables from the working database into a file the user names. Copiar_Datos
' deletes any old target and the scratch file Memsys.mdb, creates an empty Jet database with ADOX,
' then runs one SELECT INTO ... IN statement per table over a CONEXIONMDB connection, and finally
' copies the scratch file to the chosen path. Both the OK button and the browse button run it. The
' browse button also pauses three Ctrl001 timers and restores their earlier states afterwards.
' Failing statements are retried through Reabrir_Conexiones, and Es_Base_Datos refuses a target
' that is the working database.
Imports System.Data.OleDb
Friend Class Ctrl023
    Inherits System.Windows.Forms.Form
    Private Shared m_vb6FormDefInstance As Ctrl023
    ''' <summary>
    ''' True only while DefInstance is running the constructor for a new instance.
    ''' </summary>
    Private Shared m_InitializingDefInstance As Boolean
    Private Db As New OleDbConnection(CONEXIONMDB)
    Private Criterio As String
    Private I As Integer
    ''' <summary>
    ''' Lazily creates the shared instance and creates it again once the previous form has been
    ''' disposed, so a closed form is never handed back.
    ''' </summary>
    Public Shared Property DefInstance() As Ctrl023
        Get
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New Ctrl023()
                m_InitializingDefInstance = False
            End If
            DefInstance = m_vb6FormDefInstance
        End Get
        Set(ByVal Value As Ctrl023)
            m_vb6FormDefInstance = Value
        End Set
    End Property
    ''' <summary>
    ''' Captions and tooltips are looked up by form name and key. Some keys are taken from Ctrl001's
    ''' entries rather than this form's. The progress bar stays hidden until a copy starts.
    ''' </summary>
    Private Sub Ctrl023_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        Me.Text = Cargar_Idioma(Me.Name, Me.Name)
        ToolTip1.SetToolTip(Command1, Cargar_Idioma(Me.Name, "Command1"))
        ToolTip1.SetToolTip(Command2, Cargar_Idioma(Me.Name, "Command2"))
        ToolTip1.SetToolTip(Command4, Cargar_Idioma("Ctrl001", "Ex"))
        Label4.Text = Cargar_Idioma(Me.Name, "label4")
        Barra1.Visible = False
        Salir.Text = Cargar_Idioma("Ctrl001", "MAS")
        Archivo.Text = Cargar_Idioma("Ctrl001", "MA")
        TextBox1.Text = ""


    End Sub
    ''' <summary>
    ''' Runs the export with whatever path TextBox1 holds and then closes the form, even when the
    ''' path was blank and nothing was copied.
    ''' </summary>
    Private Sub btnAceptar_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click

        Copiar_Datos()
        Me.Close()

    End Sub
    Private Sub btnCancelar_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The Enabled state of each timer is saved before it is switched off, so a timer that was
    ''' already off stays off afterwards. None of them can fire while the dialog and the copy run.
    ''' </summary>
    Private Sub Command4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command4.Click
        Dim valor, valor1, valor2 As Boolean
        valor = Ctrl001.MvtosTimer.Enabled
        valor1 = Ctrl001.IconoConexion.Enabled
        valor2 = Ctrl001.TimerchkIp.Enabled
        Ctrl001.MvtosTimer.Enabled = False
        Ctrl001.IconoConexion.Enabled = False
        Ctrl001.TimerchkIp.Enabled = False
        If SaveFileDialog1.ShowDialog = DialogResult.OK Then
            TextBox1.Text = SaveFileDialog1.FileName
            ' A cancelled or blank choice skips the export, but the timers are still restored.
            If Trim(TextBox1.Text) <> "" Then
                Copiar_Datos()
            End If

        End If
        Ctrl001.MvtosTimer.Enabled = valor
        Ctrl001.IconoConexion.Enabled = valor1
        Ctrl001.TimerchkIp.Enabled = valor2
    End Sub

    Private Sub Textbox1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.GotFocus
        Dim SelectAll As System.Windows.Forms.TextBox = CType(sender, System.Windows.Forms.TextBox)
        SelectAll.SelectAll()
    End Sub
    Private Sub TextBox1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown

        Dim KeyCode As Integer = eventArgs.KeyCode
        ' Enter only moves focus to the OK button. The user still has to press it to run the
        ' export.
        If KeyCode = System.Windows.Forms.Keys.Enter Then
            Command1.Focus()
        End If
    End Sub

    Private Sub Salir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Salir.Click
        Me.Close()

    End Sub
    ''' <summary>
    ''' Disables all three action buttons, so no second export can start while one runs.
    ''' Habilitar_Botones undoes this on both the success path and the error path.
    ''' </summary>
    Private Sub Deshabilitar_Botones()
        Me.Command1.Enabled = False
        Me.Command2.Enabled = False
        Me.Command4.Enabled = False

    End Sub
    Private Sub Habilitar_Botones()
        Me.Command1.Enabled = True
        Me.Command2.Enabled = True
        Me.Command4.Enabled = True

    End Sub
    Private Sub Copiar_Datos()
        Dim Db1 As New OleDbConnection(CONEXIONMDB)
        Dim Paso As Double
        Dim g As Double
        Deshabilitar_Botones()

        ' A blank path skips all file work. Execution still reaches the final message 24, so the
        ' user sees the same notice as after a real copy.
        If Trim(TextBox1.Text) <> "" Then
            ' Refusing here keeps the Kill below from deleting the live database. The error label
            ' then reports message 25.
            If Es_Base_Datos(TextBox1.Text) Then
                GoTo Error_Archivo
            End If
            ' Either file may not exist, so errors from these deletes are ignored. Catalog.Create
            ' raises an error if Memsys.mdb is already present.
            On Error Resume Next
            Kill(TextBox1.Text)
            Kill("Memsys.mdb")

            On Error GoTo Error_Conexion

            Dim Catalogo
            Catalogo = CreateObject("ADOX.Catalog")
            ' Engine Type 5 makes the new file a Jet 4.0 database. Memsys.mdb is relative, so it
            ' lands in the current directory.
            Catalogo.Create("Provider=Microsoft.Jet.OLEDB.4.0;Jet OLEDB:Engine Type=5;Data Source=Memsys.mdb")
            Catalogo = Nothing
            Dim Base As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0; Data Source=Memsys.mdb")

            Reloj(Me)
            Barra1.Minimum = 0
            ' Eighteen progress steps cover 22 tables. Steps 9 and 11 copy two tables each and
            ' step 15 copies three, so the bar's maximum equals the last Paso.
            Barra1.Maximum = 18
            Barra1.Visible = True
            Db1.Open()
            Paso = 1
            Barra1.Value = Paso
            ' g counts retries for the current statement. It is reset before each statement, so
            ' each one gets its own 20 attempts instead of sharing a total.
            g = 0

            ' SELECT INTO creates the table in the fresh MEMSYS.MDB and copies every row. This
            ' works only because the file was just created and holds no table of that name.
            Dim SQL As String = "Select * into FTag in MEMSYS.MDB from FTag"
            Dim Cmd As OleDbCommand = New OleDbCommand(SQL, Db1)
            Dim RowsAffected As Double = Cmd.ExecuteNonQuery()

            Paso = 2
            Barra1.Value = Paso
            g = 0
            SQL = "Select * into FClass in MEMSYS.MDB from FClass"
            Cmd = New OleDbCommand(SQL, Db1)
            RowsAffected = Cmd.ExecuteNonQuery()

            Paso = 3
            Barra1.Value = Paso
            g = 0
            SQL = "Select * into FConfig in MEMSYS.MDB from FConfig"
            Cmd = New OleDbCommand(SQL, Db1)
            RowsAffected = Cmd.ExecuteNonQuery()


            Paso = 4
            Barra1.Value = Paso
            g = 0
            SQL = "Select * into FDoor in MEMSYS.MDB from FDoor"
            Cmd = New OleDbCommand(SQL, Db1)
            RowsAffected = Cmd.ExecuteNonQuery()

            Paso = 5
            Barra1.Value = Paso
            g = 0
            SQL = "Select * into FHour in MEMSYS.MDB from FHour"
            Cmd = New OleDbCommand(SQL, Db1)
            RowsAffected = Cmd.ExecuteNonQuery()

            Paso = 6
            Barra1.Value = Paso
            g = 0
            SQL = "Select * into FInput in MEMSYS.MDB from FInput"
            Cmd = New OleDbCommand(SQL, Db1)
            RowsAffected = Cmd.ExecuteNonQuery()

            Paso = 7
            Barra1.Value = Paso
            g = 0
            SQL = "Select * into FUser in MEMSYS.MDB from FUser"
            Cmd = New OleDbCommand(SQL, Db1)
            RowsAffected = Cmd.ExecuteNonQuery()

            Paso = 8
            Barra1.Value = Paso
            g = 0
            SQL = "Select * into FAntipass in MEMSYS.MDB from FAntipass"
            Cmd = New OleDbCommand(SQL, Db1)
            RowsAffected = Cmd.ExecuteNonQuery()

            Paso = 9
            Barra1.Value = Paso
            g = 0
            SQL = "Select * into FGroup in MEMSYS.MDB from FGroup"
            Cmd = New OleDbCommand(SQL, Db1)
            RowsAffected = Cmd.ExecuteNonQuery()

            g = 0
            SQL = "Select * into FGroups in MEMSYS.MDB from FGroups"
            Cmd = New OleDbCommand(SQL, Db1)
            RowsAffected = Cmd.ExecuteNonQuery()


            Paso = 10
            Barra1.Value = Paso
            g = 0
            SQL = "Select * into FPass in MEMSYS.MDB from FPass"
            Cmd = New OleDbCommand(SQL, Db1)
            RowsAffected = Cmd.ExecuteNonQuery()

            Paso = 11
            Barra1.Value = Paso
            g = 0
            SQL = "Select * into FPassGroupEx in MEMSYS.MDB from FPassGroupEx"
            Cmd = New OleDbCommand(SQL, Db1)
            RowsAffected = Cmd.ExecuteNonQuery()

            g = 0
            SQL = "Select * into FPassGroup in MEMSYS.MDB from FPassGroup"
            Cmd = New OleDbCommand(SQL, Db1)
            RowsAffected = Cmd.ExecuteNonQuery()


            Paso = 12
            Barra1.Value = Paso
            g = 0
            SQL = "Select * into FVisitEx in MEMSYS.MDB from FVisitEx "
            Cmd = New OleDbCommand(SQL, Db1)
            RowsAffected = Cmd.ExecuteNonQuery()

            Paso = 13
            Barra1.Value = Paso
            g = 0
            SQL = "Select * into FZones in MEMSYS.MDB from FZones "
            Cmd = New OleDbCommand(SQL, Db1)
            RowsAffected = Cmd.ExecuteNonQuery()

            Paso = 14
            Barra1.Value = Paso
            g = 0
            SQL = "Select * into FRelOut in MEMSYS.MDB from FRelOut "
            Cmd = New OleDbCommand(SQL, Db1)
            RowsAffected = Cmd.ExecuteNonQuery()

            Paso = 15
            Barra1.Value = Paso
            g = 0
            SQL = "Select * into FPrf in MEMSYS.MDB from FPrf "
            Cmd = New OleDbCommand(SQL, Db1)
            RowsAffected = Cmd.ExecuteNonQuery()

            g = 0
            SQL = "Select * into FPrfRO in MEMSYS.MDB from FPrfRO "
            Cmd = New OleDbCommand(SQL, Db1)
            RowsAffected = Cmd.ExecuteNonQuery()

            g = 0
            SQL = "Select * into FPrftxt in MEMSYS.MDB from FPrftxt "
            Cmd = New OleDbCommand(SQL, Db1)
            RowsAffected = Cmd.ExecuteNonQuery()

            Paso = 16
            Barra1.Value = Paso
            g = 0
            SQL = "Select * into FPlan in MEMSYS.MDB from FPlan "
            Cmd = New OleDbCommand(SQL, Db1)
            RowsAffected = Cmd.ExecuteNonQuery()

            Paso = 17
            Barra1.Value = Paso
            g = 0
            SQL = "Select * into FSites in MEMSYS.MDB from FSites "
            Cmd = New OleDbCommand(SQL, Db1)
            RowsAffected = Cmd.ExecuteNonQuery()

            Paso = 18
            Barra1.Value = Paso
            g = 0
            SQL = "Select * into FVidWriter in MEMSYS.MDB from FVidWriter "
            Cmd = New OleDbCommand(SQL, Db1)
            RowsAffected = Cmd.ExecuteNonQuery()
            ' Closing Db1 before the copy ends the session that wrote MEMSYS.MDB through the IN
            ' clauses.
            Db1.Close()

            ' The export goes to the user's file only after all 22 tables succeed. A failure
            ' leaves the target deleted and not yet written.
            FileCopy("MEMSYS.MDB", TextBox1.Text)

            Flecha(Me)

        End If
        Barra1.Visible = False
        Habilitar_Botones()
        Dim MyResult As MsgBoxResult
        MyResult = MsgBox(Mensaje(Me.Name, 24), vbOKOnly + vbInformation, Me.Text)
        Exit Sub
' An error in any statement after On Error GoTo lands here. Example: the third failure of the
' FDoor insert makes g 3, so the connection is reopened and Resume runs that same ExecuteNonQuery
' again.
Error_Conexion:
        g = g + 1
        If g < 20 Then
            Reabrir_Conexiones(Db1)
            Resume
        End If
Error_Archivo:
        ' This path is shared by the database-file refusal and by exhausted retries. The caption
        ' shows Err.Number, which comes from the last error raised.
        Db1.Close()
        Habilitar_Botones()
        Flecha(Me)
        MyResult = MsgBox(Mensaje(Me.Name, 25), vbOKOnly + vbInformation, Err.Number & "-" & Me.Text)

    End Sub

    ''' <summary>Closes the connections, waits a second and opens them again; a reopen that fails is left to the next retry.</summary>
    Friend Shared Sub Reabrir_Conexiones(ByVal ParamArray Conexiones() As OleDbConnection)
        ' An exception on any connection skips the rest of both loops. Those connections are left
        ' as they were, and the error is swallowed.
        Try
            For Each Conexion As OleDbConnection In Conexiones
                Conexion.Close()
            Next
            Esperar(1)
            For Each Conexion As OleDbConnection In Conexiones
                Conexion.Open()
            Next
        Catch
        End Try
    End Sub

    ''' <summary>Whether the file is the working database. The dialogs give a full path and BASE_DATOS is relative, so both are compared as full paths.</summary>
    Friend Shared Function Es_Base_Datos(ByVal Archivo As String) As Boolean
        ' Both paths are resolved against the current directory and compared case-insensitively.
        ' Example: with the current directory C:\App, "datos\x.mdb" and "C:\APP\Datos\X.mdb" both
        ' become C:\APP\DATOS\X.MDB and count as equal.
        Return UCase(System.IO.Path.GetFullPath(Replace(Archivo, "\", "/"))) = UCase(System.IO.Path.GetFullPath(Replace(BASE_DATOS, "\", "/")))
    End Function

End Class
