' Builds a report of the FPrf records for one site, optionally limited to a range of xPrf numbers,
' and writes it as a PDF, text, XML or Excel file that is then opened through the system's file
' association. The form fills the site list when it loads. The accept button disables the buttons,
' lets Imprimir_Datos pick a writer from the format combo's text, and re-enables them. Every
' writer runs the same query and derives the same schedule codes, door numbers, relay marks and
' out counters for each record, using the class-level connection, adapters, datasets and text
' buffers, so each run overwrites what the previous one left there. Only the PDF writer calls
' Cabecera, which relies on cb and on the page and line counters that Crear_Pdf prepares first.
Imports System.Windows.Forms
Imports System.Data
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.Xml


Friend Class Ctrl072
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Connection used by all four writers. Crear_Pdf, Crear_Xml and Crear_Xls open it before
    ''' querying and close it at the end or in their error handlers. In Crear_Txt the queries run
    ''' while it is closed; the data adapter opens and closes a closed connection around each Fill.
    ''' </summary>
    Dim Db As New OleDb.OleDbConnection(CONEXIONMDB)
    ''' <summary>
    ''' Row index into the FPrf result in Crear_Pdf and Crear_Xml. It is a field, so its value
    ''' survives between calls.
    ''' </summary>
    Dim Fila As Integer
    ''' <summary>
    ''' Da fills FSites with the FPrf rows chosen for the report, not with site rows. FSites is
    ''' cleared before every Fill so rows from an earlier export never mix in.
    ''' </summary>
    Dim Da As OleDb.OleDbDataAdapter = New OleDb.OleDbDataAdapter()
    Dim FSites As DataSet = New DataSet
    Dim DaE As OleDb.OleDbDataAdapter = New OleDb.OleDbDataAdapter()
    Dim FRelOut As DataSet = New DataSet
    Dim DaT As OleDb.OleDbDataAdapter = New OleDb.OleDbDataAdapter()
    Dim FTag As DataSet = New DataSet
    ''' <summary>
    ''' DaPO fills FPrfO with the FPrfRO rows for the current record. Only the first row's xCardOut
    ''' and xNbOut are read.
    ''' </summary>
    Dim DaPO As OleDb.OleDbDataAdapter = New OleDb.OleDbDataAdapter()
    Dim FPrfO As DataSet = New DataSet
    ''' <summary>
    ''' DaP fills FDoor with a single door lookup. It runs once for each door flagged active, only
    ''' to test whether that door exists for the site.
    ''' </summary>
    Dim DaP As OleDb.OleDbDataAdapter = New OleDb.OleDbDataAdapter()
    Dim FDoor As DataSet = New DataSet
    ''' <summary>
    ''' SQL text shared by every query in the form. Each query builds it from scratch just before
    ''' use.
    ''' </summary>
    Dim Criterio As String
    ''' <summary>
    ''' Class-level loop counter. Cargar_Sitios, Crear_Pdf and Crear_Txt use it; Crear_Xls declares
    ''' its own I, which hides this one.
    ''' </summary>
    Dim I As Integer
    Dim Tope_Entradas As Double
    Dim Perfil1 As String
    Dim Perfil2 As String
    Dim Perfil3 As String
    Dim Perfil4 As String
    Dim Antipass As String
    Dim DF As String
    Dim FF As String
    ''' <summary>
    ''' Schedule and door buffers, rebuilt for each record. Texto_Horarios joins the first three
    ''' characters of each nonblank xH01–xH30 value with dashes, Numero_Horarios counts those
    ''' values, and Texto_Perifericos holds the xActiveDoors flag string, one character per door.
    ''' </summary>
    Dim Texto_Festivos As String
    Dim Numero_Festivos As Integer
    Dim Texto_Horarios As String
    Dim Numero_Horarios As Integer
    Dim Texto_Perifericos As String
    Dim Numero_Perifericos As Integer
    Dim Linea1F As String
    Dim Linea2F As String
    Dim Linea3F As String
    Dim Linea4F As String
    ''' <summary>
    ''' Slices of the schedule text (H) and the door list (P). Each record prints on three lines,
    ''' and each slice goes on one of them.
    ''' </summary>
    Dim Linea1H As String
    Dim Linea2H As String
    Dim Linea3H As String
    Dim Linea1P As String
    Dim Linea2P As String
    Dim Linea3P As String
    ''' <summary>
    ''' In every text column, MARGEN_DERECHO is one horizontal edge and MARGEN_INFERIOR the lower
    ''' edge. The other x is the column start, so text begins at that x and may run up to x 700.
    ''' </summary>
    Dim MARGEN_DERECHO As Double = 700
    Dim MARGEN_INFERIOR As Double = 40
    Dim INTERLINEADO As Double = 80
    ''' <summary>
    ''' Distance in points from the top of the page to the current text row. The page height minus
    ''' this value gives the ColumnText top.
    ''' </summary>
    Dim Posicion_Linea As Double
    ''' <summary>
    ''' Starting x of each printed column. Only entries 0–6 are set, in Cabecera.
    ''' </summary>
    Dim Columnas(13) As Double
    Dim myfont10 As New iTextSharp.text.Font(FontFactory.GetFont("Tahoma", 10, iTextSharp.text.Font.NORMAL))
    Dim myfont9 As New iTextSharp.text.Font(FontFactory.GetFont("Tahoma", 9, iTextSharp.text.Font.NORMAL))
    Dim myfont8 As New iTextSharp.text.Font(FontFactory.GetFont("Tahoma", 8, iTextSharp.text.Font.NORMAL))
    Dim myfont10B As New iTextSharp.text.Font(FontFactory.GetFont("Tahoma", 10, iTextSharp.text.Font.BOLD))
    Dim myfont9B As New iTextSharp.text.Font(FontFactory.GetFont("Tahoma", 9, iTextSharp.text.Font.BOLD))
    Dim myfont8B As New iTextSharp.text.Font(FontFactory.GetFont("Tahoma", 8, iTextSharp.text.Font.BOLD))
    ''' <summary>
    ''' Contador_Paginas numbers the pages in the header. Contador_Lineas counts the text lines on
    ''' the current page to decide when to start a new one.
    ''' </summary>
    Dim Contador_Paginas As Double
    Dim Contador_Lineas As Double
    Dim Texto As New Phrase
    ''' <summary>
    ''' Direct content of the current PdfWriter. Crear_Pdf must set it before calling Cabecera,
    ''' because Cabecera draws through it.
    ''' </summary>
    Dim cb As PdfContentByte

    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()
    End Sub

#Region "Upgrade Support "
    Private Shared m_vb6FormDefInstance As Ctrl072
    Private Shared m_InitializingDefInstance As Boolean
    ''' <summary>
    ''' Returns one shared instance of the form. A new one is created on first use or after the
    ''' previous one was disposed, for example after it was closed.
    ''' </summary>
    Public Shared Property DefInstance() As Ctrl072
        Get
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                ' This flag is true only while the constructor runs inside this getter.
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New Ctrl072()
                m_InitializingDefInstance = False
            End If
            DefInstance = m_vb6FormDefInstance
        End Get
        Set(ByVal value As Ctrl072)
            m_vb6FormDefInstance = value
        End Set
    End Property
#End Region 

    ''' <summary>
    ''' Sets every caption from the language tables, hides the progress bar, clears the range boxes,
    ''' fills the format list and loads the sites.
    ''' </summary>
    Private Sub Ctrl072_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Me.Text = Cargar_Idioma("Ctrl001", "MIF")
        ToolTip1.SetToolTip(Me.Command1, Cargar_Idioma("Ctrl043", "Command1"))
        ToolTip1.SetToolTip(Me.Command2, Cargar_Idioma("Ctrl043", "Command2"))
        Label1.Text = Cargar_Idioma("Ctrl015", "label2(0)")
        Label2.Text = Cargar_Idioma(Me.Name, "label2")
        Label3.Text = Cargar_Idioma(Me.Name, "label3")
        Label4.Text = Mensaje("Ctrl063", 21) + ":"
        Barra1.Visible = False
        Salir.Text = Cargar_Idioma("Ctrl001", "MAS")
        Archivo.Text = Cargar_Idioma("Ctrl001", "MA")
        TextBox1.Text = ""
        TextBox2.Text = ""
        ComboBox1.Items.Clear()
        ' The first format item is a localized text rather than an extension. Imprimir_Datos
        ' compares the combo text with the same message, so this item produces the PDF.
        ComboBox1.Items.Add(Mensaje("Ctrl015", 101))
        ComboBox1.Items.Add(".xls")
        ComboBox1.Items.Add(".txt")
        ' The first item is preselected, so PDF is the default output.
        ComboBox1.SelectedIndex = 0
        Cargar_Sitios()
    End Sub
    ''' <summary>
    ''' Fills ComboSites with every FSites row in xSite order, using a local connection that is
    ''' opened and closed here.
    ''' </summary>
    Private Sub Cargar_Sitios()
        Dim Criterio As String
        Dim Conexion As New OleDb.OleDbConnection(CONEXIONMDB)
        Dim DataAdapter As New OleDb.OleDbDataAdapter
        Dim FSitios As New DataSet
        ComboSites.Items.Clear()
        Conexion.Open()
        Criterio = "Select * from FSites Order by xSite "
        DataAdapter = New OleDb.OleDbDataAdapter(Criterio, Conexion)
        FSitios.Clear()
        DataAdapter.SelectCommand.CommandText = Criterio
        DataAdapter.Fill(FSitios)
        ' The loop counter is the class field I, not a local.
        For I = 0 To FSitios.Tables(0).Rows.Count - 1
            ' Each item starts with the site value, then " - " and the trimmed name, e.g. "3 -
            ' Name". The writers pass the whole combo text to Valor to get the site for their
            ' WHERE clauses.
            ComboSites.Items.Add(Valor(Validar(FSitios.Tables(0).Rows(I).Item("xSite"))) & " - " & Trim(Validar(FSitios.Tables(0).Rows(I).Item("xName"))))
        Next
        Conexion.Close()
        ' Selects the first site. If FSites has no rows, setting index 0 raises an
        ' ArgumentOutOfRangeException.
        ComboSites.SelectedIndex = 0
    End Sub
    ''' <summary>
    ''' Both buttons stay disabled while the chosen file is produced. Each writer's error handler
    ''' also re-enables them before reporting.
    ''' </summary>
    Private Sub btnAceptar_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        DesHabilitar_Botones()
        Imprimir_Datos()
        Habilitar_Botones()
    End Sub
    Private Sub btnCancelar_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
        Me.Close()
    End Sub
    Private Sub Salir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Salir.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' The tests are separate Ifs on the upper-cased combo text, so a text matching more than one
    ''' pattern produces more than one file. For example, ".xls" becomes ".XLS" and matches only
    ''' "*XLS*", so only Crear_Xls runs.
    ''' </summary>
    Private Sub Imprimir_Datos()
        If UCase(ComboBox1.Text) Like "*PDF*" Or ComboBox1.Text = Mensaje("Ctrl015", 101) Then
            Crear_Pdf()
        End If
        If UCase(ComboBox1.Text) Like "*XML*" Then
            Crear_Xml()
        End If
        If UCase(ComboBox1.Text) Like "*XLS*" Then
            Crear_Xls()
        End If
        If UCase(ComboBox1.Text) Like "*TXT*" Then
            Crear_Txt()
        End If
    End Sub
    ''' <summary>
    ''' Draws the frame and header of one PDF page and leaves Posicion_Linea and Contador_Lineas
    ''' ready for the first record row. Crear_Pdf calls it for the first page and after every
    ''' NewPage.
    ''' </summary>
    Private Sub Cabecera(ByVal writer As PdfWriter, ByVal Document As Document)
        Dim columnText As ColumnText = New ColumnText(cb)
        ' A negative height draws the rectangle downward from the given y. This box spans 20 to
        ' 110 points below the top of the page.
        cb.Rectangle(25, Document.PageSize.Height - 20, 550, -90)
        cb.Stroke()
        ' The column heading band spans 125 to 145 points below the top. The body box below it
        ' spans 145 to 805.
        cb.Rectangle(25, Document.PageSize.Height - 125, 550, -20)
        cb.Stroke()
        cb.Rectangle(25, Document.PageSize.Height - 145, 550, -660)
        cb.Stroke()
        ' The next four rectangles share the left edge 25 and have widths 35, 170, 310 and 500.
        ' Their right sides form vertical dividers at x 60, 195, 335 and 525, just left of the
        ' column starts 65, 200, 340 and 535.
        cb.Rectangle(25, Document.PageSize.Height - 125, 35, -680)
        ' The width is set before Stroke, so this divider and the later ones are stroked at 0.5
        ' points.
        cb.SetLineWidth(0.5)
        cb.Stroke()
        cb.Rectangle(25, Document.PageSize.Height - 125, 170, -680)
        cb.SetLineWidth(0.5)
        cb.Stroke()

        cb.Rectangle(25, Document.PageSize.Height - 125, 310, -680)
        cb.SetLineWidth(0.5)
        cb.Stroke()

        cb.Rectangle(25, Document.PageSize.Height - 125, 500, -680)
        cb.SetLineWidth(0.5)
        cb.Stroke()

        ' Increments once per page. Crear_Pdf resets it to 0, so the first page shows 1.
        Contador_Paginas = Contador_Paginas + 1
        ' The title row sits 30 points below the top, with the title at x 30, the timestamp at x
        ' 400 and the page label at x 520.
        Posicion_Linea = 30
        Texto = New Phrase(12, Me.Text, myfont10B)
        ' SetSimpleColumn takes the smaller and larger of the two x values and of the two y values
        ' as edges. The column therefore runs from x 30 to MARGEN_DERECHO and down from the given
        ' height to MARGEN_INFERIOR.
        columnText.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, 30, Document.PageSize.Height - Posicion_Linea, 20, Element.ALIGN_JUSTIFIED)
        columnText.AddText(Texto)
        columnText.Go()
        Texto = New Phrase(12, Format(Now, "dd/MM/yyyy HH:mm:ss"), myfont8)
        columnText.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, 400, Document.PageSize.Height - Posicion_Linea, 20, Element.ALIGN_JUSTIFIED)
        columnText.AddText(Texto)
        columnText.Go()
        Texto = New Phrase(12, Mensaje(Me.Name, 6) + " " & Format(Contador_Paginas, "##0"), myfont8)
        columnText.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, 520, Document.PageSize.Height - Posicion_Linea, 20, Element.ALIGN_JUSTIFIED)
        columnText.AddText(Texto)
        columnText.Go()

        ' The site line is at 50 points from the top, the lower bound at 70 and the upper bound at
        ' 80.
        Posicion_Linea = Posicion_Linea + 20
        Texto = New Phrase(12, Label4.Text + " " + ComboSites.Text, myfont10B)
        columnText.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, 30, Document.PageSize.Height - Posicion_Linea, 20, Element.ALIGN_JUSTIFIED)
        columnText.AddText(Texto)
        columnText.Go()
        Posicion_Linea = Posicion_Linea + 20
        Texto = New Phrase(12, Label2.Text + " " + TextBox1.Text, myfont10B)
        columnText.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, 30, Document.PageSize.Height - Posicion_Linea, 20, Element.ALIGN_JUSTIFIED)
        columnText.AddText(Texto)
        columnText.Go()
        Posicion_Linea = Posicion_Linea + 10
        Texto = New Phrase(12, Label3.Text + " " + TextBox2.Text, myfont10B)
        columnText.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, 30, Document.PageSize.Height - Posicion_Linea, 20, Element.ALIGN_JUSTIFIED)
        columnText.AddText(Texto)
        columnText.Go()

        ' Entries 0–5 start the columns for number, name, doors, schedules and the two relay
        ' marks. Entry 6 (x 80) places the out counters on a record's second line, indented under
        ' the name column.
        Columnas(0) = 35
        Columnas(1) = 65
        Columnas(2) = 200
        Columnas(3) = 340
        Columnas(4) = 535
        Columnas(5) = 555
        Columnas(6) = 80

        ' The column headings go 120 points below the top. After the 10 added at the end of this
        ' method, Posicion_Linea is 130, so the first record row lands at 145 once Crear_Pdf adds
        ' its 15.
        Posicion_Linea = Posicion_Linea + 40
        Dim Texto_Cabecera As String
        Texto_Cabecera = Mensaje("Ctrl045", 4)
        ' Drops one trailing colon from the localized label, e.g. "Name:" becomes "Name". The same
        ' step is repeated for every heading in the PDF, text and Excel writers.
        If Mid(Texto_Cabecera, Len(Texto_Cabecera), 1) = ":" Then Texto_Cabecera = Mid(Texto_Cabecera, 1, Len(Texto_Cabecera) - 1)
        Texto = New Phrase(12, Texto_Cabecera, myfont9B)
        columnText.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(0), Document.PageSize.Height - Posicion_Linea, 20, Element.ALIGN_JUSTIFIED)
        columnText.AddText(Texto)
        columnText.Go()
        Texto_Cabecera = Mensaje("Ctrl015", 5)
        If Mid(Texto_Cabecera, Len(Texto_Cabecera), 1) = ":" Then Texto_Cabecera = Mid(Texto_Cabecera, 1, Len(Texto_Cabecera) - 1)
        Texto = New Phrase(12, Texto_Cabecera, myfont9B)
        columnText.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(1), Document.PageSize.Height - Posicion_Linea, 20, Element.ALIGN_JUSTIFIED)
        columnText.AddText(Texto)
        columnText.Go()
        Texto_Cabecera = Mensaje("Ctrl045", 26)
        If Mid(Texto_Cabecera, Len(Texto_Cabecera), 1) = ":" Then Texto_Cabecera = Mid(Texto_Cabecera, 1, Len(Texto_Cabecera) - 1)
        Texto = New Phrase(12, Texto_Cabecera, myfont9B)
        columnText.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(2), Document.PageSize.Height - Posicion_Linea, 20, Element.ALIGN_JUSTIFIED)
        columnText.AddText(Texto)
        columnText.Go()
        Texto_Cabecera = Mensaje("Ctrl038", 101)
        If Mid(Texto_Cabecera, Len(Texto_Cabecera), 1) = ":" Then Texto_Cabecera = Mid(Texto_Cabecera, 1, Len(Texto_Cabecera) - 1)
        Texto = New Phrase(12, Texto_Cabecera, myfont9B)
        columnText.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(3), Document.PageSize.Height - Posicion_Linea, 20, Element.ALIGN_JUSTIFIED)
        columnText.AddText(Texto)
        columnText.Go()

        Texto_Cabecera = Mensaje("Ctrl016", 13)
        If Mid(Texto_Cabecera, Len(Texto_Cabecera), 1) = ":" Then Texto_Cabecera = Mid(Texto_Cabecera, 1, Len(Texto_Cabecera) - 1)
        Texto = New Phrase(12, Texto_Cabecera, myfont9B)
        columnText.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(4), Document.PageSize.Height - Posicion_Linea, 20, Element.ALIGN_JUSTIFIED)
        columnText.AddText(Texto)
        columnText.Go()
        Texto_Cabecera = Mensaje("Ctrl016", 14)
        If Mid(Texto_Cabecera, Len(Texto_Cabecera), 1) = ":" Then Texto_Cabecera = Mid(Texto_Cabecera, 1, Len(Texto_Cabecera) - 1)
        Texto = New Phrase(12, Texto_Cabecera, myfont9B)
        columnText.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(5), Document.PageSize.Height - Posicion_Linea, 20, Element.ALIGN_JUSTIFIED)
        columnText.AddText(Texto)
        columnText.Go()

        ' A fresh page starts with no record lines counted.
        Contador_Lineas = 0
        Posicion_Linea = Posicion_Linea + 10
    End Sub



    Private Sub Crear_Pdf()
        Dim Fichero As String
        Dim document As Document
        Dim writer As PdfWriter
        ' The file name carries the current time to the second. FileMode.Create below overwrites
        ' an existing file of that name, e.g. from two exports within the same second.
        Fichero = UNIDAD_WINDOWS + ":\LANRAREX\Temp\F" & Format(Now, "yyyyMMddHHmmss") & ".pdf"
        ' Any runtime error from here on jumps to error_Renamed, which re-enables the buttons,
        ' reports the error and closes what was opened.
        On Error GoTo error_Renamed
        Db.Open()
        document = New Document(iTextSharp.text.PageSize.A4)
        document.PageSize.Rotate()
        document.AddAuthor("Jalnotor+Net")
        document.AddCreator("Jalnotor+Net")
        document.AddCreationDate()
        document.AddTitle(Cargar_Idioma("Ctrl001", "MIX"))
        document.AddSubject("")
        Dim proceso As System.Diagnostics.Process
        Dim Texto_Aux As String
        writer = PdfWriter.GetInstance(document, New System.IO.FileStream(Fichero, System.IO.FileMode.Create))
        writer.ViewerPreferences = PdfWriter.PageLayoutSinglePage
        document.Open()
        ' cb must be set before Cabecera runs, because every line and text in it is drawn through
        ' this content byte.
        cb = writer.DirectContent
        Contador_Paginas = 0
        Cabecera(writer, document)
        Criterio = "Select * from FPrf "
        ' The site comes from the leading value of the combo text.
        Criterio = Criterio + " Where xSite = " & Valor(ComboSites.Text)
        ' A range box whose Valor is 0 leaves that side open. For example, 5 and an empty box give
        ' only "xPrf >= 5".
        If Valor(TextBox1.Text) <> 0 Then
            Criterio = Criterio + " and xPrf >= " & Valor(TextBox1.Text)
        End If
        If Valor(TextBox2.Text) <> 0 Then
            Criterio = Criterio + " and xPrf <= " & Valor(TextBox2.Text)
        End If
        Criterio = Criterio + " order by xPrf "
        Da = New OleDb.OleDbDataAdapter(Criterio, Db)
        FSites.Clear()
        Da.SelectCommand.CommandText = Criterio
        Da.Fill(FSites)
        Barra1.Minimum = 0
        ' The maximum equals the row count, and the bar advances once per record, so it is full
        ' after the last one.
        Barra1.Maximum = FSites.Tables(0).Rows.Count
        Barra1.Value = 0
        Barra1.Visible = True
        For Fila = 0 To FSites.Tables(0).Rows.Count - 1
            Barra1.Value = Barra1.Value + 1
            Contador_Lineas = Contador_Lineas + 1
            ' Each record adds 3 to Contador_Lineas (1 here and 1 on each following line), and the
            ' test runs only when a record starts. Record n starts at 3(n−1)+1, so record 15
            ' reaches 43 and begins a new page. Each page therefore holds 14 records, the last one
            ' ending at 130+14×45 = 760 points below the top, inside the body box that ends at
            ' 805.
            If Contador_Lineas > 42 Then
                document.NewPage()
                Cabecera(writer, document)
                ' The record that caused the break counts as the new page's first line, which
                ' keeps the 14-record rhythm.
                Contador_Lineas = 1
            End If
            Posicion_Linea = Posicion_Linea + 15

            ' A new ColumnText for each record draws all three of its lines.
            Dim columnText As New ColumnText(cb)

            Texto = New Phrase(12, Trim(Validar(FSites.Tables(0).Rows(Fila).Item("xPrf"))), myfont9)
            columnText.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(0), document.PageSize.Height - Posicion_Linea, 15, Element.ALIGN_JUSTIFIED)
            columnText.AddText(Texto)
            columnText.Go()

            Texto = New Phrase(12, Trim(Validar(FSites.Tables(0).Rows(Fila).Item("xName"))), myfont9)
            columnText.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(1), document.PageSize.Height - Posicion_Linea, 15, Element.ALIGN_JUSTIFIED)
            columnText.AddText(Texto)
            columnText.Go()

            Texto_Horarios = ""
            Numero_Horarios = 0
            Texto_Perifericos = Trim(Validar(FSites.Tables(0).Rows(Fila).Item("xActiveDoors")))

            ' Schedule text example: xH01 "ABCD" and xH03 "EFG", with the rest blank, give
            ' "-ABC-EFG" and Numero_Horarios 2.
            For I = 1 To 30
                If Trim(Validar(FSites.Tables(0).Rows(Fila).Item("xH" & Format(I, "00")))) <> "" Then
                    Texto_Horarios = Texto_Horarios & "-" & Mid(FSites.Tables(0).Rows(Fila).Item("xH" & Format(I, "00")), 1, 3)
                    Numero_Horarios = Numero_Horarios + 1
                End If
            Next
            ' The text is padded to 200 characters, and the loop below removes leading dashes.
            ' When every code is three characters, code k then occupies positions 4k−3 to 4k−1
            ' with a dash at 4k.
            Texto_Horarios = Mid(Texto_Horarios & Space(200), 1, 200)

            While Mid(Texto_Horarios, 1, 1) = "-"
                Texto_Horarios = Mid(Texto_Horarios, 2, 200)
            End While
            ' With three-character codes, the slices 1–35, 37–71 and 73–107 each hold nine codes,
            ' and the dashes at 36 and 72 are skipped. The three lines show codes 1–9, 10–18 and
            ' 19–27.
            Linea1H = Mid(Texto_Horarios, 1, 35)
            Linea2H = Mid(Texto_Horarios, 37, 35)
            Linea3H = Mid(Texto_Horarios, 73, 35)
            ' Beyond 27 codes, the third line keeps its first 31 characters (codes 19–26) and ends
            ' with "..." to show that more exist.
            If Numero_Horarios > 27 Then Linea3H = Mid(Linea3H, 1, 31) & "..."

            ' A door flagged "1" at position I (1 to 30) is kept only if FDoor has a row for this
            ' site and door number. Otherwise the flag is changed to "0" and the door is left out
            ' of the list.
            For I = 1 To 30
                If Mid(Texto_Perifericos, I, 1) = "1" Then
                    Criterio = "Select * from FDoor Where xSite = " & Valor(ComboSites.Text)
                    Criterio = Criterio + " and xDoor = " & I
                    DaP = New OleDb.OleDbDataAdapter(Criterio, Db)
                    FDoor.Clear()
                    DaP.SelectCommand.CommandText = Criterio
                    DaP.Fill(FDoor)
                    If FDoor.Tables(0).Rows.Count = 0 Then
                        ' Rebuilds the flag string around position I. For example, "1101" with no
                        ' door 2 becomes "1001".
                        Texto_Perifericos = Mid(Texto_Perifericos, 1, I - 1) & "0" & Mid(Texto_Perifericos, I + 1, 50)
                    End If
                End If
            Next

            Texto_Aux = ""
            ' Lists the remaining doors as two-digit numbers joined by dashes, e.g. flags "1011"
            ' give "01-03-04".
            For I = 1 To 30
                If Mid(Texto_Perifericos, I, 1) = "1" Then
                    If Texto_Aux <> "" Then
                        Texto_Aux = Texto_Aux & "-" & Format(I, "00")
                    Else
                        Texto_Aux = Format(I, "00")
                    End If
                End If
            Next
            ' Door number k occupies positions 3k−2 to 3k−1, with a dash at 3k. The slices 1–29,
            ' 31–59 and 61–89 hold doors 1–10, 11–20 and 21–30 on the three lines, and skip the
            ' dashes at 30 and 60. All 30 doors fit.
            Texto_Aux = Mid(Texto_Aux & Space(90), 1, 90)
            Linea1P = Mid(Texto_Aux, 1, 29)
            Linea2P = Mid(Texto_Aux, 31, 29)
            Linea3P = Mid(Texto_Aux, 61, 29)

            Texto = New Phrase(12, Linea1P, myfont9)
            columnText.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(2), document.PageSize.Height - Posicion_Linea, 15, Element.ALIGN_JUSTIFIED)
            columnText.AddText(Texto)
            columnText.Go()

            Texto = New Phrase(12, Linea1H, myfont9)
            columnText.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(3), document.PageSize.Height - Posicion_Linea, 15, Element.ALIGN_JUSTIFIED)
            columnText.AddText(Texto)
            columnText.Go()
            Texto_Aux = ""
            ' The first character of xActiveRelay marks the first relay column with "X". The
            ' second character marks the second relay column.
            If Mid(Trim(Validar(FSites.Tables(0).Rows(Fila).Item("xActiveRelay"))), 1, 1) = "1" Then Texto_Aux = "X"
            Texto = New Phrase(12, Texto_Aux, myfont9)
            columnText.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(4), document.PageSize.Height - Posicion_Linea, 15, Element.ALIGN_JUSTIFIED)
            columnText.AddText(Texto)
            columnText.Go()
            Texto_Aux = ""
            If Mid(Trim(Validar(FSites.Tables(0).Rows(Fila).Item("xActiveRelay"))), 2, 1) = "1" Then Texto_Aux = "X"
            Texto = New Phrase(12, Texto_Aux, myfont9)
            columnText.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(5), document.PageSize.Height - Posicion_Linea, 15, Element.ALIGN_JUSTIFIED)
            columnText.AddText(Texto)
            columnText.Go()

            ' Second line of the record. It carries the out counters (if any) and the middle
            ' slices of the door and schedule text.
            Posicion_Linea = Posicion_Linea + 15
            Contador_Lineas = Contador_Lineas + 1
            Criterio = "Select * from FPrfRO "
            Criterio = Criterio + " Where xSite = " & Valor(ComboSites.Text)
            Criterio = Criterio + " and xPrf = " & Valor(Validar(FSites.Tables(0).Rows(Fila).Item("xPrf")))
            DaPO = New OleDb.OleDbDataAdapter(Criterio, Db)
            FPrfO.Clear()
            DaPO.SelectCommand.CommandText = Criterio
            DaPO.Fill(FPrfO)
            If FPrfO.Tables(0).Rows.Count <> 0 Then
                ' The counters appear as "label: xCardOut / xNbOut", and only when at least one of
                ' the two is nonzero.
                If Valor(Validar(FPrfO.Tables(0).Rows(0).Item("xCardOut"))) <> 0 Or Valor(Validar(FPrfO.Tables(0).Rows(0).Item("xNbOut"))) <> 0 Then
                    Texto = New Phrase(12, Mensaje("Ctrl009", 105) + ": " & Valor(Validar(FPrfO.Tables(0).Rows(0).Item("xCardOut"))) & " / " & Valor(Validar(FPrfO.Tables(0).Rows(0).Item("xNbOut"))), myfont9)
                    columnText.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(6), document.PageSize.Height - Posicion_Linea, 15, Element.ALIGN_JUSTIFIED)
                    columnText.AddText(Texto)
                    columnText.Go()
                End If
            End If

            Texto = New Phrase(12, Linea2P, myfont9)
            columnText.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(2), document.PageSize.Height - Posicion_Linea, 15, Element.ALIGN_JUSTIFIED)
            columnText.AddText(Texto)
            columnText.Go()

            Texto = New Phrase(12, Linea2H, myfont9)
            columnText.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(3), document.PageSize.Height - Posicion_Linea, 15, Element.ALIGN_JUSTIFIED)
            columnText.AddText(Texto)
            columnText.Go()

            ' Third line of the record, with the last slices of the door and schedule text.
            Posicion_Linea = Posicion_Linea + 15
            Contador_Lineas = Contador_Lineas + 1
            Texto = New Phrase(12, Linea3P, myfont9)
            columnText.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(2), document.PageSize.Height - Posicion_Linea, 15, Element.ALIGN_JUSTIFIED)
            columnText.AddText(Texto)
            columnText.Go()

            Texto = New Phrase(12, Linea3H, myfont9)
            columnText.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(3), document.PageSize.Height - Posicion_Linea, 15, Element.ALIGN_JUSTIFIED)
            columnText.AddText(Texto)
            columnText.Go()
        Next
        Db.Close()
        Barra1.Visible = False
        ' The document must be closed before the viewer starts, because closing is what finishes
        ' writing the file.
        document.Close()
        proceso = New System.Diagnostics.Process
        ' Starting a Process with a file name opens the file with the program associated with its
        ' extension.
        With proceso
            .StartInfo.FileName = Fichero
            .Start()
        End With
        Exit Sub
error_Renamed:
        Call Habilitar_Botones()
        MsgBox("Process 1: " & Err.Number & " - " & Err.Description, MsgBoxStyle.Critical, Me.Name)
        Db.Close()
        Barra1.Visible = False
        ' A writer exists only if the output file was created, so only then is the document closed
        ' to release the file.
        If Not (writer Is Nothing) Then
            document.Close()
            writer = Nothing
        End If
    End Sub



    ''' <summary>
    ''' Writes the same report as fixed-width text. It prints a heading line, then three lines plus
    ''' a blank line per record, and opens the file when done.
    ''' </summary>
    Private Sub Crear_Txt()
        Dim Fichero As String
        Dim Texto As String
        Dim proceso As System.Diagnostics.Process
        On Error GoTo error_Renamed
        Fichero = UNIDAD_WINDOWS + ":\LANRAREX\Temp\F" & Format(Now, "yyyyMMddHHmmss") & ".txt"
        ' File number 1 in Output mode creates the file, or replaces it if it exists. The error
        ' handler closes the same number.
        FileOpen(1, Fichero, OpenMode.Output)
        Texto = Mensaje("Ctrl045", 4)
        If Mid(Texto, Len(Texto), 1) = ":" Then Texto = Mid(Texto, 1, Len(Texto) - 1)
        ' Print writes without ending the line. The heading columns are padded or cut to widths of
        ' 5, 40, 40, 40, 5 and 5 characters.
        Print(1, Mid(Texto & Space(5), 1, 5))
        Texto = Mensaje("Ctrl015", 5)
        If Mid(Texto, Len(Texto), 1) = ":" Then Texto = Mid(Texto, 1, Len(Texto) - 1)
        Print(1, Mid(Texto & Space(40), 1, 40))
        Texto = Mensaje("Ctrl045", 26)
        If Mid(Texto, Len(Texto), 1) = ":" Then Texto = Mid(Texto, 1, Len(Texto) - 1)
        Print(1, Mid(Texto & Space(40), 1, 40))
        Texto = Mensaje("Ctrl038", 101)
        If Mid(Texto, Len(Texto), 1) = ":" Then Texto = Mid(Texto, 1, Len(Texto) - 1)
        Print(1, Mid(Texto & Space(40), 1, 40))
        Texto = Mensaje("Ctrl016", 13)
        If Mid(Texto, Len(Texto), 1) = ":" Then Texto = Mid(Texto, 1, Len(Texto) - 1)
        Print(1, Mid(Texto & Space(5), 1, 5))
        Texto = Mensaje("Ctrl016", 14)
        If Mid(Texto, Len(Texto), 1) = ":" Then Texto = Mid(Texto, 1, Len(Texto) - 1)
        ' PrintLine writes the last relay heading and ends the heading line.
        PrintLine(1, Mid(Texto & Space(5), 1, 5))
        Criterio = "Select * from FPrf "
        Criterio = Criterio + " Where xSite = " & Valor(ComboSites.Text)
        If Valor(TextBox1.Text) <> 0 Then
            Criterio = Criterio + " and xPrf >= " & Valor(TextBox1.Text)
        End If
        If Valor(TextBox2.Text) <> 0 Then
            Criterio = Criterio + " and xPrf <= " & Valor(TextBox2.Text)
        End If
        Criterio = Criterio + " order by xPrf "
        Da = New OleDb.OleDbDataAdapter(Criterio, Db)
        FSites.Clear()
        Da.SelectCommand.CommandText = Criterio
        Da.Fill(FSites)
        Barra1.Minimum = 0
        Barra1.Maximum = FSites.Tables(0).Rows.Count
        Barra1.Value = 0
        Barra1.Visible = True
        For I = 0 To FSites.Tables(0).Rows.Count - 1
            Barra1.Value = Barra1.Value + 1
            Texto = Trim(Validar(FSites.Tables(0).Rows(I).Item("xPrf")))
            Print(1, Mid(Texto & Space(5), 1, 5))
            Texto = Trim(Validar(FSites.Tables(0).Rows(I).Item("xName")))
            Print(1, Mid(Texto & Space(40), 1, 40))

            Texto_Horarios = ""
            Numero_Horarios = 0
            Texto_Perifericos = Trim(Validar(FSites.Tables(0).Rows(I).Item("xActiveDoors")))

            Dim c As Integer
            For c = 1 To 30
                If Trim(Validar(FSites.Tables(0).Rows(I).Item("xH" & Format(c, "00")))) <> "" Then
                    Texto_Horarios = Texto_Horarios & "-" & Mid(FSites.Tables(0).Rows(I).Item("xH" & Format(c, "00")), 1, 3)
                    Numero_Horarios = Numero_Horarios + 1
                End If
            Next
            Texto_Horarios = Mid(Texto_Horarios & Space(200), 1, 200)

            While Mid(Texto_Horarios, 1, 1) = "-"
                Texto_Horarios = Mid(Texto_Horarios, 2, 200)
            End While
            Linea1H = Mid(Texto_Horarios, 1, 35)
            Linea2H = Mid(Texto_Horarios, 37, 35)
            Linea3H = Mid(Texto_Horarios, 73, 35)
            If Numero_Horarios > 27 Then Linea3H = Mid(Linea3H, 1, 31) & "..."

            For c = 1 To 30
                If Mid(Texto_Perifericos, c, 1) = "1" Then
                    Criterio = "Select * from FDoor Where xSite = " & Valor(ComboSites.Text)
                    Criterio = Criterio + " and xDoor = " & c
                    DaP = New OleDb.OleDbDataAdapter(Criterio, Db)
                    FDoor.Clear()
                    DaP.SelectCommand.CommandText = Criterio
                    DaP.Fill(FDoor)
                    If FDoor.Tables(0).Rows.Count = 0 Then
                        Texto_Perifericos = Mid(Texto_Perifericos, 1, c - 1) & "0" & Mid(Texto_Perifericos, c + 1, 50)
                    End If
                End If
            Next

            Texto = ""
            For c = 1 To 30
                If Mid(Texto_Perifericos, c, 1) = "1" Then
                    If Texto <> "" Then
                        Texto = Texto & "-" & Format(c, "00")
                    Else
                        Texto = Format(c, "00")
                    End If
                End If
            Next
            Texto = Mid(Texto & Space(90), 1, 90)
            Linea1P = Mid(Texto, 1, 29)
            Linea2P = Mid(Texto, 31, 29)
            Linea3P = Mid(Texto, 61, 29)
            Texto = Linea1P
            Print(1, Mid(Texto & Space(40), 1, 40))
            Texto = Linea1H
            Print(1, Mid(Texto & Space(40), 1, 40))
            Texto = ""
            If Mid(Trim(Validar(FSites.Tables(0).Rows(I).Item("xActiveRelay"))), 1, 1) = "1" Then Texto = "X"
            Print(1, Mid(Texto & Space(5), 1, 5))
            Texto = ""
            If Mid(Trim(Validar(FSites.Tables(0).Rows(I).Item("xActiveRelay"))), 2, 1) = "1" Then Texto = "X"
            ' Ends the record's first line after the two relay marks.
            PrintLine(1, Mid(Texto & Space(5), 1, 5))
            ' The second line starts with 5 spaces, so its text sits under the name column.
            Print(1, Mid(Space(5), 1, 5))

            Texto = ""
            Criterio = "Select * from FPrfRO "
            Criterio = Criterio + " Where xSite = " & Valor(ComboSites.Text)
            Criterio = Criterio + " and xPrf = " & Valor(Validar(FSites.Tables(0).Rows(I).Item("xPrf")))
            DaPO = New OleDb.OleDbDataAdapter(Criterio, Db)
            FPrfO.Clear()
            DaPO.SelectCommand.CommandText = Criterio
            DaPO.Fill(FPrfO)
            If FPrfO.Tables(0).Rows.Count <> 0 Then
                If Valor(Validar(FPrfO.Tables(0).Rows(0).Item("xCardOut"))) <> 0 Or Valor(Validar(FPrfO.Tables(0).Rows(0).Item("xNbOut"))) <> 0 Then
                    Texto = Mensaje("Ctrl009", 105) + ": " & Valor(Validar(FPrfO.Tables(0).Rows(0).Item("xCardOut"))) & " / " & Valor(Validar(FPrfO.Tables(0).Rows(0).Item("xNbOut")))
                End If
            End If
            ' The out counter text fills the 40-character name column on the second line and is
            ' blank when both counters are 0 or no FPrfRO row exists.
            Print(1, Mid(Texto & Space(40), 1, 40))
            Texto = Linea2P
            Print(1, Mid(Texto & Space(40), 1, 40))
            Texto = Linea2H
            PrintLine(1, Mid(Texto & Space(40), 1, 40))
            ' 45 spaces, the widths of the number and name columns combined, put the third line's
            ' slices under the door and schedule columns.
            Print(1, Mid(Space(45), 1, 45))
            Texto = Linea3P
            Print(1, Mid(Texto & Space(40), 1, 40))
            Texto = Linea3H
            PrintLine(1, Mid(Texto & Space(40), 1, 40))
            ' A line holding one space separates records.
            PrintLine(1, " ")
        Next
        Db.Open()
        FileClose(1)
        Db.Close()
        Barra1.Visible = False
        proceso = New System.Diagnostics.Process
        With proceso
            .StartInfo.FileName = Fichero
            .Start()
        End With
        Exit Sub
error_Renamed:
        Call Habilitar_Botones()
        MsgBox("Process 1: " & Err.Number & " - " & Err.Description, MsgBoxStyle.Critical, Me.Name)
        FileClose(1)
        Db.Close()
        Barra1.Visible = False
    End Sub

    ''' <summary>
    ''' Writes the report as an XML tree: one xPrf_Id element per record under a root named after
    ''' the localized title. Each element has children, each carrying an attribute of the same name.
    ''' The tree is saved to a fixed file name and opened.
    ''' </summary>
    Private Sub Crear_Xml()
        Dim XmlDoc As New XmlDocument()
        Dim XmlAttribute As XmlAttribute
        Dim XmlRoot As XmlNode
        Dim XmlNode1 As XmlNode
        Dim XmlNode2 As XmlNode

        Dim oProcess As System.Diagnostics.Process
        On Error GoTo error_Renamed

        Db.Open()
        Criterio = "Select * from FPrf "
        Criterio = Criterio + " Where xSite = " & Valor(ComboSites.Text)
        If Valor(TextBox1.Text) <> 0 Then
            Criterio = Criterio + " and xPrf >= " & Valor(TextBox1.Text)
        End If
        If Valor(TextBox2.Text) <> 0 Then
            Criterio = Criterio + " and xPrf <= " & Valor(TextBox2.Text)
        End If
        Criterio = Criterio + " order by xPrf "
        Da = New OleDb.OleDbDataAdapter(Criterio, Db)
        FSites.Clear()
        Da.SelectCommand.CommandText = Criterio
        Da.Fill(FSites)

        Dim En As String
        En = Cargar_Idioma("Ctrl001", "MIF")
        ' The localized title becomes the root element name, so it must be a valid XML name;
        ' otherwise CreateElement raises an error, which goes to the handler.
        XmlRoot = XmlDoc.CreateElement(En)
        XmlDoc.AppendChild(XmlRoot)
        Barra1.Minimum = 0
        Barra1.Maximum = FSites.Tables(0).Rows.Count
        Barra1.Value = 0
        Barra1.Visible = True

        For Fila = 0 To FSites.Tables(0).Rows.Count - 1
            Barra1.Value = Barra1.Value + 1

            XmlNode1 = XmlDoc.CreateElement("xPrf_Id")
            XmlAttribute = XmlDoc.CreateAttribute("xPrf")
            XmlAttribute.InnerText = Trim(Validar(FSites.Tables(0).Rows(Fila).Item("xPrf")))
            XmlNode1.Attributes.Append(XmlAttribute)
            ' The record element is appended to DocumentElement, the root. XmlRoot is reused below
            ' for each child element, so it no longer refers to the root.
            XmlNode1 = XmlDoc.DocumentElement.AppendChild(XmlNode1)

            XmlRoot = XmlDoc.CreateElement("xName")
            XmlAttribute = XmlDoc.CreateAttribute("xName")
            XmlAttribute.InnerText = Trim(Validar(FSites.Tables(0).Rows(Fila).Item("xName")))
            XmlRoot.Attributes.Append(XmlAttribute)
            XmlNode2 = XmlNode1.AppendChild(XmlRoot)

            Texto_Horarios = ""
            Numero_Horarios = 0
            Texto_Perifericos = Trim(Validar(FSites.Tables(0).Rows(Fila).Item("xActiveDoors")))
            Dim c As Integer
            For c = 1 To 30
                If Trim(Validar(FSites.Tables(0).Rows(Fila).Item("xH" & Format(c, "00")))) <> "" Then
                    Texto_Horarios = Texto_Horarios & "-" & Mid(FSites.Tables(0).Rows(Fila).Item("xH" & Format(c, "00")), 1, 3)
                    Numero_Horarios = Numero_Horarios + 1
                End If
            Next
            Texto_Horarios = Mid(Texto_Horarios & Space(200), 1, 200)
            While Mid(Texto_Horarios, 1, 1) = "-"
                Texto_Horarios = Mid(Texto_Horarios, 2, 200)
            End While
            Linea1H = Mid(Texto_Horarios, 1, 35)
            Linea2H = Mid(Texto_Horarios, 37, 35)
            Linea3H = Mid(Texto_Horarios, 73, 35)
            If Numero_Horarios > 27 Then Linea3H = Mid(Linea3H, 1, 31) & "..."
            For c = 1 To 30
                If Mid(Texto_Perifericos, c, 1) = "1" Then
                    Criterio = "Select * from FDoor Where xSite = " & Valor(ComboSites.Text)
                    Criterio = Criterio + " and xDoor = " & c
                    DaP = New OleDb.OleDbDataAdapter(Criterio, Db)
                    FDoor.Clear()
                    DaP.SelectCommand.CommandText = Criterio
                    DaP.Fill(FDoor)
                    If FDoor.Tables(0).Rows.Count = 0 Then
                        Texto_Perifericos = Mid(Texto_Perifericos, 1, c - 1) & "0" & Mid(Texto_Perifericos, c + 1, 50)
                    End If
                End If
            Next

            Dim Texto As String
            Texto = ""
            For c = 1 To 30
                If Mid(Texto_Perifericos, c, 1) = "1" Then
                    If Texto <> "" Then
                        Texto = Texto & "-" & Format(c, "00")
                    Else
                        Texto = Format(c, "00")
                    End If
                End If
            Next
            Texto = Mid(Texto & Space(90), 1, 90)
            Linea1P = Mid(Texto, 1, 29)
            Linea2P = Mid(Texto, 31, 29)
            Linea3P = Mid(Texto, 61, 29)
            ' Texto_Perifericos is replaced by the padded door list, so xPer receives door numbers
            ' like "01-03", not the raw flag string.
            Texto_Perifericos = Texto

            XmlRoot = XmlDoc.CreateElement("xHour")
            XmlAttribute = XmlDoc.CreateAttribute("xHour")
            ' xHour gets the whole 200-character schedule text with the leading dashes removed,
            ' trailing padding included.
            XmlAttribute.InnerText = Texto_Horarios
            XmlRoot.Attributes.Append(XmlAttribute)
            XmlNode2 = XmlNode1.AppendChild(XmlRoot)

            XmlRoot = XmlDoc.CreateElement("xPer")
            XmlAttribute = XmlDoc.CreateAttribute("xPer")
            XmlAttribute.InnerText = Texto_Perifericos
            XmlRoot.Attributes.Append(XmlAttribute)
            XmlNode2 = XmlNode1.AppendChild(XmlRoot)

            Texto = ""
            If Mid(Trim(Validar(FSites.Tables(0).Rows(Fila).Item("xActiveRelay"))), 1, 1) = "1" Then Texto = "X"
            XmlRoot = XmlDoc.CreateElement("xR1")
            XmlAttribute = XmlDoc.CreateAttribute("xR1")
            XmlAttribute.InnerText = Texto
            XmlRoot.Attributes.Append(XmlAttribute)
            XmlNode2 = XmlNode1.AppendChild(XmlRoot)

            Texto = ""
            If Mid(Trim(Validar(FSites.Tables(0).Rows(Fila).Item("xActiveRelay"))), 2, 1) = "1" Then Texto = "X"
            XmlRoot = XmlDoc.CreateElement("xR2")
            XmlAttribute = XmlDoc.CreateAttribute("xR2")
            XmlAttribute.InnerText = Texto
            XmlRoot.Attributes.Append(XmlAttribute)
            XmlNode2 = XmlNode1.AppendChild(XmlRoot)

            Criterio = "Select * from FPrfRO "
            Criterio = Criterio + " Where xSite = " & Valor(ComboSites.Text)
            Criterio = Criterio + " and xPrf = " & Valor(Validar(FSites.Tables(0).Rows(Fila).Item("xPrf")))
            DaPO = New OleDb.OleDbDataAdapter(Criterio, Db)
            FPrfO.Clear()
            DaPO.SelectCommand.CommandText = Criterio
            DaPO.Fill(FPrfO)
            If FPrfO.Tables(0).Rows.Count <> 0 Then
                If Valor(Validar(FPrfO.Tables(0).Rows(0).Item("xCardOut"))) <> 0 Or Valor(Validar(FPrfO.Tables(0).Rows(0).Item("xNbOut"))) <> 0 Then
                    ' xCardOut and xNbOut are added only when at least one of them is nonzero,
                    ' matching the condition used in the other writers.
                    Texto = Valor(Validar(FPrfO.Tables(0).Rows(0).Item("xCardOut")))
                    XmlRoot = XmlDoc.CreateElement("xCardOut")
                    XmlAttribute = XmlDoc.CreateAttribute("xCardOut")
                    XmlAttribute.InnerText = Texto
                    XmlRoot.Attributes.Append(XmlAttribute)
                    XmlNode2 = XmlNode1.AppendChild(XmlRoot)

                    Texto = Valor(Validar(FPrfO.Tables(0).Rows(0).Item("xNbOut")))
                    XmlRoot = XmlDoc.CreateElement("xNbOut")
                    XmlAttribute = XmlDoc.CreateAttribute("xNbOut")
                    XmlAttribute.InnerText = Texto
                    XmlRoot.Attributes.Append(XmlAttribute)
                    XmlNode2 = XmlNode1.AppendChild(XmlRoot)
                End If
            End If
        Next
        ' The XML always goes to the same file name, so each run replaces the previous XML output.
        XmlDoc.Save(UNIDAD_WINDOWS + ":\LANRAREX\Temp\Fichero.xml")
        Db.Close()
        Barra1.Visible = False
        oProcess = New System.Diagnostics.Process
        With oProcess
            .StartInfo.FileName = UNIDAD_WINDOWS + ":\LANRAREX\Temp\Fichero.xml"
            .Start()
        End With
        Exit Sub
error_Renamed:
        Call Habilitar_Botones()
        MsgBox("Process 1: " & Err.Number & " - " & Err.Description, MsgBoxStyle.Critical, Me.Name)
        Db.Close()
        Barra1.Visible = False
    End Sub

    ''' <summary>
    ''' Produces the report as an Excel workbook through Excel automation, with a title in A1,
    ''' headings in row 3 and three rows per record from row 6. It saves the workbook under a
    ''' timestamped name, quits Excel and opens the file.
    ''' </summary>
    Private Sub Crear_Xls()
        Dim Fichero As String
        Dim I As Integer
        Dim C As Integer
        Dim F As Double
        Dim Texto As String
        Dim proceso As System.Diagnostics.Process
        Dim AppExcel As Excel.Application
        Dim MyWorkBook As Excel.Workbook
        Dim MyWorkSheet As Excel.Worksheet
        On Error GoTo error_Renamed

        Fichero = UNIDAD_WINDOWS + ":\LANRAREX\Temp\F" & Format(Now, "yyyyMMddHHmmss") & ".xls"

        Db.Open()

        AppExcel = New Excel.Application
        AppExcel.Visible = False
        MyWorkBook = AppExcel.Workbooks.Add
        ' Worksheets(1) is the first sheet of the new workbook, and all output goes there.
        MyWorkSheet = MyWorkBook.Worksheets(1)
        MyWorkSheet.Visible = Excel.XlSheetVisibility.xlSheetVisible
        MyWorkSheet.Activate()

        MyWorkSheet.Cells.Font.Name = "Tahoma"
        MyWorkSheet.Cells.Font.Size = 8
        MyWorkSheet.Cells.Font.Bold = False

        Criterio = "Select * from FPrf "
        Criterio = Criterio + " Where xSite = " & Valor(ComboSites.Text)
        If Valor(TextBox1.Text) <> 0 Then
            Criterio = Criterio + " and xPrf >= " & Valor(TextBox1.Text)
        End If
        If Valor(TextBox2.Text) <> 0 Then
            Criterio = Criterio + " and xPrf <= " & Valor(TextBox2.Text)
        End If
        Criterio = Criterio + " order by xPrf "
        Da = New OleDb.OleDbDataAdapter(Criterio, Db)
        FSites.Clear()
        Da.SelectCommand.CommandText = Criterio
        Da.Fill(FSites)
        Barra1.Minimum = 0
        Barra1.Maximum = FSites.Tables(0).Rows.Count
        Barra1.Value = 0
        Barra1.Visible = True
        MyWorkSheet.Range("A1").Value = Mensaje(Me.Name, 1)
        MyWorkSheet.Range("A1").Font.Bold = True
        MyWorkSheet.Range("A1").Font.Size = 10
        ' Headings go in row 3, columns A–G. Column G, for the out counters, has a heading only in
        ' this format.
        F = 3

        Dim Texto_Cabecera As String
        Texto_Cabecera = Mensaje("Ctrl045", 4)
        If Mid(Texto_Cabecera, Len(Texto_Cabecera), 1) = ":" Then Texto_Cabecera = Mid(Texto_Cabecera, 1, Len(Texto_Cabecera) - 1)
        MyWorkSheet.Range("A" & F).Value = Texto_Cabecera


        Texto_Cabecera = Mensaje("Ctrl015", 5)
        If Mid(Texto_Cabecera, Len(Texto_Cabecera), 1) = ":" Then Texto_Cabecera = Mid(Texto_Cabecera, 1, Len(Texto_Cabecera) - 1)
        MyWorkSheet.Range("B" & F).Value = Texto_Cabecera

        Texto_Cabecera = Mensaje("Ctrl045", 26)
        If Mid(Texto_Cabecera, Len(Texto_Cabecera), 1) = ":" Then Texto_Cabecera = Mid(Texto_Cabecera, 1, Len(Texto_Cabecera) - 1)
        MyWorkSheet.Range("C" & F).Value = Texto_Cabecera

        Texto_Cabecera = Mensaje("Ctrl038", 101)
        If Mid(Texto_Cabecera, Len(Texto_Cabecera), 1) = ":" Then Texto_Cabecera = Mid(Texto_Cabecera, 1, Len(Texto_Cabecera) - 1)
        MyWorkSheet.Range("D" & F).Value = Texto_Cabecera

        Texto_Cabecera = Mensaje("Ctrl016", 13)
        If Mid(Texto_Cabecera, Len(Texto_Cabecera), 1) = ":" Then Texto_Cabecera = Mid(Texto_Cabecera, 1, Len(Texto_Cabecera) - 1)
        MyWorkSheet.Range("E" & F).Value = Texto_Cabecera
        Texto_Cabecera = Mensaje("Ctrl016", 14)
        If Mid(Texto_Cabecera, Len(Texto_Cabecera), 1) = ":" Then Texto_Cabecera = Mid(Texto_Cabecera, 1, Len(Texto_Cabecera) - 1)
        MyWorkSheet.Range("F" & F).Value = Texto_Cabecera

        Texto_Cabecera = Mensaje("Ctrl009", 105)
        If Mid(Texto_Cabecera, Len(Texto_Cabecera), 1) = ":" Then Texto_Cabecera = Mid(Texto_Cabecera, 1, Len(Texto_Cabecera) - 1)
        MyWorkSheet.Range("G" & F).Value = Texto_Cabecera

        MyWorkSheet.Range("A" & F & ":G" & F).Font.Bold = True

        ' F is increased before each record is written, so the first record starts at row 6,
        ' leaving rows 4 and 5 empty.
        F = 5
        For I = 0 To FSites.Tables(0).Rows.Count - 1
            Barra1.Value = Barra1.Value + 1
            F = F + 1

            MyWorkSheet.Range("A" & F).Value = Trim(Validar(FSites.Tables(0).Rows(I).Item("xPrf")))
            MyWorkSheet.Range("B" & F).Value = Trim(Validar(FSites.Tables(0).Rows(I).Item("xName")))


            Texto_Horarios = ""
            Numero_Horarios = 0
            Texto_Perifericos = Trim(Validar(FSites.Tables(0).Rows(I).Item("xActiveDoors")))

            For C = 1 To 30
                If Trim(Validar(FSites.Tables(0).Rows(I).Item("xH" & Format(C, "00")))) <> "" Then
                    Texto_Horarios = Texto_Horarios & "-" & Mid(FSites.Tables(0).Rows(I).Item("xH" & Format(C, "00")), 1, 3)
                    Numero_Horarios = Numero_Horarios + 1
                End If
            Next
            Texto_Horarios = Mid(Texto_Horarios & Space(200), 1, 200)

            While Mid(Texto_Horarios, 1, 1) = "-"
                Texto_Horarios = Mid(Texto_Horarios, 2, 200)
            End While
            Linea1H = Mid(Texto_Horarios, 1, 35)
            Linea2H = Mid(Texto_Horarios, 37, 35)
            Linea3H = Mid(Texto_Horarios, 73, 35)
            If Numero_Horarios > 27 Then Linea3H = Mid(Linea3H, 1, 31) & "..."
            For C = 1 To 30
                If Mid(Texto_Perifericos, C, 1) = "1" Then
                    Criterio = "Select * from FDoor Where xSite = " & Valor(ComboSites.Text)
                    Criterio = Criterio + " and xDoor = " & C
                    DaP = New OleDb.OleDbDataAdapter(Criterio, Db)
                    FDoor.Clear()
                    DaP.SelectCommand.CommandText = Criterio
                    DaP.Fill(FDoor)
                    If FDoor.Tables(0).Rows.Count = 0 Then
                        Texto_Perifericos = Mid(Texto_Perifericos, 1, C - 1) & "0" & Mid(Texto_Perifericos, C + 1, 50)
                    End If
                End If
            Next

            Texto = ""
            For C = 1 To 30
                If Mid(Texto_Perifericos, C, 1) = "1" Then
                    If Texto <> "" Then
                        Texto = Texto & "-" & Format(C, "00")
                    Else
                        Texto = Format(C, "00")
                    End If
                End If
            Next
            Texto = Mid(Texto & Space(90), 1, 90)
            Linea1P = Mid(Texto, 1, 29)
            Linea2P = Mid(Texto, 31, 29)
            Linea3P = Mid(Texto, 61, 29)

            ' Text format keeps door lists such as "01-03" exactly as written instead of letting
            ' Excel reinterpret them. The same format is applied to every cell that receives a
            ' door slice or counter pair.
            MyWorkSheet.Range("C" & F).NumberFormat = "@"
            MyWorkSheet.Range("C" & F).Value = Linea1P
            MyWorkSheet.Range("D" & F).Value = Linea1H
            Texto = ""
            If Mid(Trim(Validar(FSites.Tables(0).Rows(I).Item("xActiveRelay"))), 1, 1) = "1" Then Texto = "X"
            MyWorkSheet.Range("E" & F).Value = Texto
            Texto = ""
            If Mid(Trim(Validar(FSites.Tables(0).Rows(I).Item("xActiveRelay"))), 2, 1) = "1" Then Texto = "X"
            MyWorkSheet.Range("F" & F).Value = Texto
            ' Second row of the record. It holds the counters in G, when present, and the middle
            ' door and schedule slices.
            F = F + 1
            Criterio = "Select * from FPrfRO "
            Criterio = Criterio + " Where xSite = " & Valor(ComboSites.Text)
            Criterio = Criterio + " and xPrf = " & Valor(Validar(FSites.Tables(0).Rows(I).Item("xPrf")))
            DaPO = New OleDb.OleDbDataAdapter(Criterio, Db)
            FPrfO.Clear()
            DaPO.SelectCommand.CommandText = Criterio
            DaPO.Fill(FPrfO)
            If FPrfO.Tables(0).Rows.Count <> 0 Then
                If Valor(Validar(FPrfO.Tables(0).Rows(0).Item("xCardOut"))) <> 0 Or Valor(Validar(FPrfO.Tables(0).Rows(0).Item("xNbOut"))) <> 0 Then
                    MyWorkSheet.Range("G" & F).NumberFormat = "@"
                    MyWorkSheet.Range("G" & F).Value = Valor(Validar(FPrfO.Tables(0).Rows(0).Item("xCardOut"))) & " / " & Valor(Validar(FPrfO.Tables(0).Rows(0).Item("xNbOut")))
                End If
            End If
            MyWorkSheet.Range("C" & F).NumberFormat = "@"
            MyWorkSheet.Range("C" & F).Value = Linea2P
            MyWorkSheet.Range("D" & F).Value = Linea2H

            ' Third row. The next record's first row is F+1, so records follow without gaps, e.g.
            ' rows 6–8 and then 9–11.
            F = F + 1
            MyWorkSheet.Range("C" & F).NumberFormat = "@"
            MyWorkSheet.Range("C" & F).Value = Linea3P
            MyWorkSheet.Range("D" & F).Value = Linea3H
        Next
        Db.Close()

        ' AutoFit runs after all rows are written, so column widths fit the widest value.
        MyWorkSheet.Columns.AutoFit()
        MyWorkBook.SaveAs(Fichero)

        If Not (AppExcel Is Nothing) Then
            ' Quitting ends the hidden Excel instance after the save, so the file can be opened by
            ' the program that Process.Start launches.
            AppExcel.Quit()
            AppExcel = Nothing
        End If
        Barra1.Visible = False


        proceso = New System.Diagnostics.Process
        With proceso
            .StartInfo.FileName = Fichero
            .Start()
        End With
        Exit Sub
error_Renamed:
        Call Habilitar_Botones()
        MsgBox("Process 1: " & Err.Number & " - " & Err.Description, MsgBoxStyle.Critical, Me.Name)
        Barra1.Visible = False
        Db.Close()
        If Not (AppExcel Is Nothing) Then
            ' With alerts off, Quit does not stop on a prompt to save the unsaved workbook.
            AppExcel.DisplayAlerts = False
            AppExcel.Quit()
            AppExcel = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Called after each export and from every writer's error handler.
    ''' </summary>
    Private Sub Habilitar_Botones()
        Command1.Enabled = True
        Command2.Enabled = True
    End Sub
    Private Sub DesHabilitar_Botones()
        Command1.Enabled = False
        Command2.Enabled = False
    End Sub

    ''' <summary>
    ''' Enter in the lower bound moves focus to the upper bound. Any other key is left to the text
    ''' box.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        If e.KeyCode <> Keys.Enter Then Exit Sub
        TextBox2.Focus()
    End Sub

    ''' <summary>
    ''' Enter in the upper bound moves focus to the accept button, so the next Enter can start the
    ''' export.
    ''' </summary>
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        If e.KeyCode <> Keys.Enter Then Exit Sub
        Command1.Focus()
    End Sub
End Class
