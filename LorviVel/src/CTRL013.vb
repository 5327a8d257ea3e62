Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.PowerPacks.Printing.Compatibility.VB6
Imports Microsoft.VisualBasic
Imports System.Drawing.Printing
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.IO
Imports System.Xml


''' <summary>
''' Connection, adapter, data set and PDF layout state live on the form instance and are reused by
''' every export; each routine resets what it needs instead of creating fresh objects.
''' </summary>
Friend Class Ctrl013
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' One connection is shared by the Crear_ routines and by Button2 and Button3. Each opens it at
    ''' the start and closes it both on success and in its error handler. It must be closed between
    ''' exports, because opening an already open OleDbConnection raises an exception.
    ''' </summary>
    Dim Db As New OleDb.OleDbConnection(CONEXIONMDB)
    Dim Fila As Integer
    Dim Da As New OleDb.OleDbDataAdapter
    ''' <summary>
    ''' Refilled by every export: Clear drops the previous rows before Fill, and results are always
    ''' read from Tables(0).
    ''' </summary>
    Dim FHour As New DataSet
    Dim Criterio As String
    ''' <summary>
    ''' Loop index is a field shared by Cargar_Sitios and every export loop, so none of these loops
    ''' may run inside another.
    ''' </summary>
    Dim I As Integer

    ''' <summary>
    ''' MARGEN_DERECHO (700) and MARGEN_INFERIOR (80) bound every ColumnText box on the right and at
    ''' the bottom, in PDF points.
    ''' </summary>
    Dim MARGEN_DERECHO As Double = 700
    Dim MARGEN_INFERIOR As Double = 80
    Dim INTERLINEADO As Double = 80
    ''' <summary>
    ''' Distance in points from the top of the page to the current text line. Cabecera resets it to
    ''' 30 and moves it down through the headings, and Crear_Pdf adds 20 per printed row.
    ''' </summary>
    Dim Posicion_Linea As Double
    ''' <summary>
    ''' Left x of each PDF column. Cabecera fills indexes 0 to 12, and index 13 stays zero.
    ''' </summary>
    Dim Columnas(13) As Double
    Dim sCharset = "windows-1251"
    ''' <summary>
    ''' Built when the form is constructed: the Arial TrueType file is loaded from the Windows fonts
    ''' folder on UNIDAD_WINDOWS, embedded, with the code page 1251 encoding. The Cmyfont fonts
    ''' below are built on it.
    ''' </summary>
    Dim baseFnt As BaseFont = BaseFont.CreateFont(UNIDAD_WINDOWS & ":\windows\fonts\arial.ttf", System.Text.Encoding.GetEncoding(1251).BodyName, True)

    ''' <summary>
    ''' Tahoma fonts from FontFactory are the defaults. Wherever PARAMETRO_IDIOMA is 8, the routines
    ''' swap in the matching Cmyfont variant instead.
    ''' </summary>
    Dim myfont10B As Font = New Font(FontFactory.GetFont("Tahoma", 10, iTextSharp.text.Font.BOLD))
    Dim myfont9B As Font = New Font(FontFactory.GetFont("Tahoma", 9, iTextSharp.text.Font.BOLD))
    Dim myfont8B As Font = New Font(FontFactory.GetFont("Tahoma", 8, iTextSharp.text.Font.BOLD))

    Dim myfont10 As Font = New Font(FontFactory.GetFont("Tahoma", 10, iTextSharp.text.Font.NORMAL))
    Dim myfont9 As Font = New Font(FontFactory.GetFont("Tahoma", 9, iTextSharp.text.Font.NORMAL))
    Dim myfont8 As Font = New Font(FontFactory.GetFont("Tahoma", 8, iTextSharp.text.Font.NORMAL))

    Dim Cmyfont10B As Font = New Font(baseFnt, 10, iTextSharp.text.Font.BOLD)
    Dim Cmyfont9B As Font = New Font(baseFnt, 9, iTextSharp.text.Font.BOLD)
    Dim Cmyfont8B As Font = New Font(baseFnt, 8, iTextSharp.text.Font.BOLD)

    Dim Cmyfont10 As Font = New Font(baseFnt, 10, iTextSharp.text.Font.NORMAL)
    Dim Cmyfont9 As Font = New Font(baseFnt, 9, iTextSharp.text.Font.NORMAL)
    Dim Cmyfont8 As Font = New Font(baseFnt, 8, iTextSharp.text.Font.NORMAL)


    ''' <summary>
    ''' Contador_Paginas supplies the printed page number. Contador_Lineas counts rows on the
    ''' current page and is zeroed by Cabecera at each page start.
    ''' </summary>
    Dim Fuente As Font
    Dim Contador_Paginas As Double
    Dim Contador_Lineas As Double
    Dim Texto As New Phrase
    ''' <summary>
    ''' Direct content of the current PDF writer; Crear_Pdf sets it before Cabecera draws through
    ''' it.
    ''' </summary>
    Dim cb As PdfContentByte

    ''' <summary>
    ''' Backing field of DefInstance; m_InitializingDefInstance is True only while DefInstance is
    ''' constructing a new form.
    ''' </summary>
    Private Shared m_vb6FormDefInstance As Ctrl013
    Private Shared m_InitializingDefInstance As Boolean

    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        'Llamada requerida por el Diseñador de Windows Forms.
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Returns one shared form, creating a new one when none exists or the stored one is disposed,
    ''' so a disposed form is never returned. The setter stores any value without checks.
    ''' </summary>
    Public Shared Property DefInstance() As Ctrl013
        Get
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New Ctrl013()
                m_InitializingDefInstance = False
            End If
            Return m_vb6FormDefInstance
        End Get
        Set(ByVal Value As Ctrl013)
            m_vb6FormDefInstance = Value
        End Set
    End Property

    Private Sub Ctrl013_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyClass.FormClosing

    End Sub
    ''' <summary>
    ''' Localizes captions and tooltips through Cargar_Idioma and Mensaje, fills the format list and
    ''' loads the sites. Barra1 stays hidden until an export starts.
    ''' </summary>
    Private Sub Ctrl013_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        Text = Cargar_Idioma(Me.Name, Me.Name)
        ToolTip1.SetToolTip(Command1, Cargar_Idioma(Me.Name, "Command1"))
        ToolTip1.SetToolTip(Command2, Cargar_Idioma(Me.Name, "Command2"))
        Label1.Text = Cargar_Idioma(Me.Name, "label2(0)")
        Label2.Text = Cargar_Idioma(Me.Name, "label2(1)")
        Label3.Text = Cargar_Idioma(Me.Name, "label2(2)")
        Label4.Text = Mensaje("Ctrl063", 21) & ":"

        Barra1.Visible = False


        Salir.Text = Cargar_Idioma("Ctrl001", "MAS")
        Archivo.Text = Cargar_Idioma("Ctrl001", "MA")

        ' The first format entry is the text of message 101, which Imprimir_Datos maps to the PDF
        ' export. SelectedIndex 0 makes it the default.
        ComboBox1.Items.Clear()
        ComboBox1.Items.Add(Mensaje(Me.Name, 101))
        ComboBox1.Items.Add(".xls")
        ComboBox1.Items.Add(".txt")
        ComboBox1.SelectedIndex = 0

        TextBox1.Text = ""
        TextBox2.Text = ""

        Cargar_Sitios()
    End Sub
    ''' <summary>
    ''' Fills ComboSites with one entry per FSites row, in xSite order. It uses its own connection,
    ''' so the shared Db is untouched.
    ''' </summary>
    Private Sub Cargar_Sitios()
        Dim DbSites As New OleDb.OleDbConnection(CONEXIONMDB)
        Dim DaSites As New OleDb.OleDbDataAdapter
        Dim SqlS As String
        Dim DsSites As New DataSet

        ComboSites.Items.Clear()
        DbSites.Open()
        SqlS = "Select * from FSites Order by xSite "
        DaSites = New OleDb.OleDbDataAdapter(SqlS, DbSites)
        DsSites.Clear()
        DaSites.SelectCommand.CommandText = SqlS
        DaSites.Fill(DsSites)

        For I = 0 To DsSites.Tables(0).Rows.Count - 1
            ' Each item starts with the xSite value followed by " - " and the trimmed name; the
            ' exports later hand the whole item text to Valor for their xSite condition.
            ComboSites.Items.Add(Valor(Validar(DsSites.Tables(0).Rows(I).Item("xSite"))) & " - " & Trim(Validar(DsSites.Tables(0).Rows(I).Item("xName"))))
        Next I
        DbSites.Close()
        ' Needs at least one FSites row: on an empty list, setting SelectedIndex to 0 raises
        ' ArgumentOutOfRangeException.
        ComboSites.SelectedIndex = 0

    End Sub
    ''' <summary>
    ''' Disabling Command1 and Command2 blocks a second start, and a close through Command2, while
    ''' the export runs. The export error handlers also call Habilitar_Botones.
    ''' </summary>
    Private Sub btnAceptar_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click

        DesHabilitar_Botones()
        Imprimir_Datos()
        Habilitar_Botones()

    End Sub
    Private Sub btnCancelar_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
        Me.Close()
    End Sub
    Private Sub TextBox1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.GotFocus

        TextBox1.SelectAll()
    End Sub
    Private Sub TextBox2_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.GotFocus

        TextBox2.SelectAll()
    End Sub
    ''' <summary>
    ''' Enter moves from the first hour box to the second and then to Command1, so the range can be
    ''' typed and run from the keyboard.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Dim KeyCode As Integer = eventArgs.KeyCode

        If KeyCode = System.Windows.Forms.Keys.Enter Then
            TextBox2.Focus()
        End If

    End Sub
    Private Sub TextBox2_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Dim KeyCode As Integer = eventArgs.KeyCode

        If KeyCode = System.Windows.Forms.Keys.Enter Then
            Command1.Focus()
        End If

    End Sub
    Private Sub Salir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Salir.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Matches the format text case-insensitively against each pattern. The checks are independent,
    ''' so a text matching several patterns runs each matching export in turn. With the items loaded
    ''' at startup, ".xls" runs Crear_Xls, ".txt" runs Crear_Txt and the first item runs Crear_Pdf.
    ''' </summary>
    Private Sub Imprimir_Datos()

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
    ''' Draws the frame, title, print time, page number, site, hour range and column headings on the
    ''' current page through cb, then zeroes Contador_Lineas. It also resets Posicion_Linea, so it
    ''' must run right after a page opens for data rows to land below the headings.
    ''' </summary>
    Private Sub Cabecera(ByVal writer As PdfWriter, ByVal Document As Document)
        Dim Cpos As New ColumnText(cb)

        ' Rectangles go downward from their start point because the heights are negative. From the
        ' top: a 90-point title box starting 20 below the top, a 20-point heading band at 125, and
        ' a 660-point body at 145.
        cb.Rectangle(25, Document.PageSize.Height - 20, 550, -90)
        cb.Stroke()

        cb.Rectangle(25, Document.PageSize.Height - 125, 550, -20)
        cb.Stroke()

        cb.Rectangle(25, Document.PageSize.Height - 145, 550, -660)
        cb.Stroke()

        ' Both boxes start at x 25 and reach the bottom of the body. Their right sides, 25 + 215 =
        ' 240 and 25 + 375 = 400, draw dividers just left of Columnas(2) at 248 and Columnas(6) at
        ' 408.
        cb.Rectangle(25, Document.PageSize.Height - 125, 215, -680)
        cb.SetLineWidth(0.5)
        cb.Stroke()

        cb.Rectangle(25, Document.PageSize.Height - 125, 375, -680)
        cb.SetLineWidth(0.5)
        cb.Stroke()

        ' Incremented before printing; Crear_Pdf zeroes it before the first call, so the first
        ' page shows 1.
        Contador_Paginas += 1
        Posicion_Linea = 30

        ' Tipo de letra para el Titulo
        Fuente = myfont10B
        If PARAMETRO_IDIOMA = 8 Then Fuente = Cmyfont10B

        Texto = New Phrase(12, Mensaje(Me.Name, 1), Fuente)
        ' Each text gets its own column box, spanning from the given x to MARGEN_DERECHO and from
        ' MARGEN_INFERIOR up to Height − Posicion_Linea. Go writes the phrase at the box's
        ' top-left, so the x argument is where the text begins.
        Cpos.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, 30, Document.PageSize.Height - Posicion_Linea, 20, Element.ALIGN_JUSTIFIED)
        Cpos.AddText(Texto)
        Cpos.Go()


        Fuente = myfont8
        If PARAMETRO_IDIOMA = 8 Then Fuente = Cmyfont8
        ' Print time and page number share the title line, at x 400 and x 520.
        Texto = New Phrase(12, Format(Now(), "dd/MM/yyyy HH:mm:ss"), Fuente)
        Cpos.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, 400, Document.PageSize.Height - Posicion_Linea, 20, Element.ALIGN_JUSTIFIED)
        Cpos.AddText(Texto)
        Cpos.Go()

        Texto = New Phrase(12, Mensaje(Me.Name, 6) & " " & Format(Contador_Paginas, "##0"), Fuente)
        Cpos.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, 520, Document.PageSize.Height - Posicion_Linea, 20, Element.ALIGN_JUSTIFIED)
        Cpos.AddText(Texto)
        Cpos.Go()

        Fuente = myfont9
        If PARAMETRO_IDIOMA = 8 Then Fuente = Cmyfont9

        ' Starting from 30, the header lines land at 50 (site), 70 (first hour) and 80 (last hour)
        ' points below the top.
        Posicion_Linea += 20
        Texto = New Phrase(12, Label4.Text & " " & ComboSites.Text, myfont10B)
        Cpos.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, 30, Document.PageSize.Height - Posicion_Linea, 20, Element.ALIGN_JUSTIFIED)
        Cpos.AddText(Texto)
        Cpos.Go()

        Posicion_Linea += 20
        Texto = New Phrase(12, Mensaje(Me.Name, 2) & " " & Trim(TextBox1.Text), Fuente)
        Cpos.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, 30, Document.PageSize.Height - Posicion_Linea, 20, Element.ALIGN_JUSTIFIED)
        Cpos.AddText(Texto)
        Cpos.Go()

        Posicion_Linea += 10
        Texto = New Phrase(12, Mensaje(Me.Name, 3) & " " & Trim(TextBox2.Text), Fuente)
        Cpos.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, 30, Document.PageSize.Height - Posicion_Linea, 20, Element.ALIGN_JUSTIFIED)
        Cpos.AddText(Texto)
        Cpos.Go()

        ' Column left edges in points: hour code at 30, description at 60, four times 40 apart
        ' from 248, then seven day flags 22 apart from 408 to 540.
        Columnas(0) = 30
        Columnas(1) = 60
        Columnas(2) = 248
        Columnas(3) = 288
        Columnas(4) = 328
        Columnas(5) = 368
        Columnas(6) = 408
        Columnas(7) = 430
        Columnas(8) = 452
        Columnas(9) = 474
        Columnas(10) = 496
        Columnas(11) = 518
        Columnas(12) = 540

        ' Headings print at 80 + 40 = 120 points below the top; the first data row in Crear_Pdf
        ' adds 20 and prints at 140.
        Posicion_Linea += 40
        Fuente = myfont9B
        If PARAMETRO_IDIOMA = 8 Then Fuente = Cmyfont9B

        ' Heading message 4 of Ctrl044, then this form's messages 5 and 7 to 17, fill columns 0 to
        ' 12 in that order.
        Texto = New Phrase(12, Mensaje("Ctrl044", 4), Fuente)
        Cpos.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(0), Document.PageSize.Height - Posicion_Linea, 20, Element.ALIGN_JUSTIFIED)
        Cpos.AddText(Texto)
        Cpos.Go()

        Texto = New Phrase(12, Mensaje(Me.Name, 5), Fuente)
        Cpos.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(1), Document.PageSize.Height - Posicion_Linea, 20, Element.ALIGN_JUSTIFIED)
        Cpos.AddText(Texto)
        Cpos.Go()

        Texto = New Phrase(12, Mensaje(Me.Name, 7), Fuente)
        Cpos.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(2), Document.PageSize.Height - Posicion_Linea, 20, Element.ALIGN_JUSTIFIED)
        Cpos.AddText(Texto)
        Cpos.Go()

        Texto = New Phrase(12, Mensaje(Me.Name, 8), Fuente)
        Cpos.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(3), Document.PageSize.Height - Posicion_Linea, 20, Element.ALIGN_JUSTIFIED)
        Cpos.AddText(Texto)
        Cpos.Go()

        Texto = New Phrase(12, Mensaje(Me.Name, 9), Fuente)
        Cpos.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(4), Document.PageSize.Height - Posicion_Linea, 20, Element.ALIGN_JUSTIFIED)
        Cpos.AddText(Texto)
        Cpos.Go()

        Texto = New Phrase(12, Mensaje(Me.Name, 10), Fuente)
        Cpos.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(5), Document.PageSize.Height - Posicion_Linea, 20, Element.ALIGN_JUSTIFIED)
        Cpos.AddText(Texto)
        Cpos.Go()

        Texto = New Phrase(12, Mensaje(Me.Name, 11), Fuente)
        Cpos.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(6), Document.PageSize.Height - Posicion_Linea, 20, Element.ALIGN_JUSTIFIED)
        Cpos.AddText(Texto)
        Cpos.Go()

        Texto = New Phrase(12, Mensaje(Me.Name, 12), Fuente)
        Cpos.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(7), Document.PageSize.Height - Posicion_Linea, 20, Element.ALIGN_JUSTIFIED)
        Cpos.AddText(Texto)
        Cpos.Go()

        Texto = New Phrase(12, Mensaje(Me.Name, 13), Fuente)
        Cpos.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(8), Document.PageSize.Height - Posicion_Linea, 20, Element.ALIGN_JUSTIFIED)
        Cpos.AddText(Texto)
        Cpos.Go()

        Texto = New Phrase(12, Mensaje(Me.Name, 14), Fuente)
        Cpos.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(9), Document.PageSize.Height - Posicion_Linea, 20, Element.ALIGN_JUSTIFIED)
        Cpos.AddText(Texto)
        Cpos.Go()

        Texto = New Phrase(12, Mensaje(Me.Name, 15), Fuente)
        Cpos.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(10), Document.PageSize.Height - Posicion_Linea, 20, Element.ALIGN_JUSTIFIED)
        Cpos.AddText(Texto)
        Cpos.Go()


        Texto = New Phrase(12, Mensaje(Me.Name, 16), Fuente)
        Cpos.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(11), Document.PageSize.Height - Posicion_Linea, 20, Element.ALIGN_JUSTIFIED)
        Cpos.AddText(Texto)
        Cpos.Go()


        Texto = New Phrase(12, Mensaje(Me.Name, 17), Fuente)
        Cpos.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(12), Document.PageSize.Height - Posicion_Linea, 20, Element.ALIGN_JUSTIFIED)
        Cpos.AddText(Texto)
        Cpos.Go()

        ' Restarts the per-page row count that Crear_Pdf compares with 30.
        Contador_Lineas = 0


    End Sub
    ''' <summary>
    ''' Writes the listing as a PDF with a header on every page, skips rows whose times and day
    ''' flags are all zero, and opens the finished file.
    ''' </summary>
    Private Sub Crear_Pdf()
        Dim Cpos As ColumnText
        Dim document As iTextSharp.text.Document
        Dim Archivo As String
        Dim I2 As Double
        ' Name is F plus the current time to the second, so exports started in different seconds
        ' get different files.
        Archivo = UNIDAD_WINDOWS & ":\LANRAREX\Temp\F" & Format(Now(), "yyyyMMddHHmmss") & ".pdf"

        ' Any error from here jumps to Process1_Error, which closes the connection and, when the
        ' writer exists, the document.
        On Error GoTo Process1_Error
        Db.Open()
        document = New iTextSharp.text.Document(iTextSharp.text.PageSize.A4)
        document.PageSize.Rotate()
        document.AddAuthor("Jalnotor+Net")
        document.AddCreator("Jalnotor+Net")
        document.AddCreationDate()
        document.AddTitle(Mensaje(Me.Name, 1))
        document.AddSubject("")
        Dim PW As PdfWriter

        ' The writer streams to a new file at Archivo, replacing any file of that name.
        ' DirectContent is taken after document.Open and before Cabecera, which draws through cb.
        PW = PdfWriter.GetInstance(document, New FileStream(Archivo, FileMode.Create))
        PW.ViewerPreferences = PdfWriter.PageLayoutSinglePage
        document.Open()
        cb = PW.DirectContent()
        Cpos = New ColumnText(cb)

        ' Reset before the first Cabecera call, so numbering starts at 1 on every export.
        Contador_Paginas = 0
        Cabecera(PW, document)

        ' "1 = 1" lets each optional condition start with And. An hour box value such as 5 becomes
        ' 'H05', compared as text with the first three characters of xHour. So a range of 5 to 12
        ' keeps codes 'H05' through 'H12'.
        Criterio = "Select * from FHour Where 1 = 1 "
        If Trim(TextBox1.Text) <> "" Then
            Criterio = Criterio & " And Mid(xHour, 1, 3) >= 'H" & Format(Valor(TextBox1.Text), "00") & "' "
        End If
        If Trim(TextBox2.Text) <> "" Then
            Criterio = Criterio & " And Mid(xHour, 1, 3) <= 'H" & Format(Valor(TextBox2.Text), "00") & "' "
        End If
        ' The site condition is always added, using the selected "site - name" item text built in
        ' Cargar_Sitios.
        Criterio = Criterio & " and xSite = " & Valor(ComboSites.Text)

        Criterio = Criterio & " Order by xHour "

        Da = New OleDb.OleDbDataAdapter(Criterio, Db)
        FHour.Clear()
        Da.SelectCommand.CommandText = Criterio
        Da.Fill(FHour)
        ' Maximum equals the row count and each row adds one, skipped rows included, so Value ends
        ' exactly at Maximum.
        Barra1.Minimum = 0
        Barra1.Maximum = FHour.Tables(0).Rows.Count
        Barra1.Value = 0
        Barra1.Visible = True


        For I = 0 To FHour.Tables(0).Rows.Count - 1
            Barra1.Value = Barra1.Value + 1

            ' The empty Then branch leaves out rows whose four times and xDayOk all read zero;
            ' only the Else branch prints.
            If Valor(Validar(FHour.Tables(0).Rows(I).Item("XHourI1"))) = 0 And Valor(Validar(FHour.Tables(0).Rows(I).Item("XHourI2"))) = 0 And _
           Valor(Validar(FHour.Tables(0).Rows(I).Item("XHourF1"))) = 0 And Valor(Validar(FHour.Tables(0).Rows(I).Item("XHourF2"))) = 0 And Valor(Validar(FHour.Tables(0).Rows(I).Item("xDayOk"))) = 0 Then
            Else
                ' The count rises before the test, and Cabecera zeroes it on a new page while the
                ' triggering row is still printed. So the first page holds rows 1 to 30, the next
                ' page rows 31 to 61, and each later page 31 rows.
                Contador_Lineas += 1
                If Contador_Lineas > 30 Then
                    document.NewPage()
                    Cabecera(PW, document)
                End If

                ' Each row moves 20 points down; with headings at 120, row 30 on the first page
                ' prints 720 points below the top.
                Posicion_Linea += 20
                Fuente = myfont9
                If PARAMETRO_IDIOMA = 8 Then Fuente = Cmyfont9
                ' xHour holds the three-character code first and the description from character 4
                ' on; the two parts go to columns 0 and 1.
                Texto = New Phrase(12, Mid(Trim(Validar(FHour.Tables(0).Rows(I).Item("xHour"))), 1, 3), Fuente)
                Cpos.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(0), document.PageSize.Height - Posicion_Linea, 20, Element.ALIGN_JUSTIFIED)
                Cpos.AddText(Texto)
                Cpos.Go()


                Texto = New Phrase(12, Mid(Trim(Validar(FHour.Tables(0).Rows(I).Item("xHour"))), 4, 100), Fuente)
                Cpos.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(1), document.PageSize.Height - Posicion_Linea, 20, Element.ALIGN_JUSTIFIED)
                Cpos.AddText(Texto)
                Cpos.Go()


                ' The "00:00" format turns a stored number such as 830 into "08:30". On the page,
                ' the times run start 1, end 1, start 2, end 2.
                Texto = New Phrase(12, Format(FHour.Tables(0).Rows(I).Item("xHourI1"), "00:00"), Fuente)
                Cpos.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(2), document.PageSize.Height - Posicion_Linea, 20, Element.ALIGN_JUSTIFIED)
                Cpos.AddText(Texto)
                Cpos.Go()


                Texto = New Phrase(12, Format(FHour.Tables(0).Rows(I).Item("xHourF1"), "00:00"), Fuente)
                Cpos.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(3), document.PageSize.Height - Posicion_Linea, 20, Element.ALIGN_JUSTIFIED)
                Cpos.AddText(Texto)
                Cpos.Go()


                Texto = New Phrase(12, Format(FHour.Tables(0).Rows(I).Item("xHourI2"), "00:00"), Fuente)
                Cpos.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(4), document.PageSize.Height - Posicion_Linea, 20, Element.ALIGN_JUSTIFIED)
                Cpos.AddText(Texto)
                Cpos.Go()


                Texto = New Phrase(12, Format(FHour.Tables(0).Rows(I).Item("xHourF2"), "00:00"), Fuente)
                Cpos.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(5), document.PageSize.Height - Posicion_Linea, 20, Element.ALIGN_JUSTIFIED)
                Cpos.AddText(Texto)
                Cpos.Go()

                ' Character I2 of xDayOK drives day column 5 + I2 (6 to 12). A "1" prints message
                ' 21; anything else, including a missing character in a short string, prints
                ' message 22. For "1100000", only the first two day columns get message 21.
                For I2 = 1 To 7
                    Cpos.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(5 + I2), document.PageSize.Height - Posicion_Linea, 20, Element.ALIGN_JUSTIFIED)
                    If Mid(Trim(Validar(FHour.Tables(0).Rows(I).Item("xDayOK"))), CInt(I2), 1) = "1" Then
                        Texto = New Phrase(12, Mensaje(Me.Name, 21), Fuente)
                    Else
                        Texto = New Phrase(12, Mensaje(Me.Name, 22), Fuente)
                    End If
                    Cpos.AddText(Texto)
                    Cpos.Go()
                Next I2
            End If

        Next I
        Db.Close()

        Barra1.Visible = False
        ' Closing the document finishes the PDF and its file, which must happen before the file is
        ' opened below.
        document.Close()

        ' Starting a process with only a document path opens it in the program associated with its
        ' extension.
        Dim Process1 As New System.Diagnostics.Process
        With Process1
            .StartInfo.FileName = Archivo
            .Start()
        End With

        Exit Sub
' PW is checked because the error may come before the writer exists; closing the document then
' also ends the partial file.
Process1_Error:
        Habilitar_Botones()
        MsgBox("Process 1: " & Err.Number & " - " & Err.Description, MsgBoxStyle.Critical, Me.Name)
        Db.Close()
        If Not PW Is Nothing Then
            document.Close()
            PW = Nothing
        End If

        Barra1.Visible = False

    End Sub
    ''' <summary>
    ''' Writes a fixed-width text version of the PDF listing to file number 1: one heading line,
    ''' then one line per row, using the same rule for skipping all-zero rows.
    ''' </summary>
    Private Sub Crear_Txt()
        On Error GoTo Process1_Error

        Dim Archivo As String
        Dim I2 As Integer
        Dim Linea As String
        Archivo = UNIDAD_WINDOWS & ":\LANRAREX\Temp\F" & Format(Now(), "yyyyMMddHHmmss") & ".txt"

        ' File number 1 is also used by Button2 and Button3; the error handler here closes it.
        FileOpen(1, Archivo, OpenMode.Output)

        ' Each heading drops one trailing colon, then Mid(Linea & Space(n), 1, n) pads or cuts it
        ' to exactly n characters; with n = 5, "ABC:" becomes "ABC  ". Widths are 5, 30, four of 7
        ' and seven of 5.
        Linea = Mensaje("Ctrl044", 4)
        If Mid(Linea, Len(Linea), 1) = ":" Then Linea = Mid(Linea, 1, Len(Linea) - 1)
        ' Print writes without ending the line; only the last heading uses PrintLine, which ends
        ' the heading line.
        Print(1, Mid(Linea & Space(5), 1, 5))

        Linea = Mensaje(Me.Name, 5)
        If Mid(Linea, Len(Linea), 1) = ":" Then Linea = Mid(Linea, 1, Len(Linea) - 1)
        Print(1, Mid(Linea & Space(30), 1, 30))

        Linea = Mensaje(Me.Name, 7)
        If Mid(Linea, Len(Linea), 1) = ":" Then Linea = Mid(Linea, 1, Len(Linea) - 1)
        Print(1, Mid(Linea & Space(7), 1, 7))

        Linea = Mensaje(Me.Name, 8)
        If Mid(Linea, Len(Linea), 1) = ":" Then Linea = Mid(Linea, 1, Len(Linea) - 1)
        Print(1, Mid(Linea & Space(7), 1, 7))

        Linea = Mensaje(Me.Name, 9)
        If Mid(Linea, Len(Linea), 1) = ":" Then Linea = Mid(Linea, 1, Len(Linea) - 1)
        Print(1, Mid(Linea & Space(7), 1, 7))

        Linea = Mensaje(Me.Name, 10)
        If Mid(Linea, Len(Linea), 1) = ":" Then Linea = Mid(Linea, 1, Len(Linea) - 1)
        Print(1, Mid(Linea & Space(7), 1, 7))

        Linea = Mensaje(Me.Name, 11)
        If Mid(Linea, Len(Linea), 1) = ":" Then Linea = Mid(Linea, 1, Len(Linea) - 1)
        Print(1, Mid(Linea & Space(5), 1, 5))

        Linea = Mensaje(Me.Name, 12)
        If Mid(Linea, Len(Linea), 1) = ":" Then Linea = Mid(Linea, 1, Len(Linea) - 1)
        Print(1, Mid(Linea & Space(5), 1, 5))

        Linea = Mensaje(Me.Name, 13)
        If Mid(Linea, Len(Linea), 1) = ":" Then Linea = Mid(Linea, 1, Len(Linea) - 1)
        Print(1, Mid(Linea & Space(5), 1, 5))

        Linea = Mensaje(Me.Name, 14)
        If Mid(Linea, Len(Linea), 1) = ":" Then Linea = Mid(Linea, 1, Len(Linea) - 1)
        Print(1, Mid(Linea & Space(5), 1, 5))

        Linea = Mensaje(Me.Name, 15)
        If Mid(Linea, Len(Linea), 1) = ":" Then Linea = Mid(Linea, 1, Len(Linea) - 1)
        Print(1, Mid(Linea & Space(5), 1, 5))

        Linea = Mensaje(Me.Name, 16)
        If Mid(Linea, Len(Linea), 1) = ":" Then Linea = Mid(Linea, 1, Len(Linea) - 1)
        Print(1, Mid(Linea & Space(5), 1, 5))

        Linea = Mensaje(Me.Name, 17)
        If Mid(Linea, Len(Linea), 1) = ":" Then Linea = Mid(Linea, 1, Len(Linea) - 1)
        PrintLine(1, Mid(Linea & Space(5), 1, 5))

        Db.Open()
        ' Same query as Crear_Pdf: the hour range on the first three characters of xHour plus the
        ' selected site, ordered by xHour.
        Criterio = "Select * from FHour Where 1 = 1 "
        If Trim(TextBox1.Text) <> "" Then
            Criterio = Criterio & " And Mid(xHour, 1, 3) >= 'H" & Format(Valor(TextBox1.Text), "00") & "' "
        End If
        If Trim(TextBox2.Text) <> "" Then
            Criterio = Criterio & " And Mid(xHour, 1, 3) <= 'H" & Format(Valor(TextBox2.Text), "00") & "' "
        End If
        Criterio = Criterio & " and xSite = " & Valor(ComboSites.Text)

        Criterio = Criterio & " Order by xHour "

        Da = New OleDb.OleDbDataAdapter(Criterio, Db)
        FHour.Clear()
        Da.SelectCommand.CommandText = Criterio
        Da.Fill(FHour)

        Barra1.Minimum = 0
        Barra1.Maximum = FHour.Tables(0).Rows.Count
        Barra1.Value = 0

        Barra1.Visible = True


        For I = 0 To FHour.Tables(0).Rows.Count - 1
            Barra1.Value = Barra1.Value + 1

            ' Same skip rule as Crear_Pdf: rows with every time and xDayOk equal to zero produce
            ' no line.
            If Valor(Validar(FHour.Tables(0).Rows(I).Item("XHourI1"))) = 0 And Valor(Validar(FHour.Tables(0).Rows(I).Item("XHourI2"))) = 0 And _
           Valor(Validar(FHour.Tables(0).Rows(I).Item("XHourF1"))) = 0 And Valor(Validar(FHour.Tables(0).Rows(I).Item("XHourF2"))) = 0 And Valor(Validar(FHour.Tables(0).Rows(I).Item("xDayOk"))) = 0 Then
            Else
                ' Fields use the same widths as the headings so the columns line up: code 5,
                ' description 30, times 7 each.
                Linea = Mid(Trim(Validar(FHour.Tables(0).Rows(I).Item("xHour"))), 1, 3)
                Print(1, Mid(Linea & Space(5), 1, 5))

                Linea = Mid(Trim(Validar(FHour.Tables(0).Rows(I).Item("xHour"))), 4, 100)
                Print(1, Mid(Linea & Space(30), 1, 30))

                Linea = Format(FHour.Tables(0).Rows(I).Item("xHourI1"), "00:00")
                Print(1, Mid(Linea & Space(7), 1, 7))

                Linea = Format(FHour.Tables(0).Rows(I).Item("xHourF1"), "00:00")
                Print(1, Mid(Linea & Space(7), 1, 7))

                Linea = Format(FHour.Tables(0).Rows(I).Item("xHourI2"), "00:00")
                Print(1, Mid(Linea & Space(7), 1, 7))

                Linea = Format(FHour.Tables(0).Rows(I).Item("xHourF2"), "00:00")
                Print(1, Mid(Linea & Space(7), 1, 7))

                ' Seven 5-wide day cells are built from the characters of xDayOK, and the
                ' PrintLine after them ends the row.
                For I2 = 1 To 7
                    If Mid(Trim(Validar(FHour.Tables(0).Rows(I).Item("xDayOK"))), CInt(I2), 1) = "1" Then
                        Linea = Mensaje(Me.Name, 21)
                    Else
                        Linea = Mensaje(Me.Name, 22)
                    End If
                    Print(1, Mid(Linea & Space(5), 1, 5))
                Next I2
                PrintLine(1, "")
            End If

        Next I
        ' The file is closed before it is opened in the associated program, so all output is
        ' written first.
        FileClose(1)
        Db.Close()

        Barra1.Visible = False

        Dim Process1 As New System.Diagnostics.Process
        With Process1
            .StartInfo.FileName = Archivo
            .Start()
        End With

        Exit Sub
Process1_Error:
        Habilitar_Botones()
        MsgBox("Process 1: " & Err.Number & " - " & Err.Description, MsgBoxStyle.Critical, Me.Name)
        Db.Close()
        FileClose(1)
        Barra1.Visible = False
    End Sub
    ''' <summary>
    ''' Builds an XML document with one H element per row, with no rows skipped, under a root named
    ''' by message 101 of Ctrl009. It saves to the fixed Fichero.xml, so each run replaces the
    ''' previous one.
    ''' </summary>
    Private Sub Crear_Xml()
        Dim Xml As XmlDocument = New XmlDocument
        Dim ItemTitulo As XmlNode
        Dim ItemValores As XmlNode
        Dim ItemText As XmlAttribute
        Dim Linea As String

        On Error GoTo Process1_Error
        Db.Open()


        Criterio = "Select * from FHour Where 1 = 1 "
        If Trim(TextBox1.Text) <> "" Then
            Criterio = Criterio & " And Mid(xHour, 1, 3) >= 'H" & Format(Valor(TextBox1.Text), "00") & "' "
        End If
        If Trim(TextBox2.Text) <> "" Then
            Criterio = Criterio & " And Mid(xHour, 1, 3) <= 'H" & Format(Valor(TextBox2.Text), "00") & "' "
        End If
        Criterio = Criterio & " and xSite = " & Valor(ComboSites.Text)

        Criterio = Criterio & " Order by xHour "

        Da = New OleDb.OleDbDataAdapter(Criterio, Db)
        FHour.Clear()
        Da.SelectCommand.CommandText = Criterio
        Da.Fill(FHour)

        ' Element names come from localized messages, so each message text must be a valid XML
        ' name, or CreateElement raises an error.
        ItemTitulo = Xml.CreateElement(Mensaje("Ctrl009", 101))

        Xml.AppendChild(ItemTitulo)
        Barra1.Minimum = 0
        Barra1.Maximum = FHour.Tables(0).Rows.Count
        Barra1.Value = 0

        Barra1.Visible = True
        For I = 0 To FHour.Tables(0).Rows.Count - 1
            Barra1.Value = Barra1.Value + 1
            ' Each row element carries the three-character hour code as its Id attribute.
            ItemValores = Xml.CreateElement("H")
            ItemText = Xml.CreateAttribute("Id")
            ItemText.InnerText = Mid(Trim(Validar(FHour.Tables(0).Rows(I).Item("xHour"))), 1, 3)
            ItemValores.Attributes.Append(ItemText)
            Xml.DocumentElement.AppendChild(ItemValores)


            ItemTitulo = Xml.CreateElement(Mensaje(Me.Name, 5))
            ItemTitulo.InnerText = Mid(Trim(Validar(FHour.Tables(0).Rows(I).Item("xHour"))), 4, 100)
            ItemValores.AppendChild(ItemTitulo)

            ' Times pass through Valor(Validar(...)) before the "00:00" format. The element names
            ' add "1" or "2" to mark the first or second time pair.
            ItemTitulo = Xml.CreateElement(Mensaje(Me.Name, 7) & "1")
            ItemTitulo.InnerText = Format(Valor(Validar(FHour.Tables(0).Rows(I).Item("xHourI1"))), "00:00")
            ItemValores.AppendChild(ItemTitulo)

            ItemTitulo = Xml.CreateElement(Mensaje(Me.Name, 8) & "1")
            ItemTitulo.InnerText = Format(Valor(Validar(FHour.Tables(0).Rows(I).Item("xHourF1"))), "00:00")
            ItemValores.AppendChild(ItemTitulo)

            ItemTitulo = Xml.CreateElement(Mensaje(Me.Name, 9) & "2")
            ItemTitulo.InnerText = Format(Valor(Validar(FHour.Tables(0).Rows(I).Item("xHourI2"))), "00:00")
            ItemValores.AppendChild(ItemTitulo)

            ItemTitulo = Xml.CreateElement(Mensaje(Me.Name, 10) & "2")
            ItemTitulo.InnerText = Format(Valor(Validar(FHour.Tables(0).Rows(I).Item("xHourF2"))), "00:00")
            ItemValores.AppendChild(ItemTitulo)


            ' The day element holds the names (messages 11 to 17) of the days whose xDayOk
            ' character is "1", joined by spaces; for "1010000" it gets messages 11 and 13. Trim
            ' drops the leading space.
            ItemTitulo = Xml.CreateElement(Cargar_Idioma("Ctrl038", "label1(5)"))
            Linea = ""
            If Mid(Trim(Validar(FHour.Tables(0).Rows(I).Item("xDayOk"))), 1, 1) = "1" Then Linea = Linea & " " & Mensaje(Me.Name, 11)
            If Mid(Trim(Validar(FHour.Tables(0).Rows(I).Item("xDayOk"))), 2, 1) = "1" Then Linea = Linea & " " & Mensaje(Me.Name, 12)
            If Mid(Trim(Validar(FHour.Tables(0).Rows(I).Item("xDayOk"))), 3, 1) = "1" Then Linea = Linea & " " & Mensaje(Me.Name, 13)
            If Mid(Trim(Validar(FHour.Tables(0).Rows(I).Item("xDayOk"))), 4, 1) = "1" Then Linea = Linea & " " & Mensaje(Me.Name, 14)
            If Mid(Trim(Validar(FHour.Tables(0).Rows(I).Item("xDayOk"))), 5, 1) = "1" Then Linea = Linea & " " & Mensaje(Me.Name, 15)
            If Mid(Trim(Validar(FHour.Tables(0).Rows(I).Item("xDayOk"))), 6, 1) = "1" Then Linea = Linea & " " & Mensaje(Me.Name, 16)
            If Mid(Trim(Validar(FHour.Tables(0).Rows(I).Item("xDayOk"))), 7, 1) = "1" Then Linea = Linea & " " & Mensaje(Me.Name, 17)

            Linea = Trim(Linea)
            ItemTitulo.InnerText = Linea
            ItemValores.AppendChild(ItemTitulo)

        Next I

        Xml.Save(UNIDAD_WINDOWS & ":\LANRAREX\Temp\Fichero.xml")

        Db.Close()
        Barra1.Visible = False

        Dim Process1 As New System.Diagnostics.Process
        With Process1
            .StartInfo.FileName = UNIDAD_WINDOWS & ":\LANRAREX\Temp\Fichero.xml"

            .Start()

        End With
        Exit Sub
Process1_Error:
        Habilitar_Botones()
        MsgBox("Process 1: " & Err.Number & " - " & Err.Description, MsgBoxStyle.Critical, Me.Name)
        Db.Close()
        Barra1.Visible = False
    End Sub
    ''' <summary>
    ''' Builds the listing in a new Excel workbook through COM interop, with every row and no zero
    ''' skip. It saves under a time-stamped .xls name, quits Excel and opens the file.
    ''' </summary>
    Private Sub Crear_Xls()

        On Error GoTo Process1_Error
    Dim Archivo As String
        Dim I2 As Double
        Archivo = UNIDAD_WINDOWS & ":\LANRAREX\Temp\F" & Format(Now(), "yyyyMMddHHmmss") & ".xls"
        Db.Open()

        ' Excel runs hidden. On error the handler turns DisplayAlerts off before Quit, so no save
        ' prompt is left waiting.
        Dim oExcel As Excel.Application = New Excel.ApplicationClass()
        oExcel.Visible = False
        Dim oBooks As Excel.Workbooks = oExcel.Workbooks
        Dim oBook As Excel.Workbook = oBooks.Add
        Dim oSheets As Excel.Sheets = oBook.Worksheets
        Dim oSheet As Excel.Worksheet = CType(oSheets(1), Excel.Worksheet)
        oSheet.Visible = Excel.XlSheetVisibility.xlSheetVisible
        oSheet.Activate()
        ' The whole sheet defaults to 8-point Tahoma; B1 is then set to 10-point bold for the
        ' title.
        oSheet.Cells.Font.Name = "Tahoma"
        oSheet.Cells.Font.Size = 8
        oSheet.Cells.Font.Bold = False

        Criterio = "Select * from FHour Where 1 = 1 "
        If Trim(TextBox1.Text) <> "" Then
            Criterio = Criterio & " And Mid(xHour, 1, 3) >= 'H" & Format(Valor(TextBox1.Text), "00") & "' "
        End If
        If Trim(TextBox2.Text) <> "" Then
            Criterio = Criterio & " And Mid(xHour, 1, 3) <= 'H" & Format(Valor(TextBox2.Text), "00") & "' "
        End If
        Criterio = Criterio & " and xSite = " & Valor(ComboSites.Text)

        Criterio = Criterio & " Order by xHour "

        Da = New OleDb.OleDbDataAdapter(Criterio, Db)
        FHour.Clear()
        Da.SelectCommand.CommandText = Criterio
        Da.Fill(FHour)
        Barra1.Minimum = 0
        Barra1.Maximum = FHour.Tables(0).Rows.Count
        Barra1.Value = 0


        Barra1.Visible = True
        oSheet.Range("B1").Value = Mensaje(Me.Name, 1)
        oSheet.Range("B1").Font.Bold = True
        oSheet.Range("B1").Font.Size = 10

        ' Headings go on row 3 in columns A to M, in the same order as the PDF columns.
        I2 = 3
        oSheet.Range("A" & CStr(I2)).Value = Mensaje("Ctrl044", 4)
        oSheet.Range("B" & CStr(I2)).Value = Mensaje(Me.Name, 5)
        oSheet.Range("C" & CStr(I2)).Value = Mensaje(Me.Name, 7)
        oSheet.Range("D" & CStr(I2)).Value = Mensaje(Me.Name, 8)
        oSheet.Range("E" & CStr(I2)).Value = Mensaje(Me.Name, 9)
        oSheet.Range("F" & CStr(I2)).Value = Mensaje(Me.Name, 10)
        oSheet.Range("G" & CStr(I2)).Value = Mensaje(Me.Name, 11)
        oSheet.Range("H" & CStr(I2)).Value = Mensaje(Me.Name, 12)
        oSheet.Range("I" & CStr(I2)).Value = Mensaje(Me.Name, 13)
        oSheet.Range("J" & CStr(I2)).Value = Mensaje(Me.Name, 14)
        oSheet.Range("K" & CStr(I2)).Value = Mensaje(Me.Name, 15)
        oSheet.Range("L" & CStr(I2)).Value = Mensaje(Me.Name, 16)
        oSheet.Range("M" & CStr(I2)).Value = Mensaje(Me.Name, 17)
        oSheet.Range("A" & CStr(I2) & ":" & "M" & CStr(I2)).Font.Bold = True

        Dim Ok, No As String

        ' The counter starts at 5 and rises before each write, so data begins on row 6, leaving
        ' rows 4 and 5 empty.
        I2 = 5
        For I = 0 To FHour.Tables(0).Rows.Count - 1
            Barra1.Value = Barra1.Value + 1
            I2 = I2 + 1
            oSheet.Range("A" & CStr(I2)).Value = Mid(Trim(Validar(FHour.Tables(0).Rows(I).Item("xHour"))), 1, 3)
            oSheet.Range("B" & CStr(I2)).Value = Trim(Mid(Trim(Validar(FHour.Tables(0).Rows(I).Item("xHour"))), 4, 100))
            oSheet.Range("C" & CStr(I2)).Value = Format(Valor(Validar(FHour.Tables(0).Rows(I).Item("xHourI1"))), "00:00")
            oSheet.Range("D" & CStr(I2)).Value = Format(Valor(Validar(FHour.Tables(0).Rows(I).Item("xHourF1"))), "00:00")
            oSheet.Range("E" & CStr(I2)).Value = Format(Valor(Validar(FHour.Tables(0).Rows(I).Item("xHourI2"))), "00:00")
            oSheet.Range("F" & CStr(I2)).Value = Format(Valor(Validar(FHour.Tables(0).Rows(I).Item("xHourF2"))), "00:00")


            ' Each day cell is first set to message 22, then changed to message 21 when the
            ' matching xDayOK character is "1".
            Ok = Mensaje(Me.Name, 21) : No = Mensaje(Me.Name, 22)
            oSheet.Range("G" & CStr(I2)).Value = No
            If Mid(Trim(Validar(FHour.Tables(0).Rows(I).Item("xDayOK"))), 1, 1) = "1" Then oSheet.Range("G" & CStr(I2)).Value = Ok
            oSheet.Range("H" & CStr(I2)).Value = No
            If Mid(Trim(Validar(FHour.Tables(0).Rows(I).Item("xDayOK"))), 2, 1) = "1" Then oSheet.Range("H" & CStr(I2)).Value = Ok
            oSheet.Range("I" & CStr(I2)).Value = No
            If Mid(Trim(Validar(FHour.Tables(0).Rows(I).Item("xDayOK"))), 3, 1) = "1" Then oSheet.Range("I" & CStr(I2)).Value = Ok
            oSheet.Range("J" & CStr(I2)).Value = No
            If Mid(Trim(Validar(FHour.Tables(0).Rows(I).Item("xDayOK"))), 4, 1) = "1" Then oSheet.Range("J" & CStr(I2)).Value = Ok
            oSheet.Range("K" & CStr(I2)).Value = No
            If Mid(Trim(Validar(FHour.Tables(0).Rows(I).Item("xDayOK"))), 5, 1) = "1" Then oSheet.Range("K" & CStr(I2)).Value = Ok
            oSheet.Range("L" & CStr(I2)).Value = No
            If Mid(Trim(Validar(FHour.Tables(0).Rows(I).Item("xDayOK"))), 6, 1) = "1" Then oSheet.Range("L" & CStr(I2)).Value = Ok
            oSheet.Range("M" & CStr(I2)).Value = No
            If Mid(Trim(Validar(FHour.Tables(0).Rows(I).Item("xDayOK"))), 7, 1) = "1" Then oSheet.Range("M" & CStr(I2)).Value = Ok
        Next I


        Db.Close()

        ' Columns are sized to their contents before SaveAs writes Archivo. Quit then closes
        ' Excel, so the file is not held when it is opened.
        oSheet.Columns.AutoFit()
        oBook.SaveAs(Archivo)

        If Not oExcel Is Nothing Then
            oExcel.Quit()
            oExcel = Nothing
        End If

        Barra1.Visible = False


        Dim Process1 As New System.Diagnostics.Process
        With Process1
            .StartInfo.FileName = Archivo
            .Start()
        End With

        Exit Sub
Process1_Error:
        Habilitar_Botones()
        MsgBox("Process 1: " & Err.Number & " - " & Err.Description, MsgBoxStyle.Critical, Me.Name)
        Db.Close()
        Barra1.Visible = False

        If Not oExcel Is Nothing Then
            oExcel.DisplayAlerts = False
            oExcel.Quit()
            oExcel = Nothing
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
    ''' Builds an Excel file through the Jet provider rather than Excel. It deletes any earlier
    ''' Fichero.xls, creates sheet H1 with typed columns, then copies FHour rows into it with an
    ''' INSERT … IN query run on the Access database. Only the hour range filters the rows.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim Dbg As OleDb.OleDbConnection
        Dim comm As OleDb.OleDbCommand
        Dim Outtxt As String
        Dim SqlA As String

        ' HDR=YES makes the first sheet row hold the column names Id and C1 to C12.
        Dim Path As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & UNIDAD_WINDOWS & ":\LANRAREX\Temp\Fichero.xls;Extended Properties=""Excel 8.0;HDR=YES"""
        On Error GoTo Aceptar_Err
        ' Any old file is deleted so CREATE TABLE starts on a fresh workbook.
        If Dir(UNIDAD_WINDOWS & ":\LANRAREX\Temp\Fichero.xls") <> "" Then
            If Dir(UNIDAD_WINDOWS & ":\LANRAREX\Temp\Fichero.xls") <> "" Then Kill(UNIDAD_WINDOWS & ":\LANRAREX\Temp\Fichero.xls")
        End If
        Dim con As OleDb.OleDbConnection
        con = New OleDb.OleDbConnection()
        con.ConnectionString = Path
        con.Open()
        comm = New OleDb.OleDbCommand
        comm.Connection = con

        Outtxt = Mensaje(Me.Name, 5)
        Dim SqlXls As String
        SqlXls = "(Id  char(5),"
        SqlXls = SqlXls & " C1 char(50), "
        SqlXls = SqlXls & " C2 double, "
        SqlXls = SqlXls & " C3 double, "
        SqlXls = SqlXls & " C4 double, "
        SqlXls = SqlXls & " C5 double, "
        SqlXls = SqlXls & " C6 char(5), "
        SqlXls = SqlXls & " C7 char(5), "
        SqlXls = SqlXls & " C8 char(5), "
        SqlXls = SqlXls & " C9 char(5), "
        SqlXls = SqlXls & " C10 char(5), "
        SqlXls = SqlXls & " C11 char(5), "
        SqlXls = SqlXls & " C12 char(5) "
        ' The declared types set the cell types: C2 to C5 are numbers, and C6 to C12 hold single
        ' day characters.
        comm.CommandText = ("CREATE TABLE H1 " & SqlXls & ") ")
        comm.ExecuteNonQuery()
        con.Close()

        Dbg = New OleDb.OleDbConnection(CONEXIONMDB)
        Dbg.Open()
        comm = New OleDb.OleDbCommand
        comm.Connection = Dbg

        ' Columns are split in SQL: Id and C1 come from xHour, C2 to C5 are the raw times, and C6
        ' to C12 are the seven characters of xDayOk.
        SqlA = "SELECT mid(xHour, 1, 3) as Id, mid(xHour, 4, 100) as C1, xHourI1 as C2, xHourF1 as C3, xHourI2 as C4, xHourF2 as C5, mid(xDayOk, 1, 1) as C6, "
        SqlA = SqlA & " mid(xDayOk, 2, 1) as C7,  mid(xDayOk, 3, 1) as C8, mid(xDayOk, 4, 1) as C9, mid(xDayOk, 5, 1) as C10, mid(xDayOk, 6, 1) as C11, mid(xDayOk, 7, 1)  as C12"
        SqlA = SqlA & " FROM FHour "
        SqlA = SqlA & " Where 1 = 1"
        If Trim(TextBox1.Text) <> "" Then
            SqlA = SqlA & " And Mid(xHour, 1, 3) >= 'H" & Format(Valor(TextBox1.Text), "00") & "' "
        End If
        If Trim(TextBox2.Text) <> "" Then
            SqlA = SqlA & " And Mid(xHour, 1, 3) <= 'H" & Format(Valor(TextBox2.Text), "00") & "' "
        End If
        SqlA = SqlA & " Order by xHour "
        ' The IN clause names the Excel file and the "Excel 8.0;" type, so Jet writes the SELECT
        ' result straight into sheet H1 and no row passes through this code.
        comm.CommandText = "INSERT into [H1] IN '" & UNIDAD_WINDOWS & ":\LANRAREX\Temp\Fichero.xls' 'Excel 8.0;'" & _
                SqlA
        comm.ExecuteNonQuery()
        Dbg.Close()

        Dim Process1 As New System.Diagnostics.Process
        With Process1
            .StartInfo.FileName = UNIDAD_WINDOWS & ":\LANRAREX\Temp\Fichero.xls"

            .Start()
        End With
        Exit Sub
' con and Dbg may still be Nothing if the error came early, hence the checks before closing.
Aceptar_Err:
        Habilitar_Botones()
        MsgBox("Process 1: " & Err.Number & " - " & Err.Description, MsgBoxStyle.Critical, Me.Name)
        If Not con Is Nothing Then con.Close()
        If Not Dbg Is Nothing Then Dbg.Close()
        Barra1.Visible = False

    End Sub

    ''' <summary>
    ''' Writes an HTML table, with every row and no zero skip, into Fichero.xls and opens it with
    ''' the program associated with .xls.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        On Error GoTo Process1_Error
        Dim I2 As Double

        Db.Open()
        FileOpen(1, UNIDAD_WINDOWS & ":\LANRAREX\Temp\Fichero.xls", OpenMode.Output)
        PrintLine(1, "<!DOCTYPE HTML PUBLIC ""-//W3C//DTD HTML 4.0 Transitional//EN"">")
        PrintLine(1, "<html>")
        PrintLine(1, "<head>")
        PrintLine(1, "<meta http-equiv=""Content-Type"" content=""text/html; charset=ISO-8859-1"" />")
        PrintLine(1, "<title>" & Mensaje(Me.Name, 1) & "</title>")

        PrintLine(1, "</head>")
        PrintLine(1, "<body>")
        PrintLine(1, "<p>")
        ' Three column groups: a left-aligned first column, a default second, and four
        ' right-aligned time columns.
        PrintLine(1, "<table border=""1"" frame=""vsides"" rules=""groups"" bordercolor = #BDBDBD>")
        PrintLine(1, "<colgroup align=""left""></colgroup>")
        PrintLine(1, "<colgroup></colgroup>")
        PrintLine(1, "<colgroup align=""right"" span=""4""></colgroup>")
        PrintLine(1, "<thead>")
        PrintLine(1, "<tr style=""font-weight: bold;font-size: 10px;color: blue;font-family: Tahoma;"">")
        PrintLine(1, "<td>" & Mensaje(Me.Name, 1) & "</td>")
        PrintLine(1, "</tr>")
        PrintLine(1, "<tr>")
        PrintLine(1, "<td></td>")
        PrintLine(1, "</tr>")
        ' The heading row starts with an empty cell above the hour code column.
        PrintLine(1, "<tr style=""font-size: 10px;font-family: Tahoma;font-weight: bold;"">")
        PrintLine(1, "<td></td>")
        PrintLine(1, "<td>" & Mensaje(Me.Name, 5) & "</td>")
        PrintLine(1, "<td>" & Mensaje(Me.Name, 7) & "</td>")
        PrintLine(1, "<td>" & Mensaje(Me.Name, 8) & "</td>")
        PrintLine(1, "<td>" & Mensaje(Me.Name, 9) & "</td>")
        PrintLine(1, "<td>" & Mensaje(Me.Name, 10) & "</td>")
        PrintLine(1, "<td>" & Mensaje(Me.Name, 11) & "</td>")
        PrintLine(1, "<td>" & Mensaje(Me.Name, 12) & "</td>")
        PrintLine(1, "<td>" & Mensaje(Me.Name, 13) & "</td>")
        PrintLine(1, "<td>" & Mensaje(Me.Name, 14) & "</td>")
        PrintLine(1, "<td>" & Mensaje(Me.Name, 15) & "</td>")
        PrintLine(1, "<td>" & Mensaje(Me.Name, 16) & "</td>")
        PrintLine(1, "<td>" & Mensaje(Me.Name, 17) & "</td>")
        PrintLine(1, "</tr>")
        PrintLine(1, "</thead>")
        PrintLine(1, "<tbody>")
        ' Only the hour range filters here; no xSite condition is added.
        Criterio = "Select * from FHour Where 1 = 1 "
        If Trim(TextBox1.Text) <> "" Then
            Criterio = Criterio & " And Mid(xHour, 1, 3) >= 'H" & Format(Valor(TextBox1.Text), "00") & "' "
        End If
        If Trim(TextBox2.Text) <> "" Then
            Criterio = Criterio & " And Mid(xHour, 1, 3) <= 'H" & Format(Valor(TextBox2.Text), "00") & "' "
        End If
        Criterio = Criterio & " Order by xHour "

        Da = New OleDb.OleDbDataAdapter(Criterio, Db)
        FHour.Clear()
        Da.SelectCommand.CommandText = Criterio
        Da.Fill(FHour)

        Barra1.Minimum = 0
        Barra1.Maximum = FHour.Tables(0).Rows.Count
        Barra1.Value = 0

        Barra1.Visible = True

        Dim Ok, No As String
        Ok = Mensaje(Me.Name, 21) : No = Mensaje(Me.Name, 22)

        For I = 0 To FHour.Tables(0).Rows.Count - 1
            Barra1.Value = Barra1.Value + 1

            PrintLine(1, "<tr style=""font-size: 10px;font-family: Tahoma;"">")
            PrintLine(1, "<td>" & Mid(Trim(Validar(FHour.Tables(0).Rows(I).Item("xHour"))), 1, 3) & "</td>")
            PrintLine(1, "<td>" & Trim(Mid(Trim(Validar(FHour.Tables(0).Rows(I).Item("xHour"))), 4, 100)) & "</td>")
            PrintLine(1, "<td>" & Format(Valor(Validar(FHour.Tables(0).Rows(I).Item("xHourI1"))), "00:00") & "</td>")
            PrintLine(1, "<td>" & Format(Valor(Validar(FHour.Tables(0).Rows(I).Item("xHourF1"))), "00:00") & "</td>")
            PrintLine(1, "<td>" & Format(Valor(Validar(FHour.Tables(0).Rows(I).Item("xHourI2"))), "00:00") & "</td>")
            PrintLine(1, "<td>" & Format(Valor(Validar(FHour.Tables(0).Rows(I).Item("xHourF2"))), "00:00") & "</td>")
            ' One cell per xDayOK character: message 21 for "1", message 22 otherwise.
            For I2 = 1 To 7
                If Mid(Trim(Validar(FHour.Tables(0).Rows(I).Item("xDayOK"))), CInt(I2), 1) = "1" Then
                    PrintLine(1, "<td>" & Ok & "</td>")
                Else
                    PrintLine(1, "<td>" & No & "</td>")
                End If
            Next I2
            PrintLine(1, "</tr>")
        Next I

        PrintLine(1, "</tbody>")
        PrintLine(1, "</table>")
        PrintLine(1, "</p>")
        PrintLine(1, "</body>")
        PrintLine(1, "</html>")
        Db.Close()

        ' The file is closed before it is opened, so the whole table is written first.
        FileClose(1)
        Barra1.Visible = False

        Dim Process1 As New System.Diagnostics.Process
        With Process1
            .StartInfo.FileName = UNIDAD_WINDOWS & ":\LANRAREX\Temp\Fichero.xls"

            .Start()
        End With

        Exit Sub
Process1_Error:
        Habilitar_Botones()
        MsgBox("Process 1: " & Err.Number & " - " & Err.Description, MsgBoxStyle.Critical, Me.Name)
        Db.Close()
        FileClose(1)
        Barra1.Visible = False
    End Sub

    ''' <summary>
    ''' Runs the Excel export directly, without disabling Command1 and Command2.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Crear_Xls()
    End Sub

    ''' <summary>
    ''' Writes the semicolon-separated Fichero.csv. It holds a title line, a heading line that
    ''' starts with an empty field, then one line per row with code, description, four times and
    ''' seven day texts.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        On Error GoTo Process1_Error
        Dim I2 As Double

        Db.Open()
        FileOpen(1, UNIDAD_WINDOWS & ":\LANRAREX\Temp\Fichero.csv", OpenMode.Output)
        ' Title line: a space, the title followed by ";", and a trailing space ended by PrintLine.
        Print(1, " ")
        Print(1, Mensaje(Me.Name, 1) & ";")
        PrintLine(1, " ")
        Print(1, "")
        Print(1, ";" & Mensaje(Me.Name, 5))
        Print(1, ";" & Mensaje(Me.Name, 7))
        Print(1, ";" & Mensaje(Me.Name, 8))
        Print(1, ";" & Mensaje(Me.Name, 9))
        Print(1, ";" & Mensaje(Me.Name, 10))
        Print(1, ";" & Mensaje(Me.Name, 11))
        Print(1, ";" & Mensaje(Me.Name, 12))
        Print(1, ";" & Mensaje(Me.Name, 13))
        Print(1, ";" & Mensaje(Me.Name, 14))
        Print(1, ";" & Mensaje(Me.Name, 15))
        Print(1, ";" & Mensaje(Me.Name, 16))
        PrintLine(1, ";" & Mensaje(Me.Name, 17))
        ' Only the hour range filters here; no xSite condition is added.
        Criterio = "Select * from FHour Where 1 = 1 "

        If Trim(TextBox1.Text) <> "" Then
            Criterio = Criterio & " And Mid(xHour, 1, 3) >= 'H" & Format(Valor(TextBox1.Text), "00") & "' "
        End If
        If Trim(TextBox2.Text) <> "" Then
            Criterio = Criterio & " And Mid(xHour, 1, 3) <= 'H" & Format(Valor(TextBox2.Text), "00") & "' "
        End If
        Criterio = Criterio & " Order by xHour "

        Da = New OleDb.OleDbDataAdapter(Criterio, Db)
        FHour.Clear()
        Da.SelectCommand.CommandText = Criterio
        Da.Fill(FHour)

        Barra1.Minimum = 0
        Barra1.Maximum = FHour.Tables(0).Rows.Count
        Barra1.Value = 0

        Barra1.Visible = True

        Dim Ok, No As String
        Ok = Mensaje(Me.Name, 21) : No = Mensaje(Me.Name, 22)

        For I = 0 To FHour.Tables(0).Rows.Count - 1
            Barra1.Value = Barra1.Value + 1

            ' Each later field is prefixed with ";", giving 13 fields per row; PrintLine with an
            ' empty string ends the row.
            Print(1, Mid(Trim(Validar(FHour.Tables(0).Rows(I).Item("xHour"))), 1, 3))
            Print(1, ";" & Trim(Mid(Trim(Validar(FHour.Tables(0).Rows(I).Item("xHour"))), 4, 100)))
            Print(1, ";" & Format(Valor(Validar(FHour.Tables(0).Rows(I).Item("xHourI1"))), "00:00"))
            Print(1, ";" & Format(Valor(Validar(FHour.Tables(0).Rows(I).Item("xHourF1"))), "00:00"))
            Print(1, ";" & Format(Valor(Validar(FHour.Tables(0).Rows(I).Item("xHourI2"))), "00:00"))
            Print(1, ";" & Format(Valor(Validar(FHour.Tables(0).Rows(I).Item("xHourF2"))), "00:00"))

            For I2 = 1 To 7
                If Mid(Trim(Validar(FHour.Tables(0).Rows(I).Item("xDayOK"))), CInt(I2), 1) = "1" Then
                    Print(1, ";" & Ok)
                Else
                    Print(1, ";" & No)
                End If
            Next I2
            PrintLine(1, "")
        Next I

        Db.Close()
        FileClose(1)

        Barra1.Visible = False

        Dim Process1cs As New System.Diagnostics.Process
        With Process1cs
            .StartInfo.FileName = UNIDAD_WINDOWS & ":\LANRAREX\Temp\Fichero.csv"
            .Start()
        End With
        Exit Sub

Process1_Error:
        Habilitar_Botones()
        ' The file is closed before the message box, so it is not held open while the error is
        ' shown.
        FileClose(1)
        MsgBox("Process 1: " & Err.Number & " - " & Err.Description, MsgBoxStyle.Critical, Me.Name)
        Db.Close()
        Barra1.Visible = False


    End Sub

    Private Sub Barra1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Barra1.Click

    End Sub
End Class
