' Exports every row of the FSites table, ordered by xSite, to a PDF, Excel, plain-text or XML
' file, then opens the file with the program Windows associates with its extension. The Load
' handler fills the captions and the format combo box, and Command1 disables the buttons, lets
' Imprimir_Datos pick the writers whose format matches the combo text, and then re-enables the
' buttons. Each Crear_ routine opens the shared connection Db, refills the shared DataSet FSites,
' advances the progress bar Barra1 once per row, and closes the connection. The PDF writer shares
' page state with Cabecera, which draws each page's frame and headings. The last column holds
' xIden when TIPO_CONEXION is USB or USBHID, and xIP with xPortIp otherwise.
Imports itextSharp.text
Imports itextSharp.text.pdf
Imports System.IO
Imports System.Data.OleDb
Imports System.Xml
Friend Class Ctrl063
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Single shared instance handed out by DefInstance, so callers can reach the form without
    ''' keeping their own reference.
    ''' </summary>
    Private Shared m_vb6FormDefInstance As Ctrl063
    Private Shared m_InitializingDefInstance As Boolean
    Public Sub New()
        MyBase.New()

        'Llamada necesaria para el Diseñador.
        InitializeComponent()

    End Sub
    ''' <summary>
    ''' Builds the form lazily and builds a new one when the previous instance was disposed, so
    ''' closing the form does not leave callers holding a dead instance; m_InitializingDefInstance
    ''' is True only while that constructor runs.
    ''' </summary>
    Public Shared Property DefInstance() As Ctrl063
        Get
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New Ctrl063
                m_InitializingDefInstance = False
            End If
            DefInstance = m_vb6FormDefInstance
        End Get
        Set(ByVal Value As Ctrl063)
            m_vb6FormDefInstance = Value
        End Set
    End Property
    ''' <summary>
    ''' Fills the localized captions and tooltips and hides the progress bar until an export starts.
    ''' </summary>
    Private Sub Ctrl063_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        Me.Text = Cargar_Idioma("Ctrl001", "MIW")
        Me.ToolTip1.SetToolTip(Me.Command1, Cargar_Idioma(Me.Name, "Command1"))
        Me.ToolTip1.SetToolTip(Me.Command2, Cargar_Idioma(Me.Name, "Command2"))

        Me.Label1.Text = Cargar_Idioma(Me.Name, "label2(0)")
        Me.Barra1.Visible = False

        Me.Salir.Text = Cargar_Idioma("Ctrl001", "MAS")
        Me.Archivo.Text = Cargar_Idioma("Ctrl001", "MA")

        ' Item 0 is a localized entry that Imprimir_Datos treats as PDF, and selecting it makes
        ' PDF the default; the other items are matched by their extension text.
        Me.ComboBox1.Items.Clear()
        Me.ComboBox1.Items.Add(Mensaje(Me.Name, 101))
        Me.ComboBox1.Items.Add(".xls")
        Me.ComboBox1.Items.Add(".txt")
        Me.ComboBox1.SelectedIndex = 0

    End Sub

    ''' <summary>
    ''' The buttons stay disabled while the export runs. Each Crear_ routine catches its own errors,
    ''' so Habilitar_Botones is reached here on both success and failure.
    ''' </summary>
    Private Sub btnAceptar_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click

        DesHabilitar_Botones()
        Imprimir_Datos()
        Habilitar_Botones()

    End Sub
    Private Sub btnCancelar_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
        Me.Close()

    End Sub

    Private Sub Salir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Salir.Click

        Me.Close()

    End Sub
    ''' <summary>
    ''' Each test is independent and matches the upper-cased combo text as a substring, so ".xls"
    ''' runs only Crear_Xls, while text holding several extensions would run several writers in
    ''' turn. Crear_Xml runs only when the text contains XML, and none of the items added at load
    ''' contains it.
    ''' </summary>
    Private Sub Imprimir_Datos()
        If UCase(Me.ComboBox1.Text) Like "*PDF*" Or Me.ComboBox1.Text = Mensaje(Me.Name, 101) Then
            Crear_Pdf()
        End If
        If UCase(Me.ComboBox1.Text) Like "*XML*" Then
            Crear_Xml()
        End If
        If UCase(Me.ComboBox1.Text) Like "*XLS*" Then
            Crear_Xls()
        End If
        If UCase(Me.ComboBox1.Text) Like "*TXT*" Then
            Crear_Txt()
        End If

    End Sub
    ''' <summary>
    ''' One connection per form instance, opened at the start of each export and closed on both the
    ''' success and error paths.
    ''' </summary>
    Dim Db As New OleDbConnection(CONEXIONMDB)
    Dim Fila As Integer
    Dim Da As New OleDbDataAdapter
    ''' <summary>
    ''' Reused by every export; each writer clears it before Fill.
    ''' </summary>
    Dim FSites As New DataSet
    Dim Criterio As String
    Dim I As Integer
    ''' <summary>
    ''' X coordinate of the right edge of every text column and the bottom limit of the columns, in
    ''' PDF points. The columns are passed to SetSimpleColumn in the opposite corner order, and
    ''' ColumnText uses the smaller and larger values of each pair.
    ''' </summary>
    Dim MARGEN_DERECHO As Double = 700
    Dim MARGEN_INFERIOR As Double = 40
    Dim INTERLINEADO As Double = 80
    ''' <summary>
    ''' Distance in points from the top of the page to the current PDF text line. Cabecera resets
    ''' it, and each row adds 15.
    ''' </summary>
    Dim Posicion_Linea As Double
    ''' <summary>
    ''' X positions of the PDF columns; only indexes 0 to 3 are set, in Cabecera.
    ''' </summary>
    Dim Columnas(13) As Double
    Dim myfont10 As New iTextSharp.text.Font(iTextSharp.text.FontFactory.GetFont("Tahoma", 10, iTextSharp.text.Font.NORMAL))
    Dim myfont9 As New iTextSharp.text.Font(iTextSharp.text.FontFactory.GetFont("Tahoma", 9, iTextSharp.text.Font.NORMAL))
    Dim myfont8 As New iTextSharp.text.Font(iTextSharp.text.FontFactory.GetFont("Tahoma", 8, iTextSharp.text.Font.NORMAL))

    Dim myfont10B As New iTextSharp.text.Font(iTextSharp.text.FontFactory.GetFont("Tahoma", 10, iTextSharp.text.Font.BOLD))
    Dim myfont9B As New iTextSharp.text.Font(iTextSharp.text.FontFactory.GetFont("Tahoma", 9, iTextSharp.text.Font.BOLD))
    Dim myfont8B As New iTextSharp.text.Font(iTextSharp.text.FontFactory.GetFont("Tahoma", 8, iTextSharp.text.Font.BOLD))
    ''' <summary>
    ''' Contador_Paginas numbers the pages and Contador_Lineas counts the rows on the current page.
    ''' Crear_Pdf resets the page count, and Cabecera increments it and resets the row count.
    ''' </summary>
    Dim Contador_Paginas As Double
    Dim Contador_Lineas As Double
    Dim Texto As New Phrase
    ''' <summary>
    ''' Direct drawing surface of the PDF writer. Crear_Pdf must set it before calling Cabecera,
    ''' because every rectangle and ColumnText here draws on it.
    ''' </summary>
    Private cb As PdfContentByte

    ''' <summary>
    ''' Draws the frame of one page and writes the title, a timestamp, the page number and the four
    ''' column headings. It leaves Posicion_Linea at 90 and Contador_Lineas at 0, ready for the
    ''' first row.
    ''' </summary>
    Private Sub Cabecera(ByVal writer As PdfWriter, ByVal Document As Document)
        Dim CT As New ColumnText(cb)

        ' A negative height draws the rectangle downward from the given y. The title box spans 20
        ' to 75 points below the top, the heading band 85 to 105, and the body 105 to 785.
        cb.Rectangle(25, Document.PageSize.Height - 20, 550, -55)
        cb.Stroke()

        cb.Rectangle(25, Document.PageSize.Height - 85, 550, -20)
        cb.Stroke()

        cb.Rectangle(25, Document.PageSize.Height - 105, 550, -680)
        cb.Stroke()


        ' These three boxes share their left edge at x=25 and are 220, 320 and 420 wide, so their
        ' right edges draw vertical dividers at x=245, 345 and 445, just left of the column starts
        ' in Columnas.
        cb.Rectangle(25, Document.PageSize.Height - 85, 220, -700)
        cb.SetLineWidth(0.5F)
        cb.Stroke()

        cb.Rectangle(25, Document.PageSize.Height - 85, 320, -700)
        cb.SetLineWidth(0.5F)
        cb.Stroke()

        cb.Rectangle(25, Document.PageSize.Height - 85, 420, -700)
        cb.SetLineWidth(0.5F)
        cb.Stroke()
        ' For example, on the second page the counter goes from 1 to 2, and Format with "##0"
        ' prints it as "2".
        Contador_Paginas = Contador_Paginas + 1
        Posicion_Linea = 30
        Texto = New Phrase(12, Mensaje(Me.Name, 1), myfont10B)
        ' The title, timestamp and page number all sit 30 points below the top, starting at x=30,
        ' 400 and 520.
        CT.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, 30, Document.PageSize.Height - Posicion_Linea, 20, Element.ALIGN_JUSTIFIED) 'Linea superior
        CT.AddText(Texto)
        CT.Go()

        Texto = New Phrase(12, Format(Now, "dd/MM/yyyy HH:mm:ss"), myfont8)
        CT.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, 400, Document.PageSize.Height - Posicion_Linea, 20, Element.ALIGN_JUSTIFIED) 'Linea superior
        CT.AddText(Texto)
        CT.Go()

        Texto = New Phrase(12, Mensaje(Me.Name, 6) & " " & Format(Contador_Paginas, "##0"), myfont8)
        CT.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, 520, Document.PageSize.Height - Posicion_Linea, 20, Element.ALIGN_JUSTIFIED) 'Linea superior
        CT.AddText(Texto)
        CT.Go()

        ' Each column starts 5 points right of a border: the left frame edge at 25 or a divider at
        ' 245, 345 or 445.
        Columnas(0) = 50
        Columnas(1) = 250
        Columnas(2) = 350
        Columnas(3) = 450
        Posicion_Linea = Posicion_Linea + 50

        Dim Cadena_Texto As String
        Cadena_Texto = Mensaje(Me.Name, 22)
        ' Drops one trailing colon from the localized label, so "Name:" becomes "Name". The same
        ' trim is repeated for every heading in all the writers.
        If Mid(Cadena_Texto, Len(Cadena_Texto), 1) = ":" Then Cadena_Texto = Mid(Cadena_Texto, 1, Len(Cadena_Texto) - 1)
        Texto = New Phrase(12, Cadena_Texto, myfont9B)
        CT.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(0), Document.PageSize.Height - Posicion_Linea, 20, Element.ALIGN_JUSTIFIED) 'Linea superior
        CT.AddText(Texto)
        CT.Go()

        Cadena_Texto = Mensaje(Me.Name, 23)
        If Mid(Cadena_Texto, Len(Cadena_Texto), 1) = ":" Then Cadena_Texto = Mid(Cadena_Texto, 1, Len(Cadena_Texto) - 1)
        Texto = New Phrase(12, Cadena_Texto, myfont9B)
        CT.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(1), Document.PageSize.Height - Posicion_Linea, 20, Element.ALIGN_JUSTIFIED) 'Linea superior
        CT.AddText(Texto)
        CT.Go()

        Cadena_Texto = Cargar_Idioma("Ctrl005", "Label1(13)")
        Cadena_Texto = Mensaje(Me.Name, 25)
        If Mid(Cadena_Texto, Len(Cadena_Texto), 1) = ":" Then Cadena_Texto = Mid(Cadena_Texto, 1, Len(Cadena_Texto) - 1)
        Texto = New Phrase(12, Cadena_Texto, myfont9B)
        CT.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(2), Document.PageSize.Height - Posicion_Linea, 20, Element.ALIGN_JUSTIFIED) 'Linea superior
        CT.AddText(Texto)
        CT.Go()

        ' The fourth heading follows the same connection-type rule as the data written under it;
        ' on the USB branch only the Mensaje text is kept.
        If TIPO_CONEXION = "USB" Or TIPO_CONEXION = "USBHID" Then
            Cadena_Texto = Cargar_Idioma("Ctrl005", "Label1(12)")
            Cadena_Texto = Mensaje(Me.Name, 24)
        Else
            Cadena_Texto = Cargar_Idioma("Ctrl005", "lblcab4")
        End If
        If Mid(Cadena_Texto, Len(Cadena_Texto), 1) = ":" Then Cadena_Texto = Mid(Cadena_Texto, 1, Len(Cadena_Texto) - 1)
        Texto = New Phrase(12, Cadena_Texto, myfont9B)
        CT.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(3), Document.PageSize.Height - Posicion_Linea, 20, Element.ALIGN_JUSTIFIED) 'Linea superior
        CT.AddText(Texto)
        CT.Go()

        ' Headings end 80 points below the top, and 10 more points of gap give a base of 90 for
        ' the rows.
        Contador_Lineas = 0
        Posicion_Linea = Posicion_Linea + 10
    End Sub

    ''' <summary>
    ''' Writes the PDF page by page, starting a new page with a fresh header after 45 rows, and then
    ''' opens the file. A failure jumps to Falla, which reports the error number and text.
    ''' </summary>
    Private Sub Crear_Pdf()
        ' The name carries the current time to the second, so each export in a different second
        ' gets its own file in the Temp folder.
        Dim Fichero As String = UNIDAD_WINDOWS & ":\LANRAREX\Temp\F" + Format(Now, "yyyyMMddHHmmss") & ".pdf"
        On Error GoTo Falla
        Db.Open()

        'Definicion del documento.
        Dim doc As New Document(PageSize.A4)
        doc.PageSize.Rotate()
        doc.AddAuthor("Jalnotor+Net")
        doc.AddCreator("Jalnotor+Net")
        doc.AddCreationDate()
        doc.AddTitle(Mensaje(Me.Name, 1))
        doc.AddSubject("")

        Dim writer As PdfWriter = PdfWriter.GetInstance(doc, _
                          New FileStream(Fichero, FileMode.Create))
        writer.ViewerPreferences = PdfWriter.PageModeUseThumbs
        doc.Open()

        ' Must be assigned before Cabecera runs, because Cabecera draws through cb.
        cb = writer.DirectContent

        ' Starts at 0 because Cabecera increments it before printing, so the first page shows 1.
        Contador_Paginas = 0
        Cabecera(writer, doc)
        Criterio = "Select * from FSites "
        Criterio = Criterio & " Order by xSite "
        Da = New OleDbDataAdapter(Criterio, Db)
        ' Clears the rows left by a previous export, so Fill does not add this export's rows to
        ' them.
        FSites.Clear()
        Da.SelectCommand.CommandText = Criterio
        Da.Fill(FSites)

        ' Maximum equals the row count, and the loop adds 1 per row, so the bar ends exactly full.
        Barra1.Minimum = 0
        Barra1.Maximum = FSites.Tables(0).Rows.Count
        Barra1.Value = 0
        Barra1.Visible = True

        Dim CT As ColumnText

        For I = 0 To FSites.Tables(0).Rows.Count - 1

            Barra1.Value = Barra1.Value + 1
            Contador_Lineas = Contador_Lineas + 1
            ' On the 46th row of a page the count exceeds 45, so a new page and header are
            ' started. The count is then set to 1 for the row being drawn, because Cabecera reset
            ' it to 0.
            If Contador_Lineas > 45 Then
                doc.NewPage()
                Call Cabecera(writer, doc)
                Contador_Lineas = 1
            End If
            ' Rows are 15 points apart, so after a header they sit 105, 120, and up to 765 points
            ' below the top; the 45th row lands at 90 + 45 × 15 = 765, inside the body box that
            ' ends at 785.
            Posicion_Linea = Posicion_Linea + 15
            CT = New ColumnText(cb)
            Texto = New Phrase(12, Trim(Validar(FSites.Tables(0).Rows(I).Item("xSite")) & " " & Trim(Validar(FSites.Tables(0).Rows(I).Item("xName")))), myfont9)
            ' The first column joins xSite and xName with a space; the outer Trim removes the
            ' space when xName is empty.
            CT.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(0), doc.PageSize.Height - Posicion_Linea, 15, Element.ALIGN_LEFT) 'Linea superior
            CT.AddText(Texto)
            CT.Go()


            Texto = New Phrase(12, Trim(Validar(FSites.Tables(0).Rows(I).Item("xCodC"))), myfont9)
            CT.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(1), doc.PageSize.Height - Posicion_Linea, 15, Element.ALIGN_LEFT) 'Linea superior
            CT.AddText(Texto)
            CT.Go()
            Texto = New Phrase(12, Trim(Validar(FSites.Tables(0).Rows(I).Item("xCodS"))), myfont9)
            CT.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(2), doc.PageSize.Height - Posicion_Linea, 15, Element.ALIGN_LEFT) 'Linea superior
            CT.AddText(Texto)
            CT.Go()

            ' The fourth column shows either the identifier or "IP : port", depending on the
            ' connection type.
            If TIPO_CONEXION = "USB" Or TIPO_CONEXION = "USBHID" Then
                Texto = New Phrase(12, Trim(Validar(FSites.Tables(0).Rows(I).Item("xIden"))), myfont9)
                CT.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(3), doc.PageSize.Height - Posicion_Linea, 15, Element.ALIGN_LEFT) 'Linea superior
                CT.AddText(Texto)
                CT.Go()
            Else
                Texto = New Phrase(12, Trim(Validar(FSites.Tables(0).Rows(I).Item("xIP"))) & " : " & Trim(Validar(FSites.Tables(0).Rows(I).Item("xPortIp"))), myfont9)
                CT.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(3), doc.PageSize.Height - Posicion_Linea, 15, Element.ALIGN_LEFT) 'Linea superior
                CT.AddText(Texto)
                CT.Go()
            End If


        Next
        Db.Close()
        Barra1.Visible = False
        doc.Close()

        ' Starting a Process with a document path opens it in the program associated with .pdf.
        Dim P As New System.Diagnostics.Process()
        With P
            .StartInfo.FileName = Fichero
            .Start()
        End With
        Exit Sub
' Error path: re-enables the buttons, shows the error and releases the connection and progress
' bar. The document is closed only if the writer was created.
Falla:
        Habilitar_Botones()
        MsgBox("Process 1: " & Err.Number & " - " & Err.Description, MsgBoxStyle.Critical, Me.Name)
        Db.Close()
        Barra1.Visible = False
        If Not writer Is Nothing Then
            doc.Close()
            writer = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Writes a fixed-width text file: one heading line and then one line per row. It uses VB file
    ''' number 1, so that number must not be in use elsewhere while this routine runs.
    ''' </summary>
    Private Sub Crear_Txt()


        On Error GoTo Falla
        Dim Fichero As String = UNIDAD_WINDOWS & ":\LANRAREX\Temp\F" + Format(Now, "yyyyMMddHHmmss") & ".txt"
        FileOpen(1, Fichero, OpenMode.Output)

        ' Five blanks stand over the 5-character xSite field, so the first heading lines up with
        ' the 40-character xName field.
        Print(1, Mid(Space(5), 1, 5))
        Dim Cadena_Texto As String
        Cadena_Texto = Mensaje(Me.Name, 22)
        If Mid(Cadena_Texto, Len(Cadena_Texto), 1) = ":" Then Cadena_Texto = Mid(Cadena_Texto, 1, Len(Cadena_Texto) - 1)
        ' Padding with spaces and cutting to the width gives exactly that many characters: "Code"
        ' at width 15 becomes "Code" plus 11 blanks, and longer text is truncated.
        Print(1, Mid(Cadena_Texto & Space(40), 1, 40))
        Cadena_Texto = Mensaje(Me.Name, 23)
        If Mid(Cadena_Texto, Len(Cadena_Texto), 1) = ":" Then Cadena_Texto = Mid(Cadena_Texto, 1, Len(Cadena_Texto) - 1)
        Print(1, Mid(Cadena_Texto & Space(15), 1, 15))
        Cadena_Texto = Mensaje(Me.Name, 25)
        If Mid(Cadena_Texto, Len(Cadena_Texto), 1) = ":" Then Cadena_Texto = Mid(Cadena_Texto, 1, Len(Cadena_Texto) - 1)
        Print(1, Mid(Cadena_Texto & Space(15), 1, 15))
        If TIPO_CONEXION = "USB" Or TIPO_CONEXION = "USBHID" Then
            Cadena_Texto = Cargar_Idioma("Ctrl005", "Label1(12)")
            Cadena_Texto = Mensaje(Me.Name, 24)
        Else
            Cadena_Texto = Cargar_Idioma("Ctrl005", "lblcab4")
        End If
        If Mid(Cadena_Texto, Len(Cadena_Texto), 1) = ":" Then Cadena_Texto = Mid(Cadena_Texto, 1, Len(Cadena_Texto) - 1)
        ' PrintLine ends the line after the last field, while Print leaves the cursor on the same
        ' line.
        PrintLine(1, Mid(Cadena_Texto & Space(40), 1, 40))
        Db.Open()
        Criterio = "Select * from FSites "
        Criterio = Criterio & " Order by xSite "
        Da = New OleDbDataAdapter(Criterio, Db)
        FSites.Clear()
        Da.SelectCommand.CommandText = Criterio
        Da.Fill(FSites)
        Barra1.Minimum = 0
        Barra1.Maximum = FSites.Tables(0).Rows.Count
        Barra1.Value = 0
        Barra1.Visible = True

        For I = 0 To FSites.Tables(0).Rows.Count - 1
            Barra1.Value = Barra1.Value + 1
            Cadena_Texto = Trim(Validar(FSites.Tables(0).Rows(I).Item("xSite")))
            ' Field widths per row are 5, 40, 15, 15 and 40, the same layout as the heading line.
            Print(1, Mid(Cadena_Texto & Space(5), 1, 5))
            Cadena_Texto = Trim(Validar(FSites.Tables(0).Rows(I).Item("xName")))
            Print(1, Mid(Cadena_Texto & Space(40), 1, 40))
            Cadena_Texto = Trim(Validar(FSites.Tables(0).Rows(I).Item("xCodC")))
            Print(1, Mid(Cadena_Texto & Space(15), 1, 15))
            Cadena_Texto = Trim(Validar(FSites.Tables(0).Rows(I).Item("xCodS")))
            Print(1, Mid(Cadena_Texto & Space(15), 1, 15))

            ' On a non-USB connection, IP, " : " and port share the single 40-character field, and
            ' anything past 40 characters is cut off.
            If TIPO_CONEXION = "USB" Or TIPO_CONEXION = "USBHID" Then
                Cadena_Texto = Trim(Validar(FSites.Tables(0).Rows(I).Item("xIden")))
            Else
                Cadena_Texto = Trim(Validar(FSites.Tables(0).Rows(I).Item("xIP"))) & " : " & Trim(Validar(FSites.Tables(0).Rows(I).Item("xPortIp")))
            End If
            PrintLine(1, Mid(Cadena_Texto & Space(40), 1, 40))
        Next I
        ' The file is closed before it is opened for viewing, so its contents are flushed.
        FileClose(1)
        Db.Close()
        Barra1.Visible = False


        Dim P As New System.Diagnostics.Process()
        With P
            .StartInfo.FileName = Fichero
            .Start()
        End With
        Exit Sub
Falla:
        FileClose(1)
        Habilitar_Botones()
        MsgBox("Process 1: " & Err.Number & " - " & Err.Description, MsgBoxStyle.Critical, Me.Name)
        Db.Close()
        Barra1.Visible = False

    End Sub
    ''' <summary>
    ''' Builds an XML tree in memory: a root element named by Mensaje(Me.Name, 1) holding one child
    ''' per row. Each child carries the site and name in one attribute and has xCodc, xCods and
    ''' xIden elements, and the tree is saved and opened at the end.
    ''' </summary>
    Private Sub Crear_Xml()
        Dim documento As New XmlDocument
        On Error GoTo Falla
        Db.Open()
        Criterio = "Select * from FSites "
        Criterio = Criterio & " Order by xSite "
        Da = New OleDbDataAdapter(Criterio, Db)
        FSites.Clear()
        Da.SelectCommand.CommandText = Criterio
        Da.Fill(FSites)
        Dim Atributte As XmlAttribute
        ' The localized text is used directly as the element name, so it has to be a valid XML
        ' name.
        Dim node As XmlNode = documento.CreateElement(Mensaje(Me.Name, 1))
        documento.AppendChild(node)
        Barra1.Minimum = 0
        Barra1.Maximum = FSites.Tables(0).Rows.Count
        Barra1.Value = 0
        Barra1.Visible = True

        Dim subNode As XmlNode
        Dim actividad As XmlNode
        For I = 0 To FSites.Tables(0).Rows.Count - 1
            Barra1.Value = Barra1.Value + 1
            ' Each row's element is named after the root with "_Id" appended, and its attribute
            ' holds "xSite xName".
            subNode = documento.CreateElement(Mensaje(Me.Name, 1) & "_Id")
            Atributte = documento.CreateAttribute(Mensaje("Ctrl063", 21))
            Atributte.InnerText = Trim(Validar(FSites.Tables(0).Rows(I).Item("xSite"))) & " " & Trim(Validar(FSites.Tables(0).Rows(I).Item("xName")))
            subNode.Attributes.Append(Atributte)
            documento.DocumentElement.AppendChild(subNode)
            actividad = documento.CreateElement("xCodc")
            actividad.InnerText = Trim(Validar(FSites.Tables(0).Rows(I).Item("xCodc")))
            subNode.AppendChild(actividad)
            actividad = documento.CreateElement("xCods")
            actividad.InnerText = Trim(Validar(FSites.Tables(0).Rows(I).Item("xCods")))
            subNode.AppendChild(actividad)
            actividad = documento.CreateElement("xIden")
            If TIPO_CONEXION = "USB" Or TIPO_CONEXION = "USBHID" Then
                actividad.InnerText = Trim(Validar(FSites.Tables(0).Rows(I).Item("xIden")))
            Else
                ' The xIden element holds "IP:port" with no spaces around the colon, unlike the
                ' PDF and text outputs.
                actividad.InnerText = Trim(Validar(FSites.Tables(0).Rows(I).Item("xIp"))) & ":" & Trim(Validar(FSites.Tables(0).Rows(I).Item("xPortIP")))
            End If
            subNode.AppendChild(actividad)
        Next
        ' A fixed file name, so each XML export overwrites the previous one.
        documento.Save(UNIDAD_WINDOWS & ":\LANRAREX\Temp\Fichero.xml")
        Db.Close()
        Barra1.Visible = False


        Dim P As New System.Diagnostics.Process()
        With P
            .StartInfo.FileName = UNIDAD_WINDOWS & ":\LANRAREX\Temp\Fichero.xml"
            .Start()
        End With
        Exit Sub
Falla:
        Habilitar_Botones()
        MsgBox("Process 1: " & Err.Number & " - " & Err.Description, MsgBoxStyle.Critical, Me.Name)
        Db.Close()
        Barra1.Visible = False


    End Sub
    ''' <summary>
    ''' Drives Excel through COM to write a worksheet: the title in A1, the headings in row 3 and
    ''' the data from row 6. It saves the workbook, quits Excel and opens the file.
    ''' </summary>
    Private Sub Crear_Xls()
        On Error GoTo Falla
        Db.Open()

        ' This local hides the Integer field of the same name for the rest of this routine.
        Dim Fila As Double

        Dim Fichero As String = UNIDAD_WINDOWS & ":\LANRAREX\Temp\F" + Format(Now, "yyyyMMddHHmmss") & ".xls"
        ' A hidden Excel instance is started for each export, and both the success and error paths
        ' quit it.
        Dim App As New Excel.ApplicationClass
        App.Visible = False
        Dim WorkBk As Excel.Workbook
        Dim wsh As Excel.Worksheet
        WorkBk = App.Workbooks.Add
        wsh = WorkBk.Worksheets(1)
        wsh.Visible = True
        wsh.Activate()
        wsh.Cells.Font.Name = "Tahoma"
        wsh.Cells.Font.Size = 8
        wsh.Cells.Font.Bold = False

        Criterio = "Select * from FSites "
        Criterio = Criterio & " Order by xSite "
        Da = New OleDbDataAdapter(Criterio, Db)
        FSites.Clear()
        Da.SelectCommand.CommandText = Criterio
        Da.Fill(FSites)
        Barra1.Minimum = 0
        Barra1.Maximum = FSites.Tables(0).Rows.Count
        Barra1.Value = 0
        Barra1.Visible = True

        wsh.Range("A1").Value = Mensaje(Me.Name, 1)
        wsh.Range("A1").Font.Bold = True
        wsh.Range("A1").Font.Size = 10
        ' Row 2 stays blank between the title and the headings.
        Fila = 3


        Dim Cadena_Texto As String
        Cadena_Texto = Mensaje(Me.Name, 22)
        If Mid(Cadena_Texto, Len(Cadena_Texto), 1) = ":" Then Cadena_Texto = Mid(Cadena_Texto, 1, Len(Cadena_Texto) - 1)
        wsh.Range("A" & Fila).Value = Cadena_Texto
        Cadena_Texto = Mensaje(Me.Name, 23)
        If Mid(Cadena_Texto, Len(Cadena_Texto), 1) = ":" Then Cadena_Texto = Mid(Cadena_Texto, 1, Len(Cadena_Texto) - 1)
        wsh.Range("B" & Fila).Value = Cadena_Texto
        Cadena_Texto = Mensaje(Me.Name, 25)
        If Mid(Cadena_Texto, Len(Cadena_Texto), 1) = ":" Then Cadena_Texto = Mid(Cadena_Texto, 1, Len(Cadena_Texto) - 1)
        wsh.Range("C" & Fila).Value = Cadena_Texto
        If TIPO_CONEXION = "USB" Or TIPO_CONEXION = "USBHID" Then
            Cadena_Texto = Cargar_Idioma("Ctrl005", "Label1(12)")
            Cadena_Texto = Mensaje(Me.Name, 24)
        Else
            Cadena_Texto = Cargar_Idioma("Ctrl005", "lblcab4")
        End If
        If Mid(Cadena_Texto, Len(Cadena_Texto), 1) = ":" Then Cadena_Texto = Mid(Cadena_Texto, 1, Len(Cadena_Texto) - 1)
        wsh.Range("D" & Fila).Value = Cadena_Texto
        wsh.Range("A" & Fila & ":" & "D" & Fila).Font.Bold = True

        ' Fila is incremented before each write, so the data starts at row 6 and row 5 stays
        ' blank. Column A holds only xName, not xSite.
        Fila = 5
        For I = 0 To FSites.Tables(0).Rows.Count - 1
            Barra1.Value = Barra1.Value + 1
            Fila = Fila + 1
            wsh.Range("A" & Fila).Value = Trim(Validar(FSites.Tables(0).Rows(I).Item("xName")))

            wsh.Range("B" & Fila).Value = Trim(Validar(FSites.Tables(0).Rows(I).Item("xCodC")))
            ' The formats pad numeric cells with leading zeros: if Excel stores xCodC as the
            ' number 42, it shows as 0042, and C and D are padded to 8 and 2 digits.
            wsh.Range("B" & Fila).NumberFormat = "0000"
            wsh.Range("C" & Fila).Value = Trim(Validar(FSites.Tables(0).Rows(I).Item("xCodS")))
            wsh.Range("C" & Fila).NumberFormat = "00000000"
            If TIPO_CONEXION = "USB" Or TIPO_CONEXION = "USBHID" Then
                wsh.Range("D" & Fila).Value = Trim(Validar(FSites.Tables(0).Rows(I).Item("xIden")))
                wsh.Range("D" & Fila).NumberFormat = "00"
            Else
                wsh.Range("D" & Fila).Value = Trim(Validar(FSites.Tables(0).Rows(I).Item("xIP"))) & ":" & Trim(Validar(FSites.Tables(0).Rows(I).Item("xPortIp")))
            End If


        Next
        Db.Close()

        ' Column widths are fitted after all values are in place, so the widest entry sets each
        ' width.
        wsh.Columns.AutoFit()
        WorkBk.SaveAs(Fichero)
        ' Quitting after SaveAs keeps Excel from asking about unsaved changes.
        If Not App Is Nothing Then
            App.Quit()
            App = Nothing
        End If

        Barra1.Visible = False
        Dim P As New Process()
        With P
            .StartInfo.FileName = Fichero
            .Start()
        End With
        Exit Sub
Falla:
        Habilitar_Botones()
        MsgBox("Process 1: " & Err.Number & " - " & Err.Description, MsgBoxStyle.Critical, Me.Name)
        Barra1.Visible = False
        Db.Close()
        ' DisplayAlerts is turned off first because the workbook may be unsaved here, and Quit
        ' would otherwise prompt the user.
        If Not App Is Nothing Then
            App.DisplayAlerts = False
            App.Quit()
            App = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Called after each export and from every error handler, so the buttons come back even after a
    ''' failure.
    ''' </summary>
    Private Sub Habilitar_Botones()
        Me.Command1.Enabled = True
        Me.Command2.Enabled = True

    End Sub
    ''' <summary>
    ''' Blocks a second export or a close while an export is running.
    ''' </summary>
    Private Sub DesHabilitar_Botones()
        Me.Command1.Enabled = False
        Me.Command2.Enabled = False

    End Sub
End Class
