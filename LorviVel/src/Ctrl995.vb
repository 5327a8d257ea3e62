Option Strict Off
Option Explicit On
''' <summary>
''' Shows a license-key entry form that validates the key against a remote page. On load it resets
''' the NSx marker under HKLM InstKey and fills the key box from the stored NS value. The accept
''' button encodes the key and posts it to the validation page. An OK reply stores the trimmed key
''' under Software\LOG-EV1, sets an InstKey NetFramework value and closes the form. LIMIT or FALSE
''' lets the user retry until the third such reply; that, or any other reply, deletes several marker
''' values and ends the program. Contador_Intentos carries the retry count between clicks and is
''' reset only on Load.
''' </summary>
Friend Class Ctrl995
	Inherits System.Windows.Forms.Form
	
#Region "Compatibilidad de actualización "
	Private Shared m_vb6FormDefInstance As Ctrl995
	Private Shared m_InitializingDefInstance As Boolean
	''' <summary>
	''' Creates a new form whenever none is cached or the cached one was disposed; the initializing
	''' flag is true only while that constructor runs. The setter just replaces the cached
	''' reference.
	''' </summary>
	Public Shared Property DefInstance() As Ctrl995
		Get
			If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
				m_InitializingDefInstance = True
				m_vb6FormDefInstance = New Ctrl995()
				m_InitializingDefInstance = False
			End If
			DefInstance = m_vb6FormDefInstance
		End Get
		Set(ByVal Value As Ctrl995)
			m_vb6FormDefInstance = Value
		End Set
	End Property
#End Region
	
	Dim Db As New OleDb.OleDbConnection(CONEXIONMDB)
	Dim Da As New OleDb.OleDbDataAdapter
	
	Dim FUsuarios As New DataSet
	Dim Fila As DataRow
	
	Dim Criterio As String
	Dim I As Integer
	''' <summary>
	''' Counts LIMIT and FALSE replies across clicks; the third one no longer returns to the form
	''' and instead falls through to the cleanup that ends the program.
	''' </summary>
	Private Contador_Intentos As Integer
	
	Private Sub Ctrl995_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Text = Cargar_Idioma("Ctrl995", "Ctrl995")
		label1.Text = Cargar_Idioma("Ctrl995", "label1")
        ToolTip1.SetToolTip(btnAceptar, Cargar_Idioma("Ctrl995", "CmdOk"))
        TextBox2.Text = ""
		
		' Errors are ignored here so that a missing NSx value does not stop loading; the
		' delete-then-set sequence below leaves NSx equal to "*" whether or not it existed before.
		On Error Resume Next
		Dim rutaBorrado As String = "Software\Microsoft\InstKey"
		Dim claveBorrado As Microsoft.Win32.RegistryKey
		claveBorrado = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(rutaBorrado, True)
		If Not (claveBorrado Is Nothing) Then
			claveBorrado.DeleteValue("NSx")
		End If
		
		' From here any registry failure, such as lacking write access to HKLM, shows message 5
		' and terminates the whole program.
		On Error GoTo Salir
		Dim rutaMarca As String = "Software\Microsoft\InstKey"
		Dim claveMarca As Microsoft.Win32.RegistryKey
		Dim nombreMarca As String = "NSx"
		claveMarca = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(rutaMarca, True)
		If Not (claveMarca Is Nothing) Then
			claveMarca.SetValue(nombreMarca, "*", Microsoft.Win32.RegistryValueKind.String)
		Else
			Microsoft.Win32.Registry.LocalMachine.CreateSubKey(rutaMarca)
			claveMarca = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(rutaMarca, True)
			If Not (claveMarca Is Nothing) Then
				claveMarca.SetValue(nombreMarca, "*", Microsoft.Win32.RegistryValueKind.String)
			End If
		End If
		
		Contador_Intentos = 0
		Dim rutaLectura As String = "Software\Microsoft\InstKey"
		Dim claveLectura As Microsoft.Win32.RegistryKey
		' The key is opened read-only; if it exists, its NS value fills the key box, otherwise the
		' box stays empty as set above.
		claveLectura = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(rutaLectura, False)
		If Not (claveLectura Is Nothing) Then
			TextBox2.Text = claveLectura.GetValue("NS")
		End If
		
		ToolTip1.SetToolTip(btnCancelar, Cargar_Idioma("Ctrl995", "CmdCancel"))
		Exit Sub
		
Salir: 
		MsgBox(Mensaje("Ctrl995", 5))
		End
		
	End Sub
	Private Sub btnAceptar_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnAceptar.Click
		Reloj(Me)
		Dim user As String
		Dim pass As String
		Dim Cadena As String
		Dim Cadena_1 As String
		Dim OKVALIDADO As Boolean = False
		
		Cadena = TextBox2.Text
		Cadena_1 = ""
		'Codigos de seguridad
		For I = 0 To Len(Cadena) - 1
			Cadena_1 = Cadena_1 & CStr(Asc(Mid(Cadena, I + 1, 1)) * 15)
			Cadena_1 = Cadena_1 & "-"
		Next I
		
		' Any exception from building the URI through reading the reply jumps to ValidationFalse,
		' which shows message 1 and leaves the form open without counting an attempt.
		On Error GoTo ValidationFalse
		Dim uriHelp As Uri = New Uri("http://www.licencias.example/interface/validation.php?cle=" & Cadena_1)
		
		Dim encoding As System.Text.ASCIIEncoding = New System.Text.ASCIIEncoding()
		Dim authorization() As Byte = encoding.GetBytes(user & ":" & pass)
		
		Dim webRequest As System.Net.HttpWebRequest
		Dim webResponse As System.Net.HttpWebResponse
		
		If uriHelp.Scheme = System.Uri.UriSchemeHttp Then
			webRequest = CType(System.Net.WebRequest.Create(uriHelp), System.Net.HttpWebRequest)
			webRequest.Headers.Add(System.Net.HttpRequestHeader.Authorization, "Basic " + Convert.ToBase64String(authorization, 0, authorization.Length))
			webRequest.Method = "POST"
			
			webResponse = CType(webRequest.GetResponse(), System.Net.HttpWebResponse)
			
			Dim responseStream As New System.IO.StreamReader(webResponse.GetResponseStream())
			Dim sServerResponse As String = responseStream.ReadToEnd()
			webResponse.Close()
			
			' Replies are matched exactly; any reply other than OK, LIMIT or FALSE leaves
			' OKVALIDADO false and goes straight to the cleanup that ends the program.
			If sServerResponse = "OK" Then
				OKVALIDADO = True
			End If
			
			If sServerResponse = "LIMIT" Then
				OKVALIDADO = False
				Flecha(Me)
				MsgBox(Mensaje("Ctrl995", 2))
				Contador_Intentos = Contador_Intentos + 1
				' Only the first two LIMIT or FALSE replies return focus to the form; the third
				' falls through to the failure cleanup below.
				If Contador_Intentos < 3 Then
					TextBox2.Focus()
					Exit Sub
				End If
			End If
			
			If sServerResponse = "FALSE" Then
				OKVALIDADO = False
				Flecha(Me)
				MsgBox(Mensaje("Ctrl995", 3))
				Contador_Intentos = Contador_Intentos + 1
				If Contador_Intentos < 3 Then
					TextBox2.Focus()
					Exit Sub
				End If
			End If
		End If
		
		'GRABA EN EL REGISTRO
		Dim rutaLicencia As String = "Software\LOG-EV1"
		Dim rutaInstKey As String = "Software\Microsoft\InstKey"
		Flecha(Me)
		' The LOG-EV1 key is created if it is absent before the trimmed key is stored. Close runs
		' here, and because OKVALIDADO stays true the failure block is skipped and the handler
		' exits.
		If OKVALIDADO = True Then
			Dim key As Microsoft.Win32.RegistryKey
			Dim Lic As String = "Lic"
			key = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(rutaLicencia, True)
			If Not (key Is Nothing) Then
				key.SetValue(Lic, Trim(TextBox2.Text), Microsoft.Win32.RegistryValueKind.String)
			Else
				Microsoft.Win32.Registry.LocalMachine.CreateSubKey(rutaLicencia)
				key = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(rutaLicencia, True)
				If Not (key Is Nothing) Then
					key.SetValue(Lic, Trim(TextBox2.Text), Microsoft.Win32.RegistryValueKind.String)
				End If
			End If
			Dim claveInstKey As Microsoft.Win32.RegistryKey
			Dim NetFramework As String = "NetFramework"
			claveInstKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(rutaInstKey, True)
			If Not (claveInstKey Is Nothing) Then
				claveInstKey.SetValue(NetFramework, "WINDOWS7", Microsoft.Win32.RegistryValueKind.String)
			Else
				Microsoft.Win32.Registry.LocalMachine.CreateSubKey(rutaInstKey)
				claveInstKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(rutaInstKey, True)
				If Not (claveInstKey Is Nothing) Then
					claveInstKey.SetValue(NetFramework, "WINDOWS7", Microsoft.Win32.RegistryValueKind.String)
				End If
			End If
			Close()
			
		End If
		
		If OKVALIDADO = False Then	
			' Errors are ignored so that a missing key or value does not stop the remaining
			' deletions before End terminates the program.
			On Error Resume Next
			Dim claveMarca1 As Microsoft.Win32.RegistryKey
			Dim rutaMarca1 As String = "Software\Microsoft\InstKey"
			Dim nombreMarca1 As String = "Key_1"
			claveMarca1 = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(rutaMarca1, True)
			If Not (claveMarca1 Is Nothing) Then
				claveMarca1.DeleteValue(nombreMarca1)
			End If
			
			Dim claveMarca2 As Microsoft.Win32.RegistryKey
			Dim rutaMarca2 As String = "Software\Microsoft\.NETFramework"
			Dim nombreMarca2 As String = "Key_2"
			claveMarca2 = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(rutaMarca2, True)
			If Not (claveMarca2 Is Nothing) Then
				claveMarca2.DeleteValue(nombreMarca2)
			End If
			
			Dim claveMarca3 As Microsoft.Win32.RegistryKey
			Dim rutaMarca3 As String = "Software\Microsoft\DirectX"
			Dim nombreMarca3 As String = "Key_3"
			claveMarca3 = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(rutaMarca3, True)
			If Not (claveMarca3 Is Nothing) Then
				claveMarca3.DeleteValue(nombreMarca3)
			End If
			
			Dim claveMarca4 As Microsoft.Win32.RegistryKey
			Dim rutaMarca4 As String = "Software\Microsoft\Help"
			Dim nombreMarca4 As String = "Key_4"
			claveMarca4 = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(rutaMarca4, True)
			If Not (claveMarca4 Is Nothing) Then
				claveMarca4.DeleteValue(nombreMarca4)
			End If
			
			Dim claveMarca5 As Microsoft.Win32.RegistryKey
			Dim rutaMarca5 As String = "Software\Microsoft\Windows"
			Dim nombreMarca5 As String = "Key_5"
			claveMarca5 = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(rutaMarca5, True)
			If Not (claveMarca5 Is Nothing) Then
				claveMarca5.DeleteValue(nombreMarca5)
			End If
			
			'Borro lo que he utilizado en el registro
			Dim KeyY As Microsoft.Win32.RegistryKey
			' Removes the NetFramework value that a successful validation writes, so it does not
			' remain after a failed attempt.
			Dim rutaNetFramework As String = "Software\Microsoft\InstKey"
			Dim nombreNetFramework As String = "NetFramework"
			KeyY = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(rutaNetFramework, True)
			If Not (KeyY Is Nothing) Then
				KeyY.DeleteValue(nombreNetFramework)
			End If
			End
		End If
		Exit Sub
		
ValidationFalse: 
		Flecha(Me)
		OKVALIDADO = False
		MsgBox(Mensaje("Ctrl995", 1))
		
	End Sub
	''' <summary>
	''' Cancel ends the whole application, not just this form.
	''' </summary>
	Private Sub btnCancelar_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnCancelar.Click
		End
	End Sub
	
	Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
		Dim KeyAscii As Short = CShort(e.KeyCode)
		' Enter (key code 13) only moves focus to the accept button; the user must still press
		' that button to validate.
		If KeyAscii = 13 Then
			btnAceptar.Focus()
		End If
	End Sub
	
End Class
