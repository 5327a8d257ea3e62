' Settings dialog that loads configuration rows from the FConfig table, keyed by xCode 1, 3, 4,
' 105 and 106, into four text boxes, a language list, a protocol radio group and a checkbox, and
' writes them back on OK. Load translates captions through Cargar_Idioma and fills the language
' list before Cargar_Datos selects the stored language. When SW_CONECTADO is set, Load also reads
' block 6 of the device to set the unknown-users checkbox. Grabar_Datos upserts each FConfig row,
' rewrites that flag in block 6 of every site listed in FSites, then reloads the global
' parameters. Each database method opens and closes its own connection.
Option Strict Off
Option Explicit On

Imports System.Data.Odbc
Imports System.Data.OleDb
Imports System.Runtime.InteropServices

Friend Class Ctrl005
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shared default instance handed out by DefInstance; m_InitializingDefInstance is True only
    ''' while the getter constructs a new form.
    ''' </summary>
    Private Shared m_vb6FormDefInstance As Ctrl005
    Private Shared m_InitializingDefInstance As Boolean

    Private Db As New OleDbConnection(CONEXIONMDB)
    Private Da As New OleDbDataAdapter
    Private Fila As DataRow
    Private Criterio As String
    ''' <summary>
    ''' Row index into Ctrl001.DataGrid1 used by Load; nothing in this class assigns it, so Load
    ''' reads row 0.
    ''' </summary>
    Dim I As Integer
    Dim SwPrim As Boolean
    ''' <summary>
    ''' Field reused as the loop variable of the For Each in Cargar_Datos, so after that loop it
    ''' holds the last control visited.
    ''' </summary>
    Private TB As Control

    ''' <summary>
    ''' The getter creates a fresh form when none exists or the previous one was disposed, for
    ''' example after Close, so callers always get a usable instance; the setter replaces it without
    ''' checks.
    ''' </summary>
    Public Shared Property DefInstance() As Ctrl005
        Get
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New Ctrl005()
                m_InitializingDefInstance = False
            End If
            DefInstance = m_vb6FormDefInstance
        End Get
        Set(ByVal Value As Ctrl005)
            m_vb6FormDefInstance = Value
        End Set
    End Property
	
	''' <summary>
	''' Item order must match the 1-based PARAMETRO_IDIOMA numbering: index = value - 1, so 3
	''' selects Español. A value of 0 gives index -1, which clears the selection, and a value above
	''' 8 is out of range and throws.
	''' </summary>
	Private Sub Cargar_Idiomas()
		ComboBox1.Items.Clear()
		ComboBox1.Items.Add("English")
		ComboBox1.Items.Add("Français")
		ComboBox1.Items.Add("Español")
		ComboBox1.Items.Add("Deutsch")
		ComboBox1.Items.Add("Italiano")
		ComboBox1.Items.Add("Nederlands")
		ComboBox1.Items.Add("Polski")
		ComboBox1.Items.Add("Russian")
		ComboBox1.SelectedIndex = PARAMETRO_IDIOMA - 1
	End Sub
	Private Sub Ctrl005_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load		
		Text = Cargar_Idioma(Me.Name, Me.Name)		
		ToolTip1.SetToolTip(Command3, Cargar_Idioma(Me.Name, "cmdOK"))
		ToolTip1.SetToolTip(Command2, Cargar_Idioma(Me.Name, "cmdCancel"))			
		
		Label1.Text = Cargar_Idioma(Me.Name, "label1(0)")
		Label2.Text = Cargar_Idioma(Me.Name, "label1(6)")
		Label3.Text = Cargar_Idioma(Me.Name, "label1(9)") 
		Label4.Text = Cargar_Idioma(Me.Name, "label1(10)")
		Label5.Text = Cargar_Idioma(Me.Name, "label5")
        GroupBox1.Text = Cargar_Idioma(Me.Name, "Frame3")
        RadioButton1.Text = Cargar_Idioma(Me.Name, "Tipox(0)")
        RadioButton2.Text = Cargar_Idioma(Me.Name, "Tipox(1)")
        ' The third option reuses the Tipox(0) caption with " HID" appended rather than having its
        ' own text key.
        RadioButton3.Text = Cargar_Idioma(Me.Name, "Tipox(0)") & " HID"
        chkDesconocidos.Text = Cargar_Idioma(Me.Name, "chkDesconocidos")
        chkMatriculas.Text = Cargar_Idioma(Me.Name, "chkMatriculas")

        ' Must run before Cargar_Datos, which sets ComboBox1.SelectedIndex from the stored
        ' language and needs the items present; a stored value then overrides the PARAMETRO_IDIOMA
        ' default.
        Cargar_Idiomas()

		Salir.Text = Cargar_Idioma("Ctrl001", "MAS")	
        Archivo.Text = Cargar_Idioma("Ctrl001", "MA")
        
        Cargar_Datos()
        ' The unknown-users flag lives on the device, so it can only be edited while connected.
        If SW_CONECTADO = True Then
            chkDesconocidos.Enabled = True
        Else
            chkDesconocidos.Enabled = False
        End If

        If SW_CONECTADO = True Then
            Dim Cadena As String = ""
            ' Block address 6 is the one Grabar_Datos writes back; the reply is read from Cadena
            ' afterwards.
            Dim Dir As Long = 6
            chkDesconocidos.Checked = False
            Leer_Bloque(Valor(Ctrl001.DataGrid1.Item(0, I).Value), Dir, Cadena)
            ' An "ERROR" reply ends Load with the checkbox left unchecked.
            If Trim(Cadena) = "ERROR" Then
                Exit Sub
            End If
            ' Position 40 (1-based) holding character code 1 means checked; any other code leaves
            ' it unchecked. The length test keeps Mid from returning an empty string, which Asc
            ' would reject.
            If Len(Cadena) >= 40 AndAlso Asc(Mid(Cadena, 40, 1)) = 1 Then
                chkDesconocidos.Checked = True
            End If
        End If

	End Sub
	
	
	''' <summary>
	''' Fills the form from FConfig. Any error jumps to Err_Cargar, which closes the connection,
	''' restores the cursor and shows the error.
	''' </summary>
	Private Sub Cargar_Datos()
        Dim Cadena As String
        Dim DA_Aux As New OleDbDataAdapter
        Dim Db_Aux As New OleDbConnection(CONEXIONMDB)
        Dim DS_Aux As New DataSet

        ' Any runtime error from here on jumps to Err_Cargar.
        On Error GoTo Err_Cargar
        Reloj(Me)
        Db_Aux.Open()

        ' Only direct children of the form are visited, not controls nested inside GroupBox1. The
        ' tab order comes from the name's 8th and 9th characters: "TextBox1" gives 1 and
        ' "TextBox12" gives 12.
        For Each TB In Me.Controls
            If TB.Name Like "TextBox*" Then
                TB.Text = ""
                TB.TabIndex = Valor(Mid(TB.Name, 8, 2))
            End If
        Next


        Cadena = "Select * from FConfig Where xCode = 3"
        DA_Aux = New OleDbDataAdapter(Cadena, Db_Aux)
        ' DS_Aux is reused by every query, so Clear drops the previous query's rows and Rows(0)
        ' belongs to this one; all queries hit FConfig, so the schema stays the same.
        DS_Aux.Clear()
        DA_Aux.SelectCommand.CommandText = Cadena
        DA_Aux.Fill(DS_Aux)
        ' Under Option Strict Off a non-zero count is True; a missing row leaves the boxes empty.
        If DS_Aux.Tables(0).Rows.Count Then
            TextBox1.Text = Trim(Validar(DS_Aux.Tables(0).Rows(0).Item("xText1")))
            TextBox2.Text = Valor(Validar(DS_Aux.Tables(0).Rows(0).Item("xVal1")))
            TextBox3.Text = Valor(Validar(DS_Aux.Tables(0).Rows(0).Item("xVal2")))
        End If
        Cadena = "Select * from FConfig Where xCode = 4"
        DA_Aux = New OleDbDataAdapter(Cadena, Db_Aux)
        DS_Aux.Clear()
        DA_Aux.SelectCommand.CommandText = Cadena
        DA_Aux.Fill(DS_Aux)
        If DS_Aux.Tables(0).Rows.Count Then
            TextBox4.Text = Valor(Validar(DS_Aux.Tables(0).Rows(0).Item("xVal1")))
        End If
        Cadena = "Select * from FConfig Where xCode = 1"
        DA_Aux = New OleDbDataAdapter(Cadena, Db_Aux)
        DS_Aux.Clear()
        DA_Aux.SelectCommand.CommandText = Cadena
        DA_Aux.Fill(DS_Aux)
        If DS_Aux.Tables(0).Rows.Count Then
            ' A stored 0 means no language was saved, keeping the selection made from
            ' PARAMETRO_IDIOMA; otherwise 1-based to 0-based, so 2 selects index 1.
            If Valor(Validar(DS_Aux.Tables(0).Rows(0).Item("xVal1"))) = 0 Then
            Else
                ComboBox1.SelectedIndex = Valor(Validar(DS_Aux.Tables(0).Rows(0).Item("xVal1"))) - 1
            End If
        End If
        Cadena = "Select * from FConfig Where xCode = 105"
        DA_Aux = New OleDbDataAdapter(Cadena, Db_Aux)
        DS_Aux.Clear()
        DA_Aux.SelectCommand.CommandText = Cadena
        DA_Aux.Fill(DS_Aux)
        If DS_Aux.Tables(0).Rows.Count Then
            ' Text other than USB, IP or USBHID leaves every protocol option unchecked.
            If Trim(Validar(DS_Aux.Tables(0).Rows(0).Item("xText1"))) = "USB" Then
                RadioButton1.Checked = True
            End If
            If Trim(Validar(DS_Aux.Tables(0).Rows(0).Item("xText1"))) = "IP" Then
                RadioButton2.Checked = True
            End If
            If Trim(Validar(DS_Aux.Tables(0).Rows(0).Item("xText1"))) = "USBHID" Then
                RadioButton3.Checked = True
            End If
        End If

        ' Reset first so that a missing 106 row shows as unchecked.
        chkMatriculas.Checked = False
        Cadena = "Select * from FConfig Where xCode = 106"
        DA_Aux = New OleDbDataAdapter(Cadena, Db_Aux)
        DS_Aux.Clear()
        DA_Aux.SelectCommand.CommandText = Cadena
        DA_Aux.Fill(DS_Aux)
        If DS_Aux.Tables(0).Rows.Count Then
            If Valor(Validar(DS_Aux.Tables(0).Rows(0).Item("xVal1"))) = 1 Then
                chkMatriculas.Checked = True
            End If
        End If

        Db_Aux.Close()

        Flecha(Me)
        ComboBox1.Focus()

        Exit Sub

' Close is harmless if the connection never opened; Flecha restores the cursor that Reloj changed
' before the error is shown.
Err_Cargar:
        Db_Aux.Close()
        Flecha(Me)
        Visualizar_Error(Me.Name & " - Dat.")
	End Sub
	
	''' <summary>
	''' Saves each FConfig row with the same upsert pattern, updates the device flag per site when
	''' connected, then refreshes globals. Each Update is written immediately, so a failure midway
	''' leaves earlier rows saved.
	''' </summary>
	Private Sub Grabar_Datos()
        Dim Cadena As String
        Dim DA_Aux As New OleDbDataAdapter, DA_Aux1 As OleDbDataAdapter
        Dim Db_Aux As New OleDbConnection(CONEXIONMDB)
        Dim DS_Aux As New DataSet
        Dim CB_Aux As OleDbCommandBuilder
        Dim DR_Aux As DataRow

        On Error GoTo Err_Grabar
        Reloj(Me)
        Db_Aux.Open()

        Cadena = "Select * from FConfig Where xCode = 3"
        DA_Aux = New OleDbDataAdapter(Cadena, Db_Aux)
        DS_Aux.Clear()
        DA_Aux.SelectCommand.CommandText = Cadena
        ' The builder derives UPDATE and INSERT from the SELECT; it needs key information from
        ' FConfig, and without it GetUpdateCommand throws into Err_Grabar.
        CB_Aux = New OleDbCommandBuilder(DA_Aux)
        DA_Aux.UpdateCommand = CB_Aux.GetUpdateCommand()
        DA_Aux.InsertCommand = CB_Aux.GetInsertCommand()

        DA_Aux.Fill(DS_Aux)
        ' With no stored row a detached NewRow is filled and added below, so Update issues an
        ' INSERT; otherwise the existing row is changed and Update issues an UPDATE.
        If DS_Aux.Tables(0).Rows.Count = 0 Then
            DR_Aux = DS_Aux.Tables(0).NewRow
        Else
            DR_Aux = DS_Aux.Tables(0).Rows(0)
        End If
        DR_Aux.Item("xCode") = 3
        DR_Aux.Item("xText1") = Trim(TextBox1.Text)
        DR_Aux.Item("xVal1") = Valor(TextBox2.Text)
        DR_Aux.Item("xVal2") = Valor(TextBox3.Text)

        ' Caps both values, e.g. typing 50000 stores 32000; smaller values, including negatives,
        ' are stored as entered.
        If Valor(TextBox2.Text) > 32000 Then
            DR_Aux.Item("xVal1") = 32000
        End If
        If Valor(TextBox3.Text) > 32000 Then
            DR_Aux.Item("xVal2") = 32000
        End If

        ' The count is still 0 here because NewRow does not attach the row to the table.
        If DS_Aux.Tables(0).Rows.Count = 0 Then
            DS_Aux.Tables(0).Rows.Add(DR_Aux)
        End If
        DA_Aux.Update(DS_Aux)

        Cadena = "Select * from FConfig Where xCode = 4"
        DA_Aux = New OleDbDataAdapter(Cadena, Db_Aux)
        DS_Aux.Clear()
        DA_Aux.SelectCommand.CommandText = Cadena
        CB_Aux = New OleDbCommandBuilder(DA_Aux)
        DA_Aux.UpdateCommand = CB_Aux.GetUpdateCommand()
        DA_Aux.InsertCommand = CB_Aux.GetInsertCommand()

        DA_Aux.Fill(DS_Aux)
        If DS_Aux.Tables(0).Rows.Count = 0 Then
            DR_Aux = DS_Aux.Tables(0).NewRow
        Else
            DR_Aux = DS_Aux.Tables(0).Rows(0)
        End If
        DR_Aux.Item("xCode") = 4
        DR_Aux.Item("xVal1") = Valor(TextBox4.Text)

        If DS_Aux.Tables(0).Rows.Count = 0 Then
            DS_Aux.Tables(0).Rows.Add(DR_Aux)
        End If
        DA_Aux.Update(DS_Aux)

        'Codigo=1 (Idioma del programa), xVal1= Idioma (1..--)
        Cadena = "Select * from FConfig Where xCode = 1"
        DA_Aux = New OleDbDataAdapter(Cadena, Db_Aux)
        DS_Aux.Clear()
        DA_Aux.SelectCommand.CommandText = Cadena
        CB_Aux = New OleDbCommandBuilder(DA_Aux)
        DA_Aux.UpdateCommand = CB_Aux.GetUpdateCommand()
        DA_Aux.InsertCommand = CB_Aux.GetInsertCommand()

        DA_Aux.Fill(DS_Aux)
        If DS_Aux.Tables(0).Rows.Count = 0 Then
            DR_Aux = DS_Aux.Tables(0).NewRow
        Else
            DR_Aux = DS_Aux.Tables(0).Rows(0)
        End If
        DR_Aux.Item("xCode") = 1
        ' With no selection, SelectedIndex is -1 and 0 is stored, which Cargar_Datos reads as "no
        ' language". The global is updated at once.
        DR_Aux.Item("xVal1") = Valor(ComboBox1.SelectedIndex) + 1
        PARAMETRO_IDIOMA = Valor(ComboBox1.SelectedIndex) + 1

        If DS_Aux.Tables(0).Rows.Count = 0 Then
            DS_Aux.Tables(0).Rows.Add(DR_Aux)
        End If
        DA_Aux.Update(DS_Aux)

        'Codigo=105 (Protocolo comunicaciones C/Caps), xText1= Protocolo comunicaciones
        Cadena = "Select * from FConfig Where xCode = 105"
        DA_Aux = New OleDbDataAdapter(Cadena, Db_Aux)
        DS_Aux.Clear()
        DA_Aux.SelectCommand.CommandText = Cadena
        CB_Aux = New OleDbCommandBuilder(DA_Aux)
        DA_Aux.UpdateCommand = CB_Aux.GetUpdateCommand()
        DA_Aux.InsertCommand = CB_Aux.GetInsertCommand()

        DA_Aux.Fill(DS_Aux)
        If DS_Aux.Tables(0).Rows.Count = 0 Then
            DR_Aux = DS_Aux.Tables(0).NewRow
        Else
            DR_Aux = DS_Aux.Tables(0).Rows(0)
        End If
        DR_Aux.Item("xCode") = 105
        ' Stays empty if no option is checked, which Cargar_Datos then shows as none selected.
        DR_Aux.Item("xText1") = ""

        If RadioButton1.Checked = True Then
            DR_Aux.Item("xText1") = "USB"
        End If
        If RadioButton2.Checked = True Then
            DR_Aux.Item("xText1") = "IP"
        End If
        If RadioButton3.Checked = True Then
            DR_Aux.Item("xText1") = "USBHID"
        End If

        If DS_Aux.Tables(0).Rows.Count = 0 Then
            DS_Aux.Tables(0).Rows.Add(DR_Aux)
        End If
        DA_Aux.Update(DS_Aux)


        Cadena = "Select * from FConfig Where xCode = 106"
        DA_Aux = New OleDbDataAdapter(Cadena, Db_Aux)
        DS_Aux.Clear()
        DA_Aux.SelectCommand.CommandText = Cadena
        CB_Aux = New OleDbCommandBuilder(DA_Aux)
        DA_Aux.UpdateCommand = CB_Aux.GetUpdateCommand()
        DA_Aux.InsertCommand = CB_Aux.GetInsertCommand()

        DA_Aux.Fill(DS_Aux)
        If DS_Aux.Tables(0).Rows.Count = 0 Then
            DR_Aux = DS_Aux.Tables(0).NewRow
        Else
            DR_Aux = DS_Aux.Tables(0).Rows(0)
        End If
        DR_Aux.Item("xCode") = 106
        ' 1 when chkMatriculas is checked, else 0; Cargar_Datos checks the box only for 1.
        DR_Aux.Item("xVal1") = 0
        If chkMatriculas.Checked Then
            DR_Aux.Item("xVal1") = 1
        End If

        If DS_Aux.Tables(0).Rows.Count = 0 Then
            DS_Aux.Tables(0).Rows.Add(DR_Aux)
        End If
        DA_Aux.Update(DS_Aux)

        Db_Aux.Close()

        ' Device writes happen only while connected; the connection closed above is reopened for
        ' the FSites query.
        If SW_CONECTADO = False Then
        Else
            'Actualizar flag usuarios desconocidos.
            DA_Aux1 = New OleDbDataAdapter
            DS_Aux = New DataSet
            Db_Aux.Open()
            Cadena = "Select * from FSites order by xSite"

            DA_Aux1 = New OleDbDataAdapter(Cadena, Db_Aux)
            DS_Aux.Clear()
            DA_Aux1.SelectCommand.CommandText = Cadena
            DA_Aux1.Fill(DS_Aux)
            Dim K As Integer
            Dim FilaAux As Integer
            Dim Dir As Long
            FilaAux = 0
            ' Sites are handled in ascending xSite order; each one's block 6 is read, its 40th
            ' character replaced and the block written back to the same site and address.
            For K = 0 To DS_Aux.Tables(0).Rows.Count - 1
                Cadena = ""
                Dir = 6
                Leer_Bloque(Valor(Validar(DS_Aux.Tables(0).Rows(K).Item("xSite"))), Dir, Cadena)
                ' An empty or failed reply skips only this site; later sites are still written.
                If Trim(Cadena) = "" Or Trim(Cadena) = "ERROR" Then
                    Continue For
                End If
                If chkDesconocidos.Checked = True Then
                    ' Under Option Strict Off Chr("1") converts the string to code 1, giving
                    ' control character 1 rather than the digit; this is the code Load tests with
                    ' Asc.
                    Cadena = Mid(Cadena, 1, 39) & Chr("1") & Mid(Cadena, 41, Len(Cadena))
                Else
                    Cadena = Mid(Cadena, 1, 39) & Chr("0") & Mid(Cadena, 41, Len(Cadena))
                End If

                Grabar_Bloque(Valor(Validar(DS_Aux.Tables(0).Rows(K).Item("xSite"))), Dir, Cadena)
            Next
            ' Closed here because the earlier Close happened before the reopen.
            Db_Aux.Close()
        End If

        ' Reloads the global parameters from the saved rows. Reached only when no error occurred.
        Cargar_Parametros()

        Flecha(Me)

        Exit Sub

' Rows already written by earlier Update calls stay saved, and Cargar_Parametros is skipped.
Err_Grabar:
        Db_Aux.Close()
        Flecha(Me)
        Visualizar_Error(Me.Name & " - Grab. ")
	End Sub
	
	''' <summary>
	''' Grabar_Datos reports its own errors, so the form closes whether or not the save succeeded.
	''' </summary>
	Private Sub btnAceptar_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Click
		Grabar_Datos()
        Me.Close()
	End Sub
	
	Private Sub btnCancelar_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
		Me.Close()
	End Sub

    ''' <summary>
    ''' Shared by all four boxes so typing after focusing replaces the whole value.
    ''' </summary>
    Private Sub Textbox1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.GotFocus, TextBox2.GotFocus, TextBox3.GotFocus, TextBox4.GotFocus
        DirectCast(sender, TextBox).SelectAll()
    End Sub

    ''' <summary>
    ''' Enter moves focus along TextBox1, TextBox2, TextBox3, TextBox4, then the OK button.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Return Then
            TextBox2.Focus()
        End If
    End Sub

    Private Sub TextBox2_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Return Then
            TextBox3.Focus()
        End If
    End Sub

    Private Sub TextBox3_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Return Then
            TextBox4.Focus()
        End If
    End Sub
    Private Sub TextBox4_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Return Then
            Command3.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Menu exit closes without saving, the same as Cancel.
    ''' </summary>
    Private Sub Salir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Salir.Click
        Me.Close()
    End Sub

End Class
