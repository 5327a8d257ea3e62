' Exports the rows of DataGrid1 to a PDF, a fixed-width text file or an Excel workbook, then opens
' the result. Each export builds a file name in a temp folder on drive UNIDAD_WINDOWS, stamped
' with the current time to the second. Each export drives Barra1 as a progress bar, writes grid
' columns 0 to 6 and 10, and starts the saved file through Process. On any runtime error, each
' export shows the error number and description, closes Db and hides the bar. The remaining
' handlers manage the print panel, a right-click menu gated by the current row and the user level,
' the last focused text box, and a combo change.
Partial Class Ctrl018
    Inherits System.Windows.Forms.Form

    'Declaramos las variables globales
    Private Sub Crear_Pdf()
        Dim Documento As iTextSharp.text.Document
        Dim Escritor As iTextSharp.text.pdf.PdfWriter
        Dim FicheroPdf As String

        ' The name carries the time down to the second, and FileMode.Create below replaces any
        ' file already at that path.
        FicheroPdf = UNIDAD_WINDOWS & ":\LANRAREX\Temp\F" & Format(Now, "yyyyMMddHHmmss") & ".pdf"
        ' From here on, any runtime error jumps to Error1, which closes Db and, once the writer
        ' exists, the document.
        On Error GoTo Error1

        ' Db is closed on both the normal path and the error path of this method.
        Db.Open()

        'Declaramos el tamaño del documento
        Documento = New iTextSharp.text.Document(iTextSharp.text.PageSize.A4)

        Documento.PageSize.Rotate()
        Documento.AddAuthor("Jalnotor+Net")
        Documento.AddCreator("Jalnotor+Net")
        Documento.AddCreationDate()
        ' The title comes from message 1 for this form, the same text the Excel export puts in
        ' cell A1.
        Documento.AddTitle(Mensaje(Me.Name, 1)) ' tambien aqui modificamos el nombre aparece en PDF 
        Documento.AddSubject("")

        'Establecemos el fichero donde se crearpa el Pdf
        Escritor = iTextSharp.text.pdf.PdfWriter.GetInstance(Documento, New System.IO.FileStream(FicheroPdf, System.IO.FileMode.Create))
        ' Asks the viewer to show one page at a time.
        Escritor.ViewerPreferences = iTextSharp.text.pdf.PdfWriter.PageLayoutSinglePage

        'Abrimos el documento Pdf
        Documento.Open()

        'Declaramos el cb
        cb = Escritor.DirectContent
        ' Only the page counter is reset here; Contador_Lineas and Posicion_Linea are left as
        ' Cabecera and earlier code set them.
        Contador_Paginas = 0

        'Creamos la cabecera y los titulos del informe
        Cabecera(Escritor, Documento)

        ' The maximum counts every grid row, but skipped blank rows never advance the value, so
        ' the bar can end short of full.
        Barra1.Minimum = 0
        Barra1.Maximum = DataGrid1.RowCount
        Barra1.Value = 0
        Barra1.Visible = True

        For I = 0 To DataGrid1.RowCount - 1

            ' A row whose first cell is blank after Validar and Trim is skipped entirely: no line
            ' is counted, nothing is drawn and the bar does not move.
            If Trim(Validar(DataGrid1.Item(0, I).Value)) = "" Then
                Continue For
            End If

            Barra1.Value = Barra1.Value + 1


            'Controlamos las lineas por pagina
            Contador_Lineas = Contador_Lineas + 1
            ' The counter is raised before the test, so the break happens on the row that makes it
            ' 45. Nothing in this loop resets Contador_Lineas or Posicion_Linea, so both the row
            ' count per page and the vertical start on the new page depend on what Cabecera sets.
            If Contador_Lineas > 44 Then
                Documento.NewPage()  ' salto de pagina
                Cabecera(Escritor, Documento)  ' colocamos una pagina tras la pagina del salto 
            End If

            'Colocamos los datos
            'Primer dato
            Posicion_Linea = Posicion_Linea + 15

            ' One ColumnText serves all eight cells of the row. Each SetSimpleColumn redefines the
            ' box, and Go renders the pending text into it before the next cell is added.
            Dim columnText As New iTextSharp.text.pdf.ColumnText(cb)

            Texto = New iTextSharp.text.Phrase(12, DataGrid1.Item(0, I).Value, myfont8)
            ' The box runs from (MARGEN_DERECHO, MARGEN_INFERIOR) up to (Columnas(n), page height
            ' minus Posicion_Linea), with 15-point leading. For example, with Posicion_Linea at
            ' 115 the row's top edge sits 115 points below the top of the page.
            columnText.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(0), Documento.PageSize.Height - Posicion_Linea, 15, iTextSharp.text.Element.ALIGN_LEFT)
            columnText.AddText(Texto)
            columnText.Go()

            Texto = New iTextSharp.text.Phrase(12, DataGrid1.Item(1, I).Value, myfont8)
            columnText.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(1), Documento.PageSize.Height - Posicion_Linea, 15, iTextSharp.text.Element.ALIGN_JUSTIFIED)
            columnText.AddText(Texto)
            columnText.Go()

            Texto = New iTextSharp.text.Phrase(12, DataGrid1.Item(2, I).Value, myfont8)
            columnText.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(2), Documento.PageSize.Height - Posicion_Linea, 15, iTextSharp.text.Element.ALIGN_LEFT)
            columnText.AddText(Texto)
            columnText.Go()


            Texto = New iTextSharp.text.Phrase(12, DataGrid1.Item(3, I).Value, myfont8)
            ' Columnas(3) and Columnas(4) get 5 extra points on their right edge; the other cells
            ' use the column value unchanged.
            columnText.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(3) + 5, Documento.PageSize.Height - Posicion_Linea, 15, iTextSharp.text.Element.ALIGN_LEFT)
            columnText.AddText(Texto)
            columnText.Go()

            Texto = New iTextSharp.text.Phrase(12, DataGrid1.Item(4, I).Value, myfont8)
            columnText.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(4) + 5, Documento.PageSize.Height - Posicion_Linea, 15, iTextSharp.text.Element.ALIGN_LEFT)
            columnText.AddText(Texto)
            columnText.Go()

            Texto = New iTextSharp.text.Phrase(12, DataGrid1.Item(5, I).Value, myfont8)
            columnText.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(5), Documento.PageSize.Height - Posicion_Linea, 15, iTextSharp.text.Element.ALIGN_JUSTIFIED)
            columnText.AddText(Texto)
            columnText.Go()

            Texto = New iTextSharp.text.Phrase(12, DataGrid1.Item(6, I).Value, myfont8)
            columnText.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(6), Documento.PageSize.Height - Posicion_Linea, 15, iTextSharp.text.Element.ALIGN_LEFT)
            columnText.AddText(Texto)
            columnText.Go()

            ' Grid column 10, not 7, fills the last PDF column Columnas(7); the text and Excel
            ' exports also take their last field from column 10.
            Texto = New iTextSharp.text.Phrase(12, DataGrid1.Item(10, I).Value, myfont8)
            columnText.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(7), Documento.PageSize.Height - Posicion_Linea, 15, iTextSharp.text.Element.ALIGN_LEFT)
            columnText.AddText(Texto)
            columnText.Go()

        Next I

        ' The database is closed before the PDF is finished.
        Db.Close()

        Barra1.Visible = False

        'Cerramos el fichero Pdf
        Documento.Close()

        'Abrimos el Pdf
        With New Process
            With .StartInfo
                ' A data file name, not a program, is given to Process, so the shell opens it with
                ' the program associated with .pdf. Documento.Close above must run first so the
                ' file is complete.
                .FileName = FicheroPdf
            End With
            'Lanzamos el Pdf 
            .Start()
        End With

        Exit Sub

Error1:
        MsgBox("Process 1: " & Err.Number & " - " & Err.Description, MsgBoxStyle.Critical, Me.Name)
        Db.Close()
        Barra1.Visible = False
        ' Escritor is only assigned once GetInstance succeeds, so the document is closed here only
        ' if the error came after the writer was created.
        If Not Escritor Is Nothing Then
            Documento.Close()
            Escritor = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Writes a text file with one heading line and one line per non-blank grid row. Every field is
    ''' padded or cut to a fixed width with Mid(s &amp; Space(n), 1, n): "ABC" with n = 10 becomes
    ''' ABC plus seven spaces, and a 12-character value keeps only its first 10.
    ''' </summary>
    Private Sub Crear_Txt()
        'En este proceso vamos a generar un fichero txt llamado .
        Dim Nombre_Fichero As String

        ' The trap is set before FileOpen, so a failure to create the file also goes to Error1.
        On Error GoTo Error1

        Nombre_Fichero = UNIDAD_WINDOWS & ":\LANRAREX\Temp\F" & Format(Now, "yyyyMMddHHmmss") & ".txt"
        ' File number 1 is used for every write below and released by FileClose(1) on both paths.
        FileOpen(1, Nombre_Fichero, OpenMode.Output)

        Dim M1 As String
        M1 = Mensaje(Me.Name, 9)
        ' Drops a single trailing colon from the label. An empty label gives Mid a start of 0,
        ' which raises an error and sends control to Error1.
        If Mid(M1, Len(M1), 1) = ":" Then
            M1 = Mid(M1, 1, Len(M1) - 1)
        End If
        Print(1, Mid(M1 & Space(20), 1, 20))

        M1 = Mensaje(Me.Name, 10)
        If Mid(M1, Len(M1), 1) = ":" Then
            M1 = Mid(M1, 1, Len(M1) - 1)
        End If
        Print(1, Mid(M1 & Space(10), 1, 10))

        M1 = Mensaje(Me.Name, 11)
        If Mid(M1, Len(M1), 1) = ":" Then
            M1 = Mid(M1, 1, Len(M1) - 1)
        End If
        Print(1, Mid(M1 & Space(40), 1, 40))

        M1 = Mensaje(Me.Name, 12)
        If Mid(M1, Len(M1), 1) = ":" Then
            M1 = Mid(M1, 1, Len(M1) - 1)
        End If
        Print(1, Mid(M1 & Space(10), 1, 10))

        M1 = Mensaje(Me.Name, 15)
        If Mid(M1, Len(M1), 1) = ":" Then
            M1 = Mid(M1, 1, Len(M1) - 1)
        End If
        ' After this heading come five spaces, so the heading line keeps the same widths as the
        ' data lines, where grid column 5 takes a 5-character slot with no heading above it.
        ' Heading widths are 20, 10, 40, 10, 10, 5, 35, 10.
        Print(1, Mid(M1 & Space(10), 1, 10))
        ' pedimos 5 espacios para la derecha tambien 
        Print(1, Mid(Space(5), 1, 5))

        M1 = Mensaje(Me.Name, 13)
        If Mid(M1, Len(M1), 1) = ":" Then
            M1 = Mid(M1, 1, Len(M1) - 1)
        End If
        Print(1, Mid(M1 & Space(35), 1, 35))

        M1 = Mensaje(Me.Name, 14)
        If Mid(M1, Len(M1), 1) = ":" Then
            M1 = Mid(M1, 1, Len(M1) - 1)
        End If
        ' PrintLine ends the heading line; the earlier Print calls stay on the same line.
        PrintLine(1, Mid(M1 & Space(10), 1, 10))

        Barra1.Minimum = 0
        Barra1.Maximum = DataGrid1.RowCount
        Barra1.Value = 0
        Barra1.Visible = True

        ' Writes the data lines; each line is ended by the PrintLine of its last field.
        For I = 0 To DataGrid1.RowCount - 1

            If Trim(Validar(DataGrid1.Item(0, I).Value)) = "" Then
                Continue For
            End If

            Barra1.Value = Barra1.Value + 1

            ' Column 0 is not passed through Validar here because the check above has already
            ' found it non-blank.
            M1 = DataGrid1.Item(0, I).Value
            Print(1, Mid(M1 & Space(20), 1, 20))

            M1 = Validar(DataGrid1.Item(1, I).Value)
            Print(1, Mid(M1 & Space(10), 1, 10))

            M1 = Validar(DataGrid1.Item(2, I).Value)
            Print(1, Mid(M1 & Space(40), 1, 40))

            M1 = Validar(DataGrid1.Item(3, I).Value)
            Print(1, Mid(M1 & Space(10), 1, 10))

            M1 = Validar(DataGrid1.Item(4, I).Value)
            Print(1, Mid(M1 & Space(10), 1, 10))

            M1 = Validar(DataGrid1.Item(5, I).Value)
            Print(1, Mid(M1 & Space(5), 1, 5))

            M1 = Validar(DataGrid1.Item(6, I).Value)
            Print(1, Mid(M1 & Space(35), 1, 35))

            M1 = Validar(DataGrid1.Item(10, I).Value)
            PrintLine(1, Mid(M1 & Space(10), 1, 10))


        Next I

        ' The file is closed before it is launched, so all buffered text is written first.
        FileClose(1)

        Barra1.Visible = False

        With New Process
            With .StartInfo
                .FileName = Nombre_Fichero
            End With
            'lanzamos el fstxt 
            .Start()
        End With

        Exit Sub

Error1:
        MsgBox("Process 1: " & Err.Number & " - " & Err.Description, MsgBoxStyle.Critical, Me.Name)
        Db.Close()
        Barra1.Visible = False
        ' Releases file number 1 if it was opened before the error.
        FileClose(1)

    End Sub

    ''' <summary>
    ''' Automates Excel to build a sheet with the title in A1, headings in row 3 and data from row
    ''' 6. The workbook is saved to Fic_Excel, Excel is quit, and the saved file is then opened.
    ''' Unlike the other two exports, blank rows are not skipped here.
    ''' </summary>
    Private Sub Crear_Xls()

        ' Fila is joined into range addresses such as "A" & Fila, so a value of 6 gives "A6".
        Dim Fila As Double

        'Cargamos los datos en la tabla elegida
        'Definimos los objetos que vamos a utilizar para la gestion con Excel
        ' definir lo que es el acceso a excel mediante objetos
        ' creamos un fichero nuevo = add

        Dim Fic_Excel As String

        On Error GoTo Error1

        ' * < hemos comprobado que con tanto espacio como 50 / no da el error no coge mas teniendo como limite 49 solo en conexion con el servidor en paralelo / en local funciona

        Fic_Excel = UNIDAD_WINDOWS & ":\LANRAREX\Temp\F" & Format(Now, "yyyyMMddHHmmss") & ".xls"

        Db.Open()

        ' Starts a hidden Excel instance; both paths call Quit on it so it does not stay running.
        Dim mObjExc As New Excel.Application()
        Dim mObjLibro As Excel.Workbook
        Dim mObjHoja As Excel.Worksheet

        mObjExc.Visible = False
        mObjLibro = mObjExc.Workbooks.Add
        mObjHoja = mObjLibro.Worksheets(1)
        mObjHoja.Visible = Excel.XlSheetVisibility.xlSheetVisible


        mObjHoja.Activate()

        ' Sets the font for the whole sheet before any value is written; A1 and the heading row
        ' are then changed on their own.
        mObjHoja.Cells.Font.Name = "Tahoma"
        mObjHoja.Cells.Font.Size = 8
        mObjHoja.Cells.Font.Bold = False

        Barra1.Minimum = 0
        Barra1.Maximum = DataGrid1.RowCount
        Barra1.Value = 0
        Barra1.Visible = True

        mObjHoja.Range("A1").Value = Mensaje(Me.Name, 1)
        mObjHoja.Range("A1").Font.Bold = True
        mObjHoja.Range("A1").Font.Size = 10

        ' Headings go in row 3, in columns A to E, G and H. Column F has no heading, matching the
        ' blank 5-character slot in the text export.
        Fila = 3

        Dim M1 As String
        M1 = Mensaje(Me.Name, 9)
        If Mid(M1, Len(M1), 1) = ":" Then
            M1 = Mid(M1, 1, Len(M1) - 1)
        End If
        mObjHoja.Range("A" & Fila).Value = M1

        M1 = Mensaje(Me.Name, 10)
        If Mid(M1, Len(M1), 1) = ":" Then
            M1 = Mid(M1, 1, Len(M1) - 1)
        End If
        mObjHoja.Range("B" & Fila).Value = M1

        M1 = Mensaje(Me.Name, 11)
        If Mid(M1, Len(M1), 1) = ":" Then
            M1 = Mid(M1, 1, Len(M1) - 1)
        End If
        mObjHoja.Range("C" & Fila).Value = M1

        M1 = Mensaje(Me.Name, 12)
        If Mid(M1, Len(M1), 1) = ":" Then
            M1 = Mid(M1, 1, Len(M1) - 1)
        End If
        mObjHoja.Range("D" & Fila).Value = M1

        M1 = Mensaje(Me.Name, 15)
        If Mid(M1, Len(M1), 1) = ":" Then
            M1 = Mid(M1, 1, Len(M1) - 1)
        End If
        mObjHoja.Range("E" & Fila).Value = M1

        M1 = Mensaje(Me.Name, 13)
        If Mid(M1, Len(M1), 1) = ":" Then
            M1 = Mid(M1, 1, Len(M1) - 1)
        End If
        mObjHoja.Range("G" & Fila).Value = M1

        M1 = Mensaje(Me.Name, 14)
        If Mid(M1, Len(M1), 1) = ":" Then
            M1 = Mid(M1, 1, Len(M1) - 1)
        End If
        mObjHoja.Range("H" & Fila).Value = M1

        mObjHoja.Range("A" & Fila & ":" & "H" & Fila).Font.Bold = True
        ' primera fila que va a ser en de los datos
        Fila = 5

        ' Every grid row is written, blank ones included, so a blank row still steps Fila and
        ' leaves an empty sheet row.
        For I = 0 To DataGrid1.RowCount - 1

            Barra1.Value = Barra1.Value + 1

            ' variable fila ++
            Fila = Fila + 1

            'Columna A es = Fila texto lo convertimos un texto _ separamos el color
            mObjHoja.Range("A" & Fila).NumberFormat = "@" 'Le damos formato de texto
            ' The text format is applied before the value, so a key such as 0012 is kept as text
            ' with its leading zeros.
            mObjHoja.Range("A" & Fila).Value = Trim(Validar(DataGrid1.Item(0, I).Value))
            ' columna b parametro ....matricula
            mObjHoja.Range("B" & Fila).Value = Trim(Validar(DataGrid1.Item(1, I).Value))

            ' Applied after the value, so a value Excel stores as the number 7 shows as 0007.
            mObjHoja.Range("B" & Fila).NumberFormat = "0000"

            ' nombre del modelo
            mObjHoja.Range("C" & Fila).Value = Trim(Validar(DataGrid1.Item(2, I).Value))

            mObjHoja.Range("D" & Fila).Value = Trim(Validar(DataGrid1.Item(3, I).Value))
            mObjHoja.Range("E" & Fila).Value = Trim(Validar(DataGrid1.Item(4, I).Value))
            mObjHoja.Range("F" & Fila).Value = Trim(Validar(DataGrid1.Item(5, I).Value))
            ' A numeric 5 in column F shows as 05.
            mObjHoja.Range("F" & Fila).NumberFormat = "00"

            mObjHoja.Range("G" & Fila).Value = Trim(Validar(DataGrid1.Item(6, I).Value))
            mObjHoja.Range("H" & Fila).Value = Trim(Validar(DataGrid1.Item(10, I).Value))

        Next I

        ' cerramos db base de datos
        Db.Close()

        'Ajustamos el ancho de las columnas 
        ' y autoajuste de columnas 
        mObjHoja.Columns.AutoFit()
        ' The workbook is saved before Quit, because the launch below opens the saved file in a
        ' new Excel session.
        mObjLibro.SaveAs(Fic_Excel)
        ' cerramos el libro  y la aplicacion de excel 
        If Not mObjExc Is Nothing Then
            mObjExc.Quit()
            mObjExc = Nothing
        End If

        Barra1.Visible = False

        'Abrimos el archivo Excel
        With New Process
            With .StartInfo
                .FileName = Fic_Excel
            End With
            'Lanzamos el Excel 
            .Start()
        End With

        Exit Sub

Error1:
        MsgBox("Process 1: " & Err.Number & " - " & Err.Description, MsgBoxStyle.Critical, Me.Name)
        Barra1.Visible = False
        Db.Close()
        If Not mObjExc Is Nothing Then
            ' Alerts are turned off so Quit does not ask whether to save the unsaved workbook.
            mObjExc.DisplayAlerts = False
            mObjExc.Quit()
            mObjExc = Nothing
        End If

    End Sub

    Private Sub btnImprimirSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImprimirSalir.Click
        ' Closes the print panel without printing.
        PanelImprimir.Visible = False
    End Sub

    Private Sub btnImprimirOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImprimirOk.Click
        ' Prints first and hides the panel afterwards.
        Imprimir_Datos()
        PanelImprimir.Visible = False
    End Sub

    Private Sub DataGrid1_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGrid1.CellContentClick

    End Sub

    ''' <summary>
    ''' Copies grid column 2 of the current row to the clipboard, and stores the same value in
    ''' xID_DESCONOCIDO before Ctrl009 is shown modally. The variable is cleared again after the
    ''' dialog returns.
    ''' </summary>
    Private Sub M1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles M1.Click

        Clipboard.Clear()
        Clipboard.SetText(Trim(Validar(Me.DataGrid1.Item(2, Me.DataGrid1.CurrentCellAddress.Y).Value)))

        ' ponemos en la variable global el dato que tenemos justo en la celda donde el puntero del raton esta situado 
        ' le tenemos que poner siempre un dato aunque este en blanco para despues a la salida de ctrl009.. comprobar si se ha cambiado 
        ' en la rutina de DESCONOCIDO la variable constante id_desconocido => ID_DESCONOCIDO

        xID_DESCONOCIDO = Trim(Validar(Me.DataGrid1.Item(2, Me.DataGrid1.CurrentCellAddress.Y).Value))

        With New Ctrl009

            ' Errors from showing or disposing the dialog are ignored, so xID_DESCONOCIDO is still
            ' reset below. Resume Next stays in force for the rest of the method.
            On Error Resume Next
            .ShowDialog(Me)
            .Dispose()

        End With
        xID_DESCONOCIDO = ""  ' devolvemos la variable a vacio 

    End Sub
    ''' <summary>
    ''' On a right-click, Mnu is shown only if all four tests pass: a current row exists, Valor of
    ''' its column 1 is 0, its trimmed column 10 equals "UU", and Valor(Nivel_Usuario) is not 2.
    ''' Every test reads the row given by CurrentCellAddress.
    ''' </summary>
    Private Sub DataGrid1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGrid1.MouseDown

        If e.Button = Windows.Forms.MouseButtons.Right Then
            ' y comprobamos si es el campo matrícula y quitamos el campo al menu


            If Me.DataGrid1.CurrentCellAddress.Y < 0 Then
                ' A Y of -1 means there is no current row, so no cell is read.
                Exit Sub
            End If
            If Valor(Validar(Me.DataGrid1.Item(1, Me.DataGrid1.CurrentCellAddress.Y).Value)) <> 0 Then
                Exit Sub
            End If
            If Trim(Validar(Me.DataGrid1.Item(10, Me.DataGrid1.CurrentCellAddress.Y).Value)) <> "UU" Then
                Exit Sub
            End If
            ' comprobación de nivel para el menu 
            If Valor(Nivel_Usuario) = 2 Then
                Exit Sub
            End If

            ' The menu opens at the mouse position, relative to the grid.
            Mnu.Show(Me.DataGrid1, New Point(e.X, e.Y))

        End If
    End Sub
    Private Sub TextBox1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.GotFocus
        ' Posicion_Foco records which text box last had focus: 1 here and 2 for TextBox2.
        Posicion_Foco = 1
    End Sub

    Private Sub TextBox2_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.GotFocus
        Posicion_Foco = 2
    End Sub

    Private Sub DateTimePicker3_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DateTimePicker3.ValueChanged

    End Sub

    Private Sub ComboBox3_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox3.SelectedIndexChanged
        ' Comprobar_Combos runs on every selection change of ComboBox3.
        Comprobar_Combos()
    End Sub

End Class
