' Exports the FTag records whose xPlate falls in an optional range to a PDF, Excel or fixed-width
' text file under a temp folder, then opens the result with the shell. The accept button disables
' the buttons, and Imprimir_Datos picks exporters from ComboBox1's text. Each exporter builds the
' same parameterized query, fills FSites, and advances Barra1 once per row. The PDF path shares
' form-level layout state (cb, Posicion_Linea, Contador_Lineas, Contador_Paginas, Columnas):
' Cabecera resets it on each page and the row loop advances it, so cb must be assigned before
' Cabecera first runs.
Imports System.IO
Imports System.Data.OleDb

Friend Class Ctrl078
	Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' All three exporters share this connection; each opens it before querying and closes it on
    ''' success and again in its error handler.
    ''' </summary>
    Dim Db As New OleDbConnection(CONEXIONMDB)
    Dim Fila As Integer
    Dim Da As New OleDbDataAdapter
    ''' <summary>
    ''' Reused on every export and cleared before each Fill, so rows from a previous run do not pile
    ''' up in Tables(0).
    ''' </summary>
    Dim FSites As New DataSet
    Dim DaE As New OleDbDataAdapter
    Dim FEntradas As New DataSet
    Dim DaT As New OleDbDataAdapter
    Dim FTag As New DataSet
    Dim Criterio As String
    Dim I As Integer
    Dim Tope_Entradas As Double
    ''' <summary>
    ''' These go as the first corner of every SetSimpleColumn call, so each text block spans from
    ''' its own x position out to x = 700 and sits no lower than y = 40.
    ''' </summary>
    Dim MARGEN_DERECHO As Double = 700
    Dim MARGEN_INFERIOR As Double = 40
    Dim INTERLINEADO As Double = 80
    ''' <summary>
    ''' Distance in points from the page top to the current text line; the y passed to iText is
    ''' PageSize.Height minus this value.
    ''' </summary>
    Dim Posicion_Linea As Double
    ''' <summary>
    ''' Cabecera fills indices 0 to 3; the row loop uses 1 to 3 as the left x of the plate, tag and
    ''' name columns.
    ''' </summary>
    Dim Columnas(13) As Double
    ''' <summary>
    ''' In iText the third argument is the style: 0 gives the regular fonts and 1 the bold B
    ''' variants.
    ''' </summary>
    Dim myfont10 As itextsharp.text.Font = New itextsharp.text.Font(itextsharp.text.FontFactory.GetFont("Tahoma", 10, 0))
    Dim myfont9 As itextsharp.text.Font = New itextsharp.text.Font(itextsharp.text.FontFactory.GetFont("Tahoma", 9, 0))
    Dim myfont8 As itextsharp.text.Font = New itextsharp.text.Font(itextsharp.text.FontFactory.GetFont("Tahoma", 8, 0))
    Dim myfont10B As itextsharp.text.Font = New itextsharp.text.Font(itextsharp.text.FontFactory.GetFont("Tahoma", 10, 1))
    Dim myfont9B As itextsharp.text.Font = New itextsharp.text.Font(itextsharp.text.FontFactory.GetFont("Tahoma", 9, 1))
    Dim myfont8B As itextsharp.text.Font = New itextsharp.text.Font(itextsharp.text.FontFactory.GetFont("Tahoma", 8, 1))
    ''' <summary>
    ''' Crear_Pdf resets this to 0 before the first header, and Cabecera increments it before
    ''' printing, so page numbering starts at 1.
    ''' </summary>
    Dim Contador_Paginas As Double
    ''' <summary>
    ''' Rows written on the current page; Cabecera sets it to 0 and the row loop compares it with
    ''' 42.
    ''' </summary>
    Dim Contador_Lineas As Double
    Dim Texto As New itextsharp.text.Phrase
    ''' <summary>
    ''' Direct content of the current PdfWriter; Crear_Pdf assigns it after opening the document,
    ''' and Cabecera draws through it.
    ''' </summary>
    Dim cb As itextsharp.text.pdf.PdfContentByte

#Region "Upgrade Support "
    Private Shared m_vb6FormDefInstance As Ctrl078
    Private Shared m_InitializingDefInstance As Boolean
    ''' <summary>
    ''' Lazily creates one shared form instance and builds a new one if the previous instance was
    ''' disposed; the flag is raised only while the constructor runs.
    ''' </summary>
    Public Shared Property DefInstance() As Ctrl078
        Get
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New Ctrl078()
                m_InitializingDefInstance = False
            End If
            DefInstance = m_vb6FormDefInstance
        End Get
        Set(ByVal Value As Ctrl078)
            m_vb6FormDefInstance = Value
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Loads the captions through Cargar_Idioma, hides the progress bar and clears both bounds. It
    ''' fills ComboBox1 with a localized first entry plus .xls and .txt. Index 0 is selected, and
    ''' Imprimir_Datos treats that first entry as PDF.
    ''' </summary>
    Private Sub Ctrl078_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        Text = Cargar_Idioma("Ctrl001", "MIS")
        ToolTip1.SetToolTip(Command1, Cargar_Idioma("Ctrl015", "Command1"))
        ToolTip1.SetToolTip(Command2, Cargar_Idioma("Ctrl015", "Command2"))
        Label1.Text = Cargar_Idioma("Ctrl015", "label2(0)")
        Label2.Text = Cargar_Idioma(Name, "label2(1)")
        Label3.Text = Cargar_Idioma(Name, "label2(2)")
        Barra1.Visible = False
        Salir.Text = Cargar_Idioma("Ctrl001", "MAS")
        Archivo.Text = Cargar_Idioma("Ctrl001", "MA")
        TextBox1.Text = ""
        TextBox2.Text = ""
        ComboBox1.Items.Clear()
        ComboBox1.Items.Add(Mensaje("Ctrl015", 101))
        ComboBox1.Items.Add(".xls")
        ComboBox1.Items.Add(".txt")
        ComboBox1.SelectedIndex = 0
    End Sub
    ''' <summary>
    ''' The buttons are disabled for the whole export; each exporter's error handler also re-enables
    ''' them, so after a failure this final call just repeats it.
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
        ' Each test is a separate If matched against the uppercased text, so ".xls" runs only
        ' Crear_Xls, while the localized first entry runs Crear_Pdf by exact match even if it
        ' contains no "PDF".
        If UCase(ComboBox1.Text) Like "*PDF*" Or ComboBox1.Text = Mensaje("Ctrl015", 101) Then Crear_Pdf()
        If UCase(ComboBox1.Text) Like "*XML*" Then Crear_Xml()
        If UCase(ComboBox1.Text) Like "*XLS*" Then Crear_Xls()
        If UCase(ComboBox1.Text) Like "*TXT*" Then Crear_Txt()
    End Sub
    ''' <summary>
    ''' Draws the frame and header of one page and leaves Posicion_Linea just above the first data
    ''' row. Outer boxes: a title band from Height-20 down to Height-110, a heading band from
    ''' Height-125 to Height-145, and a body down to Height-775, all from x = 25 to 575. The 100-
    ''' and 200-wide boxes add column dividers at x = 125 and x = 225.
    ''' </summary>
    Private Sub Cabecera(ByVal writer As itextsharp.text.pdf.PdfWriter, ByVal Document As itextsharp.text.Document)

        Dim ct As New itextsharp.text.pdf.ColumnText(cb)
        cb.Rectangle(25, Document.PageSize.Height - 20, 550, -90)
        cb.Stroke()
        cb.Rectangle(25, Document.PageSize.Height - 125, 550, -20)
        cb.Stroke()
        cb.Rectangle(25, Document.PageSize.Height - 145, 550, -630)
        cb.Stroke()
        cb.Rectangle(25, Document.PageSize.Height - 125, 100, -650)
        ' The line width is read when Stroke runs, so setting it after Rectangle still thins this
        ' box's outline.
        cb.SetLineWidth(0.5)
        cb.Stroke()
        cb.Rectangle(25, Document.PageSize.Height - 125, 200, -650)
        cb.SetLineWidth(0.5)
        cb.Stroke()

        Contador_Paginas += 1
        Posicion_Linea = 30
        Texto = New itextsharp.text.Phrase(12, Mensaje(Name, 1), myfont10B)
        ct.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, 30, Document.PageSize.Height - Posicion_Linea, 20, 3)
        ct.AddText(Texto)
        ct.Go()
        Texto = New itextsharp.text.Phrase(12, Format(Now, "dd/MM/yyyy HH:mm:ss"), myfont8)
        ct.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, 400, Document.PageSize.Height - Posicion_Linea, 20, 3)
        ct.AddText(Texto)
        ct.Go()
        Texto = New itextsharp.text.Phrase(12, Mensaje("Ctrl015", 6) & " " & Format(Contador_Paginas, "##0"), myfont8)
        ct.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, 520, Document.PageSize.Height - Posicion_Linea, 20, 3)
        ct.AddText(Texto)
        ct.Go()
        Posicion_Linea += 20
        Texto = New itextsharp.text.Phrase(12, Label2.Text & " " & TextBox1.Text, myfont10B)
        ct.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, 30, Document.PageSize.Height - Posicion_Linea, 20, 3)
        ct.AddText(Texto)
        ct.Go()
        Posicion_Linea += 15
        Texto = New itextsharp.text.Phrase(12, Label3.Text & " " & TextBox2.Text, myfont10B)
        ct.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, 30, Document.PageSize.Height - Posicion_Linea, 20, 3)
        ct.AddText(Texto)
        ct.Go()
        Columnas(0) = 30 : Columnas(1) = 50 : Columnas(2) = 150 : Columnas(3) = 250
        ' After the two bound lines (50 and 65), the headings go at 115, which places them inside
        ' the Height-125 to Height-145 band.
        Posicion_Linea += 50
        Dim BUFFER As String
        BUFFER = Mensaje(Name, 4)
        ' Drops one trailing colon from the label so the heading reads as a column title; "Name:"
        ' becomes "Name".
        If Mid(BUFFER, Len(BUFFER), 1) = ":" Then BUFFER = Mid(BUFFER, 1, Len(BUFFER) - 1)
        Texto = New itextsharp.text.Phrase(12, BUFFER, myfont9B)
        ct.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(1), Document.PageSize.Height - Posicion_Linea, 20, 3)
        ct.AddText(Texto)
        ct.Go()
        BUFFER = Mensaje(Name, 5)
        If Mid(BUFFER, Len(BUFFER), 1) = ":" Then BUFFER = Mid(BUFFER, 1, Len(BUFFER) - 1)
        Texto = New itextsharp.text.Phrase(12, BUFFER, myfont9B)
        ct.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(2), Document.PageSize.Height - Posicion_Linea, 20, 3)
        ct.AddText(Texto)
        ct.Go()
        BUFFER = Mensaje(Name, 7)
        If Mid(BUFFER, Len(BUFFER), 1) = ":" Then BUFFER = Mid(BUFFER, 1, Len(BUFFER) - 1)
        Texto = New itextsharp.text.Phrase(12, BUFFER, myfont9B)
        ct.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(3), Document.PageSize.Height - Posicion_Linea, 20, 3)
        ct.AddText(Texto)
        ct.Go()
        ' After the header, Posicion_Linea is 125. The first row adds 15 to reach 140, and row 42
        ' reaches 755, which with a 15-point leading still lands above the body bottom at 775.
        Contador_Lineas = 0
        Posicion_Linea += 10

    End Sub
    ''' <summary>
    ''' Writes the PDF to a file named after the current time to the second; FileMode.Create
    ''' overwrites a file with the same name. It then draws the first header, writes one line per
    ''' record and opens the file.
    ''' </summary>
    Private Sub Crear_Pdf()
        Dim Dato As String
        Dato = UNIDAD_WINDOWS & ":\LANRAREX\Temp\F" & Format(Now, "yyyyMMddHHmmss") & ".pdf"
        On Error GoTo MyError
        Db.Open()
        Dim Doc As New itextsharp.text.Document(itextsharp.text.PageSize.A4)
        Doc.PageSize.Rotate()
        Doc.AddAuthor("Jalnotor+Net")
        Doc.AddCreator("Jalnotor+Net")
        Doc.AddCreationDate()
        Doc.AddTitle(Mensaje(Name, 1))
        Doc.AddSubject("")
        ' The writer must exist before Doc.Open, and cb is taken after Open, so Cabecera runs only
        ' once both are in place.
        Dim Writer As itextsharp.text.pdf.PdfWriter = itextsharp.text.pdf.PdfWriter.GetInstance(Doc, New FileStream(Dato, FileMode.Create))
        Writer.ViewerPreferences = (itextsharp.text.pdf.PdfWriter.PageLayoutSinglePage)
        Doc.Open()
        cb = Writer.DirectContent
        Contador_Paginas = 0
        Cabecera(Writer, Doc)

        '/* EN EL WHERE PODEMOS PONER CONDICIONES PARA NO LISTAR TODOS LOS REGISTROS DE LA TABLA  */
        Criterio = "Select FTag.* from FTag Where 1 = 1 "
        ' A bound is applied only when Valor of its box is nonzero. The SQL text and the parameter
        ' lines below use the same tests in the same order, which the positional "?" placeholders
        ' depend on: with only TextBox2 filled there is one placeholder and one parameter.
        If Valor(TextBox1.Text) <> 0 Then Criterio = Criterio & " and FTag.xPlate >= ? "
        If Valor(TextBox2.Text) <> 0 Then Criterio = Criterio & " and FTag.xPlate <= ? "
        ' Rows with a null or empty xPlate and rows whose xId is 'FFFFFFFF' are never listed;
        ' results are sorted by plate, then tag.
        Criterio = Criterio & " and Not IsNull(FTag.xPlate) and FTag.xPlate <> '' and xId <> 'FFFFFFFF' "
        Criterio = Criterio & " order by FTag.xPlate, FTag.xTag "
        '/* EN EL ORDER BY FINAL, PODEMOS ORDENAR POR UN CAMPO DETERMINADO */
        Da = New OleDbDataAdapter(Criterio, Db)
        If Valor(TextBox1.Text) <> 0 Then Da.SelectCommand.Parameters.AddWithValue("?", Trim(TextBox1.Text))
        If Valor(TextBox2.Text) <> 0 Then Da.SelectCommand.Parameters.AddWithValue("?", Trim(TextBox2.Text))
        '/*   Nombre del DataSet   */
        FSites.Clear()
        Da.SelectCommand.CommandText = Criterio
        Da.Fill(FSites)
        Barra1.Minimum = 0
        ' The maximum equals the row count and the loop adds exactly 1 per row, so Value never
        ' passes Maximum.
        Barra1.Maximum = FSites.Tables(0).Rows.Count
        Barra1.Value = 0
        Barra1.Visible = True
        For I = 0 To FSites.Tables(0).Rows.Count - 1
            Barra1.Value += 1
            '/* COMPROBAR SI NOS CABEN EN LA PAGINA LOS DATOS */
            '/* ES MAS FACIL COMPROBAR SI NOS CABEN, QUE DESPUES ESTAR CREANDO UNA PAGINA Y DESCARTANDOLA     */
            Contador_Lineas += 1
            ' The counter is raised before the check, so the 43rd row opens a new page, and that
            ' row counts as 1 on the new page.
            If Contador_Lineas > 42 Then
                Doc.NewPage()
                Cabecera(Writer, Doc)
                Contador_Lineas = 1
            End If
            Posicion_Linea += 15
            ' A fresh ColumnText per row, all drawing on the shared cb at the same Posicion_Linea
            ' so the three fields line up.
            Dim ct As New itextsharp.text.pdf.ColumnText(cb)
            Texto = New itextsharp.text.Phrase(12, Trim(Validar(FSites.Tables(0).Rows(I)("xPlate"))), myfont9)
            ct.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(1), Doc.PageSize.Height - Posicion_Linea, 15, 3)
            ct.AddText(Texto)
            ct.Go()
            Texto = New itextsharp.text.Phrase(12, Trim(Validar(FSites.Tables(0).Rows(I)("xTag"))), myfont9)
            ct.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(2), Doc.PageSize.Height - Posicion_Linea, 15, 3)
            ct.AddText(Texto)
            ct.Go()
            Texto = New itextsharp.text.Phrase(12, Trim(Validar(FSites.Tables(0).Rows(I)("xName"))), myfont9)
            ct.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(3), Doc.PageSize.Height - Posicion_Linea, 15, 3)
            ct.AddText(Texto)
            ct.Go()

        Next I
        Db.Close()
        Barra1.Visible = False
        ' The document must be closed before launching, so the viewer sees a complete file.
        Doc.Close()
        Dim Documento_PDF As New Process
        With Documento_PDF
            ' Starting a Process on a document path lets the shell open it with the program
            ' associated with its extension.
            .StartInfo.FileName = Dato
            .Start()
        End With
        Exit Sub
' Reached from any failure after On Error; it closes Doc only if the writer was created, which
' flushes what was already written.
MyError:
        Habilitar_Botones()
        MsgBox("Process 1: " & Err.Number & " - " & Err.Description, vbCritical, Me.Name)
        Db.Close()
        Barra1.Visible = False
        If Not Writer Is Nothing Then
            Doc.Close()
            Writer = Nothing
        End If

    End Sub
    ''' <summary>
    ''' Writes a fixed-width text file: plate in 15 characters, tag in 5, name in 40. Mid(x &amp;
    ''' Space(n), 1, n) pads or cuts, so "AB12" becomes "AB12" plus 11 spaces, and a 7-character tag
    ''' keeps only its first 5.
    ''' </summary>
    Private Sub Crear_Txt()
        Dim Dato As String
        On Error GoTo MyError
        Dato = UNIDAD_WINDOWS & ":\LANRAREX\Temp\F" & Format(Now, "yyyyMMddHHmmss") & ".txt"
        FileOpen(1, Dato, OpenMode.Output)
        Dim BUFFER As String
        BUFFER = Mensaje(Name, 4)
        If Mid(BUFFER, Len(BUFFER), 1) = ":" Then BUFFER = Mid(BUFFER, 1, Len(BUFFER) - 1)
        ' Print adds no line break, so the three fields build one line, and PrintLine then writes
        ' a space and ends it.
        Print(1, Mid(BUFFER & Space(15), 1, 15))
        BUFFER = Mensaje(Name, 5)
        If Mid(BUFFER, Len(BUFFER), 1) = ":" Then BUFFER = Mid(BUFFER, 1, Len(BUFFER) - 1)
        Print(1, Mid(BUFFER & Space(5), 1, 5))
        BUFFER = Mensaje(Name, 7)
        If Mid(BUFFER, Len(BUFFER), 1) = ":" Then BUFFER = Mid(BUFFER, 1, Len(BUFFER) - 1)
        Print(1, Mid(BUFFER & Space(40), 1, 40))
        PrintLine(1, " ")
        ' The connection opens only after the heading line is written, so a connection failure
        ' leaves a file with just the headings, which the handler closes.
        Db.Open()

        '/* EN EL WHERE PODEMOS PONER CONDICIONES PARA NO LISTAR TODOS LOS REGISTROS DE LA TABLA  */
        Criterio = "Select FTag.* from FTag Where 1 = 1 "
        If Valor(TextBox1.Text) <> 0 Then Criterio = Criterio & " and FTag.xPlate >= ? "
        If Valor(TextBox2.Text) <> 0 Then Criterio = Criterio & " and FTag.xPlate <= ? "
        Criterio = Criterio & " and Not IsNull(FTag.xPlate) and FTag.xPlate <> '' and xId <> 'FFFFFFFF' "
        Criterio = Criterio & " order by FTag.xPlate, FTag.xTag "
        '/* EN EL ORDER BY FINAL, PODEMOS ORDENAR POR UN CAMPO DETERMINADO */

        Da = New OleDbDataAdapter(Criterio, Db)
        If Valor(TextBox1.Text) <> 0 Then Da.SelectCommand.Parameters.AddWithValue("?", Trim(TextBox1.Text))
        If Valor(TextBox2.Text) <> 0 Then Da.SelectCommand.Parameters.AddWithValue("?", Trim(TextBox2.Text))
        '/*   Nombre del DataSet   */
        FSites.Clear()
        Da.SelectCommand.CommandText = Criterio
        Da.Fill(FSites)
        Barra1.Minimum = 0
        Barra1.Maximum = FSites.Tables(0).Rows.Count
        Barra1.Value = 0
        Barra1.Visible = True

        For I = 0 To FSites.Tables(0).Rows.Count - 1
            Barra1.Value += 1
            BUFFER = Trim(Validar(FSites.Tables(0).Rows(I)("xPlate")))
            Print(1, Mid(BUFFER & Space(15), 1, 15))
            BUFFER = Trim(Validar(FSites.Tables(0).Rows(I)("xTag")))
            Print(1, Mid(BUFFER & Space(5), 1, 5))
            BUFFER = Trim(Validar(FSites.Tables(0).Rows(I)("xName")))
            Print(1, Mid(BUFFER & Space(40), 1, 40))
            PrintLine(1, " ")
        Next I
        FileClose(1)
        Db.Close()
        Barra1.Visible = False
        Dim Documento_PDF As New Process
        With Documento_PDF
            .StartInfo.FileName = Dato
            .Start()
        End With
        Exit Sub
' File number 1 is always closed here, so the next export can reuse that number.
MyError:
        Habilitar_Botones()
        MsgBox("Process 1: " & Err.Number & " - " & Err.Description, vbCritical, Me.Name)
        FileClose(1)
        Db.Close()
        Barra1.Visible = False
    End Sub
    Private Sub Crear_Xml()

    End Sub
    ''' <summary>
    ''' Builds the sheet through Excel interop in a hidden Excel instance. It puts the title in A1,
    ''' the headings in row 3 and the records from row 6 on, then autofits, saves as .xls, quits
    ''' Excel and opens the saved file.
    ''' </summary>
    Private Sub Crear_Xls()
        Dim Dato As String
        Dim I As Integer
        Dim aplicacionExcel As Excel.Application
        Dim libroExcel As Excel.Workbook
        Dim hoja As Excel.Worksheet
        Dim Fila As Double
        On Error GoTo MyError
        Dato = UNIDAD_WINDOWS & ":\LANRAREX\Temp\F" & Format(Now, "yyyyMMddHHmmss") & ".xls"
        Db.Open()
        aplicacionExcel = New Excel.Application()
        aplicacionExcel.Visible = False
        libroExcel = aplicacionExcel.Workbooks.Add
        hoja = libroExcel.Worksheets(1)
        hoja.Visible = True
        hoja.Activate()
        hoja.Cells.Font.Name = "Tahoma"
        hoja.Cells.Font.Size = 8
        hoja.Cells.Font.Bold = False
        '/* EN EL WHERE PODEMOS PONER CONDICIONES PARA NO LISTAR TODOS LOS REGISTROS DE LA TABLA  */
        Criterio = "Select FTag.* from FTag Where 1 = 1 "
        If Valor(TextBox1.Text) <> 0 Then Criterio = Criterio & " and FTag.xPlate >= ? "
        If Valor(TextBox2.Text) <> 0 Then Criterio = Criterio & " and FTag.xPlate <= ? "
        Criterio = Criterio & " and Not IsNull(FTag.xPlate) and FTag.xPlate <> '' and xId <> 'FFFFFFFF' "
        Criterio = Criterio & " order by FTag.xPlate, FTag.xTag "
        '/* EN EL ORDER BY FINAL, PODEMOS ORDENAR POR UN CAMPO DETERMINADO */
        Da = New OleDbDataAdapter(Criterio, Db)
        If Valor(TextBox1.Text) <> 0 Then Da.SelectCommand.Parameters.AddWithValue("?", Trim(TextBox1.Text))
        If Valor(TextBox2.Text) <> 0 Then Da.SelectCommand.Parameters.AddWithValue("?", Trim(TextBox2.Text))
        '/*   Nombre del DataSet   */
        FSites.Clear()
        Da.SelectCommand.CommandText = Criterio
        Da.Fill(FSites)
        Barra1.Minimum = 0
        Barra1.Maximum = FSites.Tables(0).Rows.Count
        Barra1.Value = 0
        Barra1.Visible = True
        hoja.Range("A1").Value = Mensaje(Name, 1)
        hoja.Range("A1").Font.Bold = True
        hoja.Range("A1").Font.Size = 10
        Fila = 3
        Dim BUFFER As String
        BUFFER = Mensaje(Name, 4)
        If Mid(BUFFER, Len(BUFFER), 1) = ":" Then BUFFER = Mid(BUFFER, 1, Len(BUFFER) - 1)
        hoja.Range("A" & Fila).Value = BUFFER
        BUFFER = Mensaje(Name, 5)
        If Mid(BUFFER, Len(BUFFER), 1) = ":" Then BUFFER = Mid(BUFFER, 1, Len(BUFFER) - 1)
        hoja.Range("B" & Fila).Value = BUFFER
        BUFFER = Mensaje(Name, 7)
        If Mid(BUFFER, Len(BUFFER), 1) = ":" Then BUFFER = Mid(BUFFER, 1, Len(BUFFER) - 1)
        hoja.Range("C" & Fila).Value = BUFFER
        hoja.Range("A" & Fila & ":C" & Fila).Font.Bold = True
        ' Fila is raised before each write, so the first record lands in row 6 and the third in
        ' row 8, leaving rows 4 and 5 empty.
        Fila = 5

        For I = 0 To FSites.Tables(0).Rows.Count - 1
            Barra1.Value += 1
            Fila += 1
            hoja.Range("A" & Fila).Value = Trim(Validar(FSites.Tables(0).Rows(I)("xPlate")))
            hoja.Range("B" & Fila).Value = Trim(Validar(FSites.Tables(0).Rows(I)("xTag")))
            hoja.Range("C" & Fila).Value = Trim(Validar(FSites.Tables(0).Rows(I)("xName")))
        Next I
        Db.Close()

        ' AutoFit runs after every value is written, so column widths follow the longest entry.
        hoja.Columns.AutoFit()

        ' Saved before Quit, so quitting discards nothing.
        libroExcel.SaveAs(Dato)

        'Opcion 1 para liberar los objetos de Excel, convirtiendolos en basura
        If Not aplicacionExcel Is Nothing Then
            aplicacionExcel.Quit()
            aplicacionExcel = Nothing
        End If
        Barra1.Visible = False
        Dim DocumentoXLS As New Process
        With DocumentoXLS
            .StartInfo.FileName = Dato
            .Start()
        End With
        Exit Sub
MyError:
        Habilitar_Botones()
        MsgBox("Process 1: " & Err.Number & " - " & Err.Description, vbCritical, Me.Name)
        Barra1.Visible = False
        Db.Close()
        If Not aplicacionExcel Is Nothing Then
            ' With alerts off, Quit does not stop to ask about saving the unfinished workbook.
            aplicacionExcel.DisplayAlerts = False
            aplicacionExcel.Quit()
            aplicacionExcel = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Also called from each exporter's error handler.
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
    ''' Enter moves focus from the lower bound to the upper bound, then on to the accept button.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        If e.KeyCode = Keys.Enter Then TextBox2.Focus()
    End Sub
    Private Sub TextBox2_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        If e.KeyCode = Keys.Enter Then Command1.Focus()
    End Sub

End Class
