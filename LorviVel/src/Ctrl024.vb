Partial Class Ctrl024

    Private Shared m_vb6FormDefInstance As Ctrl024
    Private Shared m_InitializingDefInstance As Boolean
    Public Shared Property DefInstance() As Ctrl024
        Get
            ' A disposed instance is replaced, so the property returns a usable form even after
            ' the previous one was closed.
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                ' True only while the constructor runs.
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New Ctrl024()
                m_InitializingDefInstance = False
            End If
            DefInstance = m_vb6FormDefInstance
        End Get
        Set(ByVal value As Ctrl024)
            m_vb6FormDefInstance = value
        End Set
    End Property
    Dim Db As New OleDb.OleDbConnection(CONEXIONMDB)
    Dim Criterio As String
    Dim I As Integer

    Private Sub Ctrl024_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' Texts come from the language tables. Command4's tooltip and the menu items reuse
        ' Ctrl001's entries.
        Me.Text = Cargar_Idioma(Me.Name, Me.Name)
        Me.ToolTip1.SetToolTip(Me.Command1, Cargar_Idioma(Me.Name, "Command1"))
        Me.ToolTip1.SetToolTip(Me.Command2, Cargar_Idioma(Me.Name, "Command2"))
        Me.ToolTip1.SetToolTip(Me.Command4, Cargar_Idioma("Ctrl001", "Ex"))
        Me.Label4.Text = Cargar_Idioma(Me.Name, "label4")
        Me.Barra1.Visible = False
        Me.Salir.Text = Cargar_Idioma("Ctrl001", "MAS")
        Me.Archivo.Text = Cargar_Idioma("Ctrl001", "MA")
        Me.TextBox1.Text = ""
    End Sub


    ''' <summary>
    ''' The form closes once Copiar_Datos returns, whatever the outcome, including after the
    ''' empty-path message.
    ''' </summary>
    Private Sub btnAceptar_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click

        Call Copiar_Datos()
        Me.Close()
    End Sub

    Private Sub btnCancelar_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
        Me.Close()
    End Sub

    Private Sub Command4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command4.Click
        Dim mValor1 As Boolean
        Dim mValor2 As Boolean
        Dim mValor3 As Boolean

        ' The timer states are saved and restored rather than set back to True, so a timer that
        ' was off stays off. All three stay off during the dialog and the copy.
        mValor1 = Ctrl001.MvtosTimer.Enabled
        mValor2 = Ctrl001.IconoConexion.Enabled
        mValor3 = Ctrl001.TimerchkIp.Enabled
        Ctrl001.MvtosTimer.Enabled = False
        Ctrl001.IconoConexion.Enabled = False
        Ctrl001.TimerchkIp.Enabled = False
        ' Cancelling the dialog leaves TextBox1 unchanged and copies nothing.
        If OpenFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            TextBox1.Text = Me.OpenFileDialog1.FileName
            If Trim(TextBox1.Text) <> "" Then
                Call Copiar_Datos()
            End If
        End If
        Ctrl001.MvtosTimer.Enabled = mValor1
        Ctrl001.IconoConexion.Enabled = mValor2
        Ctrl001.TimerchkIp.Enabled = mValor3
    End Sub


    Private Sub Textbox1_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.GotFocus
        Dim control As TextBox = sender
        control.SelectAll()
    End Sub


    Private Sub TextBox1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Dim KeyCode As Integer = eventArgs.KeyCode
        ' Enter only moves focus to Command1 and does not start the copy.
        If KeyCode = System.Windows.Forms.Keys.Enter Then
            Command1.Focus()
        End If
    End Sub


    Private Sub Salir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Salir.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Empties each configuration table in the active database and refills it from the file named
    ''' in TextBox1, one table at a time, retrying any step that fails.
    ''' </summary>
    Private Sub Copiar_Datos()
        Dim Error_Renamed As Double
        Dim Paso As Integer

        Dim Con As New OleDb.OleDbConnection(CONEXIONMDB)

        Dim Comando As OleDb.OleDbCommand
        Dim Sql As String
        Dim Resultado As Double

        On Error GoTo MalPath
        ' A path of only spaces counts as empty.
        If Trim(TextBox1.Text) = "" Then
            MsgBox(Mensaje(Me.Name, 1), MsgBoxStyle.Information, Me.Text)
            Exit Sub
        End If
        ' The three buttons stay disabled during the copy. They are re-enabled on success and
        ' after a step gives up.
        Call Deshabilitar_Botones()

        Dim Con2 As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & TextBox1.Text)
        ' A file equal to BASE_DATOS, compared as full paths without regard to case, is not copied,
        ' because emptying the tables would also empty the source.
        If Ctrl023.Es_Base_Datos(TextBox1.Text) Then
            Call Habilitar_Botones()
            Exit Sub
        Else

            Call Reloj(Me)
            Barra1.Minimum = 0
            ' The 21 tables give 42 statements, but the FGroups delete shares step 18, so the last
            ' step, and the maximum, is 41.
            Barra1.Maximum = 41
            Barra1.Visible = True
            Con2.Open()
            Con.Open()

            Paso = 1
            Barra1.Value = Paso
            Error_Renamed = 0
            Sql = "Delete from FTag"
            ' Deletes run on Con. Each table is emptied before it is refilled, so it ends up
            ' holding only the imported rows. If the matching insert gives up, that table stays
            ' empty.
            Comando = New OleDb.OleDbCommand(Sql, Con) 'Elimina fichero base
            Resultado = Comando.ExecuteNonQuery
            Call Esperar(1)

            Paso = 2
            Barra1.Value = Paso
            Error_Renamed = 0
            ' This runs on Con2, the chosen file, and writes into BASE_DATOS through the IN
            ' clause. Rows flow from the chosen file into BASE_DATOS, and the chosen file is only
            ' read.
            Sql = "Insert into FTag in '" & BASE_DATOS & "' Select * from FTag" 'Inserta los datos de la base de datos
            Comando = New OleDb.OleDbCommand(Sql, Con2)
            Resultado = Comando.ExecuteNonQuery

            Paso = 3
            Barra1.Value = Paso
            Error_Renamed = 0
            Sql = "Delete from FClass "
            Comando = New OleDb.OleDbCommand(Sql, Con) 'Elimina fichero base
            Resultado = Comando.ExecuteNonQuery

            Paso = 4
            Barra1.Value = Paso
            Error_Renamed = 0
            Call Esperar(1)
            Sql = "Insert into FClass in '" & BASE_DATOS & "' Select * from FClass" 'Inserta los datos de la base de datos 
            Comando = New OleDb.OleDbCommand(Sql, Con2)
            Resultado = Comando.ExecuteNonQuery

            Paso = 5
            Barra1.Value = Paso
            Error_Renamed = 0
            Sql = "Delete from FConfig"
            Comando = New OleDb.OleDbCommand(Sql, Con) 'Elimina fichero base
            Resultado = Comando.ExecuteNonQuery

            Paso = 6
            Barra1.Value = Paso
            Error_Renamed = 0
            Call Esperar(1)
            Sql = "Insert into FConfig in  '" & BASE_DATOS & "' Select * from FConfig" 'Inserta los datos de la base de datos 
            Comando = New OleDb.OleDbCommand(Sql, Con2)
            Resultado = Comando.ExecuteNonQuery

            Paso = 7
            Barra1.Value = Paso
            Error_Renamed = 0
            Sql = "Delete from FDoor"
            Comando = New OleDb.OleDbCommand(Sql, Con) 'Elimina fichero base
            Resultado = Comando.ExecuteNonQuery

            Paso = 8
            Barra1.Value = Paso
            Error_Renamed = 0
            Call Esperar(1)
            Sql = "Insert into FDoor in  '" & BASE_DATOS & "' Select * from FDoor" 'Inserta los datos de la base de datos
            Comando = New OleDb.OleDbCommand(Sql, Con2)
            Resultado = Comando.ExecuteNonQuery

            Paso = 9
            Barra1.Value = Paso
            Error_Renamed = 0
            Sql = "Delete from FHour" 'Limpiando los datos que hay
            Comando = New OleDb.OleDbCommand(Sql, Con) 'Elimina fichero base
            Resultado = Comando.ExecuteNonQuery

            Paso = 10
            Barra1.Value = Paso
            Error_Renamed = 0
            Call Esperar(1)
            Sql = "Insert into FHour in  '" & BASE_DATOS & "' Select * from FHour" 'Inserta los datos de la base de datos 
            Comando = New OleDb.OleDbCommand(Sql, Con2)
            Resultado = Comando.ExecuteNonQuery

            Paso = 11
            Barra1.Value = Paso
            Error_Renamed = 0
            Sql = "Delete from FInput" 'Limpiando los datos que hay
            Comando = New OleDb.OleDbCommand(Sql, Con) 'Elimina fichero base
            Resultado = Comando.ExecuteNonQuery

            Paso = 12
            Barra1.Value = Paso
            Error_Renamed = 0
            Call Esperar(1)
            Sql = "Insert into FInput in  '" & BASE_DATOS & "' Select * from FInput" 'Inserta los datos de la base de datos 
            Comando = New OleDb.OleDbCommand(Sql, Con2)
            Resultado = Comando.ExecuteNonQuery

            Paso = 13
            Barra1.Value = Paso
            Error_Renamed = 0
            Sql = "Delete from FUser" 'Limpiando los datos que hay
            Comando = New OleDb.OleDbCommand(Sql, Con) 'Elimina fichero base
            Resultado = Comando.ExecuteNonQuery

            Paso = 14
            Barra1.Value = Paso
            Error_Renamed = 0
            Call Esperar(1)
            Sql = "Insert into FUser in  '" & BASE_DATOS & "' Select * from FUser" 'Inserta los datos de la base de datos 
            Comando = New OleDb.OleDbCommand(Sql, Con2)
            Resultado = Comando.ExecuteNonQuery

            Paso = 15
            Barra1.Value = Paso
            Error_Renamed = 0
            Sql = "Delete from FAntipass" 'Limpiando los datos que hay
            Comando = New OleDb.OleDbCommand(Sql, Con) 'Elimina fichero base
            Resultado = Comando.ExecuteNonQuery

            Paso = 16
            Barra1.Value = Paso
            Error_Renamed = 0
            Call Esperar(1)
            Sql = "Insert into FAntipass in  '" & BASE_DATOS & "' Select * from FAntipass " 'Inserta los datos de la base de datos 
            Comando = New OleDb.OleDbCommand(Sql, Con2)
            Resultado = Comando.ExecuteNonQuery

            Paso = 17
            Barra1.Value = Paso
            Error_Renamed = 0
            Sql = "Delete from FGroup " 'Limpiando los datos que hay
            Comando = New OleDb.OleDbCommand(Sql, Con) 'Elimina fichero base
            Resultado = Comando.ExecuteNonQuery

            Paso = 18
            Barra1.Value = Paso
            Error_Renamed = 0
            Call Esperar(1)
            Sql = "Insert into FGroup in  '" & BASE_DATOS & "' Select * from FGroup "
            Comando = New OleDb.OleDbCommand(Sql, Con2)
            Resultado = Comando.ExecuteNonQuery

            ' This delete has no Paso of its own, so the bar stays at 18 and a failure here is
            ' reported as step 18.
            Error_Renamed = 0
            Sql = "Delete from FGroups " 'Limpiando los datos que hay
            Comando = New OleDb.OleDbCommand(Sql, Con) 'Elimina fichero base
            Resultado = Comando.ExecuteNonQuery

            Paso = 19
            Barra1.Value = Paso
            Error_Renamed = 0
            Call Esperar(1)
            Sql = "Insert into FGroups in  '" & BASE_DATOS & "' Select * from FGroups " 'Inserta los datos de la base de datos 
            Comando = New OleDb.OleDbCommand(Sql, Con2)
            Resultado = Comando.ExecuteNonQuery

            Paso = 20
            Barra1.Value = Paso
            Error_Renamed = 0
            Sql = "Delete from FPass " 'Limpiando los datos que hay
            Comando = New OleDb.OleDbCommand(Sql, Con) 'Elimina fichero base
            Resultado = Comando.ExecuteNonQuery

            Paso = 21
            Barra1.Value = Paso
            Error_Renamed = 0
            Call Esperar(1)
            Sql = "Insert into FPass in  '" & BASE_DATOS & "' Select * from FPass " 'Inserta los datos de la base de datos 
            Comando = New OleDb.OleDbCommand(Sql, Con2)
            Resultado = Comando.ExecuteNonQuery

            Paso = 22
            Barra1.Value = Paso
            Error_Renamed = 0
            Sql = "Delete from FPassGroupEx " 'Limpiando los datos que hay
            Comando = New OleDb.OleDbCommand(Sql, Con) 'Elimina fichero base
            Resultado = Comando.ExecuteNonQuery

            Paso = 23
            Barra1.Value = Paso
            Error_Renamed = 0
            Call Esperar(1)
            Sql = "Insert into FPassGroupEx in  '" & BASE_DATOS & "' Select * from FPassGroupEx " 'Inserta los datos de la base de datos 
            Comando = New OleDb.OleDbCommand(Sql, Con2)
            Resultado = Comando.ExecuteNonQuery

            Paso = 24
            Barra1.Value = Paso
            Error_Renamed = 0
            Sql = "Delete from FVisitEx " 'Limpiando los datos que hay
            Comando = New OleDb.OleDbCommand(Sql, Con) 'Elimina fichero base
            Resultado = Comando.ExecuteNonQuery

            Paso = 25
            Barra1.Value = Paso
            Error_Renamed = 0
            Call Esperar(1)
            Sql = "Insert into FVisitEx in  '" & BASE_DATOS & "'  Select * from FVisitEx " 'Inserta los datos de la base de datos 
            Comando = New OleDb.OleDbCommand(Sql, Con2)
            Resultado = Comando.ExecuteNonQuery

            Paso = 26
            Barra1.Value = Paso
            Error_Renamed = 0
            Sql = "Delete from FZones " 'Limpiando los datos que hay
            Comando = New OleDb.OleDbCommand(Sql, Con) 'Elimina fichero base
            Resultado = Comando.ExecuteNonQuery

            Paso = 27
            Barra1.Value = Paso
            Error_Renamed = 0
            Call Esperar(1)
            Sql = "Insert into FZones in  '" & BASE_DATOS & "' Select * from FZones " 'Inserta los datos de la base de datos 
            Comando = New OleDb.OleDbCommand(Sql, Con2)
            Resultado = Comando.ExecuteNonQuery

            Paso = 28
            Barra1.Value = Paso
            Error_Renamed = 0
            Sql = "Delete from FRelOut " 'Limpiando los datos que hay
            Comando = New OleDb.OleDbCommand(Sql, Con) 'Elimina fichero base
            Resultado = Comando.ExecuteNonQuery

            Paso = 29
            Barra1.Value = Paso
            Error_Renamed = 0
            Call Esperar(1)
            Sql = "Insert into FRelOut in  '" & BASE_DATOS & "' Select * from FRelOut " 'Inserta los datos de la base de datos 
            Comando = New OleDb.OleDbCommand(Sql, Con2)
            Resultado = Comando.ExecuteNonQuery


            Paso = 30
            Barra1.Value = Paso
            Error_Renamed = 0
            Sql = "Delete from FPrf" 'Limpiando los datos que hay
            Comando = New OleDb.OleDbCommand(Sql, Con) 'Elimina fichero base
            Resultado = Comando.ExecuteNonQuery

            Paso = 31
            Barra1.Value = Paso
            Error_Renamed = 0
            Call Esperar(1)
            Sql = "Insert into FPrf in  '" & BASE_DATOS & "' Select * from FPrf " 'Inserta los datos de la base de datos 
            Comando = New OleDb.OleDbCommand(Sql, Con2)
            Resultado = Comando.ExecuteNonQuery

            Paso = 32
            Barra1.Value = Paso
            Error_Renamed = 0
            Sql = "Delete from FPrfRO" 'Limpiando los datos que hay
            Comando = New OleDb.OleDbCommand(Sql, Con) 'Elimina fichero base
            Resultado = Comando.ExecuteNonQuery

            Paso = 33
            Barra1.Value = Paso
            Error_Renamed = 0
            Call Esperar(1)
            Sql = "Insert into FPrfRO in  '" & BASE_DATOS & "' Select * from FPrfRO " 'Inserta los datos de la base de datos 
            Comando = New OleDb.OleDbCommand(Sql, Con2)
            Resultado = Comando.ExecuteNonQuery

            Paso = 34
            Barra1.Value = Paso
            Error_Renamed = 0
            Sql = "Delete from FPrftxt" 'Limpiando los datos que hay
            Comando = New OleDb.OleDbCommand(Sql, Con) 'Elimina fichero base
            Resultado = Comando.ExecuteNonQuery

            Paso = 35
            Barra1.Value = Paso
            Error_Renamed = 0
            Call Esperar(1)
            Sql = "Insert into FPrftxt in  '" & BASE_DATOS & "' Select * from FPrftxt " 'Inserta los datos de la base de datos 
            Comando = New OleDb.OleDbCommand(Sql, Con2)
            Resultado = Comando.ExecuteNonQuery

            Paso = 36
            Barra1.Value = Paso
            Error_Renamed = 0
            Sql = "Delete from FPlan" 'Limpiando los datos que hay
            Comando = New OleDb.OleDbCommand(Sql, Con) 'Elimina fichero base
            Resultado = Comando.ExecuteNonQuery

            Paso = 37
            Barra1.Value = Paso
            Error_Renamed = 0
            Call Esperar(1)
            Sql = "Insert into FPlan in  '" & BASE_DATOS & "' Select * from FPlan " 'Inserta los datos de la base de datos 
            Comando = New OleDb.OleDbCommand(Sql, Con2)
            Resultado = Comando.ExecuteNonQuery

            Paso = 38
            Barra1.Value = Paso
            Error_Renamed = 0
            Sql = "Delete from FSites" 'Limpiando los datos que hay
            Comando = New OleDb.OleDbCommand(Sql, Con) 'Elimina fichero base
            Resultado = Comando.ExecuteNonQuery

            Paso = 39
            Barra1.Value = Paso
            Error_Renamed = 0
            Call Esperar(1)
            Sql = "Insert into FSites in  '" & BASE_DATOS & "' Select * from FSites " 'Inserta los datos de la base de datos 
            Comando = New OleDb.OleDbCommand(Sql, Con2)
            Resultado = Comando.ExecuteNonQuery

            Paso = 40
            Barra1.Value = Paso
            Error_Renamed = 0
            Sql = "Delete from FVidWriter" 'Limpiando los datos que hay
            Comando = New OleDb.OleDbCommand(Sql, Con) 'Elimina fichero base
            Resultado = Comando.ExecuteNonQuery

            Paso = 41
            Barra1.Value = Paso
            Error_Renamed = 0
            Call Esperar(1)
            Sql = "Insert into FVidWriter in  '" & BASE_DATOS & "' Select * from FVidWriter " 'Inserta los datos de la base de datos 
            Comando = New OleDb.OleDbCommand(Sql, Con2)
            Resultado = Comando.ExecuteNonQuery

            Barra1.Visible = False
            Con2.Close()
            Con.Close()

            MsgBox(Mensaje(Me.Name, 3), MsgBoxStyle.Information, Me.Text)
            Call Habilitar_Botones()

            Exit Sub

        End If

MalPath:
        ' Error 3078 is not retried. Resume Next carries on with the statement after the one that
        ' failed, so that step is skipped and the copy continues.
        If Err.Number = 3078 Then
            Resume Next
        End If
        ' Error_Renamed is set back to 0 before each step, so the limit applies per step. Failures
        ' 1 to 19 are retried, and the 20th failure of the same step gives up.
        Error_Renamed = (Error_Renamed + 1)
        If Error_Renamed < 20 Then
            ' Both connections are closed and reopened before Resume runs the failing statement
            ' again. A reopen that fails is left to the next retry.
            Call Ctrl023.Reabrir_Conexiones(Con2, Con)

            Resume
        End If

        Barra1.Visible = False
        Con2.Close()
        Con.Close()
        Call Habilitar_Botones()
        Call Flecha(Me)
        ' Shows the step that gave up, with its error number in the title.
        MsgBox(Mensaje("Ctrl023", 25) & "P: " & Paso, MsgBoxStyle.Information, Err.Number & " - " & Me.Text)
    End Sub

    Private Sub Habilitar_Botones()
        Command1.Enabled = True
        Command2.Enabled = True
        Command4.Enabled = True
    End Sub
    Private Sub Deshabilitar_Botones()
        Command1.Enabled = False
        Command2.Enabled = False
        Command4.Enabled = False
    End Sub
End Class
