' Lists access records from the FAccess table for a date range in DataGrid1, shows each user code
' with its name from FUser, and exports the grid to PDF, Excel or text. Load puts the first and
' last day of the current month in the two date boxes and calls Configurar_Columnas, which runs
' the query, fills the grid and then turns on Timer1, so the grid reloads every
' SEGUNDOS_REFRESCO_GRID seconds. Command1 opens PanelImprimir to pick a format, and its OK button
' passes the choice to Imprimir_Datos, which calls Crear_Pdf, Crear_Xls or Crear_Txt. The
' exporters read only from DataGrid1, not from the database. Each writes a file whose name carries
' a timestamp and then opens it. The PDF path shares the form fields cb, Posicion_Linea,
' Contador_Lineas, Contador_Paginas and Columnas with Cabecera, which must run at the top of every
' page before any row is drawn.
Imports VB = Microsoft.VisualBasic
Imports iTextSharp
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Friend Class Ctrl041
    Inherits System.Windows.Forms.Form

    ' Parámetros Básicos
    Dim Db As New OleDb.OleDbConnection(CONEXIONMDB)

    Dim Da As New OleDb.OleDbDataAdapter
    Dim FAccess As New DataSet
    Dim Fila As DataRow
    Dim Criterio As String
    ''' <summary>
    ''' Shared loop counter for the exporters' For loops.
    ''' </summary>
    Dim I As Integer

    '---- Variables para Impresión
    Dim SwPrim As Boolean
    Dim SF, SFCentrado As New StringFormat
    Dim PosX As Double, PosY As Integer
    Dim Total, Numero_Pagina As Double
    Const TLinea As Integer = 15, TLinea_Dev As Integer = 13
    Dim Sw_Cabecera As Boolean
    Dim Linea_Actual As Double, Pagina_Devolucion As Boolean
    ''' <summary>
    ''' Passed as the first corner x of every SetSimpleColumn call, with MARGEN_INFERIOR as its y;
    ''' the other corner is the text's x and its top line, so each column of text starts at that x
    ''' and at the page height minus Posicion_Linea.
    ''' </summary>
    Dim MARGEN_DERECHO As Double = 700
    Dim MARGEN_INFERIOR As Double = 40
    Dim INTERLINEADO As Double = 80
    Dim Posicion_Linea As Double
    ''' <summary>
    ''' Left x positions of the PDF table columns; Cabecera sets indices 0 to 3 on each page and
    ''' Crear_Pdf reads them for every row.
    ''' </summary>
    Dim Columnas(13) As Double
    Dim myfont10 As New iTextSharp.text.Font(iTextSharp.text.FontFactory.GetFont("Tahoma", 10, iTextSharp.text.Font.NORMAL))
    Dim myfont9 As New iTextSharp.text.Font(iTextSharp.text.FontFactory.GetFont("Tahoma", 9, iTextSharp.text.Font.NORMAL))
    Dim myfont8 As New iTextSharp.text.Font(iTextSharp.text.FontFactory.GetFont("Tahoma", 8, iTextSharp.text.Font.NORMAL))
    Dim myfont10B As New iTextSharp.text.Font(iTextSharp.text.FontFactory.GetFont("Tahoma", 10, iTextSharp.text.Font.BOLD))
    Dim myfont9B As New iTextSharp.text.Font(iTextSharp.text.FontFactory.GetFont("Tahoma", 9, iTextSharp.text.Font.BOLD))
    Dim myfont8B As New iTextSharp.text.Font(iTextSharp.text.FontFactory.GetFont("Tahoma", 8, iTextSharp.text.Font.BOLD))
    ''' <summary>
    ''' Contador_Paginas rises once per Cabecera call and is printed in the header; Contador_Lineas
    ''' counts the rows drawn on the current page and Cabecera resets it to 0.
    ''' </summary>
    Dim Contador_Paginas, Contador_Lineas As Double
    Dim Texto As New iTextSharp.text.Phrase
    ''' <summary>
    ''' Direct content of the current PDF writer, set by Crear_Pdf before the first Cabecera call;
    ''' Cabecera draws its frames and text through it.
    ''' </summary>
    Dim cb As iTextSharp.text.pdf.PdfContentByte
    Private Shared m_vb6FormDefInstance As Ctrl041
    Private Shared m_InitializingDefInstance As Boolean
    ''' <summary>
    ''' Returns one shared form, and builds a new one when none exists or the last one was disposed,
    ''' so reopening after a close gives a fresh form.
    ''' </summary>
    Public Shared Property DefInstance() As Ctrl041
        Get
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New Ctrl041
                m_InitializingDefInstance = False
            End If
            DefInstance = m_vb6FormDefInstance
        End Get
        Set(ByVal value As Ctrl041)
            m_vb6FormDefInstance = value
        End Set
    End Property

    ''' <summary>
    ''' Stops the refresh timer so that a Tick cannot rebuild the grid while the form is closing.
    ''' </summary>
    Private Sub Ctrl041_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Me.Timer1.Enabled = False
    End Sub

    ''' <summary>
    ''' Loads the localized captions, sets the default date range, hides the export panel and runs
    ''' the first grid load.
    ''' </summary>
    Private Sub Ctrl041_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Me.Text = Cargar_Idioma(Me.Name, Me.Name)
        Me.ToolTip1.SetToolTip(Me.Command3, Cargar_Idioma(Me.Name, "Command3"))
        Me.ToolTip1.SetToolTip(Me.Command2, Cargar_Idioma(Me.Name, "Command2"))
        Me.ToolTip1.SetToolTip(Me.Command1, Cargar_Idioma(Me.Name, "Command1"))


        Me.Label1.Text = Cargar_Idioma(Me.Name, "label2(1)")
        Me.Label2.Text = Cargar_Idioma(Me.Name, "label2(2)")

        Me.Salir.Text = Cargar_Idioma("Ctrl001", "MAS")
        Me.Archivo.Text = Cargar_Idioma("Ctrl001", "MA")


        Dim Fecha1 As Date
        Dim Fecha2 As Date

        Fecha1 = Now

        ' Adds one month and then steps back by the current day number to get the last day of this
        ' month; from the 20th, for example, it goes to the 20th of the next month and then back
        ' 20 days.
        Fecha2 = DateAdd("d", -DateAndTime.Day(Fecha1), DateAdd("m", 1, Fecha1))
        ' Start date is day 01 of the current month in dd/MM/yy text; the end box below uses the
        ' same two-digit-year layout.
        Me.TextBox1.Text = "01/" & Format(Month(Fecha1), "00") & "/" & Mid(Format(Year(Fecha1), "0000"), 3, 2)
        Me.TextBox2.Text = Format(DateAndTime.Day(Fecha2), "00") & "/" & Format(Month(Fecha2), "00") & "/" & Mid(Format(Year(Fecha2), "0000"), 3, 2)

        Me.ToolTip1.SetToolTip(btnImprimirOk, Cargar_Idioma("Ctrl063", "Command1"))
        Me.ToolTip1.SetToolTip(btnImprimirSalir, Cargar_Idioma("Ctrl063", "Command2"))
        Me.Label17.Text = Cargar_Idioma(Me.Name, "label2(0)")
        Me.PanelImprimir.Visible = False

        ' Centres the export panel on the form.
        Me.PanelImprimir.Top = (Me.Height / 2) - (Me.PanelImprimir.Height / 2)
        Me.PanelImprimir.Left = (Me.Width / 2) - (Me.PanelImprimir.Width / 2)
        SwPrim = True

        ' The first load also turns on Timer1 at its end if it succeeds.
        Configurar_Columnas()
        ' The interval is set in milliseconds, but the timer runs only after Configurar_Columnas
        ' turns it on.
        Me.Timer1.Interval = SEGUNDOS_REFRESCO_GRID * 1000

    End Sub
    ''' <summary>
    ''' Rebuilds DataGrid1 from FAccess between the two typed dates. Records whose start and end
    ''' times are equal are left out, and each shown record gets its user name through a second
    ''' query on FUser. On any error, control goes to L0, which restores the controls but leaves the
    ''' timer off, so automatic refresh stops until Command3 loads the grid again.
    ''' </summary>
    Private Sub Configurar_Columnas()
        Dim Db As New OleDb.OleDbConnection(CONEXIONMDB)
        Dim Sql As String

        Dim Da As New OleDb.OleDbDataAdapter
        Dim Da2 As New OleDb.OleDbDataAdapter

        Dim DsE1 As New DataSet
        Dim I2 As Integer
        Dim DsE2 As New DataSet
        On Error GoTo L0
        Dim Fecha1 As Date
        Dim Fecha2 As Date
        Dim i As Integer
        ' With an invalid date the method returns before touching the grid, controls or timer.
        If Not IsDate(Me.TextBox1.Text) Then Exit Sub

        If Not IsDate(Me.TextBox2.Text) Then Exit Sub

        ' Turns off the timer and the inputs first, so no Tick or click can start a second load
        ' while this one runs.
        Deshabilitar_Controles()
        Reloj(Me)
        ' Index of the last grid row written; -1 means none yet.
        I2 = -1
        With DataGrid1
            ' Removing and adding the columns again also discards every value from the previous
            ' load.
            .Columns.Clear()
            .Columns.Add("Usuario", Mensaje(Me.Name, 41))
            .Columns.Add("Nombre", Mensaje(Me.Name, 44))
            .Columns.Add("Entrada", Mensaje(Me.Name, 42))
            .Columns.Add("Salida", Mensaje(Me.Name, 43))
            .Columns(0).Width = 85
            .Columns(1).Width = 300
            .Columns(2).Width = 120
            .Columns(3).Width = 120
            ' Makes room for 100 rows up front. Rows that are not filled keep an empty first cell,
            ' and the PDF and text exporters skip those rows.
            .RowCount = 100
            ' Fecha2 takes the start date from TextBox1 and Fecha1 the end date from TextBox2, and
            ' the filters below use them in that sense.
            If IsDate(Me.TextBox1.Text) Then
                Fecha2 = TextBox1.Text
            End If
            If IsDate(Me.TextBox2.Text) Then
                Fecha1 = TextBox2.Text
            End If
            Db.Open()

            Sql = "Select * from FAccess" & " Where 1 = 1 "
            If IsDate(Fecha2) Then
                ' Access date literals between # signs in month-day-year order; the start is taken
                ' from midnight and the end to 23:59:59, so the whole end day is included.
                Sql = Sql & " and XDateI >= #" & Format(Fecha2, "MM-dd-yyyy 00:00:00") & "# "

            End If
            If IsDate(Fecha1) Then
                Sql = Sql & " and XDateI <= #" & Format(Fecha1, "MM-dd-yyyy 23:59:59") & "# "

            End If
            ' Sorted by start time, then by user code.
            Sql = Sql & " Order by xDateI, xUsr "

            Da = New OleDb.OleDbDataAdapter(Sql, Db)
            DsE1.Clear()
            Da.SelectCommand.CommandText = Sql
            Da.Fill(DsE1)
            ' Grows the grid when the data needs more rows; 150 records, for example, give
            ' RowCount 151.
            If DsE1.Tables(0).Rows.Count > .RowCount Then
                .RowCount = DsE1.Tables(0).Rows.Count + 1
            End If
            For i = 0 To DsE1.Tables(0).Rows.Count - 1
                ' A record whose xDateI equals xDateF is skipped before I2 moves, so it takes no
                ' grid row.
                If DsE1.Tables(0).Rows(i).Item("xDateI") = DsE1.Tables(0).Rows(i).Item("xDateF") Then Continue For
                I2 += 1
                .Item(0, I2).Value = Trim(Validar(DsE1.Tables(0).Rows(i).Item("xUsr")))
                .Item(2, I2).Value = Trim(Validar(DsE1.Tables(0).Rows(i).Item("xDateI")))
                .Item(3, I2).Value = Trim(Validar(DsE1.Tables(0).Rows(i).Item("xDateF")))
                Dim Usuario As Double
                ' User number comes from the third and fourth characters minus 1, plus 10 when the
                ' second character is "2" or plus 20 when it is "3". For a code "X205": "05" gives
                ' 5, minus 1 is 4, and the "2" adds 10, giving 14.
                Usuario = Valor(Mid(Trim(Validar(DsE1.Tables(0).Rows(i).Item("xUsr"))), 3, 2)) - 1
                If Mid(Trim(Validar(DsE1.Tables(0).Rows(i).Item("xUsr"))), 2, 1) = "2" Then Usuario = Usuario + 10
                If Mid(Trim(Validar(DsE1.Tables(0).Rows(i).Item("xUsr"))), 2, 1) = "3" Then Usuario = Usuario + 20
                ' Runs one lookup query for each record shown.
                Sql = "Select xName from FUser where xNumber = " & Usuario
                Da2 = New OleDb.OleDbDataAdapter(Sql, Db)
                DsE2.Clear()
                Da2.SelectCommand.CommandText = Sql
                Da2.Fill(DsE2)
                ' With no matching user, the row keeps its code and dates, and only the name cell
                ' stays empty.
                If DsE2.Tables(0).Rows.Count = 0 Then Continue For
                .Item(1, I2).Value = Trim(Validar(DsE2.Tables(0).Rows(0).Item("xName")))
            Next
            Db.Close()
            .Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

            .RowHeadersVisible = False
        End With
        Flecha(Me)
        Habilitar_Controles()
        ' Turns the timer back on only after a successful load, so periodic refresh resumes.
        Me.Timer1.Enabled = True
        Me.TextBox1.Focus()
        Exit Sub
' Error path: closes the connection, restores the cursor and the inputs, and reports the error.
L0:
        Db.Close()
        Flecha(Me)
        Habilitar_Controles()
        Visualizar_Error("Ctrl041 - Config. Cols.")
    End Sub
    Private Sub Habilitar_Controles()
        Me.TextBox1.Enabled = True
        Me.TextBox2.Enabled = True
        Me.Command3.Enabled = True
        Me.Command2.Enabled = True
        Me.Command1.Enabled = True
    End Sub
    ''' <summary>
    ''' Also stops Timer1; Habilitar_Controles does not start it again, because Configurar_Columnas
    ''' does that itself after a good load.
    ''' </summary>
    Private Sub Deshabilitar_Controles()
        Me.Timer1.Enabled = False
        Me.TextBox1.Enabled = False
        Me.TextBox2.Enabled = False
        Me.Command3.Enabled = False
        Me.Command2.Enabled = False
        Me.Command1.Enabled = False
    End Sub

    ''' <summary>
    ''' Reloads the grid with the dates now in the boxes.
    ''' </summary>
    Private Sub btnAceptar_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Click
        Configurar_Columnas()
    End Sub

    Private Sub btnCancelar_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Each tick rebuilds the whole grid with a fresh query.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Configurar_Columnas()
    End Sub

    Private Sub Textbox1_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.GotFocus
        Me.TextBox1.SelectAll()
    End Sub

    ''' <summary>
    ''' Checks the start date when Enter is pressed; other keys are ignored.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        If KeyCode <> 13 Then Exit Sub

        If Trim(Me.TextBox1.Text) <> "" Then
            If Not IsDate(Me.TextBox1.Text) Then
                ' Text that is not a date is read as a number and given slashes after every two
                ' digits, so six typed digits become the dd/MM/yy layout.
                Me.TextBox1.Text = Format(Valor(Me.TextBox1.Text), "00/00/00")
            End If

        End If


        ' An invalid date keeps focus here; a valid one moves on to TextBox2. Enter does not
        ' reload the grid.
        If Not IsDate(Me.TextBox1.Text) Then
            MsgBox(Mensaje(Me.Name, 102), MsgBoxStyle.Information, Me.Text)
        Else
            Me.TextBox2.Focus()
        End If
    End Sub

    Private Sub Textbox2_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.GotFocus
        Me.TextBox2.SelectAll()
    End Sub

    ''' <summary>
    ''' Same Enter handling as TextBox1, but a valid date moves focus to Command3.
    ''' </summary>
    Private Sub TextBox2_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        If KeyCode <> 13 Then Exit Sub

        If Trim(Me.TextBox2.Text) <> "" Then
            If Not IsDate(Me.TextBox2.Text) Then
                Me.TextBox2.Text = Format(Valor(Me.TextBox2.Text), "00/00/00")
            End If

        End If


        If Not IsDate(Me.TextBox2.Text) Then
            MsgBox(Mensaje(Me.Name, 102), MsgBoxStyle.Information, Me.Text)
        Else
            Me.Command3.Focus()
        End If
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub

    Private Sub Salir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Salir.Click
        Me.Close()
    End Sub
    '-----

    Private Sub Command1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command1.Click
        SwPrim = True


        Me.PanelImprimir.Visible = True

        ' Offers a localized first entry, then .xls and .txt; the first entry is selected by
        ' default.
        Me.ComboImpre.Items.Clear()
        Me.ComboImpre.Items.Add(Mensaje(Me.Name, 101))
        Me.ComboImpre.Items.Add(".xls")
        Me.ComboImpre.Items.Add(".txt")
        Me.ComboImpre.SelectedIndex = 0
        Me.ComboImpre.Focus()


    End Sub

    ''' <summary>
    ''' Runs the chosen export and then hides the panel.
    ''' </summary>
    Private Sub btnImprimirOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImprimirOk.Click
        Imprimir_Datos()
        Me.PanelImprimir.Visible = False
    End Sub

    Private Sub btnImprimirSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImprimirSalir.Click
        Me.PanelImprimir.Visible = False
    End Sub
    ''' <summary>
    ''' Picks the exporter from the combo text with three separate If tests, so a text that matched
    ''' more than one pattern would run more than one exporter.
    ''' </summary>
    Private Sub Imprimir_Datos()
        If UCase(Me.ComboImpre.Text) Like "*PDF*" Or Me.ComboImpre.Text = Mensaje("Ctrl063", 101) Then
            Crear_Pdf()
        End If

        If UCase(Me.ComboImpre.Text) Like "*XLS*" Then
            Crear_Xls()
        End If

        If UCase(Me.ComboImpre.Text) Like "*TXT*" Then
            Crear_Txt()
        End If

    End Sub
    ''' <summary>
    ''' Draws the frame and header of one PDF page. It increments Contador_Paginas, sets
    ''' Posicion_Linea back to 25, resets Contador_Lineas and sets Columnas, so it must run before
    ''' any row on a new page.
    ''' </summary>
    Private Sub Cabecera(ByVal writer As iTextSharp.text.pdf.PdfWriter, ByVal Document As iTextSharp.text.Document)


        Dim columna As New iTextSharp.text.pdf.ColumnText(cb)

        '-- Marco EcabeZado

        cb.Rectangle(25, Document.PageSize.Height - 20, 550, -60)
        cb.SetLineWidth(0.5)
        cb.Stroke()

        '-- Marco Cabecera
        cb.Rectangle(25, Document.PageSize.Height - 90, 550, -15)
        cb.SetLineWidth(0.5)
        cb.Stroke()

        '-- Marco Tabla
        cb.Rectangle(25, Document.PageSize.Height - 90, 65, -695)
        cb.SetLineWidth(0.5)
        cb.Stroke()


        ' The table frames all start at x=25 from the same top, with widths 65, 300, 425 and 550,
        ' so their right edges at 90, 325, 450 and 575 act as the column dividers.
        cb.Rectangle(25, Document.PageSize.Height - 90, 300, -695)
        cb.SetLineWidth(0.5)
        cb.Stroke()

        cb.Rectangle(25, Document.PageSize.Height - 90, 425, -695)
        cb.SetLineWidth(0.5)
        cb.Stroke()

        cb.Rectangle(25, Document.PageSize.Height - 90, 550, -695)
        cb.SetLineWidth(0.5)
        cb.Stroke()

        Contador_Paginas += 1
        Posicion_Linea = 25
        '-- Cabecera, Logo, Usuario, FEcha, HOra etc
        Texto = New iTextSharp.text.Phrase(12, Mensaje(Me.Name, 1), myfont10B)
        columna.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, 30, Document.PageSize.Height - Posicion_Linea, 20, 3)
        columna.AddText(Texto)
        columna.Go()

        Texto = New iTextSharp.text.Phrase(12, Format(Now, "dd/MM/yyyy HH:mm:ss"), myfont8)
        columna.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, 400, Document.PageSize.Height - Posicion_Linea, 20, 3)
        columna.AddText(Texto)
        columna.Go()

        Texto = New iTextSharp.text.Phrase(12, Mensaje("Ctrl018", 8) & " " & Format(Contador_Paginas, "##0"), myfont8)
        columna.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, 520, Document.PageSize.Height - Posicion_Linea, 20, 3)
        columna.AddText(Texto)
        columna.Go()

        '-- Parámetros Búsqueda
        Posicion_Linea += 30
        Texto = New iTextSharp.text.Phrase(12, Mensaje(Me.Name, 2) & " " & Me.TextBox1.Text, myfont9)
        columna.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, 30, Document.PageSize.Height - Posicion_Linea, 20, 3)
        columna.AddText(Texto)
        columna.Go()


        Texto = New iTextSharp.text.Phrase(12, Mensaje(Me.Name, 3) & " " & Me.TextBox2.Text, myfont9)
        columna.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, 300, Document.PageSize.Height - Posicion_Linea, 20, 3)
        columna.AddText(Texto)
        columna.Go()


        ' The text x positions sit just inside the frame dividers: 40 after the edge at 25, 100
        ' after 90, 355 after 325, and 475 plus 5 after 450.
        Contador_Lineas = 0
        Columnas(0) = 40
        Columnas(1) = 100
        Columnas(2) = 355
        Columnas(3) = 475

        '-- Tabla, Cabecera
        Posicion_Linea += 25
        Dim Enca As String

        Enca = Mensaje(Me.Name, 41)
        ' Removes a final ":" from the heading, so a label such as "User:" prints as "User"; the
        ' same trim appears in every exporter.
        If Mid(Enca, Len(Enca), 1) = ":" Then
            Enca = Mid(Enca, 1, Len(Enca) - 1)
        End If
        Texto = New iTextSharp.text.Phrase(12, Enca, myfont9B)
        columna.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(0), Document.PageSize.Height - Posicion_Linea, 20, 0)
        columna.AddText(Texto)
        columna.Go()

        Enca = Mensaje(Me.Name, 44)
        If Mid(Enca, Len(Enca), 1) = ":" Then
            Enca = Mid(Enca, 1, Len(Enca) - 1)
        End If
        Texto = New iTextSharp.text.Phrase(12, Enca, myfont9B)
        columna.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(1), Document.PageSize.Height - Posicion_Linea, 20, 0)
        columna.AddText(Texto)
        columna.Go()

        Enca = Mensaje(Me.Name, 42)
        If Mid(Enca, Len(Enca), 1) = ":" Then
            Enca = Mid(Enca, 1, Len(Enca) - 1)
        End If
        Texto = New iTextSharp.text.Phrase(12, Enca, myfont9B)
        columna.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(2), Document.PageSize.Height - Posicion_Linea, 20, 0)
        columna.AddText(Texto)
        columna.Go()

        Enca = Mensaje(Me.Name, 43)
        If Mid(Enca, Len(Enca), 1) = ":" Then
            Enca = Mid(Enca, 1, Len(Enca) - 1)
        End If

        Texto = New iTextSharp.text.Phrase(12, Enca, myfont9B)
        columna.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(3) + 5, Document.PageSize.Height - Posicion_Linea, 20, 0)
        columna.AddText(Texto)
        columna.Go()

        ' Leaves the line at 85 below the top; each row adds 15 before it is drawn, so the first
        ' row is placed at 100.
        Posicion_Linea += 5

    End Sub
    ''' <summary>
    ''' Writes the grid rows to a new PDF file, four columns per row, and opens the file. Cabecera
    ''' draws the header of each page. On error, L0 reports the error and closes the document if the
    ''' writer was created.
    ''' </summary>
    Private Sub Crear_Pdf()

        Dim Name As String
        Name = UNIDAD_WINDOWS & ":\LANRAREX\Temp\F" & Format(Now, "yyyyMMddHHmmss") & ".pdf"
        On Error GoTo L0
        Db.Open()
        Dim ArchivoPDF As New iTextSharp.text.Document(iTextSharp.text.PageSize.A4)
        ArchivoPDF.PageSize.Rotate()
        ArchivoPDF.AddAuthor("Jalnotor+Net")
        ArchivoPDF.AddCreator("Jalnotor+Net")
        ArchivoPDF.AddCreationDate()
        ArchivoPDF.AddTitle(Mensaje(Me.Name, 1))
        ArchivoPDF.AddSubject("")
        ' Links the document to a new file stream; the file is complete only after
        ' ArchivoPDF.Close.
        Dim writer As iTextSharp.text.pdf.PdfWriter = iTextSharp.text.pdf.PdfWriter.GetInstance(ArchivoPDF, New System.IO.FileStream(Name, System.IO.FileMode.Create))
        writer.ViewerPreferences = iTextSharp.text.pdf.PdfWriter.PageLayoutSinglePage
        ArchivoPDF.Open()
        ' cb must be set before Cabecera, because Cabecera draws on it.
        cb = writer.DirectContent
        Contador_Paginas = 0

        Cabecera(writer, ArchivoPDF)

        ' The bar's maximum is the grid RowCount, but it moves only for non-empty rows, so it may
        ' stop before the end.
        Barra1.Minimum = 0
        Barra1.Maximum = DataGrid1.RowCount
        Barra1.Value = 0
        Barra1.Visible = True

        For I = 0 To DataGrid1.RowCount - 1

            ' Skips the rows that are set aside but never filled.
            If Trim(Validar(DataGrid1.Item(0, I).Value)) = "" Then Continue For

            Barra1.Value += 1
            Contador_Lineas += 1
            ' The first page takes 44 rows. The 45th row starts a new page, and because Cabecera
            ' resets the count to 0 before that row is drawn, later pages take 45 rows each.
            If Contador_Lineas > 44 Then
                ArchivoPDF.NewPage()
                Cabecera(writer, ArchivoPDF)

            End If
            Posicion_Linea += 15
            ' A new ColumnText for each row, built on the current cb.
            Dim columna As New iTextSharp.text.pdf.ColumnText(cb)
            Texto = New iTextSharp.text.Phrase(12, DataGrid1.Item(0, I).Value, myfont8)
            columna.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(0), ArchivoPDF.PageSize.Height - Posicion_Linea, 15, 0)
            columna.AddText(Texto)
            columna.Go()

            Texto = New iTextSharp.text.Phrase(12, DataGrid1.Item(1, I).Value, myfont8)
            ' Only the name column uses justified alignment (3); the others use left alignment
            ' (0).
            columna.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(1), ArchivoPDF.PageSize.Height - Posicion_Linea, 15, 3)
            columna.AddText(Texto)
            columna.Go()

            Texto = New iTextSharp.text.Phrase(12, DataGrid1.Item(2, I).Value, myfont8)
            columna.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(2), ArchivoPDF.PageSize.Height - Posicion_Linea, 15, 0)
            columna.AddText(Texto)
            columna.Go()

            Texto = New iTextSharp.text.Phrase(12, DataGrid1.Item(3, I).Value, myfont8)
            columna.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(3) + 5, ArchivoPDF.PageSize.Height - Posicion_Linea, 15, 0)
            columna.AddText(Texto)
            columna.Go()

        Next I
        Db.Close()
        Barra1.Visible = False

        ' Closing the document writes the file, which must happen before it is opened below.
        ArchivoPDF.Close()

        ' Starting a process with a file path opens the file with the program registered for its
        ' extension.
        Dim p As New System.Diagnostics.Process()
        With p
            .StartInfo.FileName = Name   'Lanza el visor de PDF
            .Start()
        End With
        Exit Sub
' Error path: reports the error number and text. ArchivoPDF is closed only when the writer exists,
' since closing needs the writer.
L0:
        MsgBox("Process 1: " & VB.Err.Number & " - " & Err.Description, MsgBoxStyle.Critical, Me.Name)
        Db.Close()
        Barra1.Visible = False
        If Not writer Is Nothing Then
            ArchivoPDF.Close()
            writer = Nothing
        End If

    End Sub
    ''' <summary>
    ''' Writes the grid as fixed-width text, 12, 40, 25 and 25 characters per column, padding each
    ''' value with spaces and cutting it to its width. Print keeps the line open and PrintLine ends
    ''' it. The file uses file number 1 and is opened when finished.
    ''' </summary>
    Private Sub Crear_Txt()
        Dim Name As String
        Dim Enca As String

        On Error GoTo L0

        Name = UNIDAD_WINDOWS & ":\LANRAREX\Temp\F" & Format(Now, "yyyyMMddHHmmss") & ".txt"

        FileOpen(1, Name, OpenMode.Output)

        Enca = Mensaje(Me.Name, 41)
        If Mid(Enca, Len(Enca), 1) = ":" Then
            Enca = Mid(Enca, 1, Len(Enca) - 1)
        End If
        ' Pads and cuts the heading: a 4-character heading gets 8 spaces to fill 12, and a longer
        ' one is cut at 12.
        Print(1, Mid(Enca & Space(12), 1, 12))

        Enca = Mensaje(Me.Name, 44)
        If Mid(Enca, Len(Enca), 1) = ":" Then
            Enca = Mid(Enca, 1, Len(Enca) - 1)
        End If
        Print(1, Mid(Enca & Space(40), 1, 40))

        Enca = Mensaje(Me.Name, 42)
        If Mid(Enca, Len(Enca), 1) = ":" Then
            Enca = Mid(Enca, 1, Len(Enca) - 1)
        End If
        Print(1, Mid(Enca & Space(25), 1, 25))

        Enca = Mensaje(Me.Name, 43)
        If Mid(Enca, Len(Enca), 1) = ":" Then
            Enca = Mid(Enca, 1, Len(Enca) - 1)
        End If
        PrintLine(1, Mid(Enca & Space(25), 1, 25))


        Barra1.Minimum = 0
        Barra1.Maximum = DataGrid1.RowCount
        Barra1.Value = 0
        Barra1.Visible = True
        For I = 0 To DataGrid1.RowCount - 1
            ' Empty set-aside grid rows are skipped, as in the PDF export.
            If Trim(Validar(DataGrid1.Item(0, I).Value)) = "" Then Continue For
            Barra1.Value += 1
            Enca = DataGrid1.Item(0, I).Value
            Print(1, Mid(Enca & Space(12), 1, 12))
            ' A name cell left empty when no user was found becomes 40 spaces, since & treats
            ' Nothing as an empty string.
            Enca = DataGrid1.Item(1, I).Value
            Print(1, Mid(Enca & Space(40), 1, 40))
            Enca = DataGrid1.Item(2, I).Value
            Print(1, Mid(Enca & Space(25), 1, 25))
            Enca = DataGrid1.Item(3, I).Value
            PrintLine(1, Mid(Enca & Space(25), 1, 25))

        Next I

        FileClose(1)
        Db.Close()
        Barra1.Visible = False
        Dim p As New System.Diagnostics.Process()
        With p
            .StartInfo.FileName = Name
            .Start()
        End With
        Exit Sub
' Error path: closes file number 1 so the handle is freed, and hides the progress bar.
L0:
        MsgBox("Process 1: " & VB.Err.Number & " - " & Err.Description, MsgBoxStyle.Critical, Me.Name)
        FileClose(1)
        Db.Close()
        Barra1.Visible = False


    End Sub
    ''' <summary>
    ''' Builds an .xls workbook through Excel automation with Excel kept hidden. It puts the title
    ''' in A1, the bold headings in row 3, and grid rows from row 6 onward, saves the file, quits
    ''' Excel and opens the file. On error, L0 quits Excel with alerts off.
    ''' </summary>
    Private Sub Crear_Xls()

        Dim Name As String
        Dim Fila As Double
        Dim miapp As Excel.Application
        Dim libro As Excel.Workbook
        Dim Aux As String

        On Error GoTo L0

        Name = UNIDAD_WINDOWS & ":\LANRAREX\Temp\F" & Format(Now, "yyyyMMddHHmmss") & ".xls"
        Db.Open()

        miapp = New Excel.ApplicationClass()
        miapp.Visible = False

        libro = miapp.Workbooks.Add()
        Dim hoja As Excel.Worksheet
        hoja = CType(libro.Worksheets(1), Excel.Worksheet)
        hoja.Visible = Excel.XlSheetVisibility.xlSheetVisible
        hoja.Activate()

        hoja.Cells.Font.Name = "Tahoma"
        hoja.Cells.Font.Size = 8
        hoja.Cells.Font.Bold = False

        Barra1.Minimum = 0
        Barra1.Maximum = DataGrid1.RowCount
        Barra1.Value = 0
        Barra1.Visible = True
        hoja.Range("A1").Value = Mensaje(Me.Name, 1)
        hoja.Range("A1").Font.Bold = True
        hoja.Range("A1").Font.Size = 10
        ' Headings go in row 3; Fila is then set to 5 and raised before each write, so data starts
        ' at row 6.
        Fila = 3
        Aux = Mensaje(Me.Name, 41)
        If Mid(Aux, Len(Aux), 1) = ":" Then
            Aux = Mid(Aux, 1, Len(Aux) - 1)
        End If
        hoja.Range("A" & Fila).Value = Aux
        Aux = Mensaje(Me.Name, 44)
        If Mid(Aux, Len(Aux), 1) = ":" Then
            Aux = Mid(Aux, 1, Len(Aux) - 1)
        End If
        hoja.Range("B" & Fila).Value = Aux

        Aux = Mensaje(Me.Name, 42)
        If Mid(Aux, Len(Aux), 1) = ":" Then
            Aux = Mid(Aux, 1, Len(Aux) - 1)
        End If
        hoja.Range("C" & Fila).Value = Aux
        Aux = Mensaje(Me.Name, 43)
        If Mid(Aux, Len(Aux), 1) = ":" Then
            Aux = Mid(Aux, 1, Len(Aux) - 1)
        End If
        hoja.Range("D" & Fila).Value = Aux
        hoja.Range("A" & Fila & ":" & "D" & Fila).Font.Bold = True
        Fila = 5


        ' Writes every grid row, including empty set-aside ones, so the bar reaches RowCount.
        For I = 0 To DataGrid1.RowCount - 1
            Barra1.Value += 1
            Fila = Fila + 1

            ' The text format "@" is set before the value, so Excel keeps the user code and the
            ' date strings as typed text.
            hoja.Range("A" & Fila).NumberFormat = "@"
            hoja.Range("A" & Fila).Value = Trim(Validar(DataGrid1.Item(0, I).Value))

            hoja.Range("B" & Fila).Value = Trim(Validar(DataGrid1.Item(1, I).Value))
            hoja.Range("B" & Fila).NumberFormat = "0000"

            hoja.Range("C" & Fila).NumberFormat = "@"
            hoja.Range("C" & Fila).Value = Trim(Validar(DataGrid1.Item(2, I).Value))

            hoja.Range("D" & Fila).NumberFormat = "@"
            hoja.Range("D" & Fila).Value = Trim(Validar(DataGrid1.Item(3, I).Value))

        Next

        Db.Close()
        ' Fits column widths once all rows are in.
        hoja.Columns.AutoFit()
        ' Saves under the timestamped name, then quits Excel, so the file is complete before it is
        ' opened.
        libro.SaveAs(Name)
        If Not miapp Is Nothing Then
            miapp.Quit()
            miapp = Nothing
        End If
        Barra1.Visible = False

        Dim p As New System.Diagnostics.Process()
        With p
            .StartInfo.FileName = Name
            .Start()
        End With
        Exit Sub
' Error path: DisplayAlerts is set to False so that Quit does not ask to save the unsaved workbook
' in the hidden Excel.
L0:
        MsgBox("Process 1: " & VB.Err.Number & " - " & Err.Description, MsgBoxStyle.Critical, Me.Name)
        Barra1.Visible = False
        Db.Close()
        If Not miapp Is Nothing Then
            miapp.DisplayAlerts = False
            miapp.Quit()
            miapp = Nothing
        End If

    End Sub

End Class
