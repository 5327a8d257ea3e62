' Builds a listing of doors and their numbered inputs from an OLE DB database, then writes it as a
' PDF, fixed-width text, Excel workbook or XML file and opens the result. On load the form fills
' its texts, the list of output formats and the site list. Command1 disables the buttons, runs
' Imprimir_Datos, which picks the Crear_ routines from the format text, and then re-enables the
' buttons. Each Crear_ routine opens the shared Db connection and fills FSites with the filtered
' door query. For each door it queries FInput for input numbers 1 up to Tope_Entradas, and FTag
' for each input's tag name. The PDF path also shares its line position and counters with
' Cabecera, which draws the frame and headings of each page.
Imports System.IO
Imports System.ComponentModel
Imports System.Data.OleDb
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.Xml

''' <summary>
''' The class-level adapters and DataSets are reused by every export, so each routine clears a
''' DataSet before filling it again.
''' </summary>
Friend Class Ctrl015
    Inherits System.Windows.Forms.Form

#Region "Ventana"
#Region "Declaraciones"
#Region "Variables"
#Region "Públicas"
    ''' <summary>
    ''' Instance handed out by DefInstance, replaced once it has been disposed.
    ''' </summary>
    Private Shared m_vb6FormDefInstance As Ctrl015
    ''' <summary>
    ''' True only while DefInstance is constructing a new form.
    ''' </summary>
    Private Shared m_InitializingDefInstance As Boolean
#End Region

#Region "Privadas"
    ''' <summary>
    ''' One connection for all exports. Each Crear_ routine opens it at the start and closes it both
    ''' on success and in its error handler, so it is closed again before the next export opens it.
    ''' </summary>
    Private Db As New System.Data.OleDb.OleDbConnection(CONEXIONMDB)
    Private Fila As Integer
    ''' <summary>
    ''' FSites holds the door rows, FEntradas the rows for one input number, and FTag the tag row.
    ''' Each is cleared before Fill, so rows from the previous lookup do not remain.
    ''' </summary>
    Private Da As New System.Data.OleDb.OleDbDataAdapter
    Private FSites As New DataSet
    Private DaE As New System.Data.OleDb.OleDbDataAdapter
    Private FEntradas As New DataSet
    Private DaT As New System.Data.OleDb.OleDbDataAdapter
    Private FTag As New DataSet
    Private Criterio As String
    ''' <summary>
    ''' Class-level loop index used by Crear_Pdf and Crear_Txt. Crear_Xml, Crear_Xls and
    ''' Cargar_Sitios declare their own I.
    ''' </summary>
    Private I As Integer
    ''' <summary>
    ''' Highest input number probed for the current door: 8 when characters 2 and 3 of xType are 01,
    ''' 10 or 11, otherwise 0, and then no input lines are written for that door.
    ''' </summary>
    Private Tope_Entradas As Double

    'Inicializacion
    Private MARGEN_DERECHO As Double = 700
    ''' <summary>
    ''' PDF layout in points. Text columns span from their left x to MARGEN_DERECHO (700) and may
    ''' reach down to MARGEN_INFERIOR (40) above the page bottom.
    ''' </summary>
    Private MARGEN_INFERIOR As Double = 40
    Private INTERLINEADO As Double = 80
    ''' <summary>
    ''' Distance from the page top to the current PDF text line. Cabecera leaves it at 130 after the
    ''' headings, and Crear_Pdf adds 15 for each row.
    ''' </summary>
    Private Posicion_Linea As Double
    ''' <summary>
    ''' Left x of each PDF column, set in Cabecera: 30 site, 80 door, 110 description, 350 input,
    ''' 400 tag. Only indexes 0 to 4 are read.
    ''' </summary>
    Private Columnas(13) As Double

    'Fuentes a Utilizar
    Private myfont10 As iTextSharp.text.Font = New iTextSharp.text.Font(FontFactory.GetFont("Tahoma", 10, 0))
    ''' <summary>
    ''' Tahoma at 8, 9 and 10 points. Style 1 gives the bold variants used for headings.
    ''' </summary>
    Private myfont9 As iTextSharp.text.Font = New iTextSharp.text.Font(FontFactory.GetFont("Tahoma", 9, 0))
    Private myfont8 As iTextSharp.text.Font = New iTextSharp.text.Font(FontFactory.GetFont("Tahoma", 8, 0))
    Private myfont10B As iTextSharp.text.Font = New iTextSharp.text.Font(FontFactory.GetFont("Tahoma", 10, 1))
    Private myfont9B As iTextSharp.text.Font = New iTextSharp.text.Font(FontFactory.GetFont("Tahoma", 9, 1))
    Private myfont8B As iTextSharp.text.Font = New iTextSharp.text.Font(FontFactory.GetFont("Tahoma", 8, 1))

    ''' <summary>
    ''' Page number printed in the header. Crear_Pdf resets it to 0, and Cabecera adds 1 before
    ''' drawing each page.
    ''' </summary>
    Private Contador_Paginas As Double
    ''' <summary>
    ''' Counted lines on the current PDF page. Cabecera resets it to 0, and a row that would make it
    ''' 43 starts a new page.
    ''' </summary>
    Private Contador_Lineas As Double

    'Fecha
    Private Texto As New iTextSharp.text.Phrase
    ''' <summary>
    ''' Direct content of the open PDF writer. Crear_Pdf must assign it before calling Cabecera,
    ''' which draws through it.
    ''' </summary>
    Private cb As PdfContentByte
#End Region
#End Region

#Region "Subrutinas"
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Creates the form on first read and again after it has been disposed, so a reader never gets
    ''' a disposed form. The setter replaces the instance directly.
    ''' </summary>
    Public Shared Property DefInstance() As Ctrl015
        Get
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New Ctrl015()
                m_InitializingDefInstance = False
            End If
            DefInstance = m_vb6FormDefInstance
        End Get
        Set(ByVal Value As Ctrl015)
            m_vb6FormDefInstance = Value
        End Set
    End Property
#End Region

#End Region

#Region "Ventana"
#Region "Load"
    ''' <summary>
    ''' Sets texts through the language helpers and hides the progress bar. It clears both door
    ''' range boxes, lists the output formats with the PDF entry first and selected, and then loads
    ''' the sites.
    ''' </summary>
    Private Sub Ctrl015_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Me.Text = Cargar_Idioma("Ctrl001", "MIT")
        'tooltips
        ToolTip1.SetToolTip(Command1, Cargar_Idioma(Me.Name, "Command1"))
        ToolTip1.SetToolTip(Command2, Cargar_Idioma(Me.Name, "Command2"))
        'label1
        Label1.Text = Cargar_Idioma(Me.Name, "label2(0)")
        Label2.Text = Cargar_Idioma(Me.Name, "label2(1)")
        Label3.Text = Cargar_Idioma(Me.Name, "label2(2)")
        ' Label4 gets a trailing colon here. The report headings strip that colon again before
        ' using the text as a column title.
        Label4.Text = Mensaje("Ctrl063", 21) & ":"
        Barra1.Visible = False
        Salir.Text = Cargar_Idioma("Ctrl001", "MAS")
        Archivo.Text = Cargar_Idioma("Ctrl001", "MA")
        TextBox1.Text = ""
        TextBox2.Text = ""
        ComboBox1.Items.Clear()
        ' Index 0 is the PDF choice. Imprimir_Datos compares the combo text with this same message
        ' to run Crear_Pdf.
        ComboBox1.Items.Add(Mensaje(Me.Name, 101))
        ComboBox1.Items.Add(".xls")
        ComboBox1.Items.Add(".txt")
        ComboBox1.SelectedIndex = 0
        Cargar_Sitios()
    End Sub
#End Region

#Region "Funciones"
    ''' <summary>
    ''' Fills ComboSites with a leading message entry and then one entry per FSites row in xSite
    ''' order, shaped as the Valor of xSite, a dash and the trimmed name. The locals shadow the
    ''' class fields of the same names, so the shared FSites DataSet is not touched here.
    ''' </summary>
    Private Sub Cargar_Sitios()
        Dim Cn As New OleDbConnection(CONEXIONMDB)
        Dim Da As New OleDbDataAdapter
        Dim FSites As New DataSet
        Dim CriterioSelect As String

        ComboSites.Items.Clear()
        ComboSites.Items.Add(Mensaje("Ctrl048", 102))
        Cn.Open()
        CriterioSelect = "Select * from FSites Order by xSite "
        Da = New OleDbDataAdapter(CriterioSelect, Cn)
        FSites.Clear()
        Da.SelectCommand.CommandText = CriterioSelect
        Da.Fill(FSites)
        For I As Integer = 0 To FSites.Tables(0).Rows.Count - 1
            ComboSites.Items.Add(Valor(Validar(FSites.Tables(0).Rows(I).Item("xSite"))) & " - " & Trim(Validar(FSites.Tables(0).Rows(I).Item("xName"))))
        Next
        Cn.Close()
        ' Index 0 selects the leading message entry.
        ComboSites.SelectedIndex = 0
    End Sub

#End Region

#Region "Botones"
    ''' <summary>
    ''' The buttons stay disabled while the export runs on the UI thread. Each Crear_ routine traps
    ''' its own errors with On Error, so control returns here and the buttons are re-enabled.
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
#End Region

#Region "Imprimir"
    ''' <summary>
    ''' Each test is a separate If, so a format text matching several patterns produces several
    ''' files. UCase makes the Like patterns case-insensitive: for example, '.xls' becomes '.XLS'
    ''' and matches '*XLS*'. The first combo entry is matched by its exact text.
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

#Region "Cabecera"
    ''' <summary>
    ''' Draws one page's frame and headings, then leaves Posicion_Linea and Contador_Lineas ready
    ''' for the first data row. It must run after cb is set and after each NewPage, because it draws
    ''' straight onto the current page.
    ''' </summary>
    Private Sub Cabecera(ByVal writer As PdfWriter, ByVal Document As iTextSharp.text.Document)
        Dim Cabeceras As New ColumnText(cb)

        'cuadros cabecera
        cb.Rectangle(25, Document.PageSize.Height - 20, 550, -90)
        cb.Stroke()
        cb.Rectangle(25, Document.PageSize.Height - 125, 550, -20)
        cb.Stroke()
        cb.Rectangle(25, Document.PageSize.Height - 145, 550, -630)
        cb.Stroke()

        ' Boxes from x=25 with widths 40, 80, 310 and 360 put vertical rules at x=65, 105, 335 and
        ' 385. These separate the columns whose text starts at 30, 80, 110, 350 and 400.
        cb.Rectangle(25, Document.PageSize.Height - 125, 40, -650)
        cb.SetLineWidth(0.5)
        cb.Stroke()
        cb.Rectangle(25, Document.PageSize.Height - 125, 80, -650)
        cb.SetLineWidth(0.5)
        cb.Stroke()
        cb.Rectangle(25, Document.PageSize.Height - 125, 310, -650)
        cb.SetLineWidth(0.5)
        cb.Stroke()
        cb.Rectangle(25, Document.PageSize.Height - 125, 360, -650)
        cb.SetLineWidth(0.5)
        cb.Stroke()

        ' Incremented before drawing, so the first page shows 1.
        Contador_Paginas = Contador_Paginas + 1

        ' linea fecha hora pagina 1
        Posicion_Linea = 30
        Texto = New iTextSharp.text.Phrase(12, Mensaje(Me.Name, 1), myfont10B)
        ' SetSimpleColumn gets the right margin as its first x and the column start as its third.
        ' The text fills the area between those x values, from MARGEN_INFERIOR up to
        ' Posicion_Linea below the page top (30 points for this first line).
        Cabeceras.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, 30, Document.PageSize.Height - Posicion_Linea, 20, Element.ALIGN_JUSTIFIED)
        Cabeceras.AddText(Texto)
        Cabeceras.Go()
        ' Print date and time at x=400 on the title line. The page number follows at x=520.
        Texto = New iTextSharp.text.Phrase(12, Format(Now, "dd/MM/yyyy HH:mm:ss"), myfont8)
        Cabeceras.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, 400, Document.PageSize.Height - Posicion_Linea, 20, Element.ALIGN_JUSTIFIED)
        Cabeceras.AddText(Texto)
        Cabeceras.Go()
        Texto = New iTextSharp.text.Phrase(12, Mensaje(Me.Name, 6) & " " & Format(Contador_Paginas, "##0"), myfont8)
        Cabeceras.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, 520, Document.PageSize.Height - Posicion_Linea, 20, Element.ALIGN_JUSTIFIED)
        Cabeceras.AddText(Texto)
        Cabeceras.Go()

        ' Heading lines at 50, 60 and 70 points below the top: the selected site, then the lower
        ' and upper door bounds exactly as typed.
        Posicion_Linea = Posicion_Linea + 20
        Texto = New iTextSharp.text.Phrase(12, Label4.Text & " " & ComboSites.Text, myfont10B)
        Cabeceras.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, 30, Document.PageSize.Height - Posicion_Linea, 20, Element.ALIGN_JUSTIFIED)
        Cabeceras.AddText(Texto)
        Cabeceras.Go()

        Posicion_Linea = Posicion_Linea + 10
        Texto = New iTextSharp.text.Phrase(12, Label2.Text & " " & TextBox1.Text, myfont10B)
        Cabeceras.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, 30, Document.PageSize.Height - Posicion_Linea, 20, Element.ALIGN_JUSTIFIED)
        Cabeceras.AddText(Texto)
        Cabeceras.Go()
        Posicion_Linea = Posicion_Linea + 10
        Texto = New iTextSharp.text.Phrase(12, Label3.Text & " " & TextBox2.Text, myfont10B)
        Cabeceras.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, 30, Document.PageSize.Height - Posicion_Linea, 20, Element.ALIGN_JUSTIFIED)
        Cabeceras.AddText(Texto)
        Cabeceras.Go()

        ' Crear_Pdf reads these same positions for every data row, so changing them moves headings
        ' and values together.
        Columnas(0) = 30
        Columnas(1) = 80
        Columnas(2) = 110
        Columnas(3) = 350
        Columnas(4) = 400

        ' Posicion_Linea reaches 120 for the column titles.
        Posicion_Linea = Posicion_Linea + 50
        Dim Cadena As String = Label4.Text
        ' Removes one trailing colon, so a label such as 'Site:' becomes 'Site' and can serve as a
        ' column title. The same step repeats for each heading below.
        If Mid(Cadena, Len(Cadena), 1) = ":" Then
            Cadena = Mid(Cadena, 1, Len(Cadena) - 1)
        End If
        Texto = New iTextSharp.text.Phrase(12, Cadena, myfont9B)
        Cabeceras.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(0), Document.PageSize.Height - Posicion_Linea, 20, Element.ALIGN_JUSTIFIED)
        Cabeceras.AddText(Texto)
        Cabeceras.Go()
        Cadena = Mensaje(Me.Name, 4)
        If Mid(Cadena, Len(Cadena), 1) = ":" Then
            Cadena = Mid(Cadena, 1, Len(Cadena) - 1)
        End If
        Texto = New iTextSharp.text.Phrase(12, Cadena, myfont9B)
        Cabeceras.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(1), Document.PageSize.Height - Posicion_Linea, 20, Element.ALIGN_JUSTIFIED)
        Cabeceras.AddText(Texto)
        Cabeceras.Go()
        Cadena = Mensaje(Me.Name, 5)
        If Mid(Cadena, Len(Cadena), 1) = ":" Then
            Cadena = Mid(Cadena, 1, Len(Cadena) - 1)
        End If
        Texto = New iTextSharp.text.Phrase(12, Cadena, myfont9B)
        Cabeceras.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(2), Document.PageSize.Height - Posicion_Linea, 20, Element.ALIGN_JUSTIFIED)
        Cabeceras.AddText(Texto)
        Cabeceras.Go()
        Cadena = Mensaje(Me.Name, 7)
        If Mid(Cadena, Len(Cadena), 1) = ":" Then
            Cadena = Mid(Cadena, 1, Len(Cadena) - 1)
        End If
        Texto = New iTextSharp.text.Phrase(12, Cadena, myfont9B)
        Cabeceras.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(3), Document.PageSize.Height - Posicion_Linea, 20, Element.ALIGN_JUSTIFIED)
        Cabeceras.AddText(Texto)
        Cabeceras.Go()
        Cadena = Mensaje(Me.Name, 8)
        If Mid(Cadena, Len(Cadena), 1) = ":" Then
            Cadena = Mid(Cadena, 1, Len(Cadena) - 1)
        End If
        Texto = New iTextSharp.text.Phrase(12, Cadena, myfont9B)
        Cabeceras.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(4), Document.PageSize.Height - Posicion_Linea, 20, Element.ALIGN_JUSTIFIED)
        Cabeceras.AddText(Texto)
        Cabeceras.Go()

        ' With Posicion_Linea at 130, the first data row lands at 145 once Crear_Pdf adds its 15.
        Contador_Lineas = 0
        Posicion_Linea = Posicion_Linea + 10
    End Sub
#End Region

#Region "Pdf"
    ''' <summary>
    ''' Writes the PDF row by row. Each door line holds site, door and description; each existing
    ''' input adds a line with its number and tag. Pages break after 42 counted lines, and the door
    ''' fields are reprinted on a continuation page. The finished file is then opened.
    ''' </summary>
    Private Sub Crear_Pdf()
        Dim Documento As iTextSharp.text.Document
        Dim Entradas As Double

        Dim Id_Tag As Double
        Dim Desc_Tag As String

        ' The name is F plus the run time down to the second. Two exports within the same second
        ' therefore use the same path, and FileMode.Create overwrites the earlier file.
        Dim Fichero As String = UNIDAD_WINDOWS & ":\LANRAREX\Temp\F" & Format(Now, "yyyyMMddHHmmss") & ".pdf"
        ' From here on any runtime error jumps to Error_Proceso1, including errors raised inside
        ' Cabecera.
        On Error GoTo Error_Proceso1
        Db.Open()

        Documento = New iTextSharp.text.Document(PageSize.A4)

        'pagina horizontal
        Documento.PageSize.Rotate()

        Documento.AddAuthor("Jalnotor+Net")
        Documento.AddCreator("Jalnotor+Net")
        Documento.AddCreationDate()
        Documento.AddTitle(Mensaje(Me.Name, 1))
        Documento.AddSubject("")

        Dim Proceso1 As Process

        ' The writer takes the FileStream, and closing the document later also finishes the file.
        Dim writer As PdfWriter = PdfWriter.GetInstance(Documento, New FileStream(Fichero, FileMode.Create))
        writer.ViewerPreferences = PdfWriter.PageLayoutSinglePage
        Documento.Open()

        ' Assigned before the first Cabecera call, which draws through cb.
        cb = writer.DirectContent
        Contador_Paginas = 0
        'Saltamos la pagina para que aparezca la cabecera
        Cabecera(writer, Documento)
        ' Joins FDoor to FSites so only doors of listed sites appear, and drops xType '000'. It
        ' keeps only doors with at least one FInput row at their own site, and orders by site then
        ' door. Each of the site, lower bound and upper bound filters is added only when Valor of
        ' its text is non-zero. So 0 means no limit: bounds 5 and 0 give every door from 5 upward.
        Criterio = "Select FDoor.* from FDoor, FSites Where FDoor.xSite = FSites.xSite "
        If Valor(ComboSites.Text) <> 0 Then
            Criterio = Criterio & " and FDoor.xSite = " & Valor(ComboSites.Text)
        End If
        If Valor(TextBox1.Text) <> 0 Then
            Criterio = Criterio & " and FDoor.xDoor >= " & Valor(TextBox1.Text)
        End If
        If Valor(TextBox2.Text) <> 0 Then
            Criterio = Criterio & " and FDoor.xDoor <= " & Valor(TextBox2.Text)
        End If

        Criterio = Criterio & " and FDoor.xType <> '000' "
        Criterio = Criterio & " and FDoor.xDoor in (Select distinct xDoor from FInput Where FInput.xSite = FDoor.XSite) "

        Criterio = Criterio & " order by FDoor.xSite, FDoor.xDoor "
        ' The shared adapter is replaced with one bound to this query. FSites is cleared first so
        ' rows from an earlier export are dropped.
        Da = New OleDb.OleDbDataAdapter(Criterio, Db)
        FSites.Clear()
        Da.SelectCommand.CommandText = Criterio
        Da.Fill(FSites)
        Barra1.Minimum = 0
        ' One progress step per door, so the bar is full after the last door.
        Barra1.Maximum = FSites.Tables(0).Rows.Count
        Barra1.Value = 0
        Barra1.Visible = True
        For I = 0 To FSites.Tables(0).Rows.Count - 1
            Barra1.Value = Barra1.Value + 1
            Contador_Lineas = Contador_Lineas + 1
            ' The 43rd counted line starts a new page. Cabecera resets the counter to 0, and it is
            ' then set to 1 for the row being placed.
            If Contador_Lineas > 42 Then
                Documento.NewPage()
                Cabecera(writer, Documento)
                Contador_Lineas = 1
            End If
            ' The door line sits 15 points below the previous line. The first existing input is
            ' written at this same position.
            Posicion_Linea = Posicion_Linea + 15
            Dim Columnas1 As New ColumnText(cb)
            Texto = New iTextSharp.text.Phrase(12, Trim(Validar(FSites.Tables(0).Rows(I).Item("xSite"))), myfont9)
            Columnas1.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(0), Documento.PageSize.Height - Posicion_Linea, 15, Element.ALIGN_JUSTIFIED)
            Columnas1.AddText(Texto)
            Columnas1.Go()
            Texto = New iTextSharp.text.Phrase(12, Trim(Validar(FSites.Tables(0).Rows(I).Item("xDoor"))), myfont9)
            Columnas1.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(1), Documento.PageSize.Height - Posicion_Linea, 15, Element.ALIGN_JUSTIFIED)
            Columnas1.AddText(Texto)
            Columnas1.Go()
            Texto = New iTextSharp.text.Phrase(12, Trim(Validar(FSites.Tables(0).Rows(I).Item("xDescription"))), myfont9)
            Columnas1.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(2), Documento.PageSize.Height - Posicion_Linea, 15, Element.ALIGN_JUSTIFIED)
            Columnas1.AddText(Texto)
            Columnas1.Go()

            Tope_Entradas = 0
            ' Characters 2 and 3 of the trimmed xType decide the count. For example, '110' gives
            ' '10' and 8 inputs, while '100' gives '00' and none, so the door line stands alone.
            If Mid(Trim(Validar(FSites.Tables(0).Rows(I).Item("xType"))), 2, 2) = "01" Then
                Tope_Entradas = 8
            End If
            If Mid(Trim(Validar(FSites.Tables(0).Rows(I).Item("xType"))), 2, 2) = "10" Then
                Tope_Entradas = 8
            End If
            If Mid(Trim(Validar(FSites.Tables(0).Rows(I).Item("xType"))), 2, 2) = "11" Then
                Tope_Entradas = 8
            End If
            ' Each input number is probed with its own query. Numbers with no FInput row print
            ' nothing, so the listed numbers can have gaps.
            For Entradas = 1 To Tope_Entradas
                ' Door and site go through Valor, so they enter the SQL as numbers. The input
                ' number is appended as the loop value.
                Criterio = "Select * from FInput where xDoor = " & Valor(Validar(FSites.Tables(0).Rows(I).Item("xDoor"))) & " and xSite = " & Valor(Validar(FSites.Tables(0).Rows(I).Item("xSite"))) & " and xInput = " & Entradas
                DaE = New OleDb.OleDbDataAdapter(Criterio, Db)
                FEntradas.Clear()
                DaE.SelectCommand.CommandText = Criterio
                DaE.Fill(FEntradas)
                If FEntradas.Tables(0).Rows.Count <> 0 Then
                    Contador_Lineas = Contador_Lineas + 1
                    ' A break inside a door's inputs reprints site, door and description at the
                    ' top of the new page, so the continuation shows which door the inputs belong
                    ' to. Posicion_Linea goes from 130 to 145.
                    If Contador_Lineas > 42 Then
                        Documento.NewPage()
                        Cabecera(writer, Documento)
                        Contador_Lineas = 1
                        Posicion_Linea = Posicion_Linea + 15

                        Texto = New iTextSharp.text.Phrase(12, Trim(Validar(FSites.Tables(0).Rows(I).Item("xSite"))), myfont9)
                        Columnas1.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(0), Documento.PageSize.Height - Posicion_Linea, 15, Element.ALIGN_JUSTIFIED)
                        Columnas1.AddText(Texto)
                        Columnas1.Go()
                        Texto = New iTextSharp.text.Phrase(12, Trim(Validar(FSites.Tables(0).Rows(I).Item("xDoor"))), myfont9)
                        Columnas1.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(1), Documento.PageSize.Height - Posicion_Linea, 15, Element.ALIGN_JUSTIFIED)
                        Columnas1.AddText(Texto)
                        Columnas1.Go()
                        Texto = New iTextSharp.text.Phrase(12, Trim(Validar(FSites.Tables(0).Rows(I).Item("xDescription"))), myfont9)
                        Columnas1.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(2), Documento.PageSize.Height - Posicion_Linea, 15, Element.ALIGN_JUSTIFIED)
                        Columnas1.AddText(Texto)
                        Columnas1.Go()
                    Else
                        ' Without a break, the first three columns get a single space. The door
                        ' fields then appear only on the line where the door itself was printed.
                        Texto = New iTextSharp.text.Phrase(12, " ", myfont9)
                        Columnas1.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(0), Documento.PageSize.Height - Posicion_Linea, 15, Element.ALIGN_JUSTIFIED)
                        Columnas1.AddText(Texto)
                        Columnas1.Go()
                        Columnas1.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(1), Documento.PageSize.Height - Posicion_Linea, 15, Element.ALIGN_JUSTIFIED)
                        Columnas1.AddText(Texto)
                        Columnas1.Go()
                        Columnas1.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(2), Documento.PageSize.Height - Posicion_Linea, 15, Element.ALIGN_JUSTIFIED)
                        Columnas1.AddText(Texto)
                        Columnas1.Go()
                    End If
                    ' The Double loop value is converted to text for the phrase, so input 3 prints
                    ' as 3.
                    Texto = New iTextSharp.text.Phrase(12, Entradas, myfont9)
                    Columnas1.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(3), Documento.PageSize.Height - Posicion_Linea, 15, Element.ALIGN_JUSTIFIED)
                    Columnas1.AddText(Texto)
                    Columnas1.Go()
                    'Elemento

                    Id_Tag = Valor(Validar(FEntradas.Tables(0).Rows(0).Item("xTag")))
                    ' Reset for every input, so a name found for the previous input is not reused
                    ' when this tag has no FTag row.
                    Desc_Tag = ""
                    ' The id comes from the first FInput row for this door, site and input number.
                    Criterio = "Select * from FTag where xTag = " & Id_Tag
                    DaT = New OleDb.OleDbDataAdapter(Criterio, Db)
                    FTag.Clear()
                    DaT.SelectCommand.CommandText = Criterio
                    DaT.Fill(FTag)
                    If FTag.Tables(0).Rows.Count <> 0 Then
                        Desc_Tag = Trim(Validar(FTag.Tables(0).Rows(0).Item("xName")))
                    End If

                    ' Printed as id and name, e.g. 12 and Lobby give '12 Lobby'. A tag without an
                    ' FTag row shows only the id and a space.
                    Texto = New iTextSharp.text.Phrase(12, Id_Tag & " " & Desc_Tag, myfont9)
                    Columnas1.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(4), Documento.PageSize.Height - Posicion_Linea, 15, Element.ALIGN_JUSTIFIED)
                    Columnas1.AddText(Texto)
                    Columnas1.Go()
                    ' Advances after every written input. The next door line adds its own 15, so
                    ' one empty line separates a door with inputs from the next door.
                    Posicion_Linea = Posicion_Linea + 15
                End If
            Next
        Next
        'Cerramos base de datos
        Db.Close()
        Barra1.Visible = False
        ' Closing the document completes the file before it is opened below.
        Documento.Close()

        ' Starting a Process with the file name opens the file in the program associated with its
        ' extension.
        Proceso1 = New Process
        With Proceso1
            .StartInfo.FileName = Fichero
            .Start()
        End With
        Exit Sub

' Re-enables the buttons and reports the error number and text. It then closes the connection,
' hides the bar, and closes the document only if the writer was created.
Error_Proceso1:
        Habilitar_Botones()
        MsgBox("Process 1: " & Err.Number & " - " & Err.Description, vbCritical, Me.Name)
        'Cerramos base de datos
        Db.Close()
        Barra1.Visible = False
        If writer Is Nothing = False Then
            Documento.Close()
            writer = Nothing
        End If
    End Sub
#End Region

#Region "Txt"
    ''' <summary>
    ''' Writes a fixed-width text file with column widths 10, 5, 40, 7 and 40. After a heading line,
    ''' each door gets its site, door and description, continued on the same line by its first
    ''' existing input and tag. Later inputs go on their own indented lines, and a line holding one
    ''' space follows each door.
    ''' </summary>
    Private Sub Crear_Txt()
        Dim N02 As Integer
        ' True until the current door's first input is written. It is reset after each door.
        Dim Primera As Boolean = True
        Dim Desc_Tag As String

        'tratamiento de errores
        On Error GoTo Error_Proceso1
        ' Same timestamped naming as the PDF, with .txt.
        Dim Fichero As String = UNIDAD_WINDOWS & ":\LANRAREX\Temp\F" & Format(Now, "yyyyMMddHHmmss") & ".txt"

        ' File number 1 is used throughout and closed on both the normal and the error path.
        FileOpen(1, Fichero, OpenMode.Output)

        Dim Cadena As String = Label4.Text
        If Mid(Cadena, Len(Cadena), 1) = ":" Then
            Cadena = Mid(Cadena, 1, Len(Cadena) - 1)
        End If
        ' Mid(s & Space(n), 1, n) pads or cuts to exactly n characters. 'Site' with n = 10 becomes
        ' 'Site' plus six spaces, and a 50-character description is cut to 40. Print leaves the
        ' line open for the next column.
        Print(1, Mid(Cadena & Space(10), 1, 10))
        Cadena = Mensaje(Me.Name, 4)
        If Mid(Cadena, Len(Cadena), 1) = ":" Then
            Cadena = Mid(Cadena, 1, Len(Cadena) - 1)
        End If
        Print(1, Mid(Cadena & Space(5), 1, 5))
        Cadena = Mensaje(Me.Name, 5)
        If Mid(Cadena, Len(Cadena), 1) = ":" Then
            Cadena = Mid(Cadena, 1, Len(Cadena) - 1)
        End If
        Print(1, Mid(Cadena & Space(40), 1, 40))
        Cadena = Mensaje(Me.Name, 7)
        If Mid(Cadena, Len(Cadena), 1) = ":" Then
            Cadena = Mid(Cadena, 1, Len(Cadena) - 1)
        End If
        Print(1, Mid(Cadena & Space(7), 1, 7))
        Cadena = Mensaje(Me.Name, 8)
        If Mid(Cadena, Len(Cadena), 1) = ":" Then
            Cadena = Mid(Cadena, 1, Len(Cadena) - 1)
        End If
        ' PrintLine ends the heading line after the last column.
        PrintLine(1, Mid(Cadena & Space(40), 1, 40))

        Db.Open()
        ' Same door filter and order as in Crear_Pdf.
        Criterio = "Select FDoor.* from FDoor, FSites Where FDoor.xSite = FSites.xSite "
        If Valor(ComboSites.Text) <> 0 Then
            Criterio = Criterio & " and FDoor.xSite = " & Valor(ComboSites.Text)
        End If
        If Valor(TextBox1.Text) <> 0 Then
            Criterio = Criterio & " and FDoor.xDoor >= " & Valor(TextBox1.Text)
        End If
        If Valor(TextBox2.Text) <> 0 Then
            Criterio = Criterio & " and FDoor.xDoor <= " & Valor(TextBox2.Text)
        End If
        Criterio = Criterio & " and FDoor.xType <> '000' "
        Criterio = Criterio & " and FDoor.xDoor in (Select distinct xDoor from FInput Where FInput.xSite = FDoor.XSite) "
        Criterio = Criterio & " order by FDoor.xSite, FDoor.xDoor "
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
            ' Door fields are printed without ending the line, so the first input continues it.
            Cadena = Trim(Validar(FSites.Tables(0).Rows(I).Item("xSite")))
            Print(1, Mid(Cadena & Space(10), 1, 10))
            Cadena = Trim(Validar(FSites.Tables(0).Rows(I).Item("xDoor")))
            Print(1, Mid(Cadena & Space(5), 1, 5))
            Cadena = Trim(Validar(FSites.Tables(0).Rows(I).Item("xDescription")))
            Print(1, Mid(Cadena & Space(40), 1, 40))

            Tope_Entradas = 0
            If Mid(Trim(Validar(FSites.Tables(0).Rows(I).Item("xType"))), 2, 2) = "01" Then
                Tope_Entradas = 8
            End If
            If Mid(Trim(Validar(FSites.Tables(0).Rows(I).Item("xType"))), 2, 2) = "10" Then
                Tope_Entradas = 8
            End If
            If Mid(Trim(Validar(FSites.Tables(0).Rows(I).Item("xType"))), 2, 2) = "11" Then
                Tope_Entradas = 8
            End If
            ' Probes input numbers 1 to Tope_Entradas, one query each, and skips numbers with no
            ' FInput row.
            For N02 = 1 To Tope_Entradas
                Criterio = "Select * from FInput where xDoor = " & Valor(Validar(FSites.Tables(0).Rows(I).Item("xDoor"))) & " and xSite = " & Valor(Validar(FSites.Tables(0).Rows(I).Item("xSite"))) & " and xInput = " & N02
                DaE = New OleDb.OleDbDataAdapter(Criterio, Db)
                FEntradas.Clear()
                DaE.SelectCommand.CommandText = Criterio
                DaE.Fill(FEntradas)
                If FEntradas.Tables(0).Rows.Count <> 0 Then
                    ' The first existing input continues the door's own line. Later inputs are indented by
                    ' 10 + 5 + 40 = 55 spaces so they line up under the input column.
                    If Not Primera Then
                        Print(1, Mid(Space(10), 1, 10))
                        Print(1, Mid(Space(5), 1, 5))
                        Print(1, Mid(Space(40), 1, 40))
                    End If
                    Primera = False
                    ' The input number is assigned to a String, so 3 becomes '3', padded to 7
                    ' characters.
                    Cadena = N02
                    Print(1, Mid(Cadena & Space(7), 1, 7))

                    ' Tag is not declared in this routine; it resolves to the form's inherited Tag
                    ' property. The property holds the id as an Object until the query and output
                    ' lines below read it back.
                    Tag = Valor(Validar(FEntradas.Tables(0).Rows(0).Item("xTag")))
                    Desc_Tag = ""
                    Criterio = "Select * from FTag where xTag = " & Tag
                    DaT = New OleDb.OleDbDataAdapter(Criterio, Db)
                    FTag.Clear()
                    DaT.SelectCommand.CommandText = Criterio
                    DaT.Fill(FTag)
                    If FTag.Tables(0).Rows.Count <> 0 Then
                        Desc_Tag = Trim(Validar(FTag.Tables(0).Rows(0).Item("xName")))
                    End If

                    ' Tag id and name share the last 40-character column, and PrintLine ends the
                    ' input's line.
                    Cadena = Tag & " " & Desc_Tag
                    PrintLine(1, Mid(Cadena & Space(40), 1, 40))
                End If
            Next
            ' After a door with inputs this writes a line holding one space. After a door with no
            ' inputs it ends the door's own line instead.
            PrintLine(1, " ")
            Primera = True
        Next
        'cerramos fichero
        FileClose(1)

        'Cerramos base de datos
        Db.Close()
        Barra1.Visible = False

        Dim Proceso1 As New Process
        With Proceso1
            .StartInfo.FileName = Fichero
            .Start()
        End With
        Exit Sub

' Closes file number 1 and the connection, so the next export can open both again.
Error_Proceso1:
        Habilitar_Botones()
        MsgBox("Process 1: " & Err.Number & " - " & Err.Description, vbCritical, Me.Name)
        'cerramos fichero
        FileClose(1)
        'Cerramos base de datos
        Db.Close()
        Barra1.Visible = False
    End Sub
#End Region

#Region "Xml"
    ''' <summary>
    ''' Builds an XmlDocument with a root element holding one xSite_Id element per site. Each site
    ''' holds one xDoor_Id per door, which contains xDescription and an xInput element listing xNb
    ''' and xTag pairs. The document is saved to the fixed Fichero.xml path, replacing any earlier
    ''' file, and then opened.
    ''' </summary>
    Private Sub Crear_Xml()
        Dim docXML As New XmlDocument

        Dim Nodo As XmlNode
        Dim Hijo As XmlNode
        Dim Padre As XmlNode
        Dim Atributo As XmlAttribute
        Dim Nodo01 As XmlNode
        Dim Id_Tag As Double
        Dim Desc_Tag As String
        Dim N02 As Integer
        'tratamiento de errores
        On Error GoTo Error_Proceso1
        Db.Open()
        ' Same door filter and order as in Crear_Pdf. The site ordering is what lets one element
        ' per site collect all its doors.
        Criterio = "Select FDoor.* from FDoor, FSites Where FDoor.xSite = FSites.xSite "
        If Valor(ComboSites.Text) <> 0 Then
            Criterio = Criterio & " and FDoor.xSite = " & Valor(ComboSites.Text)
        End If
        If Valor(TextBox1.Text) <> 0 Then
            Criterio = Criterio & " and FDoor.xDoor >= " & Valor(TextBox1.Text)
        End If
        If Valor(TextBox2.Text) <> 0 Then
            Criterio = Criterio & " and FDoor.xDoor <= " & Valor(TextBox2.Text)
        End If
        Criterio = Criterio & " and FDoor.xType <> '000' "
        Criterio = Criterio & " and FDoor.xDoor in (Select distinct xDoor from FInput Where FInput.xSite = FDoor.XSite) "
        Criterio = Criterio & " order by FDoor.xSite, FDoor.xDoor "
        Da = New OleDb.OleDbDataAdapter(Criterio, Db)
        FSites.Clear()
        Da.SelectCommand.CommandText = Criterio
        Da.Fill(FSites)
        ' The root name is the language text up to its first space; e.g. 'Doors report' gives
        ' 'Doors'. If the text has no space, InStr returns 0, Mid gets a length of -1 and the
        ' error handler runs.
        Dim Raiz As String = Mid(Cargar_Idioma("Ctrl001", "MAT"), 1, InStr(1, Cargar_Idioma("Ctrl001", "MAT"), " ") - 1)
        Nodo = docXML.CreateElement(Raiz)
        docXML.AppendChild(Nodo)

        Barra1.Minimum = 0
        Barra1.Maximum = FSites.Tables(0).Rows.Count
        Barra1.Value = 0
        Barra1.Visible = True
        ' 999 serves as the starting previous site, so the first row opens a site element. Padre
        ' is set only when the site changes, so the first row's site must differ from 999.
        Dim AnteriorSit As Double = 999
        For I As Integer = 0 To FSites.Tables(0).Rows.Count - 1
            Barra1.Value = Barra1.Value + 1
            If AnteriorSit <> Valor(Validar(FSites.Tables(0).Rows(I).Item("xSite"))) Then
                Hijo = docXML.CreateElement("xSite_Id")
                Atributo = docXML.CreateAttribute("xSite")
                Atributo.InnerText = Trim(Validar(FSites.Tables(0).Rows(I).Item("xSite")))
                Hijo.Attributes.Append(Atributo)
                ' Padre keeps the current site element for the doors that follow it.
                Padre = docXML.DocumentElement.AppendChild(Hijo)
            End If
            AnteriorSit = Valor(Validar(FSites.Tables(0).Rows(I).Item("xSite")))
            Nodo = docXML.CreateElement("xDoor_Id")
            Atributo = docXML.CreateAttribute("xDoor")
            Atributo.InnerText = Trim(Validar(FSites.Tables(0).Rows(I).Item("xDoor")))
            Nodo.Attributes.Append(Atributo)
            ' Hijo now points at the door element, which receives the description and the input
            ' list.
            Hijo = Padre.AppendChild(Nodo)

            Nodo = docXML.CreateElement("xDescription")
            Nodo.InnerText = Trim(Validar(FSites.Tables(0).Rows(I).Item("xDescription")))
            Hijo.AppendChild(Nodo)

            Tope_Entradas = 0
            If Mid(Trim(Validar(FSites.Tables(0).Rows(I).Item("xType"))), 2, 2) = "01" Then
                Tope_Entradas = 8
            End If
            If Mid(Trim(Validar(FSites.Tables(0).Rows(I).Item("xType"))), 2, 2) = "10" Then
                Tope_Entradas = 8
            End If
            If Mid(Trim(Validar(FSites.Tables(0).Rows(I).Item("xType"))), 2, 2) = "11" Then
                Tope_Entradas = 8
            End If
            ' xInput is added for every door, and stays empty when the type gives no inputs.
            Nodo = docXML.CreateElement("xInput")
            Nodo.InnerText = ""  'xInput
            Nodo01 = Hijo.AppendChild(Nodo)
            For N02 = 1 To Tope_Entradas
                Criterio = "Select * from FInput where xDoor = " & Valor(Validar(FSites.Tables(0).Rows(I).Item("xDoor"))) & " and xSite = " & Valor(Validar(FSites.Tables(0).Rows(I).Item("xSite"))) & " and xInput = " & N02
                DaE = New OleDb.OleDbDataAdapter(Criterio, Db)
                FEntradas.Clear()
                DaE.SelectCommand.CommandText = Criterio
                DaE.Fill(FEntradas)
                ' Like the PDF, text and Excel outputs, the XML skips missing input numbers.
                ' Inputs numbered after a gap are still included.
                If FEntradas.Tables(0).Rows.Count = 0 Then
                    Continue For
                End If
                Nodo = docXML.CreateElement("xNb")
                ' The input number becomes the element text, e.g. 3 gives <xNb>3</xNb>.
                Nodo.InnerText = N02
                Nodo01.AppendChild(Nodo)

                Id_Tag = Valor(Validar(FEntradas.Tables(0).Rows(0).Item("xTag")))
                Desc_Tag = ""
                Criterio = "Select * from FTag where xTag = " & Id_Tag
                DaT = New OleDb.OleDbDataAdapter(Criterio, Db)
                FTag.Clear()
                DaT.SelectCommand.CommandText = Criterio
                DaT.Fill(FTag)
                If FTag.Tables(0).Rows.Count <> 0 Then
                    Desc_Tag = Trim(Validar(FTag.Tables(0).Rows(0).Item("xName")))
                End If

                Nodo = docXML.CreateElement("xTag")
                ' Same id and name text as in the other outputs, e.g. '12 Lobby'.
                Nodo.InnerText = Id_Tag & " " & Desc_Tag
                Nodo01.AppendChild(Nodo)
            Next
        Next
        ' A fixed name, so each XML export overwrites the previous one.
        docXML.Save(UNIDAD_WINDOWS & ":\LANRAREX\Temp\Fichero.xml")
        'Cerramos base de datos
        Db.Close()
        Barra1.Visible = False
        Dim Proceso1 As New Process
        With Proceso1
            .StartInfo.FileName = UNIDAD_WINDOWS & ":\LANRAREX\Temp\Fichero.xml"
            .Start()
        End With
        Exit Sub

' Re-enables the buttons, reports the error, closes the connection and hides the bar. The document
' is not saved on this path.
Error_Proceso1:
        Habilitar_Botones()
        MsgBox("Process 1: " & Err.Number & " - " & Err.Description, vbCritical, Me.Name)
        'Cerramos base de datos
        Db.Close()
        Barra1.Visible = False
    End Sub
#End Region

#Region "Excel"
    ''' <summary>
    ''' Fills a new workbook through Excel automation: title in A1, column titles in row 3, and
    ''' doors from row 6 with the input number in D and the tag in E. It then autofits, saves under
    ''' the timestamped name, quits Excel and opens the file.
    ''' </summary>
    Private Sub Crear_Xls()
        Dim Entradas As Integer

        Dim Id_Tag As Double
        Dim Desc_Tag As String

        'tratamiento de errores
        On Error GoTo Error_Proceso1
        Dim Fichero As String = UNIDAD_WINDOWS & ":\LANRAREX\Temp\F" & Format(Now, "yyyyMMddHHmmss") & ".xls"

        Db.Open()
        ' Excel runs hidden and is quit on both the normal and the error path.
        Dim App As New Excel.Application
        App.Visible = False

        Dim Libro As Excel.Workbook = App.Workbooks.Add
        Dim Hoja As Excel.Worksheet = Libro.Worksheets(1)
        Hoja.Visible = Excel.XlSheetVisibility.xlSheetVisible
        Hoja.Activate()
        ' The whole sheet is set to 8-point Tahoma first, and only the title and headings are
        ' changed afterwards.
        Hoja.Cells.Font.Name = "Tahoma"
        Hoja.Cells.Font.Size = 8
        Hoja.Cells.Font.Bold = False

        ' Same door filter and order as in Crear_Pdf.
        Criterio = "Select FDoor.* from FDoor, FSites Where FDoor.xSite = FSites.xSite "
        If Valor(ComboSites.Text) <> 0 Then
            Criterio = Criterio & " and FDoor.xSite = " & Valor(ComboSites.Text)
        End If
        If Valor(TextBox1.Text) <> 0 Then
            Criterio = Criterio & " and FDoor.xDoor >= " & Valor(TextBox1.Text)
        End If
        If Valor(TextBox2.Text) <> 0 Then
            Criterio = Criterio & " and FDoor.xDoor <= " & Valor(TextBox2.Text)
        End If
        Criterio = Criterio & " and FDoor.xType <> '000' "
        Criterio = Criterio & " and FDoor.xDoor in (Select distinct xDoor from FInput Where FInput.xSite = FDoor.XSite) "
        Criterio = Criterio & " order by FDoor.xSite, FDoor.xDoor "
        Da = New OleDb.OleDbDataAdapter(Criterio, Db)
        FSites.Clear()
        Da.SelectCommand.CommandText = Criterio
        Da.Fill(FSites)
        Barra1.Minimum = 0
        Barra1.Maximum = FSites.Tables(0).Rows.Count
        Barra1.Value = 0
        Barra1.Visible = True

        Hoja.Range("A1").Value = Mensaje(Me.Name, 1)
        Hoja.Range("A1").Font.Bold = True
        Hoja.Range("A1").Font.Size = 10

        ' I01 is the current sheet row: 3 for the column titles, then 5, so the first door lands
        ' on row 6 after its increment.
        Dim I01 As Double = 3
        Dim Cadena As String = Label4.Text
        If Mid(Cadena, Len(Cadena), 1) = ":" Then
            Cadena = Mid(Cadena, 1, Len(Cadena) - 1)
        End If
        Hoja.Range("A" & I01).Value = Cadena
        Cadena = Mensaje(Me.Name, 4)
        If Mid(Cadena, Len(Cadena), 1) = ":" Then
            Cadena = Mid(Cadena, 1, Len(Cadena) - 1)
        End If
        Hoja.Range("B" & I01).Value = Cadena
        Cadena = Mensaje(Me.Name, 5)
        If Mid(Cadena, Len(Cadena), 1) = ":" Then
            Cadena = Mid(Cadena, 1, Len(Cadena) - 1)
        End If
        Hoja.Range("C" & I01).Value = Cadena
        Cadena = Mensaje(Me.Name, 7)
        If Mid(Cadena, Len(Cadena), 1) = ":" Then
            Cadena = Mid(Cadena, 1, Len(Cadena) - 1)
        End If
        Hoja.Range("D" & I01).Value = Cadena
        Cadena = Mensaje(Me.Name, 8)
        If Mid(Cadena, Len(Cadena), 1) = ":" Then
            Cadena = Mid(Cadena, 1, Len(Cadena) - 1)
        End If
        Hoja.Range("E" & I01).Value = Cadena
        Hoja.Range("A" & I01 & ":E" & I01).Font.Bold = True
        I01 = 5

        For I As Integer = 0 To FSites.Tables(0).Rows.Count - 1
            Barra1.Value = Barra1.Value + 1
            ' A door on row 6 with inputs 1 and 3 writes D6=1 and D7=3 and leaves I01 at 8. The
            ' next door goes to row 9, so row 8 stays blank. A door with no inputs leaves I01 on
            ' its own row, and the next door follows directly.
            I01 = I01 + 1
            Hoja.Range("A" & I01).Value = Trim(Validar(FSites.Tables(0).Rows(I).Item("xSite")))
            Hoja.Range("B" & I01).Value = Trim(Validar(FSites.Tables(0).Rows(I).Item("xDoor")))
            Hoja.Range("C" & I01).Value = Trim(Validar(FSites.Tables(0).Rows(I).Item("xDescription")))

            Tope_Entradas = 0
            If Mid(Trim(Validar(FSites.Tables(0).Rows(I).Item("xType"))), 2, 2) = "01" Then
                Tope_Entradas = 8
            End If
            If Mid(Trim(Validar(FSites.Tables(0).Rows(I).Item("xType"))), 2, 2) = "10" Then
                Tope_Entradas = 8
            End If
            If Mid(Trim(Validar(FSites.Tables(0).Rows(I).Item("xType"))), 2, 2) = "11" Then
                Tope_Entradas = 8
            End If
            For Entradas = 1 To Tope_Entradas
                Criterio = "Select * from FInput where xDoor = " & Valor(Validar(FSites.Tables(0).Rows(I).Item("xDoor"))) & " and xSite = " & Valor(Validar(FSites.Tables(0).Rows(I).Item("xSite"))) & " and xInput = " & Entradas
                DaE = New OleDb.OleDbDataAdapter(Criterio, Db)
                FEntradas.Clear()
                DaE.SelectCommand.CommandText = Criterio
                DaE.Fill(FEntradas)
                If FEntradas.Tables(0).Rows.Count <> 0 Then
                    ' The first input shares the door's row. Later inputs take the rows below,
                    ' with A to C left empty.
                    Hoja.Range("D" & I01).Value = Entradas
                    Id_Tag = Valor(Validar(FEntradas.Tables(0).Rows(0).Item("xTag")))
                    Desc_Tag = ""
                    Criterio = "Select * from FTag where xTag = " & Id_Tag
                    DaT = New OleDb.OleDbDataAdapter(Criterio, Db)
                    FTag.Clear()
                    DaT.SelectCommand.CommandText = Criterio
                    DaT.Fill(FTag)
                    If FTag.Tables(0).Rows.Count <> 0 Then
                        Desc_Tag = Trim(Validar(FTag.Tables(0).Rows(0).Item("xName")))
                    End If
                    Hoja.Range("E" & I01).Value = Id_Tag & " " & Desc_Tag

                    ' Advances after each written input, so the next input or the next door's
                    ' increment moves past it.
                    I01 = I01 + 1
                End If
            Next
        Next
        'Cerramos base de datos
        Db.Close()

        ' Autofit runs after all values are written, so widths fit the longest cell in each
        ' column.
        Hoja.Columns.AutoFit()

        ' Saved before Quit, so Excel has no unsaved workbook when it closes.
        Libro.SaveAs(Fichero)
        If Not App Is Nothing Then
            App.Quit()
            App = Nothing
        End If
        Barra1.Visible = False

        Dim Proceso1 As New Process
        With Proceso1
            .StartInfo.FileName = Fichero
            .Start()
        End With
        Exit Sub

Error_Proceso1:
        Habilitar_Botones()
        MsgBox("Process 1: " & Err.Number & " - " & Err.Description, vbCritical, Me.Name)
        Barra1.Visible = False
        'Cerramos base de datos
        Db.Close()
        If Not App Is Nothing Then
            ' With DisplayAlerts off, Quit closes the unsaved workbook without asking.
            App.DisplayAlerts = False
            App.Quit()
            App = Nothing
        End If
    End Sub
#End Region

#End Region

#End Region
#Region "Habilitar - DesHabilitar"
    ''' <summary>
    ''' Called by btnAceptar after each export and by every error handler, so the buttons come back
    ''' even when an export stops early.
    ''' </summary>
    Private Sub Habilitar_Botones()
        Command1.Enabled = True
        Command2.Enabled = True
    End Sub

    ''' <summary>
    ''' Keeps both buttons inactive while an export is running.
    ''' </summary>
    Private Sub DesHabilitar_Botones()
        Command1.Enabled = False
        Command2.Enabled = False
    End Sub

    ''' <summary>
    ''' Enter moves from the lower door bound to the upper bound, and from there to Command1, so the
    ''' range can be typed and confirmed from the keyboard.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                TextBox2.Focus()
        End Select
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                Command1.Focus()
        End Select
    End Sub
#End Region

#End Region
End Class
