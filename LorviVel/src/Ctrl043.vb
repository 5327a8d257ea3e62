' Builds a report of the groups of one site, optionally limited to a range of group numbers, and
' writes it as a PDF, a fixed-width text file, an XML file or a spreadsheet, then opens the result
' with the program associated with its extension. Load fills the site combo and the format combo.
' The accept button disables the buttons, Imprimir_Datos picks the writer from the format text,
' and the buttons are enabled again afterwards. The PDF, text and spreadsheet writers run the same
' range query on FGroups through the shared connection Db, then for each group re-read its four
' profile numbers, the DF and FF strings and the Antipass flag, and resolve the profile names from
' FPrf; the XML writer emits tag data instead. Crear_Pdf and Cabecera share the page cursor, the
' line and page counters and the content layer cb, so Cabecera must run after cb is set and at the
' top of every page.
Option Strict Off
Option Explicit On

Imports iTextSharp
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.IO

''' <summary>
''' Form whose fields carry the report state between Crear_Pdf and Cabecera, and between each
''' writer's loop and its per-group lookups; the progress bar is updated from inside those loops.
''' </summary>
Friend Class Ctrl043
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Connection shared by the four writers: each opens it before querying and closes it both on
    ''' success and in its error handler. Cargar_Sitios declares a local connection with the same
    ''' name and leaves this one alone.
    ''' </summary>
    Dim Db As New OleDb.OleDbConnection(CONEXIONMDB)
    ''' <summary>
    ''' Row index for the PDF loop only; the text and spreadsheet loops use I.
    ''' </summary>
    Dim Fila As Integer
    Dim Da As New OleDb.OleDbDataAdapter
    ''' <summary>
    ''' Despite its name, FSites receives the range query on FGroups that drives every report loop;
    ''' it is cleared before each fill so rows from an earlier run are not kept.
    ''' </summary>
    Dim FSites As New DataSet
    Dim DaE As New OleDb.OleDbDataAdapter
    Dim FRelOut As New DataSet
    Dim DaT As New OleDb.OleDbDataAdapter
    ''' <summary>
    ''' FTag receives the per-group re-read of FGroups in the PDF, text and spreadsheet writers, and
    ''' the FTag table lookup in the XML writer.
    ''' </summary>
    Dim FTag As New DataSet
    Dim DaP As New OleDb.OleDbDataAdapter
    ''' <summary>
    ''' FPrf receives one profile lookup at a time and is cleared before each of the four lookups
    ''' per group.
    ''' </summary>
    Dim FPrf As New DataSet
    Dim Criterio As String
    ''' <summary>
    ''' Loop counter shared by Crear_Txt and Crear_Xls; Crear_Xml and Cargar_Sitios declare their
    ''' own I.
    ''' </summary>
    Dim I As Integer
    Dim Tope_Entradas As Double
    ''' <summary>
    ''' Working values for one group, reset at the start of every row so that a group whose re-read
    ''' finds no row prints blanks rather than the previous group's values.
    ''' </summary>
    Dim Perfil1 As String, Perfil2 As String, Perfil3 As String, Perfil4 As String, Antipass As String, DF As String, FF As String
    ''' <summary>
    ''' Holds the DF or the FF string while it is sliced into slots.
    ''' </summary>
    Dim Texto_Festivos As String
    ''' <summary>
    ''' Counts the nonzero slots found; only the DF count is checked, to decide whether the second
    ''' DF line gets an ellipsis.
    ''' </summary>
    Dim Numero_Festivos As Integer
    ''' <summary>
    ''' Linea1F and Linea2F hold the DF entries split at 30 characters, Linea3F and Linea4F the FF
    ''' entries split at 28; each one goes on one of a group's four output lines.
    ''' </summary>
    Dim Linea1F As String, Linea2F As String, Linea3F As String, Linea4F As String

    ''' <summary>
    ''' MARGEN_DERECHO and MARGEN_INFERIOR are passed as the opposite corner of every ColumnText
    ''' box, so each text box runs from its own left x out to 700 and from its own top down to 40
    ''' points.
    ''' </summary>
    Dim MARGEN_DERECHO As Double = 700
    Dim MARGEN_INFERIOR As Double = 40
    Dim INTERLINEADO As Double = 80
    ''' <summary>
    ''' Distance in points from the top of the page to the next text line; Cabecera sets it to 30
    ''' and leaves it at 130, and each PDF data line adds 15 before drawing.
    ''' </summary>
    Dim Posicion_Linea As Double
    ''' <summary>
    ''' Left x positions of the PDF text columns, set by Cabecera; only indices 0 to 4 are assigned.
    ''' </summary>
    Dim Columnas(13) As Double
    ''' <summary>
    ''' Tahoma fonts from the iTextSharp FontFactory: bold 10 point for the title lines, 9 point for
    ''' column headings and data, 8 point for the date and page number.
    ''' </summary>
    Dim myfont10 As New Font(FontFactory.GetFont("Tahoma", 10, iTextSharp.text.Font.NORMAL))
    Dim myfont9 As New Font(FontFactory.GetFont("Tahoma", 9, iTextSharp.text.Font.NORMAL))
    Dim myfont8 As New Font(FontFactory.GetFont("Tahoma", 8, iTextSharp.text.Font.NORMAL))
    Dim myfont10B As New Font(FontFactory.GetFont("Tahoma", 10, iTextSharp.text.Font.BOLD))
    Dim myfont9B As New Font(FontFactory.GetFont("Tahoma", 9, iTextSharp.text.Font.BOLD))
    Dim myfont8B As New Font(FontFactory.GetFont("Tahoma", 8, iTextSharp.text.Font.BOLD))
    ''' <summary>
    ''' Reset by Crear_Pdf and incremented by Cabecera, so the first page prints 1.
    ''' </summary>
    Dim Contador_Paginas As Double
    ''' <summary>
    ''' Data lines used on the current PDF page; see the paging check in Crear_Pdf.
    ''' </summary>
    Dim Contador_Lineas As Double
    ''' <summary>
    ''' Texto is rebuilt for every piece of text drawn; cb is the writer's direct content, set by
    ''' Crear_Pdf after the document opens and used by Cabecera and by the data loop.
    ''' </summary>
    Dim Texto As New Phrase
    Dim cb As PdfContentByte

#Region "Upgrade Support "
    ''' <summary>
    ''' Single shared instance returned by DefInstance.
    ''' </summary>
    Private Shared m_vb6FormDefInstance As Ctrl043
    Private Shared m_InitializingDefInstance As Boolean
    ''' <summary>
    ''' Creates the shared form on first use and creates it again once the previous one has been
    ''' disposed, so a caller always gets a form that can be shown; the setter replaces it outright.
    ''' </summary>
    Public Shared Property DefInstance() As Ctrl043
        Get
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                ' The flag is raised only around the constructor call.
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New Ctrl043()
                m_InitializingDefInstance = False
            End If
            DefInstance = m_vb6FormDefInstance
        End Get
        Set(ByVal Value As Ctrl043)
            m_vb6FormDefInstance = Value
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Localizes the captions and tooltips, fills the format combo and then the site combo; no data
    ''' is read for the report until the accept button is pressed.
    ''' </summary>
    Private Sub Ctrl043_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        ' The form caption is also the title line that Cabecera draws on each PDF page.
        Me.Text = Cargar_Idioma("Ctrl001", "MIC")
        ToolTip1.SetToolTip(Command1, Cargar_Idioma(Me.Name, "Command1"))
        ToolTip1.SetToolTip(Command2, Cargar_Idioma(Me.Name, "Command2"))
        Label1.Text = Cargar_Idioma("Ctrl015", "label2(0)")
        Label2.Text = Cargar_Idioma(Me.Name, "label2(1)")
        Label3.Text = Cargar_Idioma(Me.Name, "label2(2)")
        ' Label4 ends with a colon and prefixes the site name in the PDF header.
        Label4.Text = Mensaje("Ctrl063", 21) & ":"

        '----------------------------------------------------------------------- Opciones del menú.----
        Barra1.Visible = False
        ' The progress bar stays hidden until a report loop sets its range.
        Salir.Text = Cargar_Idioma("Ctrl001", "MAS")
        Archivo.Text = Cargar_Idioma("Ctrl001", "MA")


        '----------------------------------------------------------------------- Borrar los combos------
        TextBox1.Text = ""
        ' Both range boxes start empty; a box whose Valor is 0 adds no bound to the queries.
        TextBox2.Text = ""
        ComboBox1.Items.Clear()

        '----------------------------------------------------------------------- Cargar los combos------
        ComboBox1.Items.Add(Mensaje("Ctrl015", 101))
        ' The localized first entry reaches the PDF branch of Imprimir_Datos by exact equality
        ' with the same message; ".xls" and ".txt" reach their writers by pattern.
        ComboBox1.Items.Add(".xls")
        ComboBox1.Items.Add(".txt")
        ' Defaults to the first entry, which produces the PDF.
        ComboBox1.SelectedIndex = 0

        ' Every report query takes the site from ComboSites.Text, so the combo must be filled
        ' before any export.
        Cargar_Sitios()

    End Sub

    ''' <summary>
    ''' Fills ComboSites from FSites in xSite order, each item being the Valor of xSite, " - " and
    ''' the trimmed xName; the writers later pass this whole item text through Valor to get the site
    ''' for their queries. Uses a local connection, adapter and dataset, so the form's shared ones
    ''' are not touched.
    ''' </summary>
    Private Sub Cargar_Sitios()

        Dim csql As String
        Dim Db As New OleDb.OleDbConnection(CONEXIONMDB)
        Dim DaE As New OleDb.OleDbDataAdapter
        Dim FRelOut As New DataSet
        Dim I As Integer

        ' Cleared first so that loading again does not duplicate the items.
        ComboSites.Items.Clear()

        Db.Open()

        '===========================================================================================================
        '   C A R G A R   E L   C O M B O   S I T E S
        '===========================================================================================================
        csql = "Select * from FSites Order by xSite "
        DaE = New OleDb.OleDbDataAdapter(csql, Db)
        FRelOut.Clear()
        DaE.SelectCommand.CommandText = csql
        DaE.Fill(FRelOut)
        For I = 0 To FRelOut.Tables(0).Rows.Count - 1
            ComboSites.Items.Add(Valor(Validar(FRelOut.Tables(0).Rows(I).Item("xSite"))) & " - " & Trim(Validar(FRelOut.Tables(0).Rows(I).Item("xName"))))
        Next

        Db.Close()
        ' Needs at least one site row: with an empty table, setting SelectedIndex to 0 throws, and
        ' Load has no handler for it.
        ComboSites.SelectedIndex = 0

    End Sub

    ''' <summary>
    ''' Both buttons stay disabled for the whole export. Each writer traps its own errors with On
    ''' Error and returns normally, so the re-enable after Imprimir_Datos is reached on failure as
    ''' well.
    ''' </summary>
    Private Sub btnAceptar_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click

        '----------------------------------------------------------------------- Deshabilitar Botones ----
        DesHabilitar_Botones()

        Imprimir_Datos()

        '----------------------------------------------------------------------- Habilitar Botones ----
        Habilitar_Botones()

    End Sub

    Private Sub btnCancelar_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click

        Me.Close()

    End Sub

    Private Sub Salir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Salir.Click

        Me.Close()

    End Sub

    '================================================================================================================
    '       I M P R I M I R   D A T O S
    '================================================================================================================
    Private Sub Imprimir_Datos()

        ' Each format test is a separate If on the upper-cased combo text, so a text matching
        ' several patterns would produce several files; ".xls" matches *XLS* and ".txt" matches
        ' *TXT*, and Crear_Xml runs only when the text contains XML.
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
    ''' Draws the frame and the header of one PDF page on cb, then sets Posicion_Linea and
    ''' Contador_Lineas for the data that follows; Crear_Pdf calls it once after opening the
    ''' document and again after each NewPage. PDF y values grow upward from the bottom of the page,
    ''' so tops are written as Height minus a distance, and the negative rectangle heights extend
    ''' downward.
    ''' </summary>
    Private Sub Cabecera(ByVal writer As PdfWriter, ByVal Document As Document)

        ' A single ColumnText is reused; each SetSimpleColumn, AddText and Go places one phrase.
        Dim column As ColumnText = New ColumnText(cb)


        '-------------------------------------------------------------------------------
        ' Hacemos el rectangulo de la primera página.
        '-------------------------------------------------------------------------------
        cb.Rectangle(25, Document.PageSize.Height - 20, 550, -90)
        ' Title box from 20 to 110 points below the top, x 25 to 575.
        cb.Stroke()


        '----------------------------------------------------------------------------------------
        ' Rectángulo de la cabecera.
        '----------------------------------------------------------------------------------------
        cb.Rectangle(25, Document.PageSize.Height - 125, 550, -20)
        ' Column heading band from 125 to 145 points below the top.
        cb.Stroke()

        '-------------------------------------------------------------------------------
        ' Rectángulo del cuerpo del documento.
        '-------------------------------------------------------------------------------
        cb.Rectangle(25, Document.PageSize.Height - 145, 550, -660)
        ' Body box from 145 down 660 points to 805, which is exactly 44 data lines of 15 points;
        ' the 42-line check in Crear_Pdf fits 11 groups of four lines into it.
        cb.Stroke()

        ' These four boxes share the left edge and the top of the heading band and reach the
        ' bottom of the body, so only their right edges show as column dividers, at x = 60, 225,
        ' 360 and 405.
        cb.Rectangle(25, Document.PageSize.Height - 125, 35, -680)
        cb.SetLineWidth(0.5)
        cb.Stroke()
        cb.Rectangle(25, Document.PageSize.Height - 125, 200, -680)
        cb.SetLineWidth(0.5)
        cb.Stroke()
        cb.Rectangle(25, Document.PageSize.Height - 125, 335, -680)
        cb.SetLineWidth(0.5)
        cb.Stroke()
        cb.Rectangle(25, Document.PageSize.Height - 125, 380, -680)
        cb.SetLineWidth(0.5)
        cb.Stroke()


        '-------------------------------------------------------------------------------
        ' Cabecera, paginación
        '-------------------------------------------------------------------------------
        Contador_Paginas += 1

        '-------------------------------------------------------------------------------
        ' Pone el número de página.
        '-------------------------------------------------------------------------------
        Posicion_Linea = 30
        ' Title at x 30, 30 points below the top; the date at x 400 and the page label at x 520
        ' share the same line.
        Texto = New Phrase(12, Me.Text, myfont10B)
        column.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, 30, Document.PageSize.Height - Posicion_Linea, 20, Element.ALIGN_JUSTIFIED)
        column.AddText(Texto)
        column.Go()

        ' The time is taken when each page header is drawn, so later pages can show a later time
        ' than the first.
        Texto = New Phrase(12, Format(Now, "dd/MM/yyyy HH:mm:ss"), myfont8)
        column.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, 400, Document.PageSize.Height - Posicion_Linea, 20, Element.ALIGN_JUSTIFIED)
        column.AddText(Texto)
        column.Go()

        ' Page label followed by the counter; the format ##0 always prints at least one digit, so
        ' page 3 prints as "3".
        Texto = New Phrase(12, Mensaje(Me.Name, 6) & " " & Format(Contador_Paginas, "##0"), myfont8)
        column.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, 520, Document.PageSize.Height - Posicion_Linea, 20, Element.ALIGN_JUSTIFIED)
        column.AddText(Texto)
        column.Go()

        Posicion_Linea += 20
        ' Site line at 50 points; ComboSites.Text is the full "value - name" item.
        Texto = New Phrase(12, Label4.Text & " " & ComboSites.Text, myfont10B)
        column.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, 30, Document.PageSize.Height - Posicion_Linea, 20, Element.ALIGN_JUSTIFIED)
        column.AddText(Texto)
        column.Go()

        Posicion_Linea += 20
        ' The range lines, at 70 and 80 points, show the boxes' raw text, blank when no bound was
        ' typed.
        Texto = New Phrase(12, Label2.Text & " " & TextBox1.Text, myfont10B)
        column.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, 30, Document.PageSize.Height - Posicion_Linea, 20, Element.ALIGN_JUSTIFIED)
        column.AddText(Texto)
        column.Go()

        Posicion_Linea += 10
        Texto = New Phrase(12, Label3.Text & " " & TextBox2.Text, myfont10B)
        column.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, 30, Document.PageSize.Height - Posicion_Linea, 20, Element.ALIGN_JUSTIFIED)
        column.AddText(Texto)
        column.Go()

        '--- Columnas.
        Columnas(0) = 35
        ' Columnas(0) = 35 lies 10 points inside the frame; each later value sits 5 points to the
        ' right of a divider: 65 after 60, 230 after 225, 365 after 360 and 420 after 405.
        Columnas(1) = 65
        Columnas(2) = 230
        Columnas(3) = 365
        Columnas(4) = 420

        '--- Salto cabecera detalle.
        Posicion_Linea += 40


        ' The cursor is now 120 points down, so the column headings are drawn just above the
        ' heading band, which begins at 125.
        Dim Descri As String
        Descri = Mensaje("Ctrl045", 4)
        ' Drops one trailing colon from the label. The label must not be empty, because Mid with a
        ' start of 0 raises an error.
        If Mid(Descri, Len(Descri), 1) = ":" Then
            Descri = Mid(Descri, 1, Len(Descri) - 1)
        End If
        Texto = New Phrase(12, Descri, myfont9B)
        column.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(0), Document.PageSize.Height - Posicion_Linea, 20, Element.ALIGN_JUSTIFIED)
        column.AddText(Texto)
        column.Go()

        Descri = Mensaje("Ctrl015", 5)
        If Mid(Descri, Len(Descri), 1) = ":" Then
            Descri = Mid(Descri, 1, Len(Descri) - 1)
        End If
        Texto = New Phrase(12, Descri, myfont9B)
        column.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(1), Document.PageSize.Height - Posicion_Linea, 20, Element.ALIGN_JUSTIFIED)
        column.AddText(Texto)
        column.Go()

        Descri = Cargar_Idioma("Ctrl068", "Prf")
        If Mid(Descri, Len(Descri), 1) = ":" Then
            Descri = Mid(Descri, 1, Len(Descri) - 1)
        End If
        Texto = New Phrase(12, Descri, myfont9B)
        column.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(2), Document.PageSize.Height - Posicion_Linea, 20, Element.ALIGN_JUSTIFIED)
        column.AddText(Texto)
        column.Go()

        ' Cut to 7 characters to fit the 45-point column between the dividers at 360 and 405; the
        ' spreadsheet heading keeps the full text.
        Descri = Mid(Cargar_Idioma("Ctrl053", "Ctrl053"), 1, 7)
        If Mid(Descri, Len(Descri), 1) = ":" Then
            Descri = Mid(Descri, 1, Len(Descri) - 1)
        End If
        Texto = New Phrase(12, Descri, myfont9B)
        column.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(3), Document.PageSize.Height - Posicion_Linea, 20, Element.ALIGN_JUSTIFIED)
        column.AddText(Texto)
        column.Go()

        Descri = Mensaje(Me.Name, 13)
        If Mid(Descri, Len(Descri), 1) = ":" Then
            Descri = Mid(Descri, 1, Len(Descri) - 1)
        End If
        Texto = New Phrase(12, Descri, myfont9B)
        column.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(4), Document.PageSize.Height - Posicion_Linea, 20, Element.ALIGN_JUSTIFIED)
        column.AddText(Texto)
        column.Go()

        ' Resets the page's line count and leaves the cursor at 130, so the first data line is
        ' drawn at 145, the top of the body box.
        Contador_Lineas = 0
        Posicion_Linea += 10

    End Sub

    '================================================================================================================
    '       C R E A R   P D F
    '================================================================================================================
    Private Sub Crear_Pdf()

        ' Opens Db, creates the document and its writer, draws the first header, runs the range
        ' query, and draws four 15-point lines per group, starting a new page once the line count
        ' passes 42; it then closes the document and opens the file. Any runtime error jumps to
        ' Salir_Crear_Pdf.
        Dim pro As System.Diagnostics.Process
        Dim Nombre_Fichero As String
        Dim Document As iTextSharp.text.Document
        Dim linea As Double

        ' The file name carries a timestamp to the second; two runs within the same second get the
        ' same name, and FileMode.Create overwrites the earlier file.
        Nombre_Fichero = UNIDAD_WINDOWS & ":\LANRAREX\Temp\F" & Format(Now, "yyyyMMddHHmmss") & ".pdf"


        ' Set after the name is built, so everything from Db.Open onward is trapped.
        On Error GoTo Salir_Crear_Pdf

        Db.Open()

        '--- Padre
        Document = New iTextSharp.text.Document(iTextSharp.text.PageSize.A4)
        Document.PageSize.Rotate()
        Document.AddAuthor("Jalnotor+Net")
        Document.AddCreator("Jalnotor+Net")
        Document.AddCreationDate()
        Document.AddTitle(Cargar_Idioma("Ctrl001", "MIX"))
        Document.AddSubject("")

        '-------------------------------------------------------------------------------
        ' Creamos el fichero
        '-------------------------------------------------------------------------------
        Dim writer As PdfWriter
        ' The writer is bound to the document and to a new file stream before Open; Document.Close
        ' later finishes the file through it.
        writer = PdfWriter.GetInstance(Document, New System.IO.FileStream(Nombre_Fichero, FileMode.Create))
        writer.ViewerPreferences = PdfWriter.PageLayoutSinglePage

        ' cb can be taken only once the document is open, and Cabecera draws on it, so these two
        ' steps must come before the first Cabecera call.
        Document.Open()
        cb = writer.DirectContent

        ' Reset so that page numbering starts at 1 for every report.
        Contador_Paginas = 0
        Cabecera(writer, Document)

        '===========================================================================================================
        '   C A R G A R    L A S    S I T E S
        '===========================================================================================================
        Criterio = "Select * from FGroups Where xSite = " & Valor(ComboSites.Text)
        ' A box whose Valor is 0 adds no bound; otherwise both bounds are inclusive. For example,
        ' From 5 with an empty To adds only "and xGroups >= 5" to the site filter.
        If Valor(TextBox1.Text) <> 0 Then
            Criterio = Criterio & " and xGroups >= " & Valor(TextBox1.Text)
        End If
        If Valor(TextBox2.Text) <> 0 Then
            Criterio = Criterio & " and xGroups <= " & Valor(TextBox2.Text)
        End If

        Criterio = Criterio & " order by xGroups "
        Da = New OleDb.OleDbDataAdapter(Criterio, Db)
        ' Cleared so that rows from a previous report are not added to this fill.
        FSites.Clear()
        Da.SelectCommand.CommandText = Criterio
        Da.Fill(FSites)

        Barra1.Minimum = 0
        ' One step per group; Value goes up once per row and ends at Maximum.
        Barra1.Maximum = FSites.Tables(0).Rows.Count
        Barra1.Value = 0
        Barra1.Visible = True

        For Fila = 0 To FSites.Tables(0).Rows.Count - 1

            Barra1.Value = Barra1.Value + 1

            ' Each group adds 4 to Contador_Lineas: 1 here and 1 after each of its first three
            ' lines. After k groups on a page the count is 4k, so the 12th group reaches 45 > 42
            ' and starts a new page; 11 groups use 44 lines, the 660 points of the body box.
            Contador_Lineas += 1
            If Contador_Lineas > 42 Then
                ' Fin de página
                Document.NewPage()
                ' Cabecera resets the cursor to 130 and the count to 0; setting the count to 1
                ' afterward counts this group's first line.
                Cabecera(writer, Document)
                Contador_Lineas = 1
            End If

            '--- Suma
            Posicion_Linea += 15

            '-------------------------------------------------------------------------------
            ' Movemos los datos a la página.
            '-------------------------------------------------------------------------------
            Dim column As ColumnText = New ColumnText(cb)

            ' The cursor was advanced by 15 before drawing, so group n on a page starts 130 +
            ' 60(n-1) + 15 points down: 145 for the first group, 205 for the second.
            Texto = New Phrase(12, Trim(Validar(FSites.Tables(0).Rows(Fila).Item("xGroups"))), myfont9)
            column.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(0), Document.PageSize.Height - Posicion_Linea, 15, Element.ALIGN_JUSTIFIED)
            column.AddText(Texto)
            column.Go()

            Texto = New Phrase(12, Trim(Validar(FSites.Tables(0).Rows(Fila).Item("xName"))), myfont9)
            column.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(1), Document.PageSize.Height - Posicion_Linea, 15, Element.ALIGN_JUSTIFIED)
            column.AddText(Texto)
            column.Go()

            ' Cleared for each group so that nothing from the previous group remains when the
            ' re-read below finds no row.
            Perfil1 = ""
            Perfil2 = ""
            Perfil3 = ""
            Perfil4 = ""
            Antipass = ""
            DF = ""
            FF = ""
            Linea1F = ""
            Linea2F = ""
            Linea3F = ""
            Linea4F = ""

            Texto_Festivos = ""
            Numero_Festivos = 0

            '===========================================================================================================
            '   C A R G A R    E L    P E R F I L
            '===========================================================================================================
            Criterio = "Select * from FGroups where xSite = " & Valor(ComboSites.Text) & " and xGroups = " & Valor(Validar(FSites.Tables(0).Rows(Fila).Item("xGroups")))
            ' Re-reads the current group by site and group number; if no row comes back, the
            ' profile and date fields stay blank.
            DaT = New OleDb.OleDbDataAdapter(Criterio, Db)
            FTag.Clear()
            DaT.SelectCommand.CommandText = Criterio
            DaT.Fill(FTag)
            If FTag.Tables(0).Rows.Count <> 0 Then
                ' Format with ### prints the number without padding and prints nothing for 0, so
                ' an unset profile shows as blank.
                Perfil1 = Format(Valor(Validar(FTag.Tables(0).Rows(0).Item("xPrf1"))), "###")
                Perfil2 = Format(Valor(Validar(FTag.Tables(0).Rows(0).Item("xPrf2"))), "###")
                Perfil3 = Format(Valor(Validar(FTag.Tables(0).Rows(0).Item("xPrf3"))), "###")
                Perfil4 = Format(Valor(Validar(FTag.Tables(0).Rows(0).Item("xPrf4"))), "###")
                DF = Trim(Validar(FTag.Tables(0).Rows(0).Item("xDF")))
                FF = Trim(Validar(FTag.Tables(0).Rows(0).Item("xFF")))
                Antipass = Trim(Validar(FTag.Tables(0).Rows(0).Item("xAntipass")))

                Numero_Festivos = 0
                Dim Texto1 As String

                Texto1 = ""
                ' DF is read as 24 slots of 4 characters. A slot whose Valor is nonzero becomes
                ' its first two characters, a slash, its last two characters and a space; a kept
                ' slot "0105" becomes "01/05 ".
                Texto_Festivos = DF
                For linea = 1 To 24

                    If Valor(Mid(Texto_Festivos, (linea - 1) * 4 + 1, 4)) <> 0 Then
                        Texto1 = Texto1 & Mid(Texto_Festivos, (linea - 1) * 4 + 1, 2) & "/" & Mid(Texto_Festivos, (linea - 1) * 4 + 3, 2) & " "
                        Numero_Festivos = Numero_Festivos + 1
                    End If

                Next linea
                ' Each kept slot adds 6 characters, so after the Trim, 30 characters hold 5
                ' entries. Linea1F gets entries 1 to 5, Linea2F entries 6 to 10, and entries after
                ' the tenth are cut off.
                Texto1 = Trim(Texto1)
                Linea1F = Mid(Texto1, 1, 30)
                Linea2F = Mid(Texto1, 31, 30)
                ' With more than 10 entries, Linea2F is a full 30 characters ending in a space;
                ' dropping 7 characters leaves 23, which is four entries, and " ..." marks the
                ' rest.
                If Numero_Festivos > 10 Then
                    Linea2F = Mid(Linea2F, 1, Len(Linea2F) - 7) & " ..."
                End If

                Numero_Festivos = 0
                Texto1 = ""
                Texto_Festivos = FF
                ' FF is read as 4 slots of 8 characters; a kept slot "01050205" prints as "01/05",
                ' Mensaje(Me.Name, 14), "02/05", joined by spaces.
                For linea = 1 To 4

                    If Valor(Mid(Texto_Festivos, (linea - 1) * 8 + 1, 8)) <> 0 Then
                        Texto1 = Texto1 & Mid(Texto_Festivos, (linea - 1) * 8 + 1, 2) & "/" & Mid(Texto_Festivos, (linea - 1) * 8 + 3, 2) & " " & Mensaje(Me.Name, 14) & " " & Mid(Texto_Festivos, (linea - 1) * 8 + 5, 2) & "/" & Mid(Texto_Festivos, (linea - 1) * 8 + 7, 2) & " "
                        Numero_Festivos = Numero_Festivos + 1
                    End If

                Next linea
                Texto1 = Trim(Texto1)
                ' Split at 28 characters over two lines; text past the 56th character is not
                ' shown, and no ellipsis is added here.
                Linea3F = Mid(Texto1, 1, 28)
                Linea4F = Mid(Texto1, 29, 28)
            End If

            '------------------------------------------------------------------------------------------ Perfiles.----
            Criterio = "Select * from FPrf where xSite = " & Valor(ComboSites.Text) & " and xPrf = " & Valor(Perfil1)
            ' Each of the four profile numbers is looked up in FPrf for the same site; on a match
            ' the trimmed name is appended after " - ", so "7" becomes "7 - " followed by the
            ' name, and otherwise the value is left as it was.
            DaP = New OleDb.OleDbDataAdapter(Criterio, Db)
            FPrf.Clear()
            DaP.SelectCommand.CommandText = Criterio
            DaP.Fill(FPrf)
            If FPrf.Tables(0).Rows.Count <> 0 Then
                Perfil1 = Perfil1 & " - " & Trim(Validar(FPrf.Tables(0).Rows(0).Item("xName")))
            End If
            Criterio = "Select * from FPrf where xSite = " & Valor(ComboSites.Text) & " and xPrf = " & Valor(Perfil2)
            DaP = New OleDb.OleDbDataAdapter(Criterio, Db)
            FPrf.Clear()
            DaP.SelectCommand.CommandText = Criterio
            DaP.Fill(FPrf)
            If FPrf.Tables(0).Rows.Count <> 0 Then
                Perfil2 = Perfil2 & " - " & Trim(Validar(FPrf.Tables(0).Rows(0).Item("xName")))
            End If
            Criterio = "Select * from FPrf where xSite = " & Valor(ComboSites.Text) & " and xPrf = " & Valor(Perfil3)
            DaP = New OleDb.OleDbDataAdapter(Criterio, Db)
            FPrf.Clear()
            DaP.SelectCommand.CommandText = Criterio
            DaP.Fill(FPrf)
            If FPrf.Tables(0).Rows.Count <> 0 Then
                Perfil3 = Perfil3 & " - " & Trim(Validar(FPrf.Tables(0).Rows(0).Item("xName")))
            End If
            Criterio = "Select * from FPrf where xSite = " & Valor(ComboSites.Text) & " and xPrf = " & Valor(Perfil4)
            DaP = New OleDb.OleDbDataAdapter(Criterio, Db)
            FPrf.Clear()
            DaP.SelectCommand.CommandText = Criterio
            DaP.Fill(FPrf)
            If FPrf.Tables(0).Rows.Count <> 0 Then
                Perfil4 = Perfil4 & " - " & Trim(Validar(FPrf.Tables(0).Rows(0).Item("xName")))
            End If

            ' A flag of "S" prints as an X preceded by four spaces, which moves it right within
            ' the 45-point column; any other value is printed unchanged.
            If Antipass = "S" Then
                Antipass = "    " & "X"
            End If

            ' First line of the group: profile 1, the Antipass mark and the first DF line, on the
            ' line started above.
            Texto = New Phrase(12, Perfil1, myfont9)
            column.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(2), Document.PageSize.Height - Posicion_Linea, 15, Element.ALIGN_JUSTIFIED)
            column.AddText(Texto)
            column.Go()

            Texto = New Phrase(12, Antipass, myfont9)
            column.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(3), Document.PageSize.Height - Posicion_Linea, 15, Element.ALIGN_JUSTIFIED)
            column.AddText(Texto)
            column.Go()

            Texto = New Phrase(12, Linea1F, myfont9)
            column.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(4), Document.PageSize.Height - Posicion_Linea, 15, Element.ALIGN_JUSTIFIED)
            column.AddText(Texto)
            column.Go()

            ' Together with the increment at the top of the loop, each group adds 4 lines; the
            ' fourth line has no increment of its own.
            Contador_Lineas += 1

            '-------------------------------------------------------------------------- SEGUNDA LINEA.----
            Posicion_Linea += 15
            ' Second line: profile 2 and the remaining DF entries; the group number, name and
            ' Antipass columns stay empty from here on.
            Texto = New Phrase(12, Perfil2, myfont9)
            column.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(2), Document.PageSize.Height - Posicion_Linea, 15, Element.ALIGN_JUSTIFIED)
            column.AddText(Texto)
            column.Go()

            Texto = New Phrase(12, Linea2F, myfont9)
            column.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(4), Document.PageSize.Height - Posicion_Linea, 15, Element.ALIGN_JUSTIFIED)
            column.AddText(Texto)
            column.Go()

            Contador_Lineas += 1

            '-------------------------------------------------------------------------- TERCERA LINEA.----
            Posicion_Linea += 15
            ' Third line: profile 3 and the first FF line.
            Texto = New Phrase(12, Perfil3, myfont9)
            column.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(2), Document.PageSize.Height - Posicion_Linea, 15, Element.ALIGN_JUSTIFIED)
            column.AddText(Texto)
            column.Go()

            Texto = New Phrase(12, Linea3F, myfont9)
            column.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(4), Document.PageSize.Height - Posicion_Linea, 15, Element.ALIGN_JUSTIFIED)
            column.AddText(Texto)
            column.Go()

            Contador_Lineas += 1

            '----------------------------------------------------------------------------- CUARTA LINEA.----
            Posicion_Linea += 15
            ' Fourth line: profile 4 and the second FF line.
            Texto = New Phrase(12, Perfil4, myfont9)
            column.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(2), Document.PageSize.Height - Posicion_Linea, 15, Element.ALIGN_JUSTIFIED)
            column.AddText(Texto)
            column.Go()

            Texto = New Phrase(12, Linea4F, myfont9)
            column.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(4), Document.PageSize.Height - Posicion_Linea, 15, Element.ALIGN_JUSTIFIED)
            column.AddText(Texto)
            column.Go()


        Next

        Db.Close()
        Barra1.Visible = False

        '-------------------------------------------------------------------------------
        ' Cerramos el documento Pdf
        '-------------------------------------------------------------------------------
        Document.Close()
        ' The document was closed before the viewer starts, so the file is complete on disk when
        ' it is opened.
        pro = New System.Diagnostics.Process
        '-------------------------------------------------------------------------------
        ' Mostramos el documento Pdf
        '-------------------------------------------------------------------------------
        With pro
            .StartInfo.FileName = Nombre_Fichero
            .Start()
        End With

        ' Leaves before the handler when there was no error.
        Exit Sub

Salir_Crear_Pdf:

        ' Enables the buttons as soon as an error occurs; btnAceptar enables them again once this
        ' method returns.
        Habilitar_Botones()
        MsgBox("Process 1: " & Err.Number & " - " & Err.Description, MsgBoxStyle.Critical, Me.Name)
        Db.Close()
        Barra1.Visible = False

        ' A writer exists only once GetInstance has run; if the error came earlier, writer is
        ' Nothing and the document is left alone.
        If Not writer Is Nothing Then
            Document.Close()
            writer = Nothing
        End If

    End Sub

    '================================================================================================================
    '       C R E A R   T X T
    '================================================================================================================
    Private Sub Crear_Txt()

        ' Writes the same report as fixed-width text to file number 1: a heading line, then four
        ' lines per group, with the fields padded or cut to 5, 40, 40, 10 and 40 characters, 135
        ' in a full line. Print leaves the line open and PrintLine ends it, so each line is
        ' several Print calls followed by one PrintLine.
        On Error GoTo Salir_Crear_Txt

        Dim Desc As String, col As Double, pro As System.Diagnostics.Process
        Dim Nombre_Fichero As String

        ' Same timestamped naming as the PDF, with .txt.
        Nombre_Fichero = UNIDAD_WINDOWS & ":\LANRAREX\Temp\F" & Format(Now, "yyyyMMddHHmmss") & ".txt"

        ' File number 1 is fixed; the handler closes the same number.
        FileOpen(1, Nombre_Fichero, OpenMode.Output)

        '----------------------------------------------------------------------- Cabeceras.----
        '------------------------------------------------------------------------ Campo 1.----
        Desc = Mensaje("Ctrl045", 4)
        ' Drops one trailing colon, as Cabecera does, and needs a non-empty label for the same
        ' reason.
        If Mid(Desc, Len(Desc), 1) = ":" Then
            Desc = Mid(Desc, 1, Len(Desc) - 1)
        End If
        ' Mid(Desc & Space(5), 1, 5) pads short text with spaces and cuts long text, so every
        ' field is exactly 5 characters wide: "ABC" becomes "ABC" plus two spaces, and "ABCDEFG"
        ' becomes "ABCDE".
        Print(1, Mid(Desc & Space(5), 1, 5))

        '------------------------------------------------------------------------ Campo 2.----
        Desc = Mensaje("Ctrl015", 5)
        If Mid(Desc, Len(Desc), 1) = ":" Then
            Desc = Mid(Desc, 1, Len(Desc) - 1)
        End If
        Print(1, Mid(Desc & Space(40), 1, 40))

        '------------------------------------------------------------------------ Campo 3.----
        Desc = Cargar_Idioma("Ctrl068", "Prf")
        If Mid(Desc, Len(Desc), 1) = ":" Then
            Desc = Mid(Desc, 1, Len(Desc) - 1)
        End If
        Print(1, Mid(Desc & Space(40), 1, 40))

        '------------------------------------------------------------------------ Campo 4.----
        Desc = Mid(Cargar_Idioma("Ctrl053", "Ctrl053"), 1, 7)
        ' Heading cut to 7 characters as in the PDF, then padded to the 10-character column.
        If Mid(Desc, Len(Desc), 1) = ":" Then
            Desc = Mid(Desc, 1, Len(Desc) - 1)
        End If
        Print(1, Mid(Desc & Space(10), 1, 10))

        '------------------------------------------------------------------------ Campo 5.----
        Desc = Mensaje(Me.Name, 13)
        If Mid(Desc, Len(Desc), 1) = ":" Then
            Desc = Mid(Desc, 1, Len(Desc) - 1)
        End If
        ' PrintLine ends the heading line after the fifth field.
        PrintLine(1, Mid(Desc & Space(40), 1, 40))

        ' Db is opened after the headings are written; the handler closes it in either case.
        Db.Open()

        '===========================================================================================================
        '   C A R G A R    L A S    S I T E S
        '===========================================================================================================
        Criterio = "Select * from FGroups Where xSite = " & Valor(ComboSites.Text)
        ' Same range rules as the PDF: a box whose Valor is 0 adds no bound, and the bounds are
        ' inclusive.
        If Valor(TextBox1.Text) <> 0 Then
            Criterio = Criterio & " and xGroups >= " & Valor(TextBox1.Text)
        End If
        If Valor(TextBox2.Text) <> 0 Then
            Criterio = Criterio & " and xGroups <= " & Valor(TextBox2.Text)
        End If

        Criterio = Criterio & " order by xGroups "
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

            '--- Escribimos los campos.
            Desc = Trim(Validar(FSites.Tables(0).Rows(I).Item("xGroups")))
            ' The group number and the name start the group's first line; the line stays open
            ' until the DF text is printed below.
            Print(1, (Mid(Desc & Space(5), 1, 5)))
            Desc = Trim(Validar(FSites.Tables(0).Rows(I).Item("xName")))
            Print(1, (Mid(Desc & Space(40), 1, 40)))

            ' Cleared for each group so that a failed re-read leaves blanks rather than the
            ' previous group's values.
            Perfil1 = ""
            Perfil2 = ""
            Perfil3 = ""
            Perfil4 = ""
            Antipass = ""
            DF = ""
            FF = ""
            Linea1F = ""
            Linea2F = ""
            Linea3F = ""
            Linea4F = ""

            Texto_Festivos = ""
            Numero_Festivos = 0

            '===========================================================================================================
            '   C A R G A R    E L    P E R F I L
            '===========================================================================================================
            Criterio = "Select * from FGroups where xSite = " & Valor(ComboSites.Text) & " and xGroups = " & Valor(Validar(FSites.Tables(0).Rows(I).Item("xGroups")))
            ' Same re-read and field extraction as the PDF writer, with col as the slot counter.
            DaT = New OleDb.OleDbDataAdapter(Criterio, Db)
            FTag.Clear()
            DaT.SelectCommand.CommandText = Criterio
            DaT.Fill(FTag)
            If FTag.Tables(0).Rows.Count <> 0 Then
                Perfil1 = Format(Valor(Validar(FTag.Tables(0).Rows(0).Item("xPrf1"))), "###")
                Perfil2 = Format(Valor(Validar(FTag.Tables(0).Rows(0).Item("xPrf2"))), "###")
                Perfil3 = Format(Valor(Validar(FTag.Tables(0).Rows(0).Item("xPrf3"))), "###")
                Perfil4 = Format(Valor(Validar(FTag.Tables(0).Rows(0).Item("xPrf4"))), "###")
                DF = Trim(Validar(FTag.Tables(0).Rows(0).Item("xDF")))
                FF = Trim(Validar(FTag.Tables(0).Rows(0).Item("xFF")))
                Antipass = Trim(Validar(FTag.Tables(0).Rows(0).Item("xAntipass")))

                Numero_Festivos = 0
                Dim Texto1 As String

                Texto1 = ""
                Texto_Festivos = DF
                For col = 1 To 24

                    If Valor(Mid(Texto_Festivos, (col - 1) * 4 + 1, 4)) <> 0 Then
                        Texto1 = Texto1 & Mid(Texto_Festivos, (col - 1) * 4 + 1, 2) & "/" & Mid(Texto_Festivos, (col - 1) * 4 + 3, 2) & " "
                        Numero_Festivos = Numero_Festivos + 1
                    End If

                Next col
                ' Same split as the PDF: 5 entries of 6 characters per 30-character line, and an
                ' ellipsis after four entries on the second line when there are more than 10.
                Texto1 = Trim(Texto1)
                Linea1F = Mid(Texto1, 1, 30)
                Linea2F = Mid(Texto1, 31, 30)
                If Numero_Festivos > 10 Then
                    Linea2F = Mid(Linea2F, 1, Len(Linea2F) - 7) & " ..."
                End If

                Numero_Festivos = 0
                Texto1 = ""
                Texto_Festivos = FF
                For col = 1 To 4

                    If Valor(Mid(Texto_Festivos, (col - 1) * 8 + 1, 8)) <> 0 Then
                        Texto1 = Texto1 & Mid(Texto_Festivos, (col - 1) * 8 + 1, 2) & "/" & Mid(Texto_Festivos, (col - 1) * 8 + 3, 2) & " " & Mensaje(Me.Name, 14) & " " & Mid(Texto_Festivos, (col - 1) * 8 + 5, 2) & "/" & Mid(Texto_Festivos, (col - 1) * 8 + 7, 2) & " "
                        Numero_Festivos = Numero_Festivos + 1
                    End If

                Next col
                Texto1 = Trim(Texto1)
                Linea3F = Mid(Texto1, 1, 28)
                Linea4F = Mid(Texto1, 29, 28)
            End If

            '------------------------------------------------------------------------------------------ Perfiles.----
            Criterio = "Select * from FPrf where xSite = " & Valor(ComboSites.Text) & " and xPrf = " & Valor(Perfil1)
            DaP = New OleDb.OleDbDataAdapter(Criterio, Db)
            FPrf.Clear()
            DaP.SelectCommand.CommandText = Criterio
            DaP.Fill(FPrf)
            If FPrf.Tables(0).Rows.Count <> 0 Then
                Perfil1 = Perfil1 & " - " & Trim(Validar(FPrf.Tables(0).Rows(0).Item("xName")))
            End If
            Criterio = "Select * from FPrf where xSite = " & Valor(ComboSites.Text) & " and xPrf = " & Valor(Perfil2)
            DaP = New OleDb.OleDbDataAdapter(Criterio, Db)
            FPrf.Clear()
            DaP.SelectCommand.CommandText = Criterio
            DaP.Fill(FPrf)
            If FPrf.Tables(0).Rows.Count <> 0 Then
                Perfil2 = Perfil2 & " - " & Trim(Validar(FPrf.Tables(0).Rows(0).Item("xName")))
            End If
            Criterio = "Select * from FPrf where xSite = " & Valor(ComboSites.Text) & " and xPrf = " & Valor(Perfil3)
            DaP = New OleDb.OleDbDataAdapter(Criterio, Db)
            FPrf.Clear()
            DaP.SelectCommand.CommandText = Criterio
            DaP.Fill(FPrf)
            If FPrf.Tables(0).Rows.Count <> 0 Then
                Perfil3 = Perfil3 & " - " & Trim(Validar(FPrf.Tables(0).Rows(0).Item("xName")))
            End If
            Criterio = "Select * from FPrf where xSite = " & Valor(ComboSites.Text) & " and xPrf = " & Valor(Perfil4)
            DaP = New OleDb.OleDbDataAdapter(Criterio, Db)
            FPrf.Clear()
            DaP.SelectCommand.CommandText = Criterio
            DaP.Fill(FPrf)
            If FPrf.Tables(0).Rows.Count <> 0 Then
                Perfil4 = Perfil4 & " - " & Trim(Validar(FPrf.Tables(0).Rows(0).Item("xName")))
            End If

            If Antipass = "S" Then
                Antipass = "    " & "X"
            End If

            ' Ends the first line with profile 1, the Antipass mark and the first DF line.
            Desc = Perfil1
            Print(1, Mid(Desc & Space(40), 1, 40))
            Desc = Antipass
            Print(1, Mid(Desc & Space(10), 1, 10))
            Desc = Linea1F
            PrintLine(1, Mid(Desc & Space(40), 1, 40))

            ' The continuation lines fill the group, name and Antipass columns with spaces so that
            ' the profile and date text stays under their headings.
            Print(1, Mid(Space(5), 1, 5))
            Print(1, Mid(Space(40), 1, 40))
            Desc = Perfil2
            Print(1, Mid(Desc & Space(40), 1, 40))
            Print(1, Mid(Space(10), 1, 10))
            Desc = Linea2F
            PrintLine(1, Mid(Desc & Space(40), 1, 40))

            Print(1, Mid(Space(5), 1, 5))
            Print(1, Mid(Space(40), 1, 40))
            Desc = Perfil3
            Print(1, Mid(Desc & Space(40), 1, 40))
            Print(1, Mid(Space(10), 1, 10))
            Desc = Linea3F
            PrintLine(1, Mid(Desc & Space(40), 1, 40))

            Print(1, Mid(Space(5), 1, 5))
            Print(1, Mid(Space(40), 1, 40))
            Desc = Perfil4
            Print(1, Mid(Desc & Space(40), 1, 40))
            Print(1, Mid(Space(10), 1, 10))
            Desc = Linea4F
            PrintLine(1, Mid(Desc & Space(40), 1, 40))

        Next

        ' The file is closed before another program opens it, so all buffered text has been
        ' written.
        FileClose(1)
        Db.Close()
        Barra1.Visible = False
        pro = New System.Diagnostics.Process
        With pro
            .StartInfo.FileName = Nombre_Fichero
            .Start()
        End With

        Exit Sub

Salir_Crear_Txt:

        ' Closes file number 1 in case the error came after FileOpen.
        FileClose(1)
        Habilitar_Botones()
        MsgBox("Process 1: " & Err.Number & " - " & Err.Description, MsgBoxStyle.Critical, Me.Name)
        Db.Close()
        Barra1.Visible = False

    End Sub

    '--------- Crear Xml.
    Private Sub Crear_Xml()

        ' Builds an XML tree: a root element named from a message, one xSite_Id element for the
        ' site, and under it one xTag_Id element per FGroups row, holding xName from FTag,
        ' xCardOut and xNbOut. Unlike the other writers, it reads xTag, xCardOut and xNbOut from
        ' the group rows and does no profile or date work; it saves to a fixed file name that each
        ' run overwrites.
        Dim elemRoot As System.Xml.XmlNode, elem As System.Xml.XmlNode, elemtext As System.Xml.XmlNode, I As Integer, elem1 As System.Xml.XmlAttribute
        Dim elemCardOut As System.Xml.XmlNode, elemNbOut As System.Xml.XmlNode, elemMacro As System.Xml.XmlNode, Descrip As String, pro As System.Diagnostics.Process
        Dim xmldoc As New System.Xml.XmlDocument
        Dim ElemSiteO As Double

        On Error GoTo Salir_Crear_Xml

        Db.Open()

        ' Same range query and rules as the other writers.
        Criterio = "Select * from FGroups Where xSite = " & Valor(ComboSites.Text)
        If Valor(TextBox1.Text) <> 0 Then
            Criterio = Criterio & " and xGroups >= " & Valor(TextBox1.Text)
        End If
        If Valor(TextBox2.Text) <> 0 Then
            Criterio = Criterio & " and xGroups <= " & Valor(TextBox2.Text)
        End If
        Criterio = Criterio & " order by xGroups "
        Da = New OleDb.OleDbDataAdapter(Criterio, Db)
        FSites.Clear()
        Da.SelectCommand.CommandText = Criterio
        Da.Fill(FSites)


        Dim fic As String


        ' The root name is the message text up to its first space. The message must contain a
        ' space, since otherwise InStr returns 0 and Mid gets a length of -1 and raises, and the
        ' first word must be a valid XML name; either failure sends control to the handler.
        fic = Mid(Cargar_Idioma("Ctrl001", "MAT"), 1, InStr(1, Cargar_Idioma("Ctrl001", "MAT"), " ") - 1)

        '--- Padre
        elemRoot = xmldoc.CreateElement(fic)
        xmldoc.AppendChild(elemRoot)

        Barra1.Minimum = 0
        Barra1.Maximum = FSites.Tables(0).Rows.Count
        Barra1.Value = 0
        Barra1.Visible = True

        ' 999 is the starting comparison value, so the first row creates the site element unless
        ' its site value is 999.
        ElemSiteO = 999

        For I = 0 To FSites.Tables(0).Rows.Count - 1

            Barra1.Value = Barra1.Value + 1

            '--- Elements Site.
            If ElemSiteO <> Valor(Validar(FSites.Tables(0).Rows(I).Item("xSite"))) Then
                ' A new xSite_Id is created whenever the site value changes. The query selects a
                ' single site, so this runs on the first row, and elem then stays the parent of
                ' every tag element.
                elemtext = xmldoc.CreateElement("xSite_Id")
                elem1 = xmldoc.CreateAttribute("xSite")
                elem1.InnerText = Trim(Validar(FSites.Tables(0).Rows(I).Item("xSite")))
                elemtext.Attributes.Append(elem1)
                elem = elemRoot.AppendChild(elemtext)

                Descrip = ""
                ' Site description from FSites, blank if none is found, stored as the xTag
                ' attribute of an xDescription child.
                Criterio = "Select * from FSites where xSite = " & Valor(Validar(FSites.Tables(0).Rows(I).Item("xSite")))
                DaE = New OleDb.OleDbDataAdapter(Criterio, Db)
                FRelOut.Clear()
                DaE.SelectCommand.CommandText = Criterio
                DaE.Fill(FRelOut)
                If FRelOut.Tables(0).Rows.Count <> 0 Then
                    Descrip = Trim(Validar(FRelOut.Tables(0).Rows(0).Item("xName")))
                End If

                elemtext = xmldoc.CreateElement("xDescription")
                elem1 = xmldoc.CreateAttribute("xTag")
                elem1.InnerText = Descrip
                elemtext.Attributes.Append(elem1)
                elem.AppendChild(elemtext)

            End If
            ' Remembered for the change test on the next row.
            ElemSiteO = Valor(Validar(FSites.Tables(0).Rows(I).Item("xSite")))

            '--- Elements Macro.
            elemtext = xmldoc.CreateElement("xTag_Id")
            ' Each row adds an xTag_Id element that carries the row's xTag value as an attribute.
            elem1 = xmldoc.CreateAttribute("xTag")
            elem1.InnerText = Trim(Validar(FSites.Tables(0).Rows(I).Item("xTag")))
            elemtext.Attributes.Append(elem1)
            elemMacro = elem.AppendChild(elemtext)

            Descrip = ""
            ' The FTag lookup uses the tag number only, not the site; the name is blank when no
            ' row is found.
            Criterio = "Select * from FTag where xTag = " & Valor(Validar(FSites.Tables(0).Rows(I).Item("xTag")))
            DaT = New OleDb.OleDbDataAdapter(Criterio, Db)
            FTag.Clear()
            DaT.SelectCommand.CommandText = Criterio
            DaT.Fill(FTag)
            If FTag.Tables(0).Rows.Count <> 0 Then
                Descrip = Trim(Validar(FTag.Tables(0).Rows(0).Item("xName")))
            End If
            elemtext = xmldoc.CreateElement("xName")
            elemtext.InnerText = Descrip
            elemMacro.AppendChild(elemtext)

            elemtext = xmldoc.CreateElement("xCardOut")
            elemtext.InnerText = Trim(Validar(FSites.Tables(0).Rows(I).Item("xCardOut")))
            elemCardOut = elemMacro.AppendChild(elemtext)

            elemtext = xmldoc.CreateElement("xNbOut")
            elemtext.InnerText = Trim(Validar(FSites.Tables(0).Rows(I).Item("xNbOut")))
            elemNbOut = elemMacro.AppendChild(elemtext)


        Next
        ' Fixed path, so each run replaces the previous file.
        xmldoc.Save(UNIDAD_WINDOWS & ":\LANRAREX\Temp\Fichero.xml")


        Db.Close()
        Barra1.Visible = False
        pro = New System.Diagnostics.Process

        With pro
            .StartInfo.FileName = UNIDAD_WINDOWS & ":\LANRAREX\Temp\Fichero.xml"
            .Start()
        End With


        Exit Sub

Salir_Crear_Xml:

        Habilitar_Botones()
        MsgBox("Process 1: " & Err.Number & " - " & Err.Description, MsgBoxStyle.Critical, Me.Name)
        Db.Close()
        Barra1.Visible = False

    End Sub

    '---------------------------------- Crear el Excel.
    Private Sub Crear_Xls()

        ' Builds the report in a new workbook through Excel automation: title in A1, headings in
        ' row 3, then four rows per group from row 6 across columns A to E; it then autofits,
        ' saves under a timestamped .xls name, quits Excel and opens the file. Here the variable
        ' col holds the sheet row number, not a column.
        On Error GoTo Salir_Crear_Xls

        Dim app As Excel.Application
        Dim libro As Excel.Workbook
        Dim hoja As Excel.Worksheet
        Dim col As Double
        Dim linea As Integer
        Dim Nombre_Fichero As String, pro As System.Diagnostics.Process

        Nombre_Fichero = UNIDAD_WINDOWS & ":\LANRAREX\Temp\F" & Format(Now, "yyyyMMddHHmmss") & ".xls"

        Db.Open()

        ' Excel stays hidden and is driven only through its object model.
        app = New Excel.Application
        app.Visible = False

        'creamos libro y una hoja nueva vacía
        libro = app.Workbooks.Add
        ' Everything is written to the first sheet of the new workbook.
        hoja = libro.Worksheets.Item(1)

        hoja.Visible = Excel.XlSheetVisibility.xlSheetVisible
        hoja.Activate()

        ' The font for the whole sheet is set before any value is written, so every cell uses
        ' Tahoma 8; A1 and the heading row are made bold afterward.
        hoja.Cells.Font.Name = "Tahoma"
        hoja.Cells.Font.Size = 8
        hoja.Cells.Font.Bold = False
        '-------------------------------------------------------------- Iniciamos las variables de las columnas.----
        Criterio = "Select * from FGroups Where xSite = " & Valor(ComboSites.Text)
        If Valor(TextBox1.Text) <> 0 Then
            Criterio = Criterio & " and xGroups >= " & Valor(TextBox1.Text)
        End If
        If Valor(TextBox2.Text) <> 0 Then
            Criterio = Criterio & " and xGroups <= " & Valor(TextBox2.Text)
        End If
        Criterio = Criterio & " order by xGroups "
        Da = New OleDb.OleDbDataAdapter(Criterio, Db)
        FSites.Clear()
        Da.SelectCommand.CommandText = Criterio
        Da.Fill(FSites)

        Barra1.Minimum = 0
        Barra1.Maximum = FSites.Tables(0).Rows.Count
        Barra1.Value = 0
        Barra1.Visible = True
        'Cabeceras.
        hoja.Range("A1").Value = Mensaje(Me.Name, 1)
        hoja.Range("A1").Font.Bold = True
        hoja.Range("A1").Font.Size = 10
        '------------------------------------------------------------------------ Campo 1.----
        col = 3
        ' The headings go in row 3, A to E, each without its trailing colon; the Ctrl053 heading
        ' is not cut here, since AutoFit widens the column later.
        Dim Descri As String
        Descri = Mensaje("Ctrl045", 4)
        If Mid(Descri, Len(Descri), 1) = ":" Then
            Descri = Mid(Descri, 1, Len(Descri) - 1)
        End If
        hoja.Range("A" & col).Value = Descri
        '------------------------------------------------------------------------ Campo 2.----
        Descri = Mensaje("Ctrl015", 5)
        If Mid(Descri, Len(Descri), 1) = ":" Then
            Descri = Mid(Descri, 1, Len(Descri) - 1)
        End If
        hoja.Range("B" & col).Value = Descri
        '------------------------------------------------------------------------ Campo 3.----
        Descri = Cargar_Idioma("Ctrl068", "Prf")
        If Mid(Descri, Len(Descri), 1) = ":" Then
            Descri = Mid(Descri, 1, Len(Descri) - 1)
        End If
        hoja.Range("C" & col).Value = Descri
        '------------------------------------------------------------------------ Campo 4.----
        Descri = Cargar_Idioma("Ctrl053", "Ctrl053")
        If Mid(Descri, Len(Descri), 1) = ":" Then
            Descri = Mid(Descri, 1, Len(Descri) - 1)
        End If
        hoja.Range("D" & col).Value = Descri
        '------------------------------------------------------------------------ Campo 5.----
        Descri = Mensaje(Me.Name, 13)
        If Mid(Descri, Len(Descri), 1) = ":" Then
            Descri = Mid(Descri, 1, Len(Descri) - 1)
        End If
        hoja.Range("E" & col).Value = Descri

        hoja.Range("A" & col & ":E" & col).Font.Bold = True

        ' The increment at the top of the loop puts the first group on row 6, leaving rows 4 and 5
        ' empty.
        col = 5

        For I = 0 To FSites.Tables(0).Rows.Count - 1

            Barra1.Value = Barra1.Value + 1
            ' With this increment and the three below, each group advances four rows: group 1 uses
            ' rows 6 to 9, group 2 rows 10 to 13.
            col += 1
            hoja.Range("A" & col).Value = Trim(Validar(FSites.Tables(0).Rows(I).Item("xGroups")))
            hoja.Range("B" & col).Value = Trim(Validar(FSites.Tables(0).Rows(I).Item("xName")))

            Perfil1 = ""
            Perfil2 = ""
            Perfil3 = ""
            Perfil4 = ""
            Antipass = ""
            DF = ""
            FF = ""
            Linea1F = ""
            Linea2F = ""
            Linea3F = ""
            Linea4F = ""

            Texto_Festivos = ""
            Numero_Festivos = 0

            '===========================================================================================================
            '   C A R G A R    E L    P E R F I L
            '===========================================================================================================
            Criterio = "Select * from FGroups where xSite = " & Valor(ComboSites.Text) & " and xGroups = " & Valor(Validar(FSites.Tables(0).Rows(I).Item("xGroups")))
            ' Same re-read, DF and FF splitting and profile lookups as the PDF writer.
            DaT = New OleDb.OleDbDataAdapter(Criterio, Db)
            FTag.Clear()
            DaT.SelectCommand.CommandText = Criterio
            DaT.Fill(FTag)
            If FTag.Tables(0).Rows.Count <> 0 Then
                Perfil1 = Format(Valor(Validar(FTag.Tables(0).Rows(0).Item("xPrf1"))), "###")
                Perfil2 = Format(Valor(Validar(FTag.Tables(0).Rows(0).Item("xPrf2"))), "###")
                Perfil3 = Format(Valor(Validar(FTag.Tables(0).Rows(0).Item("xPrf3"))), "###")
                Perfil4 = Format(Valor(Validar(FTag.Tables(0).Rows(0).Item("xPrf4"))), "###")
                DF = Trim(Validar(FTag.Tables(0).Rows(0).Item("xDF")))
                FF = Trim(Validar(FTag.Tables(0).Rows(0).Item("xFF")))
                Antipass = Trim(Validar(FTag.Tables(0).Rows(0).Item("xAntipass")))

                Numero_Festivos = 0
                Dim Texto1 As String

                Texto1 = ""
                Texto_Festivos = DF
                For linea = 1 To 24

                    If Valor(Mid(Texto_Festivos, (linea - 1) * 4 + 1, 4)) <> 0 Then
                        Texto1 = Texto1 & Mid(Texto_Festivos, (linea - 1) * 4 + 1, 2) & "/" & Mid(Texto_Festivos, (linea - 1) * 4 + 3, 2) & " "
                        Numero_Festivos = Numero_Festivos + 1
                    End If

                Next linea
                Texto1 = Trim(Texto1)
                Linea1F = Mid(Texto1, 1, 30)
                Linea2F = Mid(Texto1, 31, 30)
                If Numero_Festivos > 10 Then
                    Linea2F = Mid(Linea2F, 1, Len(Linea2F) - 7) & " ..."
                End If

                Numero_Festivos = 0
                Texto1 = ""
                Texto_Festivos = FF
                For linea = 1 To 4

                    If Valor(Mid(Texto_Festivos, (linea - 1) * 8 + 1, 8)) <> 0 Then
                        Texto1 = Texto1 & Mid(Texto_Festivos, (linea - 1) * 8 + 1, 2) & "/" & Mid(Texto_Festivos, (linea - 1) * 8 + 3, 2) & " " & Mensaje(Me.Name, 14) & " " & Mid(Texto_Festivos, (linea - 1) * 8 + 5, 2) & "/" & Mid(Texto_Festivos, (linea - 1) * 8 + 7, 2) & " "
                        Numero_Festivos = Numero_Festivos + 1
                    End If

                Next linea
                Texto1 = Trim(Texto1)
                Linea3F = Mid(Texto1, 1, 28)
                Linea4F = Mid(Texto1, 29, 28)
            End If

            '------------------------------------------------------------------------------------------ Perfiles.----
            Criterio = "Select * from FPrf where xSite = " & Valor(ComboSites.Text) & " and xPrf = " & Valor(Perfil1)
            DaP = New OleDb.OleDbDataAdapter(Criterio, Db)
            FPrf.Clear()
            DaP.SelectCommand.CommandText = Criterio
            DaP.Fill(FPrf)
            If FPrf.Tables(0).Rows.Count <> 0 Then
                Perfil1 = Perfil1 & " - " & Trim(Validar(FPrf.Tables(0).Rows(0).Item("xName")))
            End If
            Criterio = "Select * from FPrf where xSite = " & Valor(ComboSites.Text) & " and xPrf = " & Valor(Perfil2)
            DaP = New OleDb.OleDbDataAdapter(Criterio, Db)
            FPrf.Clear()
            DaP.SelectCommand.CommandText = Criterio
            DaP.Fill(FPrf)
            If FPrf.Tables(0).Rows.Count <> 0 Then
                Perfil2 = Perfil2 & " - " & Trim(Validar(FPrf.Tables(0).Rows(0).Item("xName")))
            End If
            Criterio = "Select * from FPrf where xSite = " & Valor(ComboSites.Text) & " and xPrf = " & Valor(Perfil3)
            DaP = New OleDb.OleDbDataAdapter(Criterio, Db)
            FPrf.Clear()
            DaP.SelectCommand.CommandText = Criterio
            DaP.Fill(FPrf)
            If FPrf.Tables(0).Rows.Count <> 0 Then
                Perfil3 = Perfil3 & " - " & Trim(Validar(FPrf.Tables(0).Rows(0).Item("xName")))
            End If
            Criterio = "Select * from FPrf where xSite = " & Valor(ComboSites.Text) & " and xPrf = " & Valor(Perfil4)
            DaP = New OleDb.OleDbDataAdapter(Criterio, Db)
            FPrf.Clear()
            DaP.SelectCommand.CommandText = Criterio
            DaP.Fill(FPrf)
            If FPrf.Tables(0).Rows.Count <> 0 Then
                Perfil4 = Perfil4 & " - " & Trim(Validar(FPrf.Tables(0).Rows(0).Item("xName")))
            End If

            ' In the sheet the flag becomes a bare X, without the padding used in the PDF and text
            ' output.
            If Antipass = "S" Then
                Antipass = "X"
            End If

            ' Profile 1, the Antipass mark and the first DF line share the group's first row with
            ' columns A and B; the next three rows fill only C and E.
            hoja.Range("C" & col).Value = Perfil1
            hoja.Range("D" & col).Value = Antipass
            hoja.Range("E" & col).Value = Linea1F
            col = col + 1
            hoja.Range("C" & col).Value = Perfil2
            hoja.Range("E" & col).Value = Linea2F
            col = col + 1
            hoja.Range("C" & col).Value = Perfil3
            hoja.Range("E" & col).Value = Linea3F
            col = col + 1
            hoja.Range("C" & col).Value = Perfil4
            hoja.Range("E" & col).Value = Linea4F

        Next

        Db.Close()

        ' AutoFit runs after all values are written, so the widths follow the longest text in each
        ' column.
        hoja.Columns.AutoFit()
        libro.SaveAs(Nombre_Fichero)

        ' Excel quits before the file is opened, so the hidden instance no longer holds the saved
        ' workbook.
        If Not app Is Nothing Then
            app.Quit()
            app = Nothing
        End If

        Barra1.Visible = False
        pro = New System.Diagnostics.Process

        With pro
            .StartInfo.FileName = Nombre_Fichero
            .Start()
        End With

        Exit Sub

Salir_Crear_Xls:

        Habilitar_Botones()
        MsgBox("Process 1: " & Err.Number & " - " & Err.Description, MsgBoxStyle.Critical, Me.Name)
        Barra1.Visible = False
        Db.Close()

        If Not app Is Nothing Then
            ' Alerts are turned off so that Quit does not stop on a prompt about the unsaved
            ' workbook in the hidden instance.
            app.DisplayAlerts = False
            app.Quit()
            app = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Called by btnAceptar after every export and by each writer's error handler.
    ''' </summary>
    Private Sub Habilitar_Botones()

        '-------------------------------------------------------- Habilitar los botones.----
        Command1.Enabled = True
        Command2.Enabled = True

    End Sub

    ''' <summary>
    ''' Called by btnAceptar before the chosen writer runs.
    ''' </summary>
    Private Sub DesHabilitar_Botones()

        '-------------------------------------------------------- Des-Habilitar los botones.----
        Command1.Enabled = False
        Command2.Enabled = False

    End Sub

    ''' <summary>
    ''' Enter moves the focus from the lower-bound box to the upper-bound box, and TextBox2_KeyDown
    ''' moves it on to the accept button, so the range can be entered from the keyboard; other keys
    ''' are left alone.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown

        If (CInt(e.KeyCode) = System.Windows.Forms.Keys.Enter) Then
            Me.TextBox2.Focus()
        Else
        End If

    End Sub

    ''' <summary>
    ''' Enter only moves the focus to the accept button; it does not click it.
    ''' </summary>
    Private Sub TextBox2_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown

        If (CInt(e.KeyCode) = System.Windows.Forms.Keys.Enter) Then
            Me.Command1.Focus()
        Else
        End If

    End Sub

End Class
