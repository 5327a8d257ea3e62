''' <summary>
''' Deletes the movement records (FMvtos) whose xDate falls within the range chosen in the two date
''' pickers. It asks for confirmation and disables the inputs, then deletes the matching rows one by
''' one while advancing a progress bar. If the table is empty afterwards, it resets two counters
''' stored in FConfig and FSites. DefInstance supplies a shared form instance and replaces it with a
''' new one once the previous one has been disposed.
''' </summary>
Friend Class Ctrl022
	Inherits System.Windows.Forms.Form
	Private Shared m_vb6FormDefInstance As Ctrl022
	Private Shared m_InitializingDefInstance As Boolean
	Dim Db As New OleDb.OleDbConnection(CONEXIONMDB)
	Dim Da As New OleDb.OleDbDataAdapter
	Dim FAccess As New DataSet
	Dim Fila As System.Data.DataRow
	Dim Criterio As String
	Dim I As Integer

	''' <summary>
	''' The getter builds a new form whenever none exists or the stored one was disposed, raising
	''' m_InitializingDefInstance only while the constructor runs.
	''' </summary>
	Public Shared Property DefInstance() As Ctrl022
		Get
			If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
				m_InitializingDefInstance = True
				m_vb6FormDefInstance = New Ctrl022()
				m_InitializingDefInstance = False
			End If
			DefInstance = m_vb6FormDefInstance
		End Get
		Set(ByVal Value As Ctrl022)
			m_vb6FormDefInstance = Value
		End Set
	End Property

	Private Sub Ctrl022_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Me.Text = Cargar_Idioma(Name, Name)
		ToolTip1.SetToolTip(Command3, Cargar_Idioma(Name, "Command1"))
		ToolTip1.SetToolTip(Command2, Cargar_Idioma(Name, "Command2"))
		Label1.Text = Cargar_Idioma(Name, "label2(1)")
		Label2.Text = Cargar_Idioma(Name, "label2(2)")
		Salir.Text = Cargar_Idioma("Ctrl001", "MAS")
		Archivo.Text = Cargar_Idioma("Ctrl001", "MA")
		Barra1.Visible = False
		' Both pickers start on 1 January of the current year, so the default range is that single
		' day.
		' (Through Value: Mono's Text setter reads only the picker's own format.)
		DateTimePicker1.Value = CDate("01/01/" & Year(Now))
		DateTimePicker2.Value = CDate("01/01/" & Year(Now))
	End Sub

	Private Sub Borrar_Movimientos()
		Dim Db As New OleDb.OleDbConnection(CONEXIONMDB)
		Dim Da As New OleDb.OleDbDataAdapter
		Dim FileAccess As New DataSet
		Dim SQL As String
		Dim Fila As System.Data.DataRow
		Dim I As Integer

		On Error GoTo Err_ctrl022
		' Cancel exits before any control is disabled or any connection is opened, so nothing
		' needs restoring.
		If MsgBox(Mensaje(Name, 1), MsgBoxStyle.Question + MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton2, Text) = vbCancel Then Exit Sub

		Deshabilitar_Controles()
		Barra1.Minimum = 0
		Barra1.Maximum = 100
		Barra1.Value = 0
		Barra1.Visible = True

		Reloj(Me)

		Db.Open()
		SQL = "Select * from FMvtos Where "
		SQL &= " xDate >= ? "
		SQL &= " and xDate <= ? "
		Da = New OleDb.OleDbDataAdapter(SQL, Db)
		FileAccess.Clear()
		Da.SelectCommand.CommandText = SQL
		Da.SelectCommand.Parameters.Add("@Desde", OleDb.OleDbType.Date).Value = DateTimePicker1.Value.Date
		' Extending the end date to its last second includes rows with a time part on that day; an
		' end date of 5 March becomes 5 March 23:59:59.
		Da.SelectCommand.Parameters.Add("@Hasta", OleDb.OleDbType.Date).Value = DateTimePicker2.Value.Date.AddDays(1).AddSeconds(-1)
		Dim cb As Object
		' The command builder derives the DELETE statement from the single-table select, which
		' Da.Update needs to apply each row removal.
		cb = New OleDb.OleDbCommandBuilder(Da)
		Da.DeleteCommand = cb.GetDeleteCommand
		Da.UpdateCommand = cb.GetUpdateCommand
		Da.InsertCommand = cb.GetInsertCommand
		Da.Fill(FileAccess)
		If FileAccess.Tables(0).Rows.Count > 0 Then
			' The two extra steps cover the increments after the loop and inside the reset branch.
			' With no matching rows, Maximum stays 100 and the bar only reaches 2.
			Barra1.Maximum = FileAccess.Tables(0).Rows.Count + 2
		End If
		' Update runs after every row, so each deletion is committed on its own; an error partway
		' through keeps the rows already deleted.
		For I = FileAccess.Tables(0).Rows.Count - 1 To 0 Step -1
			Barra1.Value = Barra1.Value + 1
			FileAccess.Tables(0).Rows(I).Delete()
			Da.Update(FileAccess)
		Next

		Db.Close()

		Dim Resto As Double
		Dim T As Double

		Resto = 0

		Barra1.Value = Barra1.Value + 1
		Db.Open()

		SQL = "Select Count(*) as C from FMvtos "
		Da = New OleDb.OleDbDataAdapter(SQL, Db)
		FileAccess.Clear()
		Da.SelectCommand.CommandText = SQL
		Da.Fill(FileAccess)
		If FileAccess.Tables(0).Rows.Count <> 0 Then
			T = Valor(Validar(FileAccess.Tables(0).Rows(0).Item("C")))
		End If
		' T starts at 0 and changes only when the count row is read, so both counters are reset
		' only when FMvtos holds no rows at all.
		If T = 0 Then
			SQL = "Update FConfig Set xVal1 = 0 Where xCode = 2 "
			Dim Db2 As New OleDb.OleDbCommand(SQL, Db)
			Resto = Db2.ExecuteNonQuery
			Barra1.Value = Barra1.Value + 1
			SQL = "Update FSites set xPointer = 0 "
			Db2.CommandText = SQL
			Resto = Db2.ExecuteNonQuery
		End If
		Db.Close()

		Barra1.Visible = False

		Reloj(Me)
		Flecha(Me)
		Habilitar_Controles()
		MsgBox(Mensaje(Name, 2), MsgBoxStyle.Information, Text)
		DateTimePicker1.Focus()
		Exit Sub

Err_ctrl022:
		' Closing here covers a failure that occurs while the connection is still open. Controls
		' and the cursor are restored before the error is shown.
		Db.Close()
		Reloj(Me)
		Flecha(Me)
		Habilitar_Controles()
		Visualizar_Error("Ctrl022 - Mvtos.")
		Exit Sub
	End Sub

	Private Sub Habilitar_Controles()
		DateTimePicker1.Enabled = True
		DateTimePicker2.Enabled = True
		Command3.Enabled = True
		Command2.Enabled = True
	End Sub
	Private Sub Deshabilitar_Controles()
		DateTimePicker1.Enabled = False
		DateTimePicker2.Enabled = False
		Command3.Enabled = False
		Command2.Enabled = False
	End Sub
	Private Sub btnAceptar_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Click
		Borrar_Movimientos()
	End Sub
	Private Sub btnCancelar_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
		Me.Close()
	End Sub
	Private Sub Salir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Salir.Click
		Me.Close()
	End Sub

End Class
