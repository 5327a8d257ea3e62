''' <summary>
''' Exports the door records of one chosen site to a PDF, text, spreadsheet or XML file and then
''' opens that file, optionally limited to a range of door numbers. On load the form fills the site
''' list from the FSites table and the format list. The accept button disables both buttons, lets
''' Imprimir_Datos pick exporters from the format text, and then re-enables them. Each exporter
''' builds the same FDoor query from the site and the two bounds, fills the shared FSites DataSet
''' through the shared Db connection, advances Barra1 once per row, and maps the xType, xProtection
''' and xIO codes to message text in the same way. The PDF exporter relies on Cabecera to draw each
''' page frame and header and to reset the position and line counters held in form fields.
''' </summary>
Friend Class Ctrl010
    Inherits System.Windows.Forms.Form
#Region "Upgrade Support "
    ''' <summary>
    ''' Single cached instance handed out by DefInstance, which builds a new one after the previous
    ''' form has been disposed.
    ''' </summary>
    Private Shared m_vb6FormDefInstance As Ctrl010
    ''' <summary>
    ''' True only while DefInstance is constructing a new form.
    ''' </summary>
    Private Shared m_InitializingDefInstance As Boolean
    Public Shared Property DefInstance() As Ctrl010
        Get
            ' Builds the form lazily on first use, and again whenever the previous instance was
            ' closed and disposed, so the getter never returns a disposed form.
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New Ctrl010()
                m_InitializingDefInstance = False
            End If
            DefInstance = m_vb6FormDefInstance
        End Get
        Set(ByVal Value As Ctrl010)
            ' Replaces the cached instance directly. Setting Nothing makes the next Get build a
            ' fresh form.
            m_vb6FormDefInstance = Value
        End Set
    End Property
#End Region 
    ''' <summary>
    ''' Connection shared by all four exporters. Each one opens it at the start and closes it at the
    ''' end or in its Salida handler, so only one export can use it at a time.
    ''' </summary>
    Dim Db As New OleDb.OleDbConnection(CONEXIONMDB)
    Dim Fila As Integer
    ''' <summary>
    ''' Da and FSites are reused by every export. FSites is cleared before each fill so that rows
    ''' from an earlier run do not carry over.
    ''' </summary>
    Dim Da As New OleDb.OleDbDataAdapter
    Dim FSites As New DataSet

    'Declaracion de las columnas del PDF
    Dim Criterio As String
    Dim I As Integer
    ''' <summary>
    ''' Passed as one horizontal edge to every SetSimpleColumn call, so each text column spans from
    ''' its Columnas x position to this value.
    ''' </summary>
    Dim MARGEN_DERECHO As Double = 700
    ''' <summary>
    ''' Bottom edge passed to every SetSimpleColumn call.
    ''' </summary>
    Dim MARGEN_INFERIOR As Double = 40
    Dim INTERLINEADO As Double = 80
    ''' <summary>
    ''' Distance in points from the top of the page to the next text line. Cabecera resets it, and
    ''' the row loop adds 15 per record.
    ''' </summary>
    Dim Posicion_Linea As Double
    ''' <summary>
    ''' Left x positions of the PDF columns. Cabecera fills slots 0 to 7, and the row loop writes
    ''' its cells to the same slots.
    ''' </summary>
    Dim Columnas(13) As Double

    Dim myfont10 As New iTextSharp.text.Font(iTextSharp.text.FontFactory.GetFont("Tahoma", 10, iTextSharp.text.Font.NORMAL))
    Dim myfont9 As New iTextSharp.text.Font(iTextSharp.text.FontFactory.GetFont("Tahoma", 9, iTextSharp.text.Font.NORMAL))
    Dim myfont8 As New iTextSharp.text.Font(iTextSharp.text.FontFactory.GetFont("Tahoma", 8, iTextSharp.text.Font.NORMAL))

    Dim myfont10B As New iTextSharp.text.Font(iTextSharp.text.FontFactory.GetFont("Tahoma", 10, iTextSharp.text.Font.BOLD))
    Dim myfont9B As New iTextSharp.text.Font(iTextSharp.text.FontFactory.GetFont("Tahoma", 9, iTextSharp.text.Font.BOLD))
    Dim myfont8B As New iTextSharp.text.Font(iTextSharp.text.FontFactory.GetFont("Tahoma", 8, iTextSharp.text.Font.BOLD))

    ''' <summary>
    ''' Incremented once in each Cabecera call, so it equals the number of pages drawn so far and is
    ''' printed as the page number.
    ''' </summary>
    Dim Contador_Paginas As Double
    ''' <summary>
    ''' Rows placed on the current page. Crear_Pdf starts a new page once this passes 45.
    ''' </summary>
    Dim Contador_Lineas As Double
    Dim Texto As New iTextSharp.text.Phrase
    ''' <summary>
    ''' Direct content of the current PDF writer. Crear_Pdf must assign it before calling Cabecera,
    ''' because Cabecera draws on it.
    ''' </summary>
    Dim cb As iTextSharp.text.pdf.PdfContentByte

    ''' <summary>
    ''' Sets the captions from Cargar_Idioma and Mensaje keys, empties the two bound boxes and fills
    ''' both combos before loading the sites.
    ''' </summary>
    Private Sub Ctrl010_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        'Titulos
        Me.Text = Cargar_Idioma("Ctrl001", "MIP")
        ToolTip1.SetToolTip(Command1, Cargar_Idioma(Name, "Command1"))
        ToolTip1.SetToolTip(Command2, Cargar_Idioma(Name, "Command2"))
        Label1.Text = Cargar_Idioma(Name, "label2(0)")
        Label2.Text = Cargar_Idioma(Name, "label2(1)")
        Label3.Text = Cargar_Idioma(Name, "label2(2)")
        ' The text comes from another form's message set with a colon appended. Cabecera prints it
        ' in front of the selected site entry.
        Label4.Text = Mensaje("Ctrl063", 21) & ":"

        ' The progress bar stays hidden until an export knows how many rows it has.
        Barra1.Visible = False
        Salir.Text = Cargar_Idioma("Ctrl001", "MAS")
        Archivo.Text = Cargar_Idioma("Ctrl001", "MA")
        TextBox1.Text = ""
        TextBox2.Text = ""
        ' Item 0 is a message text that Imprimir_Datos treats as PDF. The two extensions select
        ' the spreadsheet exporter and the text exporter.
        ComboBox1.Items.Clear()
        ComboBox1.Items.Add(Mensaje(Name, 101))
        ComboBox1.Items.Add(".xls")
        ComboBox1.Items.Add(".txt")

        ' Makes the first entry, PDF, the default format.
        ComboBox1.SelectedIndex = 0

        ' The site list must be loaded at startup because every exporter reads the site from
        ' ComboSites.Text.
        Cargar_Sitios()

    End Sub

    ''' <summary>
    ''' Fills ComboSites with one entry per FSites row in xSite order, using its own connection
    ''' rather than the shared Db field. Each entry is Valor of xSite, then " - ", then the trimmed
    ''' xName. The exporters later pass the whole entry text to Valor to get the site back for their
    ''' query, so this format and that call must stay matched.
    ''' </summary>
    Private Sub Cargar_Sitios()

        Dim OleSelecciones As New OleDb.OleDbConnection(CONEXIONMDB)
        Dim OleData As New OleDb.OleDbDataAdapter
        Dim Selecciones As New DataSet
        Dim Instruccion As String
        Dim I As Integer
        ComboSites.Items.Clear()
        OleSelecciones.Open()

        Instruccion = "Select * from FSites Order by xSite "
        OleData = New OleDb.OleDbDataAdapter(Instruccion, OleSelecciones)
        Selecciones.Clear()
        OleData.SelectCommand.CommandText = Instruccion
        OleData.Fill(Selecciones)

        For I = 0 To Selecciones.Tables(0).Rows.Count - 1
            ComboSites.Items.Add(Valor(Validar(Selecciones.Tables(0).Rows(I).Item("xSite"))) & " - " & Trim(Validar(Selecciones.Tables(0).Rows(I).Item("xName"))))
        Next
        OleSelecciones.Close()
        ' Selects the first site. If the FSites table is empty, index 0 is out of range and this
        ' line raises an error.
        ComboSites.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Both buttons are disabled while the export runs, so it cannot be started again or the form
    ''' closed through Command2 part way through. The exporters' error paths re-enable them too.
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
    ''' Chooses exporters by matching the format text after uppercasing it, so ".xls" matches
    ''' "*XLS*". The tests are separate If statements rather than an ElseIf chain, so every pattern
    ''' found in the text runs its own exporter. The default item matches the PDF test by being
    ''' equal to the same message it was loaded from.
    ''' </summary>
    Private Sub Imprimir_Datos()

        If UCase(ComboBox1.Text) Like "*PDF*" Or ComboBox1.Text = Mensaje(Name, 101) Then Crear_Pdf()
        If UCase(ComboBox1.Text) Like "*XML*" Then Crear_Xml()
        If UCase(ComboBox1.Text) Like "*XLS*" Then Crear_Xls()
        If UCase(ComboBox1.Text) Like "*TXT*" Then Crear_Txt()

    End Sub

    ''' <summary>
    ''' Draws the page frame and header on cb, counts the page, and writes the title, timestamp,
    ''' page number, site, range bounds and column titles. Posicion_Linea goes 30 for the title,
    ''' then +20 to 50 for the site, 60 and 70 for the bounds, +50 to 120 for the column titles, and
    ''' ends at 130. The row loop then adds 15, so the first record on every page sits 145 points
    ''' from the top.
    ''' </summary>
    Private Sub Cabecera(ByVal writer As iTextSharp.text.pdf.PdfWriter, ByVal Document As iTextSharp.text.Document)

        Dim ct As iTextSharp.text.pdf.ColumnText
        ' One ColumnText is reused for every text block. Each SetSimpleColumn call resets its area
        ' before AddText and Go write the phrase.
        ct = New iTextSharp.text.pdf.ColumnText(cb)
        ' Header box from 20 to 110 points below the top of the page. The negative height makes
        ' the rectangle extend downward from its y.
        cb.Rectangle(25, Document.PageSize.Height - 20, 550, -90) ' (x,y, width,height)
        cb.Stroke() ' para cerrar la linea
        ' Column-title band from 125 to 145 points below the top, followed by the body box
        ' reaching down to 775.
        cb.Rectangle(25, Document.PageSize.Height - 125, 550, -20) ' (x,y, width,height)
        cb.Stroke() ' para cerrar la linea
        cb.Rectangle(25, Document.PageSize.Height - 145, 550, -630) ' (x,y, width,height)
        cb.Stroke() ' para cerrar la linea
        ' The following rectangles all start at x 25 and differ only in width. Their right edges
        ' at 48, 195, 265, 315, 365, 425 and 535 act as column separators, each just left of its
        ' Columnas position; for example 25 + 23 = 48, just before column 1 at 50.
        cb.Rectangle(25, Document.PageSize.Height - 125, 23, -650) ' (x,y, width,height)
        cb.SetLineWidth(0.5)
        cb.Stroke()
        cb.Rectangle(25, Document.PageSize.Height - 125, 170, -650) ' (x,y, width,height)
        cb.SetLineWidth(0.5)
        cb.Stroke()
        cb.Rectangle(25, Document.PageSize.Height - 125, 240, -650) ' (x,y, width,height)
        cb.SetLineWidth(0.5)
        cb.Stroke()
        cb.Rectangle(25, Document.PageSize.Height - 125, 290, -650) ' (x,y, width,height)
        cb.SetLineWidth(0.5)
        cb.Stroke()
        cb.Rectangle(25, Document.PageSize.Height - 125, 340, -650) ' (x,y, width,height)
        cb.SetLineWidth(0.5)
        cb.Stroke()
        cb.Rectangle(25, Document.PageSize.Height - 125, 400, -650) ' (x,y, width,height)
        cb.SetLineWidth(0.5)
        cb.Stroke()
        cb.Rectangle(25, Document.PageSize.Height - 125, 510, -650) ' (x,y, width,height)
        cb.SetLineWidth(0.5)
        cb.Stroke()

        ' Counted before the page number is printed, so the first header shows 1 because Crear_Pdf
        ' resets the count to 0.
        Contador_Paginas += 1
        Posicion_Linea = 30
        Texto = New iTextSharp.text.Phrase(12, Mensaje(Name, 1), myfont10B)
        ct.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, 30, Document.PageSize.Height - Posicion_Linea, 20, 3)
        ct.AddText(Texto) : ct.Go()
        Texto = New iTextSharp.text.Phrase(12, Format(Now, "dd/MM/yyyy HH:mm:ss"), myfont8)
        ct.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, 400, Document.PageSize.Height - Posicion_Linea, 20, 3)
        ct.AddText(Texto) : ct.Go()

        ' The "##0" pattern prints the page count as a whole number with at least one digit.
        Texto = New iTextSharp.text.Phrase(12, Mensaje(Name, 6) & " " & Format(Contador_Paginas, "##0"), myfont8)
        ct.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, 520, Document.PageSize.Height - Posicion_Linea, 20, 3)
        ct.AddText(Texto) : ct.Go()

        Posicion_Linea += 20
        Texto = New iTextSharp.text.Phrase(12, Label4.Text & " " & ComboSites.Text, myfont10B)
        ct.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, 30, Document.PageSize.Height - Posicion_Linea, 20, 3)
        ct.AddText(Texto) : ct.Go()
        Posicion_Linea += 10
        Texto = New iTextSharp.text.Phrase(12, Label2.Text & " " & TextBox1.Text, myfont10B)
        ct.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, 30, Document.PageSize.Height - Posicion_Linea, 20, 3)
        ct.AddText(Texto) : ct.Go()
        Posicion_Linea += 10
        Texto = New iTextSharp.text.Phrase(12, Label3.Text & " " & TextBox2.Text, myfont10B)
        ct.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, 30, Document.PageSize.Height - Posicion_Linea, 20, 3)
        ct.AddText(Texto) : ct.Go()

        Columnas(0) = 30 ' Puerta
        Columnas(1) = 50 ' Nombre Puerta
        Columnas(2) = 200 ' Escritor
        Columnas(3) = 270 ' Camára
        Columnas(4) = 320 ' Tipo 
        Columnas(5) = 370 ' Protección 
        Columnas(6) = 430 ' E/S
        Columnas(7) = 540 ' Zona

        Posicion_Linea += 50
        Dim Titulillo As String
        Titulillo = Mensaje(Name, 4)
        ' Strips one trailing colon from the message text, so a title such as "Name:" prints as
        ' "Name". The same step repeats for every column title here and in the text and
        ' spreadsheet exporters.
        If Mid(Titulillo, Len(Titulillo), 1) = ":" Then Titulillo = Mid(Titulillo, 1, Len(Titulillo) - 1)
        Texto = New iTextSharp.text.Phrase(12, Titulillo, myfont9B)
        ct.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(0), Document.PageSize.Height - Posicion_Linea, 20, 3)
        ct.AddText(Texto) : ct.Go()

        Titulillo = Mensaje(Name, 5)
        If Mid(Titulillo, Len(Titulillo), 1) = ":" Then Titulillo = Mid(Titulillo, 1, Len(Titulillo) - 1)
        Texto = New iTextSharp.text.Phrase(12, Titulillo, myfont9B)
        ct.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(1), Document.PageSize.Height - Posicion_Linea, 20, 3)
        ct.AddText(Texto) : ct.Go()

        Titulillo = Mensaje(Name, 19)
        If Mid(Titulillo, Len(Titulillo), 1) = ":" Then Titulillo = Mid(Titulillo, 1, Len(Titulillo) - 1)
        Texto = New iTextSharp.text.Phrase(12, Titulillo, myfont9B)
        ct.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(2), Document.PageSize.Height - Posicion_Linea, 20, 3)
        ct.AddText(Texto) : ct.Go()

        Titulillo = Mensaje(Name, 20)
        If Mid(Titulillo, Len(Titulillo), 1) = ":" Then Titulillo = Mid(Titulillo, 1, Len(Titulillo) - 1)
        Texto = New iTextSharp.text.Phrase(12, Titulillo, myfont9B)
        ct.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(3), Document.PageSize.Height - Posicion_Linea, 20, 3)
        ct.AddText(Texto) : ct.Go()

        Titulillo = Mensaje(Name, 7)
        If Mid(Titulillo, Len(Titulillo), 1) = ":" Then Titulillo = Mid(Titulillo, 1, Len(Titulillo) - 1)
        Texto = New iTextSharp.text.Phrase(12, Titulillo, myfont9B)
        ct.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(4), Document.PageSize.Height - Posicion_Linea, 20, 3)
        ct.AddText(Texto) : ct.Go()

        Titulillo = Mensaje(Name, 8)
        If Mid(Titulillo, Len(Titulillo), 1) = ":" Then Titulillo = Mid(Titulillo, 1, Len(Titulillo) - 1)
        Texto = New iTextSharp.text.Phrase(12, Titulillo, myfont9B)
        ct.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(5), Document.PageSize.Height - Posicion_Linea, 20, 3)
        ct.AddText(Texto) : ct.Go()

        Titulillo = Mensaje(Name, 9)
        If Mid(Titulillo, Len(Titulillo), 1) = ":" Then Titulillo = Mid(Titulillo, 1, Len(Titulillo) - 1)
        Texto = New iTextSharp.text.Phrase(12, Titulillo, myfont9B)
        ct.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(6), Document.PageSize.Height - Posicion_Linea, 20, 3)
        ct.AddText(Texto) : ct.Go()

        ' The zone title comes from another form's Cargar_Idioma key rather than from this form's
        ' Mensaje entries.
        Titulillo = Cargar_Idioma("Ctrl008", "Label1(2)")
        If Mid(Titulillo, Len(Titulillo), 1) = ":" Then Titulillo = Mid(Titulillo, 1, Len(Titulillo) - 1)
        Texto = New iTextSharp.text.Phrase(12, Titulillo, myfont9B)
        ct.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(7), Document.PageSize.Height - Posicion_Linea, 20, 3)
        ct.AddText(Texto) : ct.Go()

        ' Resetting to 0 here, and setting the count to 1 after a page break in Crear_Pdf, keep
        ' the per-page row count right on every page.
        Contador_Lineas = 0
        Posicion_Linea += 10

    End Sub

    ''' <summary>
    ''' Writes the PDF to a temp folder on UNIDAD_WINDOWS under a name stamped to the second. Two
    ''' runs in the same second therefore target the same file, and FileMode.Create overwrites it.
    ''' The method opens Db and the document, takes cb, draws the first header, queries FDoor and
    ''' writes one line per record, breaking to a new page with a fresh header after every 45 rows.
    ''' It then closes everything and opens the file.
    ''' </summary>
    Private Sub Crear_Pdf()

        Dim Imprimir As iTextSharp.text.Document
        Dim NombreArchivo As String
        NombreArchivo = UNIDAD_WINDOWS & ":\" & "LANRAREX\Temp\F" & Format(Now, "yyyyMMddHHmmss") & ".pdf"

        On Error GoTo Salida

        ' Opened before the document is created. The normal path and Salida both close it.
        Db.Open()

        ' Creamos el documento con el tamaño de página tradicional
        Imprimir = New iTextSharp.text.Document(iTextSharp.text.PageSize.A4)
        Imprimir.PageSize.Rotate()
        Imprimir.AddAuthor("Jalnotor+Net")
        Imprimir.AddCreator("Jalnotor+Net")
        Imprimir.AddCreationDate()
        Imprimir.AddTitle(Mensaje(Name, 1))
        Imprimir.AddSubject("")

        ' Indicamos donde vamos a guardar el documento
        Dim writer As iTextSharp.text.pdf.PdfWriter = _
            iTextSharp.text.pdf.PdfWriter.GetInstance(Imprimir, New System.IO.FileStream(NombreArchivo, System.IO.FileMode.Create))

        ' Asks PDF viewers to show one page at a time.
        writer.ViewerPreferences = iTextSharp.text.pdf.PdfWriter.PageLayoutSinglePage

        ' Abrimos el archivo
        Imprimir.Open()

        ' Must be assigned before Cabecera runs, because Cabecera and the row loop both draw on
        ' cb.
        cb = writer.DirectContent()

        ' Cabecera increments this, so the first page prints as page 1.
        Contador_Paginas = 0
        Cabecera(writer, Imprimir)

        ' Each bound is added only when Valor of its box is nonzero. If Valor gives 3 for the
        ' site, 10 for the first box and 0 for the second, the query is "... xSite = 3 and xDoor
        ' >= 10 Order by xDoor".
        Criterio = "Select * from FDoor Where xSite = " & Valor(ComboSites.Text)
        If Valor(TextBox1.Text) <> 0 Then Criterio = Criterio & " and xDoor >= " & Valor(TextBox1.Text)
        If Valor(TextBox2.Text) <> 0 Then Criterio = Criterio & " and xDoor <= " & Valor(TextBox2.Text)

        Criterio = Criterio & " Order by xDoor"

        Da = New OleDb.OleDbDataAdapter(Criterio, Db)
        FSites.Clear()
        Da.SelectCommand.CommandText = Criterio
        Da.Fill(FSites)
        Barra1.Minimum = 0
        ' The maximum equals the row count and the value rises by one per row, so the bar is full
        ' when the loop ends. With no rows the loop body never runs, and only the header page is
        ' written.
        Barra1.Maximum = FSites.Tables(0).Rows.Count
        Barra1.Value = 0
        Barra1.Visible = True

        Dim ct As iTextSharp.text.pdf.ColumnText
        Dim _Impresora As String

        For I = 0 To FSites.Tables(0).Rows.Count - 1

            Barra1.Value += 1
            Contador_Lineas += 1

            ' The 46th row triggers a new page. Cabecera resets the position and counters, and the
            ' count is set to 1 for the row about to be drawn, so each page holds at most 45 rows.
            If Contador_Lineas > 45 Then
                Imprimir.NewPage() : Cabecera(writer, Imprimir) : Contador_Lineas = 1
            End If

            ' Moves down 15 points before drawing, so the first row after a header lands 145
            ' points from the top.
            Posicion_Linea += 15

            ' A new ColumnText is created for each row and reused for all eight cells of that row.
            ct = New iTextSharp.text.pdf.ColumnText(cb)

            Texto = New iTextSharp.text.Phrase(12, Trim(Validar(FSites.Tables(0).Rows(I).Item("xDoor"))), myfont9)
            ct.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(0), Imprimir.PageSize.Height - Posicion_Linea, 15, 3)
            ct.AddText(Texto) : ct.Go()
            Texto = New iTextSharp.text.Phrase(12, Trim(Validar(FSites.Tables(0).Rows(I).Item("xDescription"))), myfont9)
            ct.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(1), Imprimir.PageSize.Height - Posicion_Linea, 15, 3)
            ct.AddText(Texto) : ct.Go()
            Texto = New iTextSharp.text.Phrase(12, Trim(Validar(FSites.Tables(0).Rows(I).Item("xWriter"))), myfont9)
            ct.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(2), Imprimir.PageSize.Height - Posicion_Linea, 15, 3)
            ct.AddText(Texto) : ct.Go()
            Texto = New iTextSharp.text.Phrase(12, Trim(Validar(FSites.Tables(0).Rows(I).Item("xCameraNb"))), myfont9)
            ct.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(3), Imprimir.PageSize.Height - Posicion_Linea, 15, 3)
            ct.AddText(Texto) : ct.Go()
            ' The type codes "000", "001", "010" and "011" map to messages 13, 10, 11 and 12. Any
            ' other value, including an empty one, leaves the cell blank.
            _Impresora = ""
            If Trim(Validar(FSites.Tables(0).Rows(I).Item("xType"))) = "000" Then _Impresora = Mensaje(Name, 13)
            If Trim(Validar(FSites.Tables(0).Rows(I).Item("xType"))) = "001" Then _Impresora = Mensaje(Name, 10)
            If Trim(Validar(FSites.Tables(0).Rows(I).Item("xType"))) = "010" Then _Impresora = Mensaje(Name, 11)
            If Trim(Validar(FSites.Tables(0).Rows(I).Item("xType"))) = "011" Then _Impresora = Mensaje(Name, 12)
            Texto = New iTextSharp.text.Phrase(12, _Impresora, myfont9)
            ct.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(4), Imprimir.PageSize.Height - Posicion_Linea, 15, 3)
            ct.AddText(Texto) : ct.Go()

            _Impresora = ""
            ' Only the first character is tested: "0" gives message 14, and anything else,
            ' including an empty value, gives message 15.
            If Mid(Trim(Validar(FSites.Tables(0).Rows(I).Item("xProtection"))), 1, 1) = "0" Then _Impresora = Mensaje(Name, 14) Else _Impresora = Mensaje(Name, 15)
            Texto = New iTextSharp.text.Phrase(12, _Impresora, myfont9)
            ct.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(5), Imprimir.PageSize.Height - Posicion_Linea, 15, 3)
            ct.AddText(Texto) : ct.Go()
            _Impresora = ""
            ' An empty value gives message 16, "S" gives 17 and "E" gives 18. Any other value
            ' prints blank.
            If Trim(Validar(FSites.Tables(0).Rows(I).Item("xIO"))) = "" Then _Impresora = Mensaje(Name, 16)
            If Trim(Validar(FSites.Tables(0).Rows(I).Item("xIO"))) = "S" Then _Impresora = Mensaje(Name, 17)
            If Trim(Validar(FSites.Tables(0).Rows(I).Item("xIO"))) = "E" Then _Impresora = Mensaje(Name, 18)
            Texto = New iTextSharp.text.Phrase(12, _Impresora, myfont9)
            ct.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(6), Imprimir.PageSize.Height - Posicion_Linea, 15, 3)
            ct.AddText(Texto) : ct.Go()

            ' The Valor result is formatted with "#", so 12 prints as "12" and 0 prints as an
            ' empty string.
            Texto = New iTextSharp.text.Phrase(12, Format(Valor(Validar(FSites.Tables(0).Rows(I).Item("xZone"))), "#"), myfont9)
            ct.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(7), Imprimir.PageSize.Height - Posicion_Linea, 15, 3)
            ct.AddText(Texto) : ct.Go()

        Next

        ' The connection and the document are closed before the viewer is started, so the file is
        ' complete when it opens.
        Db.Close()
        Barra1.Visible = False
        Imprimir.Close()

        ' Process.Start on a file path opens the file in the program associated with its
        ' extension.
        Dim Proceso1 As New Process
        With Proceso1
            .StartInfo.FileName = NombreArchivo
            .Start()
        End With
        Exit Sub

' Reached on any error after On Error. It re-enables the buttons, reports Err.Number and the
' description, closes Db and hides the bar. The document is closed only when a writer was created.
Salida:
        Habilitar_Botones()
        MsgBox("Process 1: " & Err.Number & " - " & Err.Description, MsgBoxStyle.Critical, Name)
        Db.Close()
        Barra1.Visible = False
        If Not writer Is Nothing Then
            Imprimir.Close()
            writer = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Writes a fixed-width text file, named with the same timestamp scheme as the PDF, with one
    ''' header line of titles and one line per record, then opens it. Each field is padded with
    ''' spaces and cut to its width of 5, 40, 10, 10, 10, 15 or 25 characters, so the zone always
    ''' starts at character 116. For example, door "12" becomes "12   ", and a 50-character
    ''' description keeps only its first 40.
    ''' </summary>
    Private Sub Crear_Txt()

        On Error GoTo Salida

        Dim NombreArchivo As String
        NombreArchivo = UNIDAD_WINDOWS & ":\" & "LANRAREX\Temp\F" & Format(Now, "yyyyMMddHHmmss") & ".txt"
        ' File number 1 is used for every write below and is closed on both the normal path and
        ' the error path.
        FileOpen(1, NombreArchivo, OpenMode.Output)

        Dim Titulillo As String
        Titulillo = Mensaje(Name, 4)
        If Mid(Titulillo, Len(Titulillo), 1) = ":" Then Titulillo = Mid(Titulillo, 1, Len(Titulillo) - 1)
        ' Print writes without ending the line. The PrintLine for the last title ends the header
        ' line.
        Print(1, Mid(Titulillo & Space(5), 1, 5))
        Titulillo = Mensaje(Name, 5)
        If Mid(Titulillo, Len(Titulillo), 1) = ":" Then Titulillo = Mid(Titulillo, 1, Len(Titulillo) - 1)
        Print(1, Mid(Titulillo & Space(40), 1, 40))
        Titulillo = Mensaje(Name, 19)
        If Mid(Titulillo, Len(Titulillo), 1) = ":" Then Titulillo = Mid(Titulillo, 1, Len(Titulillo) - 1)
        Print(1, Mid(Titulillo & Space(10), 1, 10))

        Titulillo = Mensaje(Name, 20)
        If Mid(Titulillo, Len(Titulillo), 1) = ":" Then Titulillo = Mid(Titulillo, 1, Len(Titulillo) - 1)
        Print(1, Mid(Titulillo & Space(10), 1, 10))

        Titulillo = Mensaje(Name, 7)
        If Mid(Titulillo, Len(Titulillo), 1) = ":" Then Titulillo = Mid(Titulillo, 1, Len(Titulillo) - 1)
        Print(1, Mid(Titulillo & Space(10), 1, 10))
        Titulillo = Mensaje(Name, 8)
        If Mid(Titulillo, Len(Titulillo), 1) = ":" Then Titulillo = Mid(Titulillo, 1, Len(Titulillo) - 1)
        Print(1, Mid(Titulillo & Space(15), 1, 15))
        Titulillo = Mensaje(Name, 9)
        If Mid(Titulillo, Len(Titulillo), 1) = ":" Then Titulillo = Mid(Titulillo, 1, Len(Titulillo) - 1)
        Print(1, Mid(Titulillo & Space(25), 1, 25))
        Titulillo = Cargar_Idioma("Ctrl008", "Label1(2)")
        If Mid(Titulillo, Len(Titulillo), 1) = ":" Then Titulillo = Mid(Titulillo, 1, Len(Titulillo) - 1)
        PrintLine(1, Mid(Titulillo & Space(10), 1, 10))

        ' The database is opened only after the header line is written. On an earlier failure,
        ' Salida's Close on the unopened connection has no effect.
        Db.Open()

        Criterio = "Select * from FDoor Where xSite = " & Valor(ComboSites.Text)
        If Valor(TextBox1.Text) <> 0 Then Criterio = Criterio & " and xDoor >= " & Valor(TextBox1.Text)
        If Valor(TextBox2.Text) <> 0 Then Criterio = Criterio & " and xDoor <= " & Valor(TextBox2.Text)
        Criterio = Criterio & " Order by xDoor"

        Da = New OleDb.OleDbDataAdapter(Criterio, Db)
        FSites.Clear()
        Da.SelectCommand.CommandText = Criterio
        Da.Fill(FSites)
        Barra1.Minimum = 0
        Barra1.Maximum = FSites.Tables(0).Rows.Count
        Barra1.Value = 0
        Barra1.Visible = True


        For I = 0 To FSites.Tables(0).Rows.Count - 1

            Barra1.Value += 1

            ' Record fields use the same widths as their titles, so the columns stay aligned under
            ' the header.
            Print(1, Mid(Trim(Validar(FSites.Tables(0).Rows(I).Item("xDoor"))) & Space(5), 1, 5))
            Print(1, Mid(Trim(Validar(FSites.Tables(0).Rows(I).Item("xDescription"))) & Space(40), 1, 40))
            Print(1, Mid(Trim(Validar(FSites.Tables(0).Rows(I).Item("xWriter"))) & Space(10), 1, 10))
            Print(1, Mid(Trim(Validar(FSites.Tables(0).Rows(I).Item("xCameraNb"))) & Space(10), 1, 10))
            Titulillo = ""
            If Trim(Validar(FSites.Tables(0).Rows(I).Item("xType"))) = "000" Then Titulillo = Mensaje(Name, 13)
            If Trim(Validar(FSites.Tables(0).Rows(I).Item("xType"))) = "001" Then Titulillo = Mensaje(Name, 10)
            If Trim(Validar(FSites.Tables(0).Rows(I).Item("xType"))) = "010" Then Titulillo = Mensaje(Name, 11)
            If Trim(Validar(FSites.Tables(0).Rows(I).Item("xType"))) = "011" Then Titulillo = Mensaje(Name, 12)
            Print(1, Mid(Titulillo & Space(10), 1, 10))
            Titulillo = ""
            If Mid(Trim(Validar(FSites.Tables(0).Rows(I).Item("xProtection"))), 1, 1) = "0" Then Titulillo = Mensaje(Name, 14) Else Titulillo = Mensaje(Name, 15)
            Print(1, Mid(Titulillo & Space(15), 1, 15))
            Titulillo = ""
            If Trim(Validar(FSites.Tables(0).Rows(I).Item("xIO"))) = "" Then Titulillo = Mensaje(Name, 16)
            If Trim(Validar(FSites.Tables(0).Rows(I).Item("xIO"))) = "S" Then Titulillo = Mensaje(Name, 17)
            If Trim(Validar(FSites.Tables(0).Rows(I).Item("xIO"))) = "E" Then Titulillo = Mensaje(Name, 18)
            Print(1, Mid(Titulillo & Space(25), 1, 25))
            ' PrintLine writes the zone and ends the record line. The zone goes through Valor and
            ' "#", so 0 becomes an empty string.
            PrintLine(1, Format(Valor(Validar(FSites.Tables(0).Rows(I).Item("xZone"))), "#"))

        Next

        FileClose(1)
        Db.Close()
        Barra1.Visible = False

        Dim Proceso1 As New Process
        With Proceso1
            .StartInfo.FileName = NombreArchivo
            .Start()
        End With
        Exit Sub
Salida:

        ' Releases file 1 so that a partly written file is not left open after the error.
        FileClose(1)
        Habilitar_Botones()
        MsgBox("Process 1: " & Err.Number & " - " & Err.Description, MsgBoxStyle.Critical, Name)
        Db.Close()
        Barra1.Visible = False

    End Sub

    ''' <summary>
    ''' Builds an XmlDocument whose root and per-record element names come from Cargar_Idioma text,
    ''' so that text must be a valid XML name or CreateElement raises an error that Salida handles.
    ''' Each record becomes an element named that text plus "_Id", with an attribute of the same
    ''' base name holding the trimmed xDoor, and one child element per column named after the
    ''' column. The result is saved under the fixed name Fichero.xml, replacing the previous export,
    ''' and then opened.
    ''' </summary>
    Private Sub Crear_Xml()
        Dim Root As System.Xml.XmlNode
        Dim XmlNode2 As System.Xml.XmlNode
        Dim Atribute As System.Xml.XmlAttribute
        Dim XmlDoc As New System.Xml.XmlDocument
        On Error GoTo Salida

        Db.Open()

        Criterio = "Select * from FDoor Where xSite = " & Valor(ComboSites.Text)
        If Valor(TextBox1.Text) <> 0 Then Criterio = Criterio & " and xDoor >= " & Valor(TextBox1.Text)
        If Valor(TextBox2.Text) <> 0 Then Criterio = Criterio & " and xDoor <= " & Valor(TextBox2.Text)

        Criterio = Criterio & " Order by xDoor"
        Da = New OleDb.OleDbDataAdapter(Criterio, Db)
        FSites.Clear()
        Da.SelectCommand.CommandText = Criterio
        Da.Fill(FSites)

        Root = XmlDoc.CreateElement(Cargar_Idioma("Ctrl001", "MIP"))

        ' Root holds the document element only until this append. The variable is then reused for
        ' child elements, which is why records are attached through XmlDoc.DocumentElement.
        XmlDoc.AppendChild(Root)
        Barra1.Minimum = 0
        Barra1.Maximum = FSites.Tables(0).Rows.Count
        Barra1.Value = 0
        Barra1.Visible = True

        For I = 0 To FSites.Tables(0).Rows.Count - 1
            Barra1.Value += 1

            ' One element per record. Its field elements are appended to it below.
            XmlNode2 = XmlDoc.CreateElement(Cargar_Idioma("Ctrl001", "MIP") & "_Id")
            Atribute = XmlDoc.CreateAttribute(Cargar_Idioma("Ctrl001", "MIP"))
            Atribute.InnerText = Trim(Validar(FSites.Tables(0).Rows(I).Item("xDoor")))
            XmlNode2.Attributes.Append(Atribute)
            XmlDoc.DocumentElement.AppendChild(XmlNode2)

            Root = XmlDoc.CreateElement("xDescription")
            Root.InnerText = Trim(Validar(FSites.Tables(0).Rows(I).Item("xDescription")))
            XmlNode2.AppendChild(Root)

            Root = XmlDoc.CreateElement("xWriter")
            Root.InnerText = Trim(Validar(FSites.Tables(0).Rows(I).Item("xWriter")))
            XmlNode2.AppendChild(Root)


            Root = XmlDoc.CreateElement("xCameraNb")
            Root.InnerText = Trim(Validar(FSites.Tables(0).Rows(I).Item("xCameraNb")))
            XmlNode2.AppendChild(Root)


            Dim _Impresora As String
            _Impresora = ""
            ' Uses the same code-to-message mapping as the other exporters.
            If Trim(Validar(FSites.Tables(0).Rows(I).Item("xType"))) = "000" Then _Impresora = Mensaje(Name, 13)
            If Trim(Validar(FSites.Tables(0).Rows(I).Item("xType"))) = "001" Then _Impresora = Mensaje(Name, 10)
            If Trim(Validar(FSites.Tables(0).Rows(I).Item("xType"))) = "010" Then _Impresora = Mensaje(Name, 11)
            If Trim(Validar(FSites.Tables(0).Rows(I).Item("xType"))) = "011" Then _Impresora = Mensaje(Name, 12)
            Root = XmlDoc.CreateElement("xType")
            Root.InnerText = _Impresora
            XmlNode2.AppendChild(Root)

            _Impresora = ""
            If Mid(Trim(Validar(FSites.Tables(0).Rows(I).Item("xProtection"))), 1, 1) = "0" Then _Impresora = Mensaje(Name, 14) Else _Impresora = Mensaje(Name, 15)
            Root = XmlDoc.CreateElement("xProtection")
            Root.InnerText = _Impresora
            XmlNode2.AppendChild(Root)

            _Impresora = ""
            If Trim(Validar(FSites.Tables(0).Rows(I).Item("xIO"))) = "" Then _Impresora = Mensaje(Name, 16)
            If Trim(Validar(FSites.Tables(0).Rows(I).Item("xIO"))) = "S" Then _Impresora = Mensaje(Name, 17)
            If Trim(Validar(FSites.Tables(0).Rows(I).Item("xIO"))) = "E" Then _Impresora = Mensaje(Name, 18)
            Root = XmlDoc.CreateElement("xIO")
            Root.InnerText = _Impresora
            XmlNode2.AppendChild(Root)

            Root = XmlDoc.CreateElement("xZone")
            ' Unlike the PDF and text output, the zone is written as its trimmed raw value rather
            ' than through Valor and "#".
            Root.InnerText = Trim(Validar(FSites.Tables(0).Rows(I).Item("xZone")))
            XmlNode2.AppendChild(Root)

        Next

        ' Saved and opened under the same fixed path, so each XML export overwrites the previous
        ' one.
        XmlDoc.Save(UNIDAD_WINDOWS & ":\LANRAREX\Temp\Fichero.xml")

        Db.Close()
        Barra1.Visible = False

        Dim Proceso1 As New Process
        With Proceso1
            .StartInfo.FileName = UNIDAD_WINDOWS & ":\LANRAREX\Temp\Fichero.xml"
            .Start()
        End With
        Exit Sub

Salida:
        Habilitar_Botones()
        MsgBox("Process 1: " & Err.Number & " - " & Err.Description, MsgBoxStyle.Critical, Name)
        Db.Close()
        Barra1.Visible = False

    End Sub

    ''' <summary>
    ''' Drives a hidden Excel instance through interop. It adds a workbook, sets sheet 1 to Tahoma
    ''' 8, writes the title in A1, the bold column titles in row 3 across columns A to H, and the
    ''' records from row 6 down. It then autofits the columns, saves under the timestamped name,
    ''' quits Excel and opens the file.
    ''' </summary>
    Private Sub Crear_Xls()

        On Error GoTo Salida

        Dim Fichero As Excel.Application
        Dim Libro_Trabajo As Excel.Workbook
        Dim Hoja As Excel.Worksheet
        Dim NombreArchivo As String
        Dim Fila As Double

        NombreArchivo = UNIDAD_WINDOWS & ":\LANRAREX\Temp\F" & Format(Now, "yyyyMMddHHmmss") & ".xls"

        Db.Open()

        Fichero = New Excel.Application
        Fichero.Visible = False
        Libro_Trabajo = Fichero.Workbooks.Add
        Hoja = Libro_Trabajo.Worksheets(1)
        Hoja.Visible = Excel.XlSheetVisibility.xlSheetVisible
        Hoja.Activate()
        Hoja.Cells.Font.Name = "Tahoma"
        Hoja.Cells.Font.Size = 8
        Hoja.Cells.Font.Bold = False

        Criterio = "Select * from FDoor Where xSite = " & Valor(ComboSites.Text)
        If Valor(TextBox1.Text) <> 0 Then Criterio = Criterio & " and xDoor >= " & Valor(TextBox1.Text)
        If Valor(TextBox2.Text) <> 0 Then Criterio = Criterio & " and xDoor <= " & Valor(TextBox2.Text)

        Criterio = Criterio & " Order by xDoor"

        Da = New OleDb.OleDbDataAdapter(Criterio, Db)
        FSites.Clear()
        Da.SelectCommand.CommandText = Criterio
        Da.Fill(FSites)

        Barra1.Minimum = 0
        Barra1.Maximum = FSites.Tables(0).Rows.Count
        Barra1.Value = 0
        Barra1.Visible = True

        ' The title cell gets its own bold 10-point font, overriding the sheet-wide Tahoma 8.
        Hoja.Range("A1").Value = Mensaje(Name, 1)
        Hoja.Range("A1").Font.Bold = True
        Hoja.Range("A1").Font.Size = 10
        Fila = 3
        Dim Titulillo As String
        Titulillo = Mensaje(Name, 4)
        If Mid(Titulillo, Len(Titulillo), 1) = ":" Then Titulillo = Mid(Titulillo, 1, Len(Titulillo) - 1)
        Hoja.Range("A" & Fila).Value = Titulillo
        Titulillo = Mensaje(Name, 5)
        If Mid(Titulillo, Len(Titulillo), 1) = ":" Then Titulillo = Mid(Titulillo, 1, Len(Titulillo) - 1)
        Hoja.Range("B" & Fila).Value = Titulillo
        Titulillo = Mensaje(Name, 19)
        If Mid(Titulillo, Len(Titulillo), 1) = ":" Then Titulillo = Mid(Titulillo, 1, Len(Titulillo) - 1)
        Hoja.Range("C" & Fila).Value = Titulillo

        Titulillo = Mensaje(Name, 20)
        If Mid(Titulillo, Len(Titulillo), 1) = ":" Then Titulillo = Mid(Titulillo, 1, Len(Titulillo) - 1)
        Hoja.Range("D" & Fila).Value = Titulillo

        Titulillo = Mensaje(Name, 7)
        If Mid(Titulillo, Len(Titulillo), 1) = ":" Then Titulillo = Mid(Titulillo, 1, Len(Titulillo) - 1)
        Hoja.Range("E" & Fila).Value = Titulillo
        Titulillo = Mensaje(Name, 8)
        If Mid(Titulillo, Len(Titulillo), 1) = ":" Then Titulillo = Mid(Titulillo, 1, Len(Titulillo) - 1)
        Hoja.Range("F" & Fila).Value = Titulillo
        Titulillo = Mensaje(Name, 9)
        If Mid(Titulillo, Len(Titulillo), 1) = ":" Then Titulillo = Mid(Titulillo, 1, Len(Titulillo) - 1)
        Hoja.Range("G" & Fila).Value = Titulillo
        Titulillo = Cargar_Idioma("Ctrl008", "Label1(2)")
        If Mid(Titulillo, Len(Titulillo), 1) = ":" Then Titulillo = Mid(Titulillo, 1, Len(Titulillo) - 1)
        Hoja.Range("H" & Fila).Value = Titulillo

        ' The range "A3:H3" covers all eight titles.
        Hoja.Range("A" & Fila & ":H" & Fila).Font.Bold = True

        ' Set to 5 and incremented before each write, so the first record goes to row 6 and rows 4
        ' and 5 stay empty.
        Fila = 5
        For I = 0 To FSites.Tables(0).Rows.Count - 1
            Barra1.Value += 1
            Fila += 1

            Hoja.Range("A" & Fila).Value = Trim(Validar(FSites.Tables(0).Rows(I).Item("xDoor")))
            Hoja.Range("B" & Fila).Value = Trim(Validar(FSites.Tables(0).Rows(I).Item("xDescription")))
            Hoja.Range("C" & Fila).Value = Trim(Validar(FSites.Tables(0).Rows(I).Item("xWriter")))
            Hoja.Range("D" & Fila).Value = Trim(Validar(FSites.Tables(0).Rows(I).Item("xCameraNb")))
            Titulillo = ""
            If Trim(Validar(FSites.Tables(0).Rows(I).Item("xType"))) = "000" Then Titulillo = Mensaje(Name, 13)
            If Trim(Validar(FSites.Tables(0).Rows(I).Item("xType"))) = "001" Then Titulillo = Mensaje(Name, 10)
            If Trim(Validar(FSites.Tables(0).Rows(I).Item("xType"))) = "010" Then Titulillo = Mensaje(Name, 11)
            If Trim(Validar(FSites.Tables(0).Rows(I).Item("xType"))) = "011" Then Titulillo = Mensaje(Name, 12)
            Hoja.Range("E" & Fila).Value = Titulillo

            Titulillo = ""
            If Mid(Trim(Validar(FSites.Tables(0).Rows(I).Item("xProtection"))), 1, 1) = "0" Then Titulillo = Mensaje(Name, 14) Else Titulillo = Mensaje(Name, 15)
            Hoja.Range("F" & Fila).Value = Titulillo

            Titulillo = ""
            If Trim(Validar(FSites.Tables(0).Rows(I).Item("xIO"))) = "" Then Titulillo = Mensaje(Name, 16)
            If Trim(Validar(FSites.Tables(0).Rows(I).Item("xIO"))) = "S" Then Titulillo = Mensaje(Name, 17)
            If Trim(Validar(FSites.Tables(0).Rows(I).Item("xIO"))) = "E" Then Titulillo = Mensaje(Name, 18)
            Hoja.Range("G" & Fila).Value = Titulillo
            ' The zone is written as trimmed raw text, not through Valor and "#" as in the PDF and
            ' text output.
            Hoja.Range("H" & Fila).Value = Trim(Validar(FSites.Tables(0).Rows(I).Item("xZone")))

        Next

        Db.Close()
        ' AutoFit runs after all values are in place, so the column widths fit the longest cell.
        Hoja.Columns.AutoFit()
        Libro_Trabajo.SaveAs(NombreArchivo)
        ' Quits after SaveAs so the hidden instance does not keep running. The saved file is then
        ' opened in a separate process.
        If Not Fichero Is Nothing Then
            Fichero.Quit()
            Fichero = Nothing
        End If
        Barra1.Visible = False

        Dim Proceso1 As New Process
        With Proceso1
            .StartInfo.FileName = NombreArchivo
            .Start()
        End With
        Exit Sub

Salida:
        Habilitar_Botones()
        MsgBox("Process 1: " & Err.Number & " - " & Err.Description, MsgBoxStyle.Critical, Name)
        Barra1.Visible = False
        Db.Close()
        If Not Fichero Is Nothing Then
            ' Alerts are turned off before Quit so that the unsaved workbook does not raise a save
            ' prompt in the hidden instance.
            Fichero.DisplayAlerts = False
            Fichero.Quit()
            Fichero = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Both buttons are switched together, matching DesHabilitar_Botones.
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
    ''' Enter moves the focus from the first bound to the second, and then to the accept button, so
    ''' the range can be entered without the mouse.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                TextBox2.Focus()
        End Select
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                Command1.Focus()
        End Select
    End Sub

End Class
