' Form for deleting movement records in FMvtos whose xTag lies from 2000 to 2599 and whose xDate
' falls between two user-chosen days. On load, captions come from Cargar_Idioma and both pickers
' start at 1 January of the current year. The Command3 click runs Borrar_Movimientos, which asks
' for confirmation, locks the controls, deletes the matching rows while advancing Barra1, and
' resets counters if FMvtos ends up empty. Command2 and the Salir menu item close the form.
' DefInstance holds one shared instance and creates it again whenever it is missing or disposed.
Partial Friend Class Ctrl058
    Inherits System.Windows.Forms.Form

#Region "Declarar Variables"
    'UPGRADE_NOTE: El objeto ctrl058 no puede establecerse en su valor predeterminado en Visual Basic .NET. Haga clic aquí si desea más información.
    Private Shared m_vb6FormDefInstance As Ctrl058
    Private Shared m_InitializingDefInstance As Boolean
    Dim Db As New OleDb.OleDbConnection(CONEXIONMDB)
    Dim Da As New OleDb.OleDbDataAdapter
    Dim FAccess As New DataSet
    Dim Fila As DataRow
    Dim Criterio As String
    Dim I As Integer       'Contador

    Public Shared Property DefInstance() As Ctrl058
        Get
            ' A disposed form cannot be shown again, so a closed instance is replaced by a new one
            ' here.
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                ' The flag stays true only while the constructor runs.
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New Ctrl058()
                m_InitializingDefInstance = False
            End If
            DefInstance = m_vb6FormDefInstance
        End Get
        Set(ByVal Value As Ctrl058)
            m_vb6FormDefInstance = Value
        End Set
    End Property
#End Region

#Region "Ventana / Formulario: Ctrl058; Texto:"
    'UPGRADE_WARNING: El evento Ctrl058.Load ha cambiado a Ctrl058_Load. Haga clic aquí si desea más información.
    Private Sub Ctrl058_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Me.Text = Cargar_Idioma(Me.Name, Me.Name)

        ToolTip1.SetToolTip(Command3, Cargar_Idioma(Me.Name, "Command1"))
        ToolTip1.SetToolTip(Command2, Cargar_Idioma(Me.Name, "Command2"))

        Label1.Text = Cargar_Idioma(Me.Name, "label2(1)")
        Label2.Text = Cargar_Idioma(Me.Name, "label2(2)")

        Salir.Text = Cargar_Idioma("Ctrl001", "MAS")
        Archivo.Text = Cargar_Idioma("Ctrl001", "MA")

        Barra1.Visible = False

        ' Through Value: Mono's Text setter reads only the picker's own format.
        DateTimePicker1.Value = CDate("01/01/" & Year(Now))
        DateTimePicker2.Value = CDate("01/01/" & Year(Now))

    End Sub
#End Region

#Region "Acción: Borrar Movimientos"
    Private Sub Borrar_Movimientos()
        Dim Db As New OleDb.OleDbConnection(CONEXIONMDB)
        Dim Da As New OleDb.OleDbDataAdapter
        Dim FAccess As New DataSet
        Dim Consulta As String
        Dim RecAfec As Double

        On Error GoTo Mensajes_Errores

        ' DefaultButton2 makes Cancel the default, so pressing Enter leaves without deleting
        ' anything.
        If MsgBox(Mensaje(Me.Name, 1), MsgBoxStyle.Exclamation + MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton2, Me.Text) = MsgBoxResult.Cancel Then Exit Sub

        Deshabilitar_Controles()

        Barra1.Minimum = 0
        Barra1.Maximum = 100
        Barra1.Value = 0
        Barra1.Visible = True

        Reloj(Me)

        'Borrado de Movimientos.
        Db.Open()
        ' Both tag limits are inclusive, and the row set is limited to the date range added below.
        Consulta = "Select * from FMvtos Where xTag >= 2000 and xTag <= 2599 "
        Consulta = Consulta & " and xDate >= ? "
        Consulta = Consulta & " and xDate <= ? "
        Da = New OleDb.OleDbDataAdapter(Consulta, Db)
        FAccess.Clear()
        Da.SelectCommand.CommandText = Consulta
        ' OleDb parameters bind by position to the ? marks, so Desde must be added before Hasta.
        Da.SelectCommand.Parameters.Add("@Desde", OleDb.OleDbType.Date).Value = DateTimePicker1.Value.Date
        ' Adding 86399 seconds moves the upper bound to 23:59:59 of the chosen day. For example,
        ' picking 5 March gives 5 March 23:59:59, so that whole day is included.
        Da.SelectCommand.Parameters.Add("@Hasta", OleDb.OleDbType.Date).Value = DateTimePicker2.Value.Date.AddSeconds(86399)
        ' The builder derives the delete, update and insert commands from the single-table select
        ' that Da already holds.
        Dim Cb As New OleDb.OleDbCommandBuilder(Da)
        Da.DeleteCommand = Cb.GetDeleteCommand()
        Da.UpdateCommand = Cb.GetUpdateCommand()
        Da.InsertCommand = Cb.GetInsertCommand()
        Da.Fill(FAccess)
        If FAccess.Tables(0).Rows.Count > 0 Then
            ' The extra 2 leaves room for the two later steps. With 5 rows, Maximum is 7: the loop
            ' moves the bar to 5, and the later steps move it to 6 and 7. With no rows, Maximum
            ' stays 100.
            Barra1.Maximum = FAccess.Tables(0).Rows.Count + 2
        End If
        ' Each row is deleted and written back on its own, so the bar advances once per row.
        For I = FAccess.Tables(0).Rows.Count - 1 To 0 Step -1
            Barra1.Value = Barra1.Value + 1
            FAccess.Tables(0).Rows(I).Delete()
            Da.Update(FAccess)
        Next I
        Db.Close()

        'Reset de Totales.
        RecAfec = 0
        Barra1.Value = Barra1.Value + 1
        Db.Open()
        ' This counts every row in FMvtos, not only the deleted range. The totals are reset only
        ' when the table is completely empty.
        Consulta = "Select Count(*) as C from FMvtos "
        Da = New OleDb.OleDbDataAdapter(Consulta, Db)
        FAccess.Clear()
        Da.SelectCommand.CommandText = Consulta
        Da.Fill(FAccess)
        If FAccess.Tables(0).Rows.Count <> 0 Then
            RecAfec = Valor(Validar(FAccess.Tables(0).Rows(0).Item("C")))
        End If
        ' If other movements remain, both updates are skipped and the bar stops one step short of
        ' its maximum.
        If RecAfec = 0 Then
            ' RecAfec is reused here and only receives the affected-row counts, which are not read
            ' afterwards.
            Consulta = "Update FConfig Set xVal1 = 0 Where xCode = 2 "
            Dim Comm As New OleDb.OleDbCommand(Consulta, Db)
            RecAfec = Comm.ExecuteNonQuery
            Barra1.Value = Barra1.Value + 1
            Consulta = "Update FSites set xPointer = 0 "
            Comm = New OleDb.OleDbCommand(Consulta, Db)
            RecAfec = Comm.ExecuteNonQuery
        End If
        Db.Close()


        Barra1.Visible = False
        Flecha(Me)
        Habilitar_Controles()

        MsgBox(Mensaje(Me.Name, 2), MsgBoxStyle.Information, Me.Text)

        DateTimePicker1.Focus()
        Exit Sub

' Any failure after On Error lands here. The connection is closed and the controls are re-enabled
' before the error is shown.
Mensajes_Errores:
        Db.Close()
        Flecha(Me)
        Habilitar_Controles()
        Visualizar_Error("Ctrl058 - Mvtos.")
    End Sub
#End Region

#Region "Acción: Habilitar Controles"
    ''' <summary>
    ''' Undoes Deshabilitar_Controles exactly, re-enabling both pickers and both buttons.
    ''' </summary>
    Private Sub Habilitar_Controles()
        DateTimePicker1.Enabled = True
        DateTimePicker2.Enabled = True
        Command3.Enabled = True
        Command2.Enabled = True
    End Sub
#End Region

#Region "Acción: Deshabilitar Controles"
    ''' <summary>
    ''' Locks both date pickers and both buttons so the range and the action cannot change while
    ''' rows are being deleted.
    ''' </summary>
    Private Sub Deshabilitar_Controles()
        DateTimePicker1.Enabled = False
        DateTimePicker2.Enabled = False
        Command3.Enabled = False
        Command2.Enabled = False
    End Sub
#End Region

#Region "Controles: ... & Botón btnAceptar(en:Command3)"
    'UPGRADE_WARNING: El evento Command3.Click ha cambiado a btnAceptar_Click. Haga clic aquí si desea más información.
    Private Sub btnAceptar_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Click
        Borrar_Movimientos()
    End Sub
#End Region

#Region "Botón    btnCancelar(en:Command2) & Menú Archivo, elemento Salir"
    'UPGRADE_WARNING: El evento Command2.Click ha cambiado a btnCancelar_Click. Haga clic aquí si desea más información.
    Private Sub btnCancelar_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
        Me.Close()
    End Sub

    Private Sub Salir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Salir.Click
        Me.Close()
    End Sub
#End Region

End Class
