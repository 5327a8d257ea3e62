' Exports visit records from the FVisitEx table to a PDF, text, XML or Excel file in the LANRAREX
' Temp folder on drive UNIDAD_WINDOWS, optionally limited to one site, and then opens that file
' with its associated program. On load, the form fills the format combo and the site list. The
' accept button disables both buttons, and Imprimir_Datos picks an exporter from the format text.
' Each exporter builds the same query (rows whose two dates are valid, sorted by site and then
' user), fills the shared FVisit dataset through the shared Db connection and advances Barra1 once
' per row. The PDF path shares line position, counters and the content byte object with Cabecera,
' which draws each page's frame and headings.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.IO
Imports System.Diagnostics
Imports System
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.html
Imports System.Xml

Friend Class Ctrl044
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Single shared form returned by DefInstance; it is replaced with a new one once the stored
    ''' form has been disposed.
    ''' </summary>
    Private Shared m_vb6FormDefInstance As Ctrl044
    ''' <summary>
    ''' True only while DefInstance is running the constructor of a new form.
    ''' </summary>
    Private Shared m_InitializingDefInstance As Boolean

	''' <summary>
	''' One connection serves all four exporters. Each opens it before querying and closes it on
	''' success and in its error handler. It must be closed between exports, because
	''' OleDbConnection.Open throws on a connection that is already open.
	''' </summary>
	Private Db As New OleDb.OleDbConnection(CONEXIONMDB)
	Private Fila As Integer
	''' <summary>
	''' Da and FVisit are reused by every export. FVisit is cleared before each Fill so rows from an
	''' earlier export do not pile up.
	''' </summary>
	Private Da As New OleDb.OleDbDataAdapter
	Private FVisit As New DataSet
	Private Criterio As String
	''' <summary>
	''' Loop index shared by the exporters. Cabecera and Cargar_Sitios declare their own local I, so
	''' calling Cabecera inside the PDF loop leaves the loop position untouched.
	''' </summary>
	Private I As Integer
  ''' <summary>
  ''' MARGEN_DERECHO and MARGEN_INFERIOR are the fixed x and bottom y passed to every
  ''' SetSimpleColumn call. The other corner of each column box comes from the text's x position and
  ''' the current line.
  ''' </summary>
  Private MARGEN_DERECHO As Double = 700
  Private MARGEN_INFERIOR As Double = 40
  Private INTERLINEADO As Double = 80
    ''' <summary>
    ''' Distance in points from the page top to the current PDF text line. Cabecera sets it and the
    ''' data loop moves it down 15 per printed line.
    ''' </summary>
    Private Posicion_Linea As Double
    ''' <summary>
    ''' X positions of the PDF columns, filled by Cabecera. Indexes 0-4 are the left half and 5-9
    ''' the right half; Crear_Pdf reaches the right half by adding Src = 5.
    ''' </summary>
    Private Columnas(13) As Double
    Private myfont10 As New iTextSharp.text.Font(FontFactory.GetFont("Tahoma", 10, vbNormal))
    Private myfont9 As New iTextSharp.text.Font(FontFactory.GetFont("Tahoma", 9, vbNormal))
    Private myfont8 As New iTextSharp.text.Font(FontFactory.GetFont("Tahoma", 8, vbNormal))
    Private myfont10B As New iTextSharp.text.Font(FontFactory.GetFont("Tahoma", 10, iTextSharp.text.Font.BOLD))
    Private myfont9B As New iTextSharp.text.Font(FontFactory.GetFont("Tahoma", 9, iTextSharp.text.Font.BOLD))
    Private myfont8B As New iTextSharp.text.Font(FontFactory.GetFont("Tahoma", 8, iTextSharp.text.Font.BOLD))
    ''' <summary>
    ''' Page number printed in each header. Crear_Pdf resets it to 0 and Cabecera increments it.
    ''' </summary>
    Private Contador_Paginas As Double
    ''' <summary>
    ''' Number of data lines on the current PDF page, checked against 45 to force a page break.
    ''' </summary>
    Private Contador_Lineas As Double
    Private Texto As New iTextSharp.text.Phrase
    ''' <summary>
    ''' Content layer of the current PDF. Crear_Pdf assigns it after Document.Open, and Cabecera and
    ''' the row loop draw into it.
    ''' </summary>
    Private cb As PdfContentByte

    Public Shared Property DefInstance() As Ctrl044
        Get
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New Ctrl044()
                m_InitializingDefInstance = False
            End If
            DefInstance = m_vb6FormDefInstance
        End Get
        Set(ByVal Value As Ctrl044)
            m_vb6FormDefInstance = Value
        End Set
    End Property

    Private Sub Ctrl044_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        ' Caption and tooltips come from Cargar_Idioma keyed by the form name; the menu captions
        ' are borrowed from Ctrl001.
        Me.Text = Cargar_Idioma(Me.Name, Me.Name)
        ToolTip1.SetToolTip(Me.Command1, Cargar_Idioma(Me.Name, "Command1"))
        ToolTip1.SetToolTip(Me.Command2, Cargar_Idioma(Me.Name, "Command2"))

        Label1.Text = Cargar_Idioma(Me.Name, "label2(0)")
        ' Label4 holds the site label text, which Cabecera reuses in each PDF page heading.
        Label4.Text = Mensaje("Ctrl063", 21) & ":"

        Me.Barra1.Visible = False

        Salir.Text = Cargar_Idioma("Ctrl001", "MAS")
        Archivo.Text = Cargar_Idioma("Ctrl001", "MA")

        ' The first item is localized text that Imprimir_Datos treats as PDF by exact match.
        ' Selecting index 0 makes PDF the default format.
        ComboBox1.Items.Clear()
        ComboBox1.Items.Add(Mensaje(Name, 101))
        ComboBox1.Items.Add(".xls")
        ComboBox1.Items.Add(".txt")
        ComboBox1.SelectedIndex = 0

        Cargar_Sitios()

    End Sub

    ''' <summary>
    ''' The buttons stay disabled while the export runs so it cannot be started twice or the form
    ''' closed midway. The exporters trap their own errors, so control always returns here to
    ''' re-enable them.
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

    Private Sub Imprimir_Datos()

        ' The tests are independent, case-insensitive pattern matches on the combo text. For
        ' example, ".xls" becomes ".XLS" and matches only "*XLS*". The first list item is
        ' recognized by equality with Mensaje 101 rather than by a pattern.
        If UCase(ComboBox1.Text) Like "*PDF*" Or ComboBox1.Text = Mensaje(Me.Name, 101) Then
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
    ''' Starts a PDF page for site Sitio. It draws the frames, counts the page, prints the title,
    ''' timestamp, page number and site line with the site's name, and prints column headings for
    ''' both halves. It ends with Posicion_Linea at 110 and Contador_Lineas at 0, ready for the
    ''' first data line.
    ''' </summary>
    Private Sub Cabecera(ByVal writer As PdfWriter, ByVal Document As iTextSharp.text.Document, ByVal Sitio As Double)

        Dim SQL As String
        Dim Columna As ColumnText = New ColumnText(cb)
        Dim Conexion As New OleDb.OleDbConnection(CONEXIONMDB)
        Dim DaSql As New OleDb.OleDbDataAdapter
        Dim Dt As DataSet = New DataSet

        ' Frames relative to the page height: a title box from Height-20 to Height-75, a heading
        ' strip from Height-85 to Height-105 and a body from Height-105 down to Height-785. The
        ' fourth rectangle, 275 wide from x=25, splits the heading strip and body at x=300 into
        ' the two halves used by Columnas 0-4 and 5-9.
        cb.Rectangle(25, Document.PageSize.Height - 20, 550, -55)
        cb.Stroke()
        cb.Rectangle(25, Document.PageSize.Height - 85, 550, -20)
        cb.Stroke()
        cb.Rectangle(25, Document.PageSize.Height - 105, 550, -680)
        cb.Stroke()
        cb.Rectangle(25, Document.PageSize.Height - 85, 275, -700)
        ' Line width is applied when the path is stroked, so the thinner line affects this last
        ' rectangle and any later strokes in the page content.
        cb.SetLineWidth(0.5)
        cb.Stroke()

        ' Incremented before printing, so the first page shows 1.
        Contador_Paginas += 1

        ' Vertical positions for this method: the title row is at 30, the site row at 50, the
        ' headings at 100, and the position is left at 110. Data lines then fall at 125, 140 and
        ' so on.
        Posicion_Linea = 30

        Texto = New iTextSharp.text.Phrase(12, Mensaje(Me.Name, 1), myfont10B)
        ' SetSimpleColumn builds a box between x=30 and MARGEN_DERECHO and from the current line
        ' down to MARGEN_INFERIOR, with leading 20 and alignment 3. Text therefore starts at the
        ' left x of the box, and Go renders the phrase into cb.
        Columna.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, _
        30, _
        Document.PageSize.Height - Posicion_Linea, 20, 3)
        Columna.AddText(Texto)
        Columna.Go()

        Texto = New iTextSharp.text.Phrase(12, Format(Now, "dd/MM/yyyy HH:mm:ss"), myfont8)
        Columna.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, _
        400, _
        Document.PageSize.Height - Posicion_Linea, 20, 3)
        Columna.AddText(Texto)
        Columna.Go()

        ' "##0" prints the page counter without leading zeros or decimals, for example "Page-label
        ' 3".
        Texto = New iTextSharp.text.Phrase(12, Mensaje(Me.Name, 6) & " " & Format(Contador_Paginas, "##0"), myfont8)
        Columna.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, _
        520, _
        Document.PageSize.Height - Posicion_Linea, 20, 3)
        Columna.AddText(Texto)
        Columna.Go()


        Dim I As Integer
        Dim Site As String = ""
        Conexion.Open()
        ' Looks up the site's name with a private connection, separate from Db. If no FSites row
        ' matches, Site stays empty and only the number is shown.
        SQL = "Select * from FSites Where xSite = " & Sitio
        DaSql = New OleDb.OleDbDataAdapter(SQL, Conexion)
        Dt.Clear()
        DaSql.SelectCommand.CommandText = SQL
        DaSql.Fill(Dt)
        If Dt.Tables(0).Rows.Count <> 0 Then
            Site = Trim(Validar(Dt.Tables(0).Rows(I).Item("xName")))
        End If
        Conexion.Close()


        Posicion_Linea += 20
        Texto = New iTextSharp.text.Phrase(12, Me.Label4.Text & " " & Sitio & " " & Site, myfont10B)
        Columna.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, _
        30, _
        Document.PageSize.Height - Posicion_Linea, 20, 3)
        Columna.AddText(Texto)
        Columna.Go()

        ' Each pair of half-column sets is laid out as user, first date, first hour, second date
        ' and second hour.
        Columnas(0) = 50
        Columnas(1) = 90
        Columnas(2) = 140
        Columnas(3) = 200
        Columnas(4) = 260
        Columnas(5) = 325
        Columnas(6) = 365
        Columnas(7) = 415
        Columnas(8) = 465
        Columnas(9) = 515

        Posicion_Linea += 50

        ' The heading labels 9, 10 and 13 are followed by 10 and 13 again, once for each half.
        ' This matches the user, date/hour and date/hour values that Crear_Pdf writes below them.
        Texto = New iTextSharp.text.Phrase(12, Mensaje(Me.Name, 9), myfont9B)
        Columna.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, _
        Columnas(0),
        Document.PageSize.Height - Posicion_Linea, 20, 3)
        Columna.AddText(Texto)
        Columna.Go()
        Texto = New iTextSharp.text.Phrase(12, Mensaje(Me.Name, 10), myfont9B)
        Columna.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, _
        Columnas(1),
        Document.PageSize.Height - Posicion_Linea, 20, 3)
        Columna.AddText(Texto)
        Columna.Go()
        Texto = New iTextSharp.text.Phrase(12, Mensaje(Me.Name, 13), myfont9B)
        Columna.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, _
        Columnas(2),
        Document.PageSize.Height - Posicion_Linea, 20, 3)
        Columna.AddText(Texto)
        Columna.Go()

        Texto = New iTextSharp.text.Phrase(12, Mensaje(Me.Name, 10), myfont9B)
        Columna.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, _
        Columnas(3),
        Document.PageSize.Height - Posicion_Linea, 20, 3)
        Columna.AddText(Texto)
        Columna.Go()
        Texto = New iTextSharp.text.Phrase(12, Mensaje(Me.Name, 13), myfont9B)
        Columna.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, _
        Columnas(4),
        Document.PageSize.Height - Posicion_Linea, 20, 3)
        Columna.AddText(Texto)
        Columna.Go()

        Texto = New iTextSharp.text.Phrase(12, Mensaje(Me.Name, 9), myfont9B)
        Columna.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, _
        Columnas(5),
        Document.PageSize.Height - Posicion_Linea, 20, 3)
        Columna.AddText(Texto)
        Columna.Go()
        Texto = New iTextSharp.text.Phrase(12, Mensaje(Me.Name, 10), myfont9B)
        Columna.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, _
        Columnas(6),
        Document.PageSize.Height - Posicion_Linea, 20, 3)
        Columna.AddText(Texto)
        Columna.Go()
        Texto = New iTextSharp.text.Phrase(12, Mensaje(Me.Name, 13), myfont9B)
        Columna.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, _
        Columnas(7),
        Document.PageSize.Height - Posicion_Linea, 20, 3)
        Columna.AddText(Texto)
        Columna.Go()

        Texto = New iTextSharp.text.Phrase(12, Mensaje(Me.Name, 10), myfont9B)
        Columna.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, _
        Columnas(8),
        Document.PageSize.Height - Posicion_Linea, 20, 3)
        Columna.AddText(Texto)
        Columna.Go()
        Texto = New iTextSharp.text.Phrase(12, Mensaje(Me.Name, 13), myfont9B)
        Columna.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, _
        Columnas(9),
        Document.PageSize.Height - Posicion_Linea, 20, 3)
        Columna.AddText(Texto)
        Columna.Go()

        Contador_Lineas = 0
        ' Leaves a 10-point gap under the headings; the first data row adds 15 more and lands at
        ' 125.
        Posicion_Linea += 10

    End Sub

    ''' <summary>
    ''' Writes two visit records per printed line, left half then right half. It starts a new page
    ''' with headings whenever the site changes or after 45 lines, and then opens the finished file.
    ''' </summary>
    Private Sub Crear_Pdf()

        Dim Nombre_Fichero As String
        Dim Document As Document
        Dim writer As PdfWriter
        ' 999999 is a sentinel meaning no page header has been drawn yet.
        Dim Sitio As Double = 999999

        Dim Columna As ColumnText
        Dim Contador As Integer

        ' The timestamp is precise to the second, so two exports started in the same second target
        ' the same name, and FileMode.Create overwrites the earlier file.
        Nombre_Fichero = UNIDAD_WINDOWS & ":\LANRAREX\Temp\F" & Format(Now, "yyyyMMddHHmmss") & ".pdf"

        On Error GoTo Wto_Error

        Db.Open()

        Document = New Document(iTextSharp.text.PageSize.A4)
        Document.PageSize.Rotate()
        Document.AddAuthor("Jalnotor+Net")
        Document.AddCreator("Jalnotor+Net")
        Document.AddCreationDate()
        Document.AddTitle(Mensaje(Me.Name, 1))
        Document.AddSubject("")


        writer = PdfWriter.GetInstance(Document, New FileStream(Nombre_Fichero, FileMode.Create))
        writer.ViewerPreferences = PdfWriter.PageLayoutSinglePage

        Document.Open()
        ' cb must be assigned here, after Document.Open and before the first Cabecera call,
        ' because Cabecera draws through it.
        cb = writer.DirectContent

        ' Resets page numbering for each export, since the counter is a form field.
        Contador_Paginas = 0

        Dim Hay As Boolean
        Hay = False

        Criterio = "Select * from FVisitEx Where Isdate(XDate1) and Isdate(xDate2) "
        ' The site filter is added only when Valor of the selected site text is nonzero; otherwise
        ' all sites are listed.
        If Valor(Me.ComboSites.Text) <> 0 Then
            Criterio = Criterio & " and xSite = " & Valor(Me.ComboSites.Text)
        End If
        Criterio = Criterio & " Order by xSite, xUsr"

        Da = New OleDb.OleDbDataAdapter(Criterio, Db)

        FVisit.Clear()
        Da.SelectCommand.CommandText = Criterio
        Da.Fill(FVisit)

        Barra1.Minimum = 0
        ' The bar's maximum equals the row count and each row adds one, so the bar ends full. With
        ' zero rows the loop never runs.
        Barra1.Maximum = FVisit.Tables(0).Rows.Count
        Barra1.Value = 0
        Barra1.Visible = True

        Contador = 0

        For I = 0 To FVisit.Tables(0).Rows.Count - 1
            Hay = True

            Barra1.Value = Barra1.Value + 1

            ' On the first row, draws the header for that row's site.
            If Sitio = 999999 Then
                Sitio = Valor(Validar(FVisit.Tables(0).Rows(I).Item("xSite")))
                Cabecera(writer, Document, Sitio)
            End If

            ' A different site from the previous row starts a new page with its own header and
            ' restarts the half-line alternation.
            If Sitio <> Valor(Validar(FVisit.Tables(0).Rows(I).Item("xSite"))) Then
                Document.NewPage()
                Cabecera(writer, Document, Valor(Validar(FVisit.Tables(0).Rows(I).Item("xSite"))))
                ' Set to 1 here and then incremented to 2 for this row, so a page begun by a site
                ' change holds 44 lines before the overflow break. Pages begun by Cabecera's 0 or
                ' by the overflow reset hold 45.
                Contador_Lineas = 1
                Contador = 0
            End If

            Sitio = Valor(Validar(FVisit.Tables(0).Rows(I).Item("xSite")))

            Contador += 1
            If Contador > 2 Then
                Contador = 1
            End If

            Dim Src As Integer
            If Contador = 1 Then
                Contador_Lineas += 1
                ' 45 lines fit the frame: 110 + 45 × 15 = 785, the bottom of the body box at
                ' Height-785. After the break, Cabecera resets the position to 110, and the += 15
                ' below places this row at 125.
                If Contador_Lineas > 45 Then
                    Document.NewPage()
                    Cabecera(writer, Document, Valor(Validar(FVisit.Tables(0).Rows(I).Item("xSite"))))
                    Contador_Lineas = 1
                    Contador = 1
                End If
                ' Src shifts column indexes by 5 to reach the right-half positions in Columnas.
                Src = 0
                Posicion_Linea += 15
            Else
                Src = 5
            End If



            ' Each row gets a new ColumnText on the same content layer; it is reused for that
            ' row's six text pieces.
            Columna = New ColumnText(cb)

            Texto = New iTextSharp.text.Phrase(12, Trim(Validar(FVisit.Tables(0).Rows(I).Item("xUsr"))), myfont9)
            Columna.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, _
            Columnas(0 + Src),
            Document.PageSize.Height - Posicion_Linea, 15, 3)
            Columna.AddText(Texto)
            Columna.Go()

            Texto = New iTextSharp.text.Phrase(12, Format(FVisit.Tables(0).Rows(I).Item("xDate1"), "dd/MM/yy"), myfont9)
            Columna.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, _
            Columnas(1 + Src) + 5,
            Document.PageSize.Height - Posicion_Linea, 15, 3)
            Columna.AddText(Texto)
            Columna.Go()

            ' "00:00" is a numeric format with a literal colon, so a stored 930 prints as "09:30".
            Texto = New iTextSharp.text.Phrase(12, Format(FVisit.Tables(0).Rows(I).Item("xHour1"), "00:00"), myfont9)
            Columna.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, _
            Columnas(2 + Src) + 3, _
            Document.PageSize.Height - Posicion_Linea, 15, 3)
            Columna.AddText(Texto)
            Columna.Go()

            ' Mensaje 14 is placed 38 points right of the first hour, between the first and second
            ' date/time pairs.
            Texto = New iTextSharp.text.Phrase(12, Mensaje(Me.Name, 14), myfont9)
            Columna.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, _
            Columnas(2 + Src) + 38, _
            Document.PageSize.Height - Posicion_Linea, 15, 3)
            Columna.AddText(Texto)
            Columna.Go()

            Texto = New iTextSharp.text.Phrase(12, Format(FVisit.Tables(0).Rows(I).Item("xDate2"), "dd/MM/yy"), myfont9)
            Columna.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, _
            Columnas(3 + Src) + 5, _
            Document.PageSize.Height - Posicion_Linea, 15, 3)
            Columna.AddText(Texto)
            Columna.Go()

            Texto = New iTextSharp.text.Phrase(12, Format(FVisit.Tables(0).Rows(I).Item("xHour2"), "00:00"), myfont9)
            Columna.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, _
            Columnas(4 + Src) + 3, _
            Document.PageSize.Height - Posicion_Linea, 15, 3)
            Columna.AddText(Texto)
            Columna.Go()


        Next I

        ' With no rows no page exists yet. A header for site 0 gives the document one page,
        ' because iTextSharp refuses to close a document that has no pages.
        If Hay = False Then
            Cabecera(writer, Document, 0)
        End If


        Db.Close()
        Barra1.Visible = False
        ' Closing the document flushes and closes the file stream, which must happen before the
        ' file is opened below.
        Document.Close()

        ' Starting a process with a document path opens it in the program associated with its
        ' extension.
        Dim Proceso As New Process
        With Proceso
            .StartInfo.FileName = Nombre_Fichero
            .Start()
        End With
        Exit Sub

Wto_Error:

        Habilitar_Botones()
        MsgBox("Process 1: " & Err.Number & " - " & Err.Description, MsgBoxStyle.Critical, Me.Name)
        Db.Close()
        Barra1.Visible = False
        ' GoTo -1 clears the active error so that Resume Next can take effect inside the handler.
        ' Failures while closing the half-built document are then ignored.
        On Error GoTo -1
        On Error Resume Next
        ' writer is Nothing when the failure came before PdfWriter.GetInstance, so there is no
        ' document stream to close.
        If Not writer Is Nothing Then
            Document.Close()
            writer = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Writes the same data as fixed-width text. The columns are 8, 12, 10, 8, 12 and 10 characters
    ''' wide, there is one record per line, and a blank line separates sites.
    ''' </summary>
    Private Sub Crear_Txt()

        Dim Nombre_Fichero As String
        Dim Sitio As Double
        Dim Cadena As String
        Dim Abierto As Boolean
        Dim Contador As Integer

        On Error GoTo Wto_Error

        Nombre_Fichero = UNIDAD_WINDOWS & ":\LANRAREX\Temp\F" & Format(Now, "yyyyMMddHHmmss") & ".txt"
        ' Uses file number 1, which the error handler closes only when Abierto shows the file was
        ' opened.
        FileOpen(1, Nombre_Fichero, OpenMode.Output)
        Abierto = True

        ' Each label loses one trailing colon and is padded or cut to its column width. For
        ' example, "abc" becomes "abc" plus 5 spaces in the 8-wide column, and a 10-character
        ' label keeps its first 8.
        Cadena = Mensaje(Me.Name, 9)
        If Mid(Cadena, Len(Cadena), 1) = ":" Then
            Cadena = Mid(Cadena, 1, Len(Cadena) - 1)
        End If
        Print(1, Mid(Cadena & Space(8), 1, 8))

        Cadena = Mensaje(Me.Name, 10)
        If Mid(Cadena, Len(Cadena), 1) = ":" Then
            Cadena = Mid(Cadena, 1, Len(Cadena) - 1)
        End If
        Print(1, Mid(Cadena & Space(12), 1, 12))

        Cadena = Mensaje(Me.Name, 13)
        If Mid(Cadena, Len(Cadena), 1) = ":" Then
            Cadena = Mid(Cadena, 1, Len(Cadena) - 1)
        End If
        Print(1, Mid(Cadena & Space(10), 1, 10))

        ' An empty 8-wide heading sits above the Mensaje 14 separator column of the data rows.
        Print(1, Mid(Space(8), 1, 8))

        Cadena = Mensaje(Me.Name, 10)
        If Mid(Cadena, Len(Cadena), 1) = ":" Then
            Cadena = Mid(Cadena, 1, Len(Cadena) - 1)
        End If
        Print(1, Mid(Cadena & Space(12), 1, 12))

        Cadena = Mensaje(Me.Name, 13)
        If Mid(Cadena, Len(Cadena), 1) = ":" Then
            Cadena = Mid(Cadena, 1, Len(Cadena) - 1)
        End If
        ' PrintLine writes the last heading and ends the line; the earlier Print calls do not add
        ' line breaks.
        PrintLine(1, Mid(Cadena & Space(10), 1, 10))

        Db.Open()

        Criterio = "Select * from FVisitEx Where Isdate(XDate1) and Isdate(xDate2) "
        If Valor(Me.ComboSites.Text) <> 0 Then
            Criterio = Criterio & " and xSite = " & Valor(Me.ComboSites.Text)
        End If
        Criterio = Criterio & " Order by xSite, xUsr"


        Da = New OleDb.OleDbDataAdapter(Criterio, Db)

        FVisit.Clear()
        Da.SelectCommand.CommandText = Criterio
        Da.Fill(FVisit)

        Barra1.Minimum = 0
        Barra1.Maximum = FVisit.Tables(0).Rows.Count
        Barra1.Value = 0
        Barra1.Visible = True

        Contador = 0


        For I = 0 To FVisit.Tables(0).Rows.Count - 1

            Barra1.Value = Barra1.Value + 1


            If Sitio = 999999 Then
                Sitio = Valor(Validar(FVisit.Tables(0).Rows(I).Item("xSite")))
                PrintLine(1, "")
            End If

            ' A site different from the previous row inserts a blank line before the row.
            If Sitio <> Valor(Validar(FVisit.Tables(0).Rows(I).Item("xSite"))) Then
                PrintLine(1, "")
                Contador_Lineas = 1
                Contador = 0
            End If

            Sitio = Valor(Validar(FVisit.Tables(0).Rows(I).Item("xSite")))


            ' The six pieces use the heading widths 8, 12, 10, 8, 12 and 10, so values line up
            ' under their labels.
            Cadena = Trim(Validar(FVisit.Tables(0).Rows(I).Item("xUsr")))
            Print(1, Mid(Cadena & Space(8), 1, 8))

            Cadena = Format(FVisit.Tables(0).Rows(I).Item("xDate1"), "dd/MM/yy")
            Print(1, Mid(Cadena & Space(12), 1, 12))

            Cadena = Format(FVisit.Tables(0).Rows(I).Item("xHour1"), "00:00")
            Print(1, Mid(Cadena & Space(10), 1, 10))

            Cadena = Mensaje(Me.Name, 14)
            Print(1, Mid(Cadena & Space(8), 1, 8))

            Cadena = Format(FVisit.Tables(0).Rows(I).Item("xDate2"), "dd/MM/yy")
            Print(1, Mid(Cadena & Space(12), 1, 12))

            Cadena = Format(FVisit.Tables(0).Rows(I).Item("xHour2"), "00:00")
            PrintLine(1, Mid(Cadena & Space(10), 1, 10))

        Next I

        ' The file is closed before it is opened in the viewer so the viewer sees all the lines.
        FileClose(1)
        Abierto = False

        Db.Close()

        Barra1.Visible = False

        Dim Proceso As New Process
        With Proceso
            .StartInfo.FileName = Nombre_Fichero
            .Start()
        End With

        Exit Sub

Wto_Error:

        Habilitar_Botones()
        MsgBox("Process 1: " & Err.Number & " - " & Err.Description, MsgBoxStyle.Critical, Me.Name)
        Db.Close()
        Barra1.Visible = False
        If Abierto Then
            FileClose(1)
        End If

    End Sub

    ''' <summary>
    ''' Builds an XML document with one element per visit under a root named by the report title.
    ''' The user is an attribute, and the two dates and hours are child elements. The file is saved
    ''' to a fixed name and opened.
    ''' </summary>
    Private Sub Crear_Xml()

        Dim XmlG As New XmlDocument
        Dim Xa As XmlAttribute
        Dim xc As XmlNode
        Dim xc2 As XmlNode

        On Error GoTo Wto_Error


        Db.Open()

        Criterio = "Select * from FVisitEx Where Isdate(XDate1) and Isdate(xDate2) "
        If Valor(Me.ComboSites.Text) <> 0 Then
            Criterio = Criterio & " and xSite = " & Valor(Me.ComboSites.Text)
        End If
        Criterio = Criterio & " Order by xSite, xUsr"

        Da = New OleDb.OleDbDataAdapter(Criterio, Db)

        FVisit.Clear()
        Da.SelectCommand.CommandText = Criterio
        Da.Fill(FVisit)


        ' The element and attribute names come from localized text and must be valid XML names.
        ' Otherwise CreateElement or CreateAttribute throws and the handler reports it.
        xc = XmlG.CreateElement(Mensaje(Me.Name, 1))
        XmlG.AppendChild(xc)

        Barra1.Minimum = 0
        Barra1.Maximum = FVisit.Tables(0).Rows.Count
        Barra1.Value = 0
        Barra1.Visible = True

        For I = 0 To FVisit.Tables(0).Rows.Count - 1

            Barra1.Value = Barra1.Value + 1

            xc2 = XmlG.CreateElement(Mensaje(Me.Name, 1) & "_Id")
            Xa = XmlG.CreateAttribute(Mensaje(Me.Name, 9))
            Xa.InnerText = Trim(Validar(FVisit.Tables(0).Rows(I).Item("xusr")))
            xc2.Attributes.Append(Xa)
            XmlG.DocumentElement.AppendChild(xc2)

            xc = XmlG.CreateElement("Date1")
            xc.InnerText = Format(FVisit.Tables(0).Rows(I).Item("xDate1"), "dd/MM/yy")
            xc2.AppendChild(xc)

            xc = XmlG.CreateElement("Hour1")
            ' Hours pass through Validar and Valor before formatting, so the "00:00" numeric
            ' format receives a number.
            xc.InnerText = Format(Valor(Validar(FVisit.Tables(0).Rows(I).Item("xHour1"))), "00:00")
            xc2.AppendChild(xc)

            xc = XmlG.CreateElement("Date2")
            xc.InnerText = Format(FVisit.Tables(0).Rows(I).Item("xDate2"), "dd/MM/yy")
            xc2.AppendChild(xc)

            xc = XmlG.CreateElement("Hour2")
            xc.InnerText = Format(Valor(Validar(FVisit.Tables(0).Rows(I).Item("xHour2"))), "00:00")
            xc2.AppendChild(xc)


        Next I

        ' Each export overwrites the same Fichero.xml.
        XmlG.Save(UNIDAD_WINDOWS & ":\LANRAREX\Temp\Fichero.xml")

        Db.Close()

        Barra1.Visible = False

        Dim Proceso As New Process
        With Proceso
            .StartInfo.FileName = UNIDAD_WINDOWS & ":\LANRAREX\Temp\Fichero.xml"
            .Start()
        End With

        Exit Sub

Wto_Error:

        Habilitar_Botones()
        MsgBox("Process 1: " & Err.Number & " - " & Err.Description, MsgBoxStyle.Critical, Me.Name)
        Db.Close()
        Barra1.Visible = False

    End Sub

    ''' <summary>
    ''' Fills a hidden Excel workbook through COM interop with a title, a header row and one row per
    ''' visit. It saves the workbook under a timestamped name, quits Excel and opens the saved file.
    ''' </summary>
    Private Sub Crear_Xls()


        Dim cell As Double

        Dim nombre_fichero As String


        Dim ApExcel As Excel.Application
        Dim oBook As Excel.Workbook
        Dim oSheet As Excel.Worksheet

        On Error GoTo Wto_Error

        nombre_fichero = UNIDAD_WINDOWS & ":\LANRAREX\Temp\F" & Format(Now, "yyyyMMddHHmmss") & ".xls"

        Db.Open()


        ApExcel = New Excel.ApplicationClass
        ApExcel.Visible = False

        oBook = ApExcel.Workbooks.Add()
        oSheet = oBook.Worksheets(1)
        oSheet.Visible = Excel.XlSheetVisibility.xlSheetVisible
        oSheet.Activate()
        ' Sets the default font for the whole sheet before the title and headers override size and
        ' weight.
        oSheet.Cells.Font.Name = "Tahoma"
        oSheet.Cells.Font.Size = 8
        oSheet.Cells.Font.Bold = False

        Criterio = "Select * from FVisitEx Where Isdate(XDate1) and Isdate(xDate2) "
        If Valor(Me.ComboSites.Text) <> 0 Then
            Criterio = Criterio & " and xSite = " & Valor(Me.ComboSites.Text)
        End If
        Criterio = Criterio & " Order by xSite, xUsr"

        Da = New OleDb.OleDbDataAdapter(Criterio, Db)

        FVisit.Clear()
        Da.SelectCommand.CommandText = Criterio
        Da.Fill(FVisit)

        Barra1.Minimum = 0
        Barra1.Maximum = FVisit.Tables(0).Rows.Count
        Barra1.Value = 0
        Barra1.Visible = True

        oSheet.Range("A1").Value = Mensaje(Me.Name, 1)
        oSheet.Range("A1").Font.Bold = True
        oSheet.Range("A1").Font.Size = 10

        cell = 3
        ' Column A carries the site number, which the PDF shows in its page heading instead.
        oSheet.Range("A" & cell).Value = Mensaje("Ctrl063", 21)
        oSheet.Range("B" & cell).Value = Mensaje(Me.Name, 9)
        oSheet.Range("C" & cell).Value = Mensaje(Me.Name, 10)
        oSheet.Range("D" & cell).Value = Mensaje(Me.Name, 13)
        oSheet.Range("E" & cell).Value = Mensaje(Me.Name, 10)
        oSheet.Range("F" & cell).Value = Mensaje(Me.Name, 13)
        oSheet.Range("A" & cell & ":F" & cell).Font.Bold = True

        ' cell is incremented before each write, so data starts on row 6 and rows 4-5 stay empty.
        cell = 5

        For I = 0 To FVisit.Tables(0).Rows.Count - 1

            Barra1.Value = Barra1.Value + 1

            cell = cell + 1
            oSheet.Range("A" & cell).Value = Trim(Validar(FVisit.Tables(0).Rows(I).Item("xSite")))
            oSheet.Range("B" & cell).Value = Trim(Validar(FVisit.Tables(0).Rows(I).Item("xUsr")))
            ' Dates and hours are written as already-formatted text.
            oSheet.Range("C" & cell).Value = Format(FVisit.Tables(0).Rows(I).Item("xDate1"), "dd/MM/yy")
            oSheet.Range("D" & cell).Value = Format(Valor(Validar(FVisit.Tables(0).Rows(I).Item("xHour1"))), "00:00")
            oSheet.Range("E" & cell).Value = Format(FVisit.Tables(0).Rows(I).Item("xDate2"), "dd/MM/yy")
            oSheet.Range("F" & cell).Value = Format(Valor(Validar(FVisit.Tables(0).Rows(I).Item("xHour2"))), "00:00")

        Next I

        Db.Close()

        ' Columns are sized after all rows are written. Excel then quits so its process does not
        ' stay running once the file is saved.
        oSheet.Columns.AutoFit()
        oBook.SaveAs(nombre_fichero)
        If Not ApExcel Is Nothing Then
            ApExcel.Quit()
            ApExcel = Nothing
        End If

        Barra1.Visible = False

        Dim Proceso As New Process
        With Proceso
            .StartInfo.FileName = nombre_fichero
            .Start()
        End With


        Exit Sub

Wto_Error:

        Habilitar_Botones()
        MsgBox("Process 1: " & Err.Number & " - " & Err.Description, MsgBoxStyle.Critical, Me.Name)
        Barra1.Visible = False
        Db.Close()

        If Not ApExcel Is Nothing Then
            ' Turning off alerts lets Quit close the unsaved workbook without a save prompt.
            ApExcel.DisplayAlerts = False
            ApExcel.Quit()
            ApExcel = Nothing
        End If


    End Sub

    Private Sub Habilitar_Botones()
        Command1.Enabled = True
        Command2.Enabled = True
    End Sub

    Private Sub DesHabilitar_Botones()
        Command1.Enabled = False
        Command2.Enabled = False
    End Sub
    ''' <summary>
    ''' Fills ComboSites with an "all sites" entry followed by one "number - name" entry per FSites
    ''' row in site order. The exporters filter on Valor of the chosen text.
    ''' </summary>
    Private Sub Cargar_Sitios()

        Dim SQL As String
        Dim Conexion As New OleDb.OleDbConnection(CONEXIONMDB)
        Dim DaSql As New OleDb.OleDbDataAdapter
        Dim Dt As DataSet = New DataSet
        Dim I As Integer

        Me.ComboSites.Items.Clear()
        Me.ComboSites.Items.Add(Mensaje("Ctrl048", 102))

        Conexion.Open()
        SQL = "Select * from FSites Order by xSite "
        DaSql = New OleDb.OleDbDataAdapter(SQL, Conexion)
        Dt.Clear()
        DaSql.SelectCommand.CommandText = SQL
        DaSql.Fill(Dt)
        For I = 0 To Dt.Tables(0).Rows.Count - 1
            Me.ComboSites.Items.Add(Valor(Validar(Dt.Tables(0).Rows(I).Item("xSite"))) & " - " & Trim(Validar(Dt.Tables(0).Rows(I).Item("xName"))))
        Next I
        Conexion.Close()

        ' Selects the first entry, so no site filter is applied by default.
        Me.ComboSites.SelectedIndex = 0


    End Sub
End Class
