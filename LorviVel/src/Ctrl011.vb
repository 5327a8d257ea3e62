Option Strict Off
Option Explicit On
Friend Class Ctrl011
	Inherits System.Windows.Forms.Form
	Private Db As OleDb.OleDbConnection = New OleDb.OleDbConnection(CONEXIONMDB)
	Private Da As New OleDb.OleDbDataAdapter
	Dim FSites As New DataSet
	Dim Fila As DataRow
	Dim Criterio As String
	Dim I As Integer
	Dim SwCancelar As Boolean
	Dim SwProceso As String
	Dim SwError As Boolean

	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub

#Region "Upgrade Support "
	Private Shared m_vb6FormDefInstance As Ctrl011
	Private Shared m_InitializingDefInstance As Boolean
	''' <summary>
	''' Creates a new form when none exists or the stored one is disposed, so callers always get a
	''' usable instance.
	''' </summary>
	Public Shared Property DefInstance() As Ctrl011
		Get
			If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
				m_InitializingDefInstance = True
				m_vb6FormDefInstance = New Ctrl011()
				m_InitializingDefInstance = False
			End If
			DefInstance = m_vb6FormDefInstance
		End Get
		Set
			m_vb6FormDefInstance = Value
		End Set
	End Property
#End Region

	''' <summary>
	''' Stops the timer so no tick writes to controls while the form is closing.
	''' </summary>
	Private Sub Ctrl011_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
		Timer1.Enabled = False
	End Sub
	Private Sub Ctrl011_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Text = Cargar_Idioma(Me.Name, Me.Name)
		ToolTip1.SetToolTip(Command1, Cargar_Idioma(Me.Name, "Command1"))
		ToolTip1.SetToolTip(Command2, Cargar_Idioma(Me.Name, "Command2"))
		Estado.Text = ""
		Estado2.Text = ""
		Salir.Text = Cargar_Idioma("Ctrl001", "MAS")
		Archivo.Text = Cargar_Idioma("Ctrl001", "MA")
		Frame1.Text = Cargar_Idioma(Me.Name, "Frame1")

		Barra.Visible = False
	End Sub
	Public Sub btnAceptar_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
		' When not connected, an automatic run hides the Ctrl001 tray icon and End stops the whole
		' application instead of returning.
		If SW_CONECTADO = False Then
			MsgBox(Mensaje(Me.Name, 30))
			If IMPOREXPOR_AUTOMATICA = True Then
				Ctrl001.NotifyIconEx.Visible = False
				End
			End If

			Exit Sub
		End If
		Exportar_Datos(IMPOREXPOR_AUTOMATICA)
	End Sub
	Private Sub Cancelar_Proceso()
		Anular_Importacion = True
		SwCancelar = True
	End Sub
	Private Sub btnCancelar_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
		Close()
	End Sub
	Private Sub Salir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Salir.Click
		Close()
	End Sub
	Private Sub Iniciar_Etiquetas()
		Barra.Maximum = 100
		Barra.Minimum = 0
		Estado.Text = ""
		Estado2.Text = ""
		Barra.Value = 0
		ToolTip1.SetToolTip(Command1, Mensaje(Me.Name, 7))
		SwCancelar = False
	End Sub

	Private Sub Exportar_Datos(ByVal Automatico As Boolean)
		On Error GoTo Errores
		Deshabilitar_Botones()

		Leyenda1_Exportar = ""
		Leyenda2_Exportar = ""

		Db.Open()

		Error_Grabar_Datos = False

		Timer1.Enabled = True
		Barra.Minimum = 0
		' The bar runs from 0 to 1250, so a Valor_Barra_Exportar of 625 shows it half full. A
		' value outside that range makes the tick's Barra.Value assignment throw.
		Barra.Maximum = 1250
		Barra.Visible = True
		Valor_Barra_Exportar = 0

		Call Grabar_Multicentral("TODO", 0)
		Estado.Text = ""
		Estado2.Text = ""
		Barra.Visible = False

		Leyenda1_Exportar = ""
		Leyenda2_Exportar = ""
		Timer1.Enabled = False

		' The success message is shown only when no save error was flagged and the run is not
		' automatic.
		If Error_Grabar_Datos = False Then
			If Automatico = False Then
				MsgBox(Mensaje(Me.Name, 18), MsgBoxStyle.Information, Text)
				' Resets the bar maximum to 100 and clears the labels just before the form closes
				' below.
				Iniciar_Etiquetas()
			End If
		End If

		Db.Close()
		Habilitar_Botones()
		Close()
		Exit Sub

Errores:
		' On error, the form stays open and the labels keep their last text.
		Db.Close()
		Habilitar_Botones()
		Timer1.Enabled = False
		MsgBox(Mensaje(Me.Name, 5), MsgBoxStyle.Information, Text)
	End Sub

	Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
		Estado.Text = Leyenda1_Exportar
		Estado2.Text = Leyenda2_Exportar
		Barra.Value = CInt(Valor_Barra_Exportar)
	End Sub

	Private Sub Habilitar_Botones()
		Command1.Enabled = True
		Command2.Enabled = True
	End Sub

	Private Sub Deshabilitar_Botones()
		Command1.Enabled = False
		Command2.Enabled = False
	End Sub
End Class
