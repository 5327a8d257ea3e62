' Imports tag records from a text file into the FTag table of the database reached through
' CONEXIONMDB. The user either picks the file with Command4 or types its path in TextBox1 and
' presses Command1, and both routes end in Importar_Datos. That method first reads and buffers
' every non-blank line. If any line has the wrong number of double quotes for the current
' SW_MATRICULAS mode, it rejects the file. Otherwise it splits each line into fields and inserts
' or updates one FTag row per nonzero tag, with Barra1 showing progress.
Option Strict Off
Option Explicit On
Imports System.Data.OleDb
Imports System.IO

Friend Class Ctrl059
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Backs DefInstance, which replaces a disposed form the next time it is read.
    ''' </summary>
    Private Shared m_vb6FormDefInstance As Ctrl059
    Private Shared m_InitializingDefInstance As Boolean

    Dim Db As OleDbConnection = New OleDbConnection(CONEXIONMDB)

    Dim Criterio As String
    Dim I As Integer

    Public Shared Property DefInstance() As Ctrl059
        Get
            ' Builds a fresh form the first time and again after the previous one was closed and
            ' disposed; the flag is True only while the constructor runs.
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New Ctrl059()
                m_InitializingDefInstance = False
            End If
            Return m_vb6FormDefInstance
        End Get
        Set(ByVal value As Ctrl059)
            m_vb6FormDefInstance = value
        End Set
    End Property
	
	Private Sub Ctrl059_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
         ' The caption and menu texts come from the Ctrl001 section of Cargar_Idioma, while the
         ' tooltips and Label4 use this form's own section.
         Text = Cargar_Idioma("Ctrl001", "MUS")
		
		ToolTip1.SetToolTip(Command1, Cargar_Idioma((Me.Name), "Command1"))
		ToolTip1.SetToolTip(Command2, Cargar_Idioma((Me.Name), "Command2"))
		Label4.Text = Cargar_Idioma(Me.Name, "label4")
		' Barra1 stays hidden until an import has counted its lines.
		Barra1.Visible = False
		
		Salir.Text = Cargar_Idioma("Ctrl001", "MAS")
		Archivo.Text = Cargar_Idioma("Ctrl001", "MA")

		TextBox1.Text = ""
	End Sub
	
	''' <summary>
	''' Imports whatever path TextBox1 holds, then closes the form; Importar_Datos itself shows a
	''' message and returns when the path is blank.
	''' </summary>
	Private Sub btnAceptar_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
		Importar_Datos()	
		
		Close()	
	End Sub
	
	Private Sub btnCancelar_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click		
		Close()
	End Sub

	
	''' <summary>
	''' Saves the Enabled state of three Ctrl001 timers and switches them off so their Tick handlers
	''' cannot run during the modal dialog and the import; restoring the saved values afterwards
	''' leaves a timer that was already off still off.
	''' </summary>
	Private Sub Command4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command4.Click
		Dim MtoTimer As Boolean = Ctrl001.MvtosTimer.Enabled
		Dim IconoConex As Boolean = Ctrl001.IconoConexion.Enabled
		Dim IpTimer As Boolean = Ctrl001.TimerchkIp.Enabled
		
		Ctrl001.MvtosTimer.Enabled = False
        Ctrl001.IconoConexion.Enabled = False
		Ctrl001.TimerchkIp.Enabled = False
		If OpenFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
			TextBox1.Text = OpenFileDialog1.FileName
			' The import starts as soon as a file is picked, and the path also stays in TextBox1.
			If Trim(TextBox1.Text) <> "" Then
				Importar_Datos()
			End If
		End If
		
		Ctrl001.MvtosTimer.Enabled = MtoTimer
        Ctrl001.IconoConexion.Enabled = IconoConex
		Ctrl001.TimerchkIp.Enabled = IpTimer
	End Sub
	
    Private Sub TextBox1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
  
        Select Case eventArgs.KeyCode
            Case System.Windows.Forms.Keys.Enter
                ' Enter only moves focus to Command1; it does not start the import.
                Me.Command1.Focus()
        End Select

	End Sub
	
	Private Sub Salir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Salir.Click
		Close()
	End Sub

    Private Sub Importar_Datos()
        Dim conex As OleDb.OleDbConnection = New OleDb.OleDbConnection(CONEXIONMDB)
		Dim mrs As OleDb.OleDbDataAdapter = New OleDb.OleDbDataAdapter
		Dim comando As Object
		Dim Row As DataRow
		Dim ds As DataSet = New DataSet
		Dim Des As Double
		Dim Campo As String
		Dim Separador As Integer
		
		Dim xTag As String
		Dim xName As String
		Dim xId As String
		Dim xGroups As String
		Dim xPlate As String
		
        ' Reading is done in two passes, so no database write happens until every line has passed
        ' the quote check.
        On Error GoTo Error_Importar_Datos
		If Trim(TextBox1.Text) = "" Then
            MsgBox(Mensaje(Me.Name, 1), MsgBoxStyle.Information, Me.Text)
            Exit Sub
		End If
        Call Reloj(Me)
        Dim Dato As String = ""
        Dim Registros As New ArrayList
        Dim Tagircom As StreamReader = New StreamReader(Trim(TextBox1.Text))
        Des = 0
        ' The loop reads until ReadLine returns Nothing at end of file; blank or whitespace-only
        ' lines are neither stored nor counted in Des.
        Do
            Dato = Tagircom.ReadLine
            If Not Dato Is Nothing Then
                If Trim(Dato) = "" Then
                Else
                    Registros.Add(Dato)
                    Des = Des + 1
                    Separador = 0
                    ' Each quoted field contributes two quote characters, so a line of four fields
                    ' such as "12","Ann","AB12","3" has 8, the only count accepted when
                    ' SW_MATRICULAS is False; True requires 10, adding a fifth plate field.
                    For I = 1 To Len(Dato)
                        If Mid(Dato, I, 1) = Chr(34) Then
                            Separador = Separador + 1
                        End If
                    Next I
                    If SW_MATRICULAS = False Then
                        If Separador <> 8 Then
                            MsgBox(Mensaje(Me.Name, 101), MsgBoxStyle.Information, Me.Name)
                            Tagircom.Close()
                            Call Flecha(Me)
                            Exit Sub
                        End If
                    End If
                    If SW_MATRICULAS = True Then
                        If Separador <> 10 Then
                            MsgBox(Mensaje(Me.Name, 102), MsgBoxStyle.Information, Me.Name)
                            Tagircom.Close()
                            Call Flecha(Me)
                            Exit Sub
                        End If
                    End If
                End If
            End If
        Loop While Not Dato Is Nothing
        Tagircom.Close()

        ' Maximum equals the number of kept lines, and Value rises once per line, including lines
        ' later skipped for a zero tag, so Value ends exactly at Maximum.
        Barra1.Minimum = 0
        Barra1.Maximum = Des
        Barra1.Value = 0
        Barra1.Visible = True
        conex.Open()

        For Each Dato In Registros
            Barra1.Value = Barra1.Value + 1

            '-Suprimo las comillas(") del comienzo y del fin de cada linea
            Dato = Mid(Dato, 2, Len(Dato))
            Dato = Mid(Dato, 1, Len(Dato) - 1)

            xTag = ""
            xName = ""
            xId = ""
            xGroups = ""
            xPlate = ""
            Separador = 1
            ' On the three characters quote-comma-quote the code moves to the next field and adds
            ' 2 to I, so with the loop's own step the whole separator is skipped. For example,
            ' 12","Ann","AB12","3 yields xTag 12, xName Ann, xId AB12 and xGroups 3. A bare comma
            ' stays inside its field.
            For I = 1 To Len(Dato)
                '-Me salto la coma
                If Mid(Dato, I, 3) = Chr(34) + "," + Chr(34) Then
                    Separador = Separador + 1
                    I = I + 2
                Else
                    If Separador = 1 Then
                        xTag = xTag + (Mid(Dato, I, 1))
                    End If
                    If Separador = 2 Then
                        xName = xName + (Mid(Dato, I, 1))
                    End If
                    If Separador = 3 Then
                        xId = xId + (Mid(Dato, I, 1))
                    End If
                    If Separador = 4 Then
                        xGroups = xGroups + (Mid(Dato, I, 1))
                    End If
                    If Separador = 5 Then
                        xPlate = xPlate + (Mid(Dato, I, 1))
                    End If
                End If
            Next I
            

            ' Lines whose tag gives zero through Valor are skipped silently.
            If Valor(xTag) <> 0 Then

                Campo = "Select * from FTag where xTag = " & Valor(xTag)

                ' Each line gets a new adapter and OleDbCommandBuilder, which derive the insert
                ' and update commands from this select; ds.Clear empties the reused DataSet so
                ' Tables(0) holds only this tag's row.
                mrs = New OleDb.OleDbDataAdapter(Campo, conex)
                ds.Clear()
                mrs.SelectCommand.CommandText = Campo
                comando = New OleDb.OleDbCommandBuilder(mrs)
                mrs.UpdateCommand = comando.GetUpdateCommand
                mrs.InsertCommand = comando.GetInsertCommand
                mrs.Fill(ds)

                ' An existing row with the same tag is overwritten, otherwise a new row is built;
                ' either way every column set below is reset, so earlier class, door, schedule,
                ' photo and comment values are replaced.
                If ds.Tables(0).Rows.Count = 0 Then
                    Row = ds.Tables(0).NewRow
                Else
                    Row = ds.Tables(0).Rows(0)
                End If

                Row.Item("xTag") = Valor(xTag)
                Row.Item("xName") = Trim(Mid(xName, 1, 35))
                ' Pads with F and cuts to exactly 8 characters, so AB12 becomes AB12FFFF and a
                ' 10-character id keeps its first 8.
                Row.Item("xID") = (Mid(xId & New String("F"c, 8), 1, 8))
				Row.Item("xClass") = ""
                Row.Item("xActiveDoors") = New String("0"c, 30)
				Row.Item("xGroups") = Valor(xGroups)
                Row.Item("xH1") = ""
                Row.Item("xH2") = ""
                Row.Item("xH3") = ""
                Row.Item("xH4") = ""
                Row.Item("xH5") = ""
                Row.Item("xH6") = ""
                Row.Item("xH7") = ""
                Row.Item("xH8") = ""
                Row.Item("xActiveRelay") = "00"
                Row.Item("xPhoto") = ""
                Row.Item("xComents") = ""
                ' With SW_MATRICULAS False the line has no fifth field, so the plate is stored
                ' empty.
                Row.Item("xPlate") = Mid(Trim(xPlate), 1, 12)
				
                ' Only a newly built row needs adding; an existing row is already in the table and
                ' Update sends it as a modification.
                If ds.Tables(0).Rows.Count = 0 Then ds.Tables(0).Rows.Add(Row)

                mrs.Update(ds)
            End If
        Next
        conex.Close()

        Barra1.Value = 0
        Barra1.Visible = False
        Call Flecha(Me)
        MsgBox(Mensaje(Me.Name, 3), MsgBoxStyle.Information, Me.Text)
        Exit Sub

Error_Importar_Datos:
        ' Error 3022 resumes after the failing statement so the import carries on; any other error
        ' closes the reader, the connection and the form before reporting.
        If Err.Number = 3022 Then
            Resume Next
        End If
        If Not Tagircom Is Nothing Then Tagircom.Close()
        conex.Close()
        Call Flecha(Me)
        Close()
        If Err.Number = 62 Then
            ' For error 62 the message includes Barra1.Value, the number of lines reached when the
            ' error occurred.
            MsgBox(Mensaje(Me.Name, 5) & " " & Barra1.Value & " " & Mensaje(Me.Name, 6), MsgBoxStyle.Information, Me.Text)
        Else
            MsgBox(Mensaje(Me.Name, 4), MsgBoxStyle.Information, Me.Text)
        End If

    End Sub

End Class
