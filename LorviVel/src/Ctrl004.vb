Friend Class Ctrl004

    ''' <summary>
    ''' Backing field for DefInstance, replaced whenever it is Nothing or the form has been
    ''' disposed.
    ''' </summary>
    Private Shared m_vb6FormDefInstance As Ctrl004
    ''' <summary>
    ''' True only while DefInstance is constructing a new form.
    ''' </summary>
    Private Shared m_InitializingDefInstance As Boolean

    Private Db As New OleDb.OleDbConnection(CONEXIONMDB)
    Private Da As New OleDb.OleDbDataAdapter
    Private Fila As DataRow
    Private Criterio As String

    Private I As Integer
    Private SwPrim As Boolean
    Private TB As Control

    ''' <summary>
    ''' Returns one shared form and builds a fresh one after the previous instance was closed and
    ''' disposed, so callers can reopen the dialog through this property.
    ''' </summary>
    Public Shared Property DefInstance() As Ctrl004
        Get
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New Ctrl004()
                m_InitializingDefInstance = False
            End If
            DefInstance = m_vb6FormDefInstance
        End Get
        Set(ByVal Value As Ctrl004)
            m_vb6FormDefInstance = Value
        End Set
    End Property

    Private Sub Ctrl004_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        ' Captions come from Cargar_Idioma keyed by this form's name, while the two menu items
        ' below reuse keys under "Ctrl001".
        Me.Text = Cargar_Idioma(Me.Name, Me.Name)

        ToolTip1.SetToolTip(Command3, Cargar_Idioma(Me.Name, "cmdOK"))
        ToolTip1.SetToolTip(Command2, Cargar_Idioma(Me.Name, "cmdCancel"))

        Label1.Text = Cargar_Idioma(Me.Name, "Frame1(0)")
        Label2.Text = Cargar_Idioma(Me.Name, "Frame1(1)")
        Label3.Text = Cargar_Idioma(Me.Name, "Frame1(2)")

        Salir.Text = Cargar_Idioma("Ctrl001", "MAS")
        Archivo.Text = Cargar_Idioma("Ctrl001", "MA")

        Cargar_Datos()

    End Sub

    Private Sub Cargar_Datos()

        Dim SQL As String
        Dim Adaptador As New OleDb.OleDbDataAdapter
        Dim Db As New OleDb.OleDbConnection(CONEXIONMDB)
        Dim Dt1 As New DataSet

        On Error GoTo ErrorHandler

        Reloj(Me)

        Db.Open()

        ' Clears every box and sets its tab order from the two digits after "TextBox" (characters
        ' 8–9). TextBox05 gets tab index 5, so Tab walks the slots in numeric order.
        For Each TB In Me.Controls
            If TB.Name Like "TextBox*" Then
                TB.Text = ""
                TB.TabIndex = Valor(Mid(TB.Name, 8, 2))
            End If
        Next

        ' Runs one query per slot, and XNumber 0 to 29 match the 30 password/name pairs.
        For I = 0 To 29

            SQL = "Select * from FUser Where XNumber = " & I
            Adaptador = New OleDb.OleDbDataAdapter(SQL, Db)

            ' The same DataSet is refilled on each pass, so it is cleared first to keep only this
            ' slot's rows in Tables(0).
            Dt1.Clear()
            Adaptador.SelectCommand.CommandText = SQL
            Adaptador.Fill(Dt1)

            ' A nonzero row count counts as True. Only the first returned row is shown, and a slot
            ' with no row keeps the blank text set above.
            If Dt1.Tables(0).Rows.Count Then

                For Each TB In Me.Controls
                    ' For example, I = 4 fills TextBox09 from xPwd and TextBox10 from xName.
                    If TB.Name Like "TextBox" & Format(I * 2 + 1, "00") Then
                        TB.Text = Desencriptar(Trim(Validar(Dt1.Tables(0).Rows(0)!xPwd)))

                    End If
                    If TB.Name Like "TextBox" & Format(I * 2 + 2, "00") Then
                        TB.Text = Trim(Validar(Dt1.Tables(0).Rows(0)!xName))

                    End If
                Next
            End If
        Next I

        Db.Close()

        Flecha(Me)

        TextBox01.Focus()

        Exit Sub

ErrorHandler:

        ' Any error jumps here, closes the connection and reports it with a suffix naming the load
        ' step. No further slots are read.
        Db.Close()
        Visualizar_Error(Me.Name & " - Dat.")

    End Sub

    Private Sub Grabar_Datos()

        Dim Cm As OleDb.OleDbCommandBuilder
        Dim SQL As String
        Dim Adaptador As New OleDb.OleDbDataAdapter
        Dim Db As New OleDb.OleDbConnection(CONEXIONMDB)
        Dim Dt1 As New DataSet
        Dim A As DataRow
        Dim B As Integer
        Dim C As Integer
        Dim ControlOk As Boolean
        ' Indexed by box number 1–60 (index 0 unused) so the pair arithmetic matches the names.
        Dim VarTextBox(60) As String

        On Error GoTo ErrorHandler

        ControlOk = True

        For Each TB In Me.Controls
            If TB.Name Like "TextBox*" Then
                VarTextBox(Valor(Mid(TB.Name, 8, 2))) = Trim(TB.Text)
            End If
        Next

        ' Compares every pair of odd-numbered (password) boxes, skipping blanks and ignoring case.
        ' "abc" in TextBox03 and "ABC" in TextBox07 puts focus on TextBox03, shows message 3 and
        ' saves nothing. Case is ignored because passwords are stored upper-cased.
        For B = 1 To 59 Step 2
            For C = B + 2 To 59 Step 2
                If Trim(VarTextBox(B)) <> "" And Trim(VarTextBox(C)) <> "" Then
                    If UCase(Trim(VarTextBox(B))) = UCase(Trim(VarTextBox(C))) Then

                        For Each TB In Me.Controls
                            If TB.Name = "TextBox" & Format(B, "00") Then
                                TB.Focus()
                                Exit For
                            End If
                        Next

                        ControlOk = False
                        ' Leaves both loops at the first duplicate found.
                        GoTo parada
                    End If
                End If
            Next
        Next

parada:

        If ControlOk = False Then
            MsgBox(Mensaje(Me.Name, 3), vbInformation, Me.Text)
            Exit Sub
        End If

        Reloj(Me)

        Db.Open()

        For I = 0 To 29

            SQL = "Select * from FUser Where XNumber = " & I

            Adaptador = New OleDb.OleDbDataAdapter(SQL, Db)

            Dt1.Clear()

            Adaptador.SelectCommand.CommandText = SQL

            ' The command builder derives the insert and update statements from this slot's
            ' select, so the adapter can write the row back.
            Cm = New OleDb.OleDbCommandBuilder(Adaptador)
            Adaptador.UpdateCommand = Cm.GetUpdateCommand
            Adaptador.InsertCommand = Cm.GetInsertCommand

            Adaptador.Fill(Dt1)

            ' A slot with no stored row gets a new row, which is added to the table only after its
            ' fields are set.
            If Dt1.Tables(0).Rows.Count = 0 Then
                A = Dt1.Tables(0).NewRow
            Else
                A = Dt1.Tables(0).Rows(0)
            End If

            A!xNumber = I

            For Each TB In Me.Controls
                If TB.Name Like "TextBox" & Format(I * 2 + 1, "00") Then
                    ' The password is upper-cased before Encriptar, matching the case-insensitive
                    ' duplicate check.
                    A!xPwd = Encriptar(UCase(TB.Text))
                End If
                If TB.Name Like "TextBox" & Format(I * 2 + 2, "00") Then
                    A!xName = Trim(TB.Text)
                End If
            Next

            ' The level depends only on the slot. Slots 0–9 store Encriptar("0"), 10–19 store "1"
            ' and 20–29 store "2", so I = 14 stores Encriptar("1").
            If I >= 0 And I <= 9 Then
                A!xLebel = Encriptar("0")
            End If
            If I >= 10 And I <= 19 Then
                A!xLebel = Encriptar("1")
            End If
            If I >= 20 And I <= 29 Then
                A!xLebel = Encriptar("2")
            End If

            If Dt1.Tables(0).Rows.Count = 0 Then
                Dt1.Tables(0).Rows.Add(A)
            End If

            ' A slot whose stored name and password both trim to blank is deleted. If the row was
            ' only just added, Delete discards it and nothing is inserted.
            If Dt1.Tables(0).Rows.Count Then
                If Trim(A!xName) = "" And Trim(A!xPwd) = "" Then
                    Dt1.Tables(0).Rows(0).Delete()
                End If
            End If

            ' Each slot is written by its own Update, so an error part way through leaves the
            ' earlier slots already saved.
            Adaptador.Update(Dt1)

        Next I

        Db.Close()

        Flecha(Me)

        Me.Close()

        Exit Sub

ErrorHandler:

        ' Closes the connection and reports the error with a suffix naming the save step; the form
        ' stays open.
        Db.Close()
        Visualizar_Error(Me.Name & " - Grab. ")

    End Sub

    Private Sub btnAceptar_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Click
        Grabar_Datos()
    End Sub

    Private Sub btnCancelar_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Selects the whole content when any slot box gets focus, so typing replaces it.
    ''' </summary>
    Private Sub Textbox1_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox01.GotFocus, TextBox02.GotFocus, TextBox04.GotFocus, TextBox03.GotFocus, TextBox60.GotFocus, TextBox59.GotFocus, TextBox58.GotFocus, TextBox57.GotFocus, TextBox56.GotFocus, TextBox55.GotFocus, TextBox54.GotFocus, TextBox53.GotFocus, TextBox52.GotFocus, TextBox51.GotFocus, TextBox50.GotFocus, TextBox49.GotFocus, TextBox48.GotFocus, TextBox47.GotFocus, TextBox46.GotFocus, TextBox45.GotFocus, TextBox44.GotFocus, TextBox43.GotFocus, TextBox42.GotFocus, TextBox41.GotFocus, TextBox40.GotFocus, TextBox09.GotFocus, TextBox39.GotFocus, TextBox38.GotFocus, TextBox37.GotFocus, TextBox36.GotFocus, TextBox35.GotFocus, TextBox34.GotFocus, TextBox33.GotFocus, TextBox32.GotFocus, TextBox31.GotFocus, TextBox30.GotFocus, TextBox29.GotFocus, TextBox28.GotFocus, TextBox27.GotFocus, TextBox26.GotFocus, TextBox25.GotFocus, TextBox24.GotFocus, TextBox23.GotFocus, TextBox22.GotFocus, TextBox21.GotFocus, TextBox20.GotFocus, TextBox19.GotFocus, TextBox18.GotFocus, TextBox17.GotFocus, TextBox16.GotFocus, TextBox15.GotFocus, TextBox14.GotFocus, TextBox13.GotFocus, TextBox12.GotFocus, TextBox11.GotFocus, TextBox10.GotFocus, TextBox07.GotFocus, TextBox08.GotFocus, TextBox06.GotFocus, TextBox05.GotFocus
        CType(sender, TextBox).SelectAll()
    End Sub

    Private Sub TextBox1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TextBox01.KeyDown, TextBox02.KeyDown, TextBox04.KeyDown, TextBox03.KeyDown, TextBox60.KeyDown, TextBox59.KeyDown, TextBox58.KeyDown, TextBox57.KeyDown, TextBox56.KeyDown, TextBox55.KeyDown, TextBox54.KeyDown, TextBox53.KeyDown, TextBox52.KeyDown, TextBox51.KeyDown, TextBox50.KeyDown, TextBox49.KeyDown, TextBox48.KeyDown, TextBox47.KeyDown, TextBox46.KeyDown, TextBox45.KeyDown, TextBox44.KeyDown, TextBox43.KeyDown, TextBox42.KeyDown, TextBox41.KeyDown, TextBox40.KeyDown, TextBox09.KeyDown, TextBox39.KeyDown, TextBox38.KeyDown, TextBox37.KeyDown, TextBox36.KeyDown, TextBox35.KeyDown, TextBox34.KeyDown, TextBox33.KeyDown, TextBox32.KeyDown, TextBox31.KeyDown, TextBox30.KeyDown, TextBox29.KeyDown, TextBox28.KeyDown, TextBox27.KeyDown, TextBox26.KeyDown, TextBox25.KeyDown, TextBox24.KeyDown, TextBox23.KeyDown, TextBox22.KeyDown, TextBox21.KeyDown, TextBox20.KeyDown, TextBox19.KeyDown, TextBox18.KeyDown, TextBox17.KeyDown, TextBox16.KeyDown, TextBox15.KeyDown, TextBox14.KeyDown, TextBox13.KeyDown, TextBox12.KeyDown, TextBox11.KeyDown, TextBox10.KeyDown, TextBox07.KeyDown, TextBox08.KeyDown, TextBox06.KeyDown, TextBox05.KeyDown
        ' Enter moves focus to the box numbered one higher, e.g. TextBox09 to TextBox10. TextBox60
        ' has no successor, so nothing matches here for it.
        If eventArgs.KeyCode = Keys.Return Then
            For Each TB In Me.Controls
                If TB.Name = Mid(CType(eventSender, TextBox).Name, 1, 7) & Format(Valor(Mid(CType(eventSender, TextBox).Name, 8, 2)) + 1, "00") Then
                    TB.Focus()
                    Exit For
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Runs alongside the shared KeyDown handler for TextBox60 and sends focus to the OK button on
    ''' Enter.
    ''' </summary>
    Private Sub TextBox60_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TextBox60.KeyDown
        If eventArgs.KeyCode = Keys.Return Then
            Command3.Focus()
        End If
    End Sub

    Private Sub Salir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Salir.Click
        Me.Close()
    End Sub
End Class
