' Exports the rows of FRelOut where xCardOut or xNbOut is non-zero to a file in PDF, fixed-width
' text, XML or Excel form, then opens that file. The rows can be filtered by the chosen site and
' by a tag range. Load fills the captions and the two combos. The accept button disables both
' buttons, lets Imprimir_Datos choose a writer from the format combo text, then re-enables the
' buttons. Each writer builds the same query, fills FSites, and for each row looks up the site
' name in FSites, the tag name in FTag and the door description in FDoor through the reused
' adapter/dataset pairs. Cabecera draws each PDF page frame and resets the line state that
' Crear_Pdf advances.
Option Strict Off
Option Explicit On

Imports System.Data.OleDb
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.IO

Partial Friend Class Ctrl071
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The one shared form instance handed out by DefInstance; it is rebuilt when it is Nothing or
    ''' has been disposed.
    ''' </summary>
    Private Shared m_vb6FormDefInstance As Ctrl071
    ''' <summary>
    ''' True only while DefInstance is constructing a new form.
    ''' </summary>
    Private Shared m_InitializingDefInstance As Boolean

    ''' <summary>
    ''' One connection shared by all four writers. Each writer opens it on entry and closes it both
    ''' at the normal end and in its error handler, so the writers can run one after another.
    ''' </summary>
    Private Db As OleDbConnection = New OleDbConnection(CONEXIONMDB)
    Private Fila As Integer
    ''' <summary>
    ''' Despite its name, FSites receives the filtered FRelOut rows that every writer walks. It is
    ''' cleared before each fill so rows from an earlier export do not pile up.
    ''' </summary>
    Private Da As OleDbDataAdapter = New OleDbDataAdapter
    Private FSites As DataSet = New DataSet
    ''' <summary>
    ''' DaE and FRelOut are reused for two lookups per row: the site name from FSites and the door
    ''' description from FDoor. The dataset is cleared before each fill, and only row 0 is ever
    ''' read.
    ''' </summary>
    Private DaE As OleDbDataAdapter = New OleDbDataAdapter
    Private FRelOut As DataSet = New DataSet
    ''' <summary>
    ''' Pair used for the per-row tag-name lookup in FTag; it is cleared before each fill.
    ''' </summary>
    Private DaT As OleDbDataAdapter = New OleDbDataAdapter
    Private FTag As DataSet = New DataSet

    ''' <summary>
    ''' SQL text rebuilt by each writer for the main query and then overwritten by every lookup
    ''' query inside the loops.
    ''' </summary>
    Private Criterio As String
    Private I As Integer

    Dim Tope_Entradas As Double
    ''' <summary>
    ''' MARGEN_DERECHO and MARGEN_INFERIOR are passed as one corner of every ColumnText box. The
    ''' opposite corner is the column x and the current line's y.
    ''' </summary>
    Dim MARGEN_DERECHO As Double = 700
    Dim MARGEN_INFERIOR As Double = 40
    Dim INTERLINEADO As Double = 80
    ''' <summary>
    ''' Distance in points from the top of the page to the current text line; each box top is
    ''' PageSize.Height minus this value.
    ''' </summary>
    Dim Posicion_Linea As Double
    ''' <summary>
    ''' X positions of the seven PDF columns, filled by Cabecera. Only indices 0 to 6 are used.
    ''' </summary>
    Dim Columnas(13) As Double
    Dim myfont10 As Font = New Font(FontFactory.GetFont("Tahoma", 10, iTextSharp.text.Font.NORMAL))
    Dim myfont9 As Font = New Font(FontFactory.GetFont("Tahoma", 9, iTextSharp.text.Font.NORMAL))
    Dim myfont8 As Font = New Font(FontFactory.GetFont("Tahoma", 8, iTextSharp.text.Font.NORMAL))
    Dim myfont10B As Font = New Font(FontFactory.GetFont("Tahoma", 10, iTextSharp.text.Font.BOLD))
    Dim myfont9B As Font = New Font(FontFactory.GetFont("Tahoma", 9, iTextSharp.text.Font.BOLD))
    Dim myfont8B As Font = New Font(FontFactory.GetFont("Tahoma", 8, iTextSharp.text.Font.BOLD))
    ''' <summary>
    ''' Page number printed in the header. Crear_Pdf resets it to 0 before the first Cabecera, and
    ''' each Cabecera adds 1.
    ''' </summary>
    Dim Contador_Paginas As Double
    ''' <summary>
    ''' Data rows already placed on the current PDF page; Cabecera resets it, and Crear_Pdf breaks
    ''' the page after 42.
    ''' </summary>
    Dim Contador_Lineas As Double
    ''' <summary>
    ''' Shared Phrase reused for every PDF text item; Crear_Xml declares its own String Texto that
    ''' shadows it.
    ''' </summary>
    Dim Texto As Phrase = New Phrase
    ''' <summary>
    ''' Direct content of the current PdfWriter. Crear_Pdf must set it before calling Cabecera,
    ''' which draws through it.
    ''' </summary>
    Dim cb As PdfContentByte

    ''' <summary>
    ''' Returns the cached form, or creates a new one when none exists or the cached one was
    ''' disposed.
    ''' </summary>
    Public Shared Property DefInstance() As Ctrl071
        Get
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New Ctrl071()
                m_InitializingDefInstance = False
            End If
            DefInstance = m_vb6FormDefInstance
        End Get
        Set(ByVal Value As Ctrl071)
            m_vb6FormDefInstance = Value
        End Set
    End Property

    ''' <summary>
    ''' Sets the window, tooltip and label captions from language lookups. It hides the progress bar
    ''' until a writer runs, clears the tag range boxes, and fills the format and site combos.
    ''' </summary>
    Private Sub Ctrl071_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Me.Text = Cargar_Idioma("Ctrl001", "MIX")

        Me.ToolTip1.SetToolTip(Me.Command1, Cargar_Idioma(Me.Name, "Command1"))
        Me.ToolTip1.SetToolTip(Me.Command2, Cargar_Idioma(Me.Name, "Command2"))

        Me.Label1.Text = Cargar_Idioma("Ctrl015", "label2(0)")
        Me.Label2.Text = Cargar_Idioma("Ctrl016", "label2(1)")
        Me.Label3.Text = Cargar_Idioma("Ctrl016", "label2(2)")

        ' Label4 keeps its trailing colon here; Cabecera prints it before the site combo text in
        ' the PDF header.
        Me.Label4.Text = Mensaje("Ctrl063", 21) + ":"

        Me.Barra1.Visible = False

        Me.Salir.Text = Cargar_Idioma("Ctrl001", "MAS")
        Me.Archivo.Text = Cargar_Idioma("Ctrl001", "MA")

        TextBox1.Text = ""
        TextBox2.Text = ""

        ComboBox1.Items.Clear()
        ' This first entry is matched exactly by Imprimir_Datos and treated as the PDF choice.
        ComboBox1.Items.Add(Mensaje("Ctrl015", 101))
        ComboBox1.Items.Add(".xls")
        ComboBox1.Items.Add(".txt")
        ' Selecting index 0 makes PDF the default output.
        ComboBox1.SelectedIndex = 0

        Cargar_Sitios()
    End Sub

    ''' <summary>
    ''' Fills ComboSites with a leading "all" style message followed by one entry per FSites row,
    ''' ordered by xSite. Each entry is the site value, " - ", then the trimmed name. It uses its
    ''' own connection rather than Db. With no FSites rows, only the leading entry remains. The
    ''' writers read Valor(ComboSites.Text) as the site filter and drop the filter when that is 0.
    ''' </summary>
    Private Sub Cargar_Sitios()
        Dim cn As OleDbConnection = New OleDbConnection(CONEXIONMDB)
        Dim da As OleDbDataAdapter = New OleDbDataAdapter
        Dim dsT As DataSet = New DataSet
        Dim C As String
        Dim I As Integer

        ComboSites.Items.Clear()
        ComboSites.Items.Add(Mensaje("Ctrl048", 102))

        cn.Open()

        C = "Select * from FSites Order by xSite "
        da = New OleDbDataAdapter(C, cn)
        dsT.Clear()
        da.SelectCommand.CommandText = C
        da.Fill(dsT)
        For I = 0 To dsT.Tables(0).Rows.Count - 1
            ComboSites.Items.Add(Valor(Validar(dsT.Tables(0).Rows(I).Item("xSite"))) & " - " & Trim(Validar(dsT.Tables(0).Rows(I).Item("xName"))))
        Next
        cn.Close()
        ' Index 0, the leading entry, is always present, so this selection cannot fail for lack of
        ' items.
        ComboSites.SelectedIndex = 0

    End Sub

    ''' <summary>
    ''' Both buttons stay disabled for the whole export, so a second click cannot start another
    ''' export on the shared connection while one is running.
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
    ''' Chooses the writer by pattern-matching the upper-cased combo text. For example, ".xls"
    ''' becomes ".XLS" and matches only "*XLS*". The first entry, or any text containing PDF, gives
    ''' a PDF. The list built in Load has no XML entry, so that branch runs only if the combo text
    ''' otherwise contains XML. Text that matches no pattern produces no file.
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
    ''' Draws one PDF page's frame and header text and leaves Posicion_Linea just above the first
    ''' data row. Rectangle heights are negative, so each box extends downward from the y it is
    ''' given.
    ''' </summary>
    Private Sub Cabecera(ByVal writer As PdfWriter, ByVal Document As Document)

        Dim C As ColumnText = New ColumnText(cb)

        ' CABECERA
        '                                      ____________________________ Tamaño
        '                                      |                           |
        cb.Rectangle(25, Document.PageSize.Height - 20, 550, -90)   ' Ancho Alto
        cb.Stroke()

        cb.Rectangle(25, Document.PageSize.Height - 125, 550, -20)  ' Ancho Alto
        cb.Stroke()

        ' Body box, from 145 to 775 points below the top edge; the rows placed by Crear_Pdf must
        ' end above its bottom.
        cb.Rectangle(25, Document.PageSize.Height - 145, 550, -630)  ' Ancho Alto
        cb.Stroke()

        '         Coord  x  y       Ancho     Alto
        '                                   |      |
        cb.Rectangle(25, Document.PageSize.Height - 125, 40, -650)
        cb.SetLineWidth(0.5)
        cb.Stroke()

        '         Coord  x  y       Ancho     Alto
        '                                   |      |
        cb.Rectangle(25, Document.PageSize.Height - 125, 170, -650)
        cb.SetLineWidth(0.5)
        cb.Stroke()

        '         Coord  x  y       Ancho     Alto
        '                                   |      |
        cb.Rectangle(25, Document.PageSize.Height - 125, 360, -650)
        cb.SetLineWidth(0.5)
        cb.Stroke()

        '         Coord  x  y       Ancho     Alto
        '                                   |      |
        cb.Rectangle(25, Document.PageSize.Height - 125, 480, -650)
        cb.SetLineWidth(0.5)
        cb.Stroke()

        Contador_Paginas = Contador_Paginas + 1

        ' Header trace: title, date (x 400) and page number (x 520) sit at 30. The site filter is
        ' at 50 and the two tag bounds at 60 and 70. Column titles are at 120, and the method ends
        ' at 130.
        Posicion_Linea = 30

        Texto = New Phrase(12, Me.Text, myfont10B)
        C.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, 30, Document.PageSize.Height - Posicion_Linea, 20, Element.ALIGN_JUSTIFIED)
        C.AddText(Texto)
        C.Go()

        Texto = New Phrase(12, Format(Now, "dd/MM/yyyy HH:mm:ss"), myfont8)
        C.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, 400, Document.PageSize.Height - Posicion_Linea, 20, Element.ALIGN_JUSTIFIED)
        C.AddText(Texto)
        C.Go()

        ' Page label followed by the counter, which was incremented above.
        Texto = New Phrase(12, Mensaje(Me.Name, 6) + " " + Format(Contador_Paginas, "##0"), myfont8)
        C.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, 520, Document.PageSize.Height - Posicion_Linea, 20, Element.ALIGN_JUSTIFIED)
        C.AddText(Texto)
        C.Go()

        Posicion_Linea = Posicion_Linea + 20

        Texto = New Phrase(12, Label4.Text + " " + ComboSites.Text, myfont10B)
        C.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, 30, Document.PageSize.Height - Posicion_Linea, 20, Element.ALIGN_JUSTIFIED)
        C.AddText(Texto)
        C.Go()

        Posicion_Linea = Posicion_Linea + 10

        Texto = New Phrase(12, Label2.Text + " " + TextBox1.Text, myfont10B)
        C.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, 30, Document.PageSize.Height - Posicion_Linea, 20, Element.ALIGN_JUSTIFIED)
        C.AddText(Texto)
        C.Go()

        Posicion_Linea = Posicion_Linea + 10

        Texto = New Phrase(12, Label3.Text + " " + TextBox2.Text, myfont10B)
        C.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, 30, Document.PageSize.Height - Posicion_Linea, 20, Element.ALIGN_JUSTIFIED)
        C.AddText(Texto)
        C.Go()

        ' Column x positions start 5 points to the right of the separators at x 25, 65, 195 and
        ' 505.
        Columnas(0) = 30
        Columnas(1) = 70
        Columnas(2) = 200
        Columnas(3) = 230
        Columnas(4) = 390
        Columnas(5) = 410
        Columnas(6) = 510

        Posicion_Linea = Posicion_Linea + 50

        Dim V As String
        V = Mensaje("Ctrl063", 21)
        ' Drops a trailing colon from the label, so "Site:" becomes "Site". The label must be
        ' non-empty, because Len(V) is used as the start position for Mid.
        If Mid(V, Len(V), 1) = ":" Then V = Mid(V, 1, Len(V) - 1)
        Texto = New Phrase(12, V, myfont9B)
        C.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(0), Document.PageSize.Height - Posicion_Linea, 20, Element.ALIGN_JUSTIFIED)
        C.AddText(Texto)
        C.Go()

        V = Mensaje("Ctrl010", 5)
        If Mid(V, Len(V), 1) = ":" Then V = Mid(V, 1, Len(V) - 1)
        Texto = New Phrase(12, V, myfont9B)
        C.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(1), Document.PageSize.Height - Posicion_Linea, 20, Element.ALIGN_JUSTIFIED)
        C.AddText(Texto)
        C.Go()

        ' The tag column and the door column (index 4) both use this same header text.
        V = Mensaje("Ctrl044", 4)
        If Mid(V, Len(V), 1) = ":" Then V = Mid(V, 1, Len(V) - 1)
        Texto = New Phrase(12, V, myfont9B)
        C.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(2), Document.PageSize.Height - Posicion_Linea, 20, Element.ALIGN_JUSTIFIED)
        C.AddText(Texto)
        C.Go()

        V = Mensaje("Ctrl019", 21)
        If Mid(V, Len(V), 1) = ":" Then V = Mid(V, 1, Len(V) - 1)
        Texto = New Phrase(12, V, myfont9B)
        C.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(3), Document.PageSize.Height - Posicion_Linea, 20, Element.ALIGN_JUSTIFIED)
        C.AddText(Texto)
        C.Go()

        V = Mensaje("Ctrl044", 4)
        If Mid(V, Len(V), 1) = ":" Then V = Mid(V, 1, Len(V) - 1)
        Texto = New Phrase(12, V, myfont9B)
        C.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(4), Document.PageSize.Height - Posicion_Linea, 20, Element.ALIGN_JUSTIFIED)
        C.AddText(Texto)
        C.Go()

        V = Mensaje("Ctrl018", 13)
        If Mid(V, Len(V), 1) = ":" Then V = Mid(V, 1, Len(V) - 1)
        Texto = New Phrase(12, V, myfont9B)
        C.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(5), Document.PageSize.Height - Posicion_Linea, 20, Element.ALIGN_JUSTIFIED)
        C.AddText(Texto)
        C.Go()

        V = Cargar_Idioma("Ctrl042", "Label2(1)")
        If Mid(V, Len(V), 1) = ":" Then V = Mid(V, 1, Len(V) - 1)
        Texto = New Phrase(12, V, myfont9B)
        C.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(6), Document.PageSize.Height - Posicion_Linea, 20, Element.ALIGN_JUSTIFIED)
        C.AddText(Texto)
        C.Go()

        ' Crear_Pdf adds 15 before each row, so the first row sits at 145 and the 42nd at 145 + 41
        ' × 15 = 760, still above the body bottom at 775.
        Contador_Lineas = 0
        Posicion_Linea = Posicion_Linea + 10

    End Sub

    ''' <summary>
    ''' Writes the filtered rows as a paged PDF to a temp file named with a timestamp to the second,
    ''' then opens it. Two exports within the same second target the same name, and FileMode.Create
    ''' overwrites the earlier file.
    ''' </summary>
    Private Sub Crear_Pdf()
        Dim C As ColumnText
        Dim Crear_Pdf_Ant As Double
        Dim Texto_Aux As String
        Dim Fichero As String

        Fichero = UNIDAD_WINDOWS & ":\LANRAREX\Temp\F" & Format(Now, "yyyyMMddHHmmss") & ".pdf"

        ' Any error after this point jumps to Err_Crear_Pdf, which reports it and releases the
        ' connection and the document.
        On Error GoTo Err_Crear_Pdf

        Db.Open()

        Dim Formato As iTextSharp.text.Rectangle
        Dim Pdf As iTextSharp.text.Document

        Formato = iTextSharp.text.PageSize.A4

        Pdf = New iTextSharp.text.Document(Formato)
        Pdf.PageSize.Rotate()

        Pdf.AddAuthor("Jalnotor+Net")
        Pdf.AddCreator("Jalnotor+Net")
        Pdf.AddCreationDate()
        Pdf.AddTitle(Cargar_Idioma("Ctrl001", "MIX"))
        Pdf.AddSubject("")

        ' The writer must be bound to the document before Pdf.Open, and DirectContent is taken
        ' only after Open.
        Dim Writer As iTextSharp.text.pdf.PdfWriter = PdfWriter.GetInstance(Pdf, New FileStream(Fichero, FileMode.Create))
        Writer.ViewerPreferences = PdfWriter.PageLayoutSinglePage

        Pdf.Open()

        cb = Writer.DirectContent

        ' Page numbering restarts for each export before the first header is drawn.
        Contador_Paginas = 0
        Cabecera(Writer, Pdf)

        ' The base condition keeps rows where at least one of xCardOut or xNbOut is non-zero. The
        ' site filter and each tag bound are appended only when Valor of its text is not 0, so a
        ' bound that evaluates to 0 means no limit on that side.
        Criterio = "Select * from FRelOut Where (xCardOut <> 0 or xNbOut <> 0) "
        If Valor(ComboSites.Text) <> 0 Then Criterio = Criterio & " and xSite = " & Valor(ComboSites.Text)
        If Valor(TextBox1.Text) <> 0 Then Criterio = Criterio & " and xTag >= " & Valor(TextBox1.Text)
        If Valor(TextBox2.Text) <> 0 Then Criterio = Criterio & " and xTag <= " & Valor(TextBox2.Text)
        ' Ordering by xSite keeps each site's rows together; the site-change test in the loop
        ' depends on that.
        Criterio = Criterio + " order by xSite, xTag "

        Da = New OleDbDataAdapter(Criterio, Db)
        FSites.Clear()
        Da.SelectCommand.CommandText = Criterio
        Da.Fill(FSites)

        Barra1.Minimum = 0
        ' The bar is advanced once per row, so it ends exactly at Maximum.
        Barra1.Maximum = FSites.Tables(0).Rows.Count()
        Barra1.Value = 0
        Barra1.Visible = True

        ' Holds the previous row's site. Starting at 999 makes the first row print its site,
        ' unless that site's value is 999.
        Crear_Pdf_Ant = 999
        For I = 0 To FSites.Tables(0).Rows.Count() - 1
            Barra1.Value = Barra1.Value + 1

            Contador_Lineas = Contador_Lineas + 1
            ' The 43rd row on a page starts a new page and header and is counted as row 1 there,
            ' because Cabecera sets the counter back to 0.
            If Contador_Lineas > 42 Then
                Pdf.NewPage()
                Cabecera(Writer, Pdf)
                Contador_Lineas = 1
            End If

            Posicion_Linea = Posicion_Linea + 15

            C = New ColumnText(cb)

            ' Site number and name are printed only on the first row of each site, including after
            ' a page break only when the site changes. Later rows of the same site leave columns 0
            ' and 1 empty.
            If Crear_Pdf_Ant <> Valor(Validar(FSites.Tables(0).Rows(I).Item("xSite"))) Then
                Texto = New Phrase(12, Trim(Validar(FSites.Tables(0).Rows(I).Item("xSite"))), myfont9)
                C.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(0), Pdf.PageSize.Height - Posicion_Linea, 15, Element.ALIGN_JUSTIFIED)
                C.AddText(Texto)
                C.Go()

                Texto_Aux = ""
                Criterio = "Select * from FSites where xSite = " & Valor(Validar(FSites.Tables(0).Rows(I).Item("xSite")))
                Me.DaE = New OleDbDataAdapter(Criterio, Db)
                Me.FRelOut.Clear()
                Me.DaE.SelectCommand.CommandText = Criterio
                Me.DaE.Fill(Me.FRelOut)
                ' A site with no FSites record prints an empty name.
                If Me.FRelOut.Tables(0).Rows.Count <> 0 Then
                    Texto_Aux = Trim(Validar(Me.FRelOut.Tables(0).Rows(0).Item("xName")))
                End If
                Texto = New Phrase(12, Texto_Aux, myfont9)
                C.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(1), Pdf.PageSize.Height - Posicion_Linea, 15, Element.ALIGN_JUSTIFIED)
                C.AddText(Texto)
                C.Go()
            End If
            Crear_Pdf_Ant = Valor(Validar(FSites.Tables(0).Rows(I).Item("xSite")))

            Texto = New Phrase(12, Trim(Validar(FSites.Tables(0).Rows(I).Item("xTag"))), myfont9)
            C.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(2), Pdf.PageSize.Height - Posicion_Linea, 15, Element.ALIGN_JUSTIFIED)
            C.AddText(Texto)
            C.Go()

            Texto_Aux = ""
            Criterio = "Select * from FTag where xTag = " & Valor(Validar(FSites.Tables(0).Rows(I).Item("xTag")))
            Me.DaT = New OleDbDataAdapter(Criterio, Db)
            Me.FTag.Clear()
            Me.DaT.SelectCommand.CommandText = Criterio
            Me.DaT.Fill(Me.FTag)
            If Me.FTag.Tables(0).Rows.Count <> 0 Then
                Texto_Aux = Trim(Validar(Me.FTag.Tables(0).Rows(0).Item("xName")))
            End If
            Texto = New Phrase(12, Texto_Aux, myfont9)
            C.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(3), Pdf.PageSize.Height - Posicion_Linea, 15, Element.ALIGN_JUSTIFIED)
            C.AddText(Texto)
            C.Go()

            Texto = New Phrase(12, Trim(Validar(FSites.Tables(0).Rows(I).Item("xCardOut"))), myfont9)
            C.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(4), Pdf.PageSize.Height - Posicion_Linea, 15, Element.ALIGN_JUSTIFIED)
            C.AddText(Texto)
            C.Go()

            Texto_Aux = ""
            ' The door description is found by using xCardOut as the xDoor key. The result is cut
            ' to 20 characters so it fits between x 410 and the next column at 510.
            Criterio = "Select * from FDoor where xDoor = " & Valor(Validar(FSites.Tables(0).Rows(I).Item("xCardOut")))
            Me.DaE = New OleDbDataAdapter(Criterio, Db)
            Me.FRelOut.Clear()
            Me.DaE.SelectCommand.CommandText = Criterio
            Me.DaE.Fill(Me.FRelOut)
            If Me.FRelOut.Tables(0).Rows.Count <> 0 Then
                Texto_Aux = Trim(Validar(Me.FRelOut.Tables(0).Rows(0).Item("xDescription")))
            End If

            Texto = New Phrase(12, Mid(Texto_Aux, 1, 20), myfont9)

            C.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(5), Pdf.PageSize.Height - Posicion_Linea, 15, Element.ALIGN_JUSTIFIED)
            C.AddText(Texto)
            C.Go()

            Texto = New Phrase(12, Trim(Validar(FSites.Tables(0).Rows(I).Item("xNbOut"))), myfont9)
            C.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(6), Pdf.PageSize.Height - Posicion_Linea, 15, Element.ALIGN_JUSTIFIED)
            C.AddText(Texto)
            C.Go()

        Next
        Db.Close()
        Barra1.Visible = False

        ' Closing the document writes the PDF out and ends it before the shell is asked to open
        ' the file.
        Pdf.Close()

        ' Starting a process with a document path opens the file with the program associated with
        ' its extension.
        Dim Proceso As Process
        Proceso = New Process
        With Proceso
            .StartInfo.FileName = Fichero
            .Start()
        End With
        Exit Sub

' Re-enables the buttons, shows the error number and text, and closes Db. The document is closed
' only if the writer was created, since Pdf.Close on an unopened document would fail again.
Err_Crear_Pdf:
        Habilitar_Botones()

        MsgBox("Process 1: " & Err.Number & " - " & Err.Description, MsgBoxStyle.Critical, Me.Name)
        Db.Close()
        Barra1.Visible = False
        If Not Writer Is Nothing Then
            Pdf.Close()
            Writer = Nothing
        End If
    End Sub


    ''' <summary>
    ''' Writes the same data as the PDF as a fixed-width text file through file number 1, then opens
    ''' it. Column widths are 8, 40, 8, 40, 8, 40 and 40. Print adds each field with no line break,
    ''' and PrintLine ends the line.
    ''' </summary>
    Private Sub Crear_Txt()
        Dim Texto_Aux As String
        Dim Fichero As String
        Dim Proceso As Process
        Dim Crear_Pdf_Ant As Double

        On Error GoTo Err_Crear_Txt

        Fichero = UNIDAD_WINDOWS & ":\LANRAREX\Temp\F" & Format(Now, "yyyyMMddHHmmss") & ".txt"

        FileOpen(1, Fichero, OpenMode.Output)
        'Cabeceras

        Dim V As String
        V = Mensaje("Ctrl063", 21)
        If Mid(V, Len(V), 1) = ":" Then V = Mid(V, 1, Len(V) - 1)
        ' Pads and then cuts to the column width: "Site" becomes "Site" followed by four spaces,
        ' and a 12-character label keeps only its first 8 characters.
        Print(1, Mid(V & Space(8), 1, 8))

        V = Mensaje("Ctrl010", 5)
        If Mid(V, Len(V), 1) = ":" Then V = Mid(V, 1, Len(V) - 1)
        Print(1, Mid(V & Space(40), 1, 40))

        V = Mensaje("Ctrl044", 4)
        If Mid(V, Len(V), 1) = ":" Then V = Mid(V, 1, Len(V) - 1)
        Print(1, Mid(V & Space(8), 1, 8))

        V = Mensaje("Ctrl019", 21)
        If Mid(V, Len(V), 1) = ":" Then V = Mid(V, 1, Len(V) - 1)
        Print(1, Mid(V & Space(40), 1, 40))
        V = Mensaje("Ctrl044", 4)

        If Mid(V, Len(V), 1) = ":" Then V = Mid(V, 1, Len(V) - 1)
        Print(1, Mid(V & Space(8), 1, 8))

        V = Mensaje("Ctrl018", 13)
        If Mid(V, Len(V), 1) = ":" Then V = Mid(V, 1, Len(V) - 1)
        Print(1, Mid(V & Space(40), 1, 40))

        V = Cargar_Idioma("Ctrl042", "Label2(1)")
        If Mid(V, Len(V), 1) = ":" Then V = Mid(V, 1, Len(V) - 1)
        PrintLine(1, Mid(V & Space(40), 1, 40))

        Db.Open()

        Criterio = "Select * from FRelOut Where (xCardOut <> 0 or xNbOut <> 0) "
        If Valor(ComboSites.Text) <> 0 Then Criterio = Criterio & " and xSite = " & Valor(ComboSites.Text)
        If Valor(TextBox1.Text) <> 0 Then Criterio = Criterio & " and xTag >= " & Valor(TextBox1.Text)
        If Valor(TextBox2.Text) <> 0 Then Criterio = Criterio & " and xTag <= " & Valor(TextBox2.Text)
        Criterio = Criterio + " order by xSite, xTag "

        Da = New OleDbDataAdapter(Criterio, Db)
        FSites.Clear()
        Da.SelectCommand.CommandText = Criterio
        Da.Fill(FSites)

        Barra1.Minimum = 0
        Barra1.Maximum = FSites.Tables(0).Rows.Count()
        Barra1.Value = 0
        Barra1.Visible = True

        Crear_Pdf_Ant = 999
        For I = 0 To FSites.Tables(0).Rows.Count() - 1
            Barra1.Value = Barra1.Value + 1

            ' A blank line comes before each new site block; the site number and name follow.
            If Crear_Pdf_Ant <> Valor(Validar(FSites.Tables(0).Rows(I).Item("xSite"))) Then
                PrintLine(1, " ")
                V = Trim(Validar(FSites.Tables(0).Rows(I).Item("xSite")))
                Print(1, Mid(V & Space(8), 1, 8))

                Texto_Aux = ""
                Criterio = "Select * from FSites where xSite = " & Valor(Validar(FSites.Tables(0).Rows(I).Item("xSite")))
                Me.DaE = New OleDbDataAdapter(Criterio, Db)
                Me.FRelOut.Clear()
                Me.DaE.SelectCommand.CommandText = Criterio
                Me.DaE.Fill(Me.FRelOut)
                If Me.FRelOut.Tables(0).Rows.Count <> 0 Then
                    Texto_Aux = Trim(Validar(Me.FRelOut.Tables(0).Rows(0).Item("xName")))
                End If
                V = Texto_Aux
                Print(1, Mid(V & Space(40), 1, 40))
            Else
                ' Rows after the first of a site get 48 spaces, covering the 8-wide site and
                ' 40-wide name columns, so the later columns stay aligned.
                Print(1, Mid(Space(48), 1, 48))
            End If
            Crear_Pdf_Ant = Valor(Validar(FSites.Tables(0).Rows(I).Item("xSite")))

            V = Trim(Validar(FSites.Tables(0).Rows(I).Item("xTag")))
            Print(1, Mid(V & Space(8), 1, 8))

            Texto_Aux = ""
            Criterio = "Select * from FTag where xTag = " & Valor(Validar(FSites.Tables(0).Rows(I).Item("xTag")))
            Me.DaT = New OleDbDataAdapter(Criterio, Db)
            Me.FTag.Clear()
            Me.DaT.SelectCommand.CommandText = Criterio
            Me.DaT.Fill(Me.FTag)
            If Me.FTag.Tables(0).Rows.Count <> 0 Then
                Texto_Aux = Trim(Validar(Me.FTag.Tables(0).Rows(0).Item("xName")))
            End If
            V = Texto_Aux
            Print(1, Mid(V & Space(40), 1, 40))

            V = Trim(Validar(FSites.Tables(0).Rows(I).Item("xCardOut")))
            Print(1, Mid(V & Space(8), 1, 8))

            Texto_Aux = ""
            Criterio = "Select * from FDoor where xDoor = " & Valor(Validar(FSites.Tables(0).Rows(I).Item("xCardOut")))
            Me.DaE = New OleDbDataAdapter(Criterio, Db)
            Me.FRelOut.Clear()
            Me.DaE.SelectCommand.CommandText = Criterio
            Me.DaE.Fill(Me.FRelOut)
            If Me.FRelOut.Tables(0).Rows.Count <> 0 Then
                Texto_Aux = Trim(Validar(Me.FRelOut.Tables(0).Rows(0).Item("xDescription")))
            End If
            ' As in the PDF, the description is cut to 20 characters, then padded to the 40-wide
            ' column.
            V = Mid(Texto_Aux, 1, 20)
            Print(1, Mid(V & Space(40), 1, 40))

            V = Trim(Validar(FSites.Tables(0).Rows(I).Item("xNbOut")))
            PrintLine(1, Mid(V & Space(40), 1, 40))

        Next
        ' The file is closed before it is opened so that all buffered output is written to disk.
        FileClose(1)
        Db.Close()
        Barra1.Visible = False

        Proceso = New Process
        With Proceso
            .StartInfo.FileName = Fichero
            .Start()
        End With
        Exit Sub

Err_Crear_Txt:
        FileClose(1)
        Habilitar_Botones()

        MsgBox("Process 1: " & Err.Number & " - " & Err.Description, MsgBoxStyle.Critical, Me.Name)
        Db.Close()
        Barra1.Visible = False
    End Sub

    ''' <summary>
    ''' Builds an XML tree of the filtered rows and saves it to a fixed name, Fichero.xml, replacing
    ''' the file from any earlier XML export. It then opens the file.
    ''' </summary>
    Private Sub Crear_Xml()
        Dim Doc As New System.Xml.XmlDocument
        Dim Nodo As System.Xml.XmlAttribute
        Dim Raiz, Reg As System.Xml.XmlNode
        Dim Texto As String
        Dim Nodo1 As System.Xml.XmlNode
        Dim Nodo2 As System.Xml.XmlNode
        Dim I As Integer

        On Error GoTo Err_Crear_Xml

        Db.Open()

        Criterio = "Select * from FRelOut Where (xCardOut <> 0 or xNbOut <> 0) "
        If Valor(ComboSites.Text) <> 0 Then Criterio = Criterio & " and xSite = " & Valor(ComboSites.Text)
        If Valor(TextBox1.Text) <> 0 Then Criterio = Criterio & " and xTag >= " & Valor(TextBox1.Text)
        If Valor(TextBox2.Text) <> 0 Then Criterio = Criterio & " and xTag <= " & Valor(TextBox2.Text)
        Criterio = Criterio + " order by xSite, xTag "

        Da = New OleDbDataAdapter(Criterio, Db)
        FSites.Clear()
        Da.SelectCommand.CommandText = Criterio
        Da.Fill(FSites)

        Dim Cabecera As String
        Dim Crear_Pdf_Ant As Double
        ' The root element name is the text of this language entry up to its first space. The text
        ' must contain a space: with none, InStr returns 0, Mid receives a length of -1 and raises
        ' an error, which goes to Err_Crear_Xml.
        Cabecera = Mid(Cargar_Idioma("Ctrl001", "MAT"), 1, InStr(1, Cargar_Idioma("Ctrl001", "MAT"), " ") - 1)
        Raiz = Doc.CreateElement(Cabecera)
        Doc.AppendChild(Raiz)

        Barra1.Minimum = 0
        Barra1.Maximum = FSites.Tables(0).Rows.Count()
        Barra1.Value = 0
        Barra1.Visible = True

        Crear_Pdf_Ant = 999
        For I = 0 To FSites.Tables(0).Rows.Count() - 1
            Barra1.Value = Barra1.Value + 1

            ' On each new site, an xSite_Id element carrying the site is added under the root.
            ' Nodo1 keeps it as the parent for the following rows. Because the first row always
            ' counts as a change, Nodo1 is set before it is used.
            If Crear_Pdf_Ant <> Valor(Validar(FSites.Tables(0).Rows(I).Item("xSite"))) Then
                Reg = Doc.CreateElement("xSite_Id")
                Nodo = Doc.CreateAttribute("xSite")
                Nodo.InnerText = Trim(Validar(FSites.Tables(0).Rows(I).Item("xSite")))
                Reg.Attributes.Append(Nodo)
                Nodo1 = Doc.DocumentElement.AppendChild(Reg)

                Texto = ""
                Criterio = "Select * from FSites where xSite = " & Valor(Validar(FSites.Tables(0).Rows(I).Item("xSite")))
                Me.DaE = New OleDbDataAdapter(Criterio, Db)
                Me.FRelOut.Clear()
                Me.DaE.SelectCommand.CommandText = Criterio
                Me.DaE.Fill(Me.FRelOut)
                If Me.FRelOut.Tables(0).Rows.Count <> 0 Then
                    Texto = Trim(Validar(Me.FRelOut.Tables(0).Rows(0).Item("xName")))
                End If
                ' The site's name is stored in an attribute named xTag on an xDescription child of
                ' the site element.
                Reg = Doc.CreateElement("xDescription")
                Nodo = Doc.CreateAttribute("xTag")
                Nodo.InnerText = Texto
                Reg.Attributes.Append(Nodo)
                Nodo1.AppendChild(Reg)
            End If
            Crear_Pdf_Ant = Valor(Validar(FSites.Tables(0).Rows(I).Item("xSite")))

            Reg = Doc.CreateElement("xTag_Id")
            Nodo = Doc.CreateAttribute("xTag")
            Nodo.InnerText = Trim(Validar(FSites.Tables(0).Rows(I).Item("xTag")))
            Reg.Attributes.Append(Nodo)
            ' Raiz is repointed to the row's xTag_Id element, so the xName, xCardOut and xNbOut
            ' elements below become its children instead of the root's.
            Raiz = Nodo1.AppendChild(Reg)

            Texto = ""
            Criterio = "Select * from FTag where xTag = " & Valor(Validar(FSites.Tables(0).Rows(I).Item("xTag")))
            Me.DaT = New OleDbDataAdapter(Criterio, Db)
            Me.FTag.Clear()
            Me.DaT.SelectCommand.CommandText = Criterio
            Me.DaT.Fill(Me.FTag)
            If Me.FTag.Tables(0).Rows.Count <> 0 Then
                Texto = Trim(Validar(Me.FTag.Tables(0).Rows(0).Item("xName")))
            End If
            Reg = Doc.CreateElement("xName")
            Reg.InnerText = Texto
            Raiz.AppendChild(Reg)

            Reg = Doc.CreateElement("xCardOut")
            Reg.InnerText = Trim(Validar(FSites.Tables(0).Rows(I).Item("xCardOut")))
            Nodo2 = Raiz.AppendChild(Reg)

            Reg = Doc.CreateElement("xNbOut")
            Reg.InnerText = Trim(Validar(FSites.Tables(0).Rows(I).Item("xNbOut")))
            Nodo2 = Raiz.AppendChild(Reg)
        Next
        Doc.Save(UNIDAD_WINDOWS & ":\LANRAREX\Temp\Fichero.xml")
        Db.Close()
        Barra1.Visible = False

        Dim Proceso As Process
        Proceso = New Process
        With Proceso
            .StartInfo.FileName = UNIDAD_WINDOWS & ":\LANRAREX\Temp\Fichero.xml"
            .Start()
        End With
        Exit Sub

Err_Crear_Xml:
        Habilitar_Botones()

        MsgBox("Process 1: " & Err.Number & " - " & Err.Description, MsgBoxStyle.Critical, Me.Name)
        Db.Close()
        Barra1.Visible = False
    End Sub


    ''' <summary>
    ''' Exports the rows to a new workbook through a hidden Excel instance, saves it as a
    ''' timestamped .xls file, quits Excel, and opens the file. Unlike the PDF and text writers, it
    ''' writes the site and site name on every row and does not shorten the door description.
    ''' </summary>
    Private Sub Crear_Xls()
        Dim Fila As Integer
        Dim Texto As String
        Dim Fichero As String
        Dim I As Integer

        On Error GoTo Err_Crear_Xls

        Fichero = UNIDAD_WINDOWS & ":\LANRAREX\Temp\F" & Format(Now, "yyyyMMddHHmmss") & ".xls"

        Db.Open()

        Dim App_Excel As Excel.Application
        Dim libro As Excel.Workbook
        Dim hoja As Excel.Worksheet

        App_Excel = New Excel.ApplicationClass
        App_Excel.Visible = False
        libro = App_Excel.Workbooks.Add

        hoja = libro.Worksheets(1)
        hoja.Visible = Excel.XlSheetVisibility.xlSheetVisible
        hoja.Activate()

        ' Sets Tahoma 8 for every cell; the title and header row are made bold afterwards.
        hoja.Cells.Font.Name = "Tahoma"
        hoja.Cells.Font.Size = 8
        hoja.Cells.Font.Bold = False

        Criterio = "Select * from FRelOut Where (xCardOut <> 0 or xNbOut <> 0) "
        If Valor(ComboSites.Text) <> 0 Then Criterio = Criterio & " and xSite = " & Valor(ComboSites.Text)
        If Valor(TextBox1.Text) <> 0 Then Criterio = Criterio & " and xTag >= " & Valor(TextBox1.Text)
        If Valor(TextBox2.Text) <> 0 Then Criterio = Criterio & " and xTag <= " & Valor(TextBox2.Text)
        Criterio = Criterio + " order by xSite, xTag "

        Da = New OleDbDataAdapter(Criterio, Db)
        FSites.Clear()
        Da.SelectCommand.CommandText = Criterio
        Da.Fill(FSites)

        Barra1.Minimum = 0
        Barra1.Maximum = FSites.Tables(0).Rows.Count()
        Barra1.Value = 0
        Barra1.Visible = True

        hoja.Range("A1").Value = Mensaje(Me.Name, 1)
        hoja.Range("A1").Font.Bold = True
        hoja.Range("A1").Font.Size = 10

        ' Column headers go in row 3.
        Fila = 3

        Dim V As String

        V = Mensaje("Ctrl063", 21)
        If Mid(V, Len(V), 1) = ":" Then V = Mid(V, 1, Len(V) - 1)
        hoja.Range("A" & Fila).Value = V

        V = Mensaje("Ctrl010", 5)
        If Mid(V, Len(V), 1) = ":" Then V = Mid(V, 1, Len(V) - 1)
        hoja.Range("B" & Fila).Value = V

        V = Mensaje("Ctrl044", 4)
        If Mid(V, Len(V), 1) = ":" Then V = Mid(V, 1, Len(V) - 1)
        hoja.Range("C" & Fila).Value = V

        V = Mensaje("Ctrl019", 21)
        If Mid(V, Len(V), 1) = ":" Then V = Mid(V, 1, Len(V) - 1)
        hoja.Range("D" & Fila).Value = V

        V = Mensaje("Ctrl044", 4)
        If Mid(V, Len(V), 1) = ":" Then V = Mid(V, 1, Len(V) - 1)
        hoja.Range("E" & Fila).Value = V

        V = Mensaje("Ctrl018", 13)
        If Mid(V, Len(V), 1) = ":" Then V = Mid(V, 1, Len(V) - 1)
        hoja.Range("F" & Fila).Value = V

        V = Cargar_Idioma("Ctrl042", "Label2(1)")
        If Mid(V, Len(V), 1) = ":" Then V = Mid(V, 1, Len(V) - 1)
        hoja.Range("G" & Fila).Value = V

        hoja.Range("A" & Fila & ":" & "G" & Fila).Font.Bold = True

        ' Fila is incremented before each write, so data starts at row 6, leaving rows 4 and 5
        ' blank.
        Fila = 5

        For I = 0 To FSites.Tables(0).Rows.Count() - 1
            Barra1.Value = Barra1.Value + 1

            Fila = Fila + 1

            hoja.Range("A" & Fila).Value = Trim(Validar(FSites.Tables(0).Rows(I).Item("xSite")))

            Texto = ""
            Criterio = "Select * from FSites where xSite = " & Valor(Validar(FSites.Tables(0).Rows(I).Item("xSite")))
            Me.DaE = New OleDbDataAdapter(Criterio, Db)
            Me.FRelOut.Clear()
            Me.DaE.SelectCommand.CommandText = Criterio
            Me.DaE.Fill(Me.FRelOut)
            If Me.FRelOut.Tables(0).Rows.Count <> 0 Then
                Texto = Trim(Validar(Me.FRelOut.Tables(0).Rows(0).Item("xName")))
            End If
            hoja.Range("B" & Fila).Value = Texto

            hoja.Range("C" & Fila).Value = Trim(Validar(FSites.Tables(0).Rows(I).Item("xTag")))

            Texto = ""
            Criterio = "Select * from FTag where xTag = " & Valor(Validar(FSites.Tables(0).Rows(I).Item("xTag")))
            Me.DaT = New OleDbDataAdapter(Criterio, Db)
            FTag.Clear()
            Me.DaT.SelectCommand.CommandText = Criterio
            Me.DaT.Fill(Me.FTag)
            If Me.FTag.Tables(0).Rows.Count <> 0 Then
                Texto = Trim(Validar(Me.FTag.Tables(0).Rows(0).Item("xName")))
            End If
            hoja.Range("D" & Fila).Value = Texto

            hoja.Range("E" & Fila).Value = Trim(Validar(FSites.Tables(0).Rows(I).Item("xCardOut")))

            Texto = ""
            Criterio = "Select * from FDoor where xDoor = " & Valor(Validar(FSites.Tables(0).Rows(I).Item("xCardOut")))
            Me.DaE = New OleDbDataAdapter(Criterio, Db)
            Me.FRelOut.Clear()
            Me.DaE.SelectCommand.CommandText = Criterio
            Me.DaE.Fill(Me.FRelOut)

            If Me.FRelOut.Tables(0).Rows.Count <> 0 Then
                Texto = Trim(Validar(Me.FRelOut.Tables(0).Rows(0).Item("xDescription")))
            End If
            hoja.Range("F" & Fila).Value = Texto

            hoja.Range("G" & Fila).Value = Trim(Validar(FSites.Tables(0).Rows(I).Item("xNbOut")))

        Next
        Db.Close()

        ' Column widths are fitted after all values are in place so they match the longest cell.
        hoja.Columns.AutoFit()

        libro.SaveAs(Fichero)

        ' Quitting releases the hidden Excel instance after the save, before the file is opened
        ' again through the shell.
        If Not App_Excel Is Nothing Then
            App_Excel.Quit()
            App_Excel = Nothing
        End If
        Barra1.Visible = False

        Dim Proceso As Process
        Proceso = New Process
        With Proceso
            .StartInfo.FileName = Fichero
            .Start()
        End With
        Exit Sub

' Turns off alerts before Quit so the unsaved workbook does not block the shutdown with a save
' prompt.
Err_Crear_Xls:
        Habilitar_Botones()

        MsgBox("Process 1: " & Err.Number & " - " & Err.Description, MsgBoxStyle.Critical, Me.Name)
        Barra1.Visible = False
        Db.Close()

        If Not App_Excel Is Nothing Then
            App_Excel.DisplayAlerts = False
            App_Excel.Quit()
            App_Excel = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Re-enables both buttons; it is called after each export and from every writer's error
    ''' handler.
    ''' </summary>
    Private Sub Habilitar_Botones()
        Me.Command1.Enabled = True
        Command2.Enabled = True
    End Sub

    Private Sub DesHabilitar_Botones()
        Me.Command1.Enabled = False
        Command2.Enabled = False
    End Sub

    ''' <summary>
    ''' Key code 13 (Enter) moves from the lower tag bound to the upper one.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        If e.KeyCode = 13 Then
            TextBox2.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Enter in the upper tag bound moves focus to the accept button, completing the keyboard path
    ''' through the form.
    ''' </summary>
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        If e.KeyCode = 13 Then
            Command1.Focus()
        End If
    End Sub
End Class
