' Handles the mouse, settings and export actions of the Ctrl018 form. A left click on grid column
' 8 looks up the row's tag in FTag and shows it with a photo in Panel1; a click on column 9 turns
' the row's time text into a video timestamp, reads the door's pre/post seconds and the recorder
' type, then opens one of three video dialogs. Button4 and btnAceptar load and save the alert
' settings in FConfig row 50, keeping the shared globals in step. Button8 fills the export choices
' that Imprimir_Datos dispatches on, and Cabecera draws the PDF page frame and header, leaving
' Posicion_Linea, Contador_Lineas and Columnas set for the rows below it.
Imports System.Math
Imports System.Drawing.Printing
Imports System.Data.OleDb
Imports iTextSharp
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.html
Imports iTextSharp.text.html.HtmlTags
Imports System.Drawing.Color

Imports Excel = Microsoft.Office.Interop.Excel
Partial Class Ctrl018
    Inherits System.Windows.Forms.Form

    Private Sub DataGrid1_MouseUp(ByVal sender As Object, _
                                 ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGrid1.MouseUp
        ' Only left clicks act, and only on column 8 (tag details) or column 9 (video playback);
        ' any other cell does nothing.
        If e.Button = MouseButtons.Left Then
            If DataGrid1.CurrentCellAddress.X = 8 Then
                ' Resume Next stays in force for the rest of this branch, so a failed query or an
                ' unloadable photo path leaves the labels blank instead of raising.
                On Error Resume Next
                Label11.Text = "" : Label12.Text = "" : Label13.Text = "" : Label14.Text = ""
                PictureBox1.Load("")
                Db.Open()
                ' The tag key comes from column 1 of the clicked row; FTag is cleared first so
                ' only this query's rows remain.
                Criterio = "Select * from FTag where xTag = " & Valor(Validar(DataGrid1.Item(1, DataGrid1.CurrentCellAddress.Y).Value))
                Da = New OleDbDataAdapter(Criterio, Db)
                FTag.Clear()
                Da.SelectCommand.CommandText = Criterio
                Da.Fill(FTag)
                ' Only the first matching row is used; with no match the labels stay empty, yet
                ' the panel is still shown below.
                If FTag.Tables(0).Rows.Count <> 0 Then
                    Label11.Text = Cargar_Idioma("Ctrl009", "Label1(0)") & ": " & Trim(Validar(FTag.Tables(0).Rows(0).Item("xTag")))
                    Label12.Text = Cargar_Idioma("Ctrl009", "Label1(1)") & ": " & Trim(Validar(FTag.Tables(0).Rows(0).Item("xName")))
                    Label13.Text = Cargar_Idioma("Ctrl009", "Label1(5)") & ": " & Trim(Validar(FTag.Tables(0).Rows(0).Item("xId")))
                    Label14.Text = Cargar_Idioma("Ctrl009", "Label1(3)") & ": " & Valor(Validar(FTag.Tables(0).Rows(0).Item("xGroups")))
                    PictureBox1.Load(Trim(Validar(FTag.Tables(0).Rows(0).Item("xPhoto"))))
                End If
                Panel1.Visible = True
                ' Mono maps a panel shown again below the grid: it is raised above it.
                Panel1.BringToFront()
                Db.Close()
            End If
            If DataGrid1.CurrentCellAddress.X = 9 Then
                Dim varebox As String
                varebox = ""
                varebox = Validar(DataGrid1.Item(0, DataGrid1.CurrentCellAddress.Y).Value)
                ' The time text is cut up by fixed positions, so anything shorter than 17
                ' characters is skipped rather than producing a partial timestamp.
                If Len(varebox) < 17 Then Exit Sub
                ' Reorders the pieces: "05/03/24 14:07:09" becomes "2024:03:05:14:07:09" (chars
                ' 7-8, 4-5, 1-2, then 10-11, 13-14, 16-17).
                varebox = "20" & Mid(varebox, 7, 2) & ":" & Mid(varebox, 4, 2) & ":" & Mid(varebox, 1, 2) & ":" & Mid(varebox, 10, 2) & ":" & Mid(varebox, 13, 2) & ":" & Mid(varebox, 16, 2)
                Grabador_General = Validar(DataGrid1.Item(11, DataGrid1.CurrentCellAddress.Y).Value)
                Camara_General = Validar(DataGrid1.Item(12, DataGrid1.CurrentCellAddress.Y).Value)
                ' Columns 11 and 12 hold the recorder and camera numbers; a zero in either means
                ' there is no video, so nothing is opened.
                If Grabador_General = 0 Or Camara_General = 0 Then Exit Sub
                Fecha_Video_General = varebox
                ' The handler passes nothing to the dialogs directly, so everything they receive
                ' from here is placed in these _General variables first.
                Instruccion_General = "CAMARA PLAY"
                ' Both defaults stay 0 when the door row is missing.
                Segundos_Preambulo_General = 0
                Segundos_PostAmbulo_General = 0
                ' From here a database error jumps to ErrorVideo, which only closes the
                ' connection.
                On Error GoTo ErrorVideo
                Db.Open()
                ' The door is found by site (column 4) and door number (column 5) of the clicked
                ' row.
                Criterio = "Select xSgPre, xSgPost from FDoor where xSite = " & Valor(Validar(DataGrid1.Item(4, DataGrid1.CurrentCellAddress.Y).Value)) & " and xDoor = " & Valor(Validar(DataGrid1.Item(5, DataGrid1.CurrentCellAddress.Y).Value))
                Da = New OleDbDataAdapter(Criterio, Db)
                FDoor.Clear()
                Da.SelectCommand.CommandText = Criterio
                Da.Fill(FDoor)
                If FDoor.Tables(0).Rows.Count <> 0 Then
                    Segundos_Preambulo_General = Valor(Validar(FDoor.Tables(0).Rows(0).Item("xSgPre")))
                    Segundos_PostAmbulo_General = Valor(Validar(FDoor.Tables(0).Rows(0).Item("xSgPost")))

                End If
                Dim Tipo_Video As Integer = 0
                Criterio = "Select * from FVidWriter Where xNB = " & Grabador_General
                DaV = New OleDbDataAdapter(Criterio, Db)
                FVidWriter.Clear()
                DaV.SelectCommand.CommandText = Criterio
                DaV.Fill(FVidWriter)
                If FVidWriter.Tables(0).Rows.Count <> 0 Then
                    Tipo_Video = Valor(Validar(FVidWriter.Tables(0).Rows(0).Item("xType")))
                End If
                Db.Close()
                ' Tipo_Video stays 0 when no FVidWriter row exists, which lands in this first
                ' branch; 3 opens the panorama form, 4 to 7 the third form, and any other value
                ' opens nothing.
                If Tipo_Video <= 2 Then
                    Dim callform1 As New CtrlVid
                    ' Db is already closed here, so Resume Next replaces the ErrorVideo handler
                    ' and a failing dialog is ignored instead of closing the connection again.
                    On Error Resume Next
                    callform1.ShowDialog(Me)
                End If
                If Tipo_Video = 3 Then
                    Dim callform1 As New CtrlVidPan
                    On Error Resume Next
                    callform1.ShowDialog(Me)
                End If
                If Tipo_Video = 4 Or Tipo_Video = 5 Or Tipo_Video = 6 Or Tipo_Video = 7 Then
                    Dim callform1 As New CtrlVidVisio
                    On Error Resume Next
                    callform1.ShowDialog(Me)
                End If
            End If
        End If
        ' Keeps the normal path from falling into the ErrorVideo label.
        Exit Sub
ErrorVideo:
        Db.Close()
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        panelConfig.Visible = False
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        ' Fills the settings panel from the current globals so that cancelling via Button5 or
        ' Button6 leaves them unchanged.
        TextBox1.Text = Archivo_Sonido
        TextBox2.Text = Archivo_Sonido_Rechazo
        ' Segundos_Foto is used directly as the item index, while saving reads ComboBox9.Text
        ' instead.
        ComboBox9.SelectedIndex = Segundos_Foto
        chkFotoVisible.Checked = False
        If Foto_Visible Then chkFotoVisible.Checked = True
        chkVideoVisible.Checked = False
        If Video_Visible Then chkVideoVisible.Checked = True
        panelConfig.Visible = True
        ComboBox9.Focus()
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        panelConfig.Visible = False
    End Sub

    Private Sub btnAceptar_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        ' Saves the panel to FConfig as a single row keyed by xCode = 50, inserting it the first
        ' time and updating it afterwards.
        Dim cnn2 As New OleDbConnection(CONEXIONMDB)
        Dim sSQL As String
        Dim ocmdBuilder As OleDbCommandBuilder
        Dim ordAdapter2 As OleDbDataAdapter = New OleDbDataAdapter
        Dim odrdataset2 As DataSet = New DataSet
        Dim odrRow2 As DataRow
        On Error GoTo ErrorTrap
        Call Reloj(Me)
        cnn2.Open()
        sSQL = "Select * from FConfig Where xCode = 50 "
        ordAdapter2 = New OleDbDataAdapter(sSQL, cnn2)
        odrdataset2.Clear()
        ordAdapter2.SelectCommand.CommandText = sSQL
        ' The command builder derives the UPDATE and INSERT statements from the SELECT above,
        ' which is why they are generated before Fill.
        ocmdBuilder = New OleDbCommandBuilder(ordAdapter2)
        ordAdapter2.UpdateCommand = ocmdBuilder.GetUpdateCommand()
        ordAdapter2.InsertCommand = ocmdBuilder.GetInsertCommand()
        ordAdapter2.Fill(odrdataset2)
        If odrdataset2.Tables(0).Rows.Count = 0 Then
            odrRow2 = odrdataset2.Tables(0).NewRow()
        Else
            odrRow2 = odrdataset2.Tables(0).Rows(0)
        End If
        ' Check boxes are stored as "S" or "N": xText2 for the photo flag, xText14 for the video
        ' flag.
        odrRow2("xCode") = 50
        odrRow2("xText1") = Trim(TextBox1.Text)
        odrRow2("xVal1") = Valor(ComboBox9.Text)
        odrRow2("xText2") = "N"
        If chkFotoVisible.Checked Then
            odrRow2("xText2") = "S"
        End If
        odrRow2("xText3") = Trim(TextBox2.Text)
        odrRow2("xText14") = "N"
        If chkVideoVisible.Checked Then
            odrRow2("xText14") = "S"
        End If
        ' The count is still 0 for a new row because NewRow does not add it, so only a fresh row
        ' is appended before Update.
        If odrdataset2.Tables(0).Rows.Count = 0 Then
            odrdataset2.Tables(0).Rows.Add(odrRow2)
        End If
        ordAdapter2.Update(odrdataset2)
        cnn2.Close()
        Call Flecha(Me)
        ' The globals change only after the database write succeeded; on an error ErrorTrap closes
        ' the connection, restores via Flecha, reports the error and leaves both the globals and
        ' the open panel as they were.
        Segundos_Foto = Valor(ComboBox9.Text)
        Archivo_Sonido = Trim(TextBox1.Text)
        Archivo_Sonido_Rechazo = Trim(TextBox2.Text)
        Foto_Visible = False
        If chkFotoVisible.Checked Then
            Foto_Visible = True
        End If
        Video_Visible = False
        If chkVideoVisible.Checked Then
            Video_Visible = True
        End If
        panelConfig.Visible = False
        PanelFoto.Visible = False
        Panel3.Visible = False
        ' Cargar_PopUp runs after the photo and video panels are hidden and the new settings are
        ' in the globals.
        Call Cargar_PopUp()
        Exit Sub
ErrorTrap:
        cnn2.Close()
        Call Flecha(Me)
        Call Visualizar_Error(Name & " - Grab. ")
    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        ' The three Ctrl001 timers are paused while the file dialog is open, then set back to
        ' their saved states, so a timer that was off stays off.
        Dim MvtosTimerEnabled As Boolean = Ctrl001.MvtosTimer.Enabled
        Dim IconoConexionEnabled As Boolean = Ctrl001.IconoConexion.Enabled
        Dim TimerchkIpEnabled As Boolean = Ctrl001.TimerchkIp.Enabled
        Ctrl001.MvtosTimer.Enabled = False
        Ctrl001.IconoConexion.Enabled = False
        Ctrl001.TimerchkIp.Enabled = False
        If OpenFileDialog2.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' Posicion_Foco picks the target box: 1 for the accept sound, 2 for the reject sound;
            ' any other value discards the chosen file.
            If Posicion_Foco = 1 Then TextBox1.Text = OpenFileDialog2.FileName
            If Posicion_Foco = 2 Then TextBox2.Text = OpenFileDialog2.FileName
        End If
        Ctrl001.MvtosTimer.Enabled = MvtosTimerEnabled
        Ctrl001.IconoConexion.Enabled = IconoConexionEnabled
        Ctrl001.TimerchkIp.Enabled = TimerchkIpEnabled
    End Sub


    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        PanelImprimir.Visible = True
        ComboImpre.Items.Clear()
        ' Item 0 is the PDF entry, whose text comes from Mensaje and may not contain "PDF";
        ' Imprimir_Datos therefore also matches it by equality.
        ComboImpre.Items.Add(Mensaje(Name, 101)) ' Pdf
        ComboImpre.Items.Add(".xls") '    <Excel>
        ComboImpre.Items.Add(".txt") '      <Texto>
        ComboImpre.SelectedIndex = 0
        ComboImpre.Focus()
    End Sub

    Private Sub Imprimir_Datos()
        ' The three checks are independent, so a choice whose text contained more than one of the
        ' tokens would produce more than one file.
        If UCase(ComboImpre.Text) Like "*PDF*" Or ComboImpre.Text = Mensaje(Name, 101) Then Crear_Pdf()
        If UCase(ComboImpre.Text) Like "*XLS*" Then Crear_Xls()
        If UCase(ComboImpre.Text) Like "*TXT*" Then Crear_Txt()
    End Sub

    ''' <summary>
    ''' Draws one page header on the shared content byte cb; each call counts a new page, so the
    ''' header shows the incremented Contador_Paginas.
    ''' </summary>
    Private Sub Cabecera(ByVal writer As iTextSharp.text.pdf.PdfWriter, ByVal Document As Document)
        Dim ct As ColumnText = New ColumnText(cb)
        ' The top frame runs from 20 down to 140 below the page top, and the heading band from 150
        ' down to 165.
        cb.Rectangle(25, Document.PageSize.Height - 20, 550, -120)
        cb.Stroke()
        cb.Rectangle(25, Document.PageSize.Height - 150, 550, -15)
        cb.Stroke()
        ' These rectangles all start at x = 25 and share a 635 height; their widths 75, 285, 315,
        ' 340, 515 and 550 put the column dividers at x = 100, 310, 340, 365, 540 and 575.
        cb.Rectangle(25, Document.PageSize.Height - 150, 75, -635)
        ' The width is set after each path is built but before Stroke, so it governs that stroke
        ' and every later one.
        cb.SetLineWidth(0.5)
        cb.Stroke()
        cb.Rectangle(25, Document.PageSize.Height - 150, 285, -635)
        cb.SetLineWidth(0.5)
        cb.Stroke()
        cb.Rectangle(25, Document.PageSize.Height - 150, 315, -635)
        cb.SetLineWidth(0.5)
        cb.Stroke()
        cb.Rectangle(25, Document.PageSize.Height - 150, 340, -635)
        cb.SetLineWidth(0.5)
        cb.Stroke()
        cb.Rectangle(25, Document.PageSize.Height - 150, 515, -635)
        cb.SetLineWidth(0.5)
        cb.Stroke()
        cb.Rectangle(25, Document.PageSize.Height - 150, 550, -635)
        cb.SetLineWidth(0.5)
        cb.Stroke()
        Contador_Paginas += 1
        Posicion_Linea = 25
        Texto = New Phrase(12, Mensaje(Name, 1), myfont10B)
        ' SetSimpleColumn's third argument is the upper-right x and the fourth the top y, so text
        ' is placed at page height minus Posicion_Linea, measured downward from the top.
        ct.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, 30, Document.PageSize.Height - (Posicion_Linea), 20, Element.ALIGN_JUSTIFIED)
        ct.AddText(Texto)
        ct.Go()
        Texto = New Phrase(12, Format(Now, "dd/MM/yyyy HH:mm:ss"), myfont8)
        ct.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, 400, Document.PageSize.Height - (Posicion_Linea), 20, Element.ALIGN_JUSTIFIED)
        ct.AddText(Texto)
        ct.Go()
        Texto = New Phrase(12, Mensaje(Name, 8) & " " & Format(Contador_Paginas, "##0"), myfont8)
        ct.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, 520, Document.PageSize.Height - (Posicion_Linea), 20, Element.ALIGN_JUSTIFIED)
        ct.AddText(Texto)
        ct.Go()
        ' Header rows sit 25 (title, date, page), 55 (date ranges), then 70, 85, 100 and 115
        ' (filter pairs at x 30 and 300) below the top.
        Posicion_Linea += 30
        Texto = New Phrase(12, Mensaje(Name, 2) & " " & DateTimePicker1.Text & " " & DateTimePicker2.Text, myfont9)
        ct.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, 30, Document.PageSize.Height - (Posicion_Linea), 20, Element.ALIGN_JUSTIFIED)
        ct.AddText(Texto)
        ct.Go()
        Texto = New Phrase(12, Mensaje(Name, 3) & " " & DateTimePicker3.Text & " " & DateTimePicker4.Text, myfont9)
        ct.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, 300, Document.PageSize.Height - (Posicion_Linea), 20, Element.ALIGN_JUSTIFIED)
        ct.AddText(Texto)
        ct.Go()
        ' Contador_Lineas is reset and then counts the four filter rows, ending at 4.
        Contador_Lineas = 0
        Contador_Lineas += 1
        Posicion_Linea += 15
        Texto = New Phrase(12, Mensaje(Name, 4) & " " & Combobox1.Text, myfont9)
        ct.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, 30, Document.PageSize.Height - (Posicion_Linea), 20, Element.ALIGN_JUSTIFIED)
        ct.AddText(Texto)
        ct.Go()
        Texto = New Phrase(12, Mensaje(Name, 5) & " " & ComboBox2.Text, myfont9)
        ct.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, 300, Document.PageSize.Height - (Posicion_Linea), 20, Element.ALIGN_JUSTIFIED)
        ct.AddText(Texto)
        ct.Go()
        Contador_Lineas += 1
        Posicion_Linea += 15
        Texto = New Phrase(12, Cargar_Idioma(Name, "label2(10)") & " " & ComboBox3.Text, myfont9)
        ct.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, 30, Document.PageSize.Height - (Posicion_Linea), 20, Element.ALIGN_JUSTIFIED)
        ct.AddText(Texto)
        ct.Go()
        Texto = New Phrase(12, Cargar_Idioma(Name, "label2(9)") & " " & ComboBox4.Text, myfont9)
        ct.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, 300, Document.PageSize.Height - (Posicion_Linea), 20, Element.ALIGN_JUSTIFIED)
        ct.AddText(Texto)
        ct.Go()
        Contador_Lineas += 1
        Posicion_Linea += 15
        Texto = New Phrase(12, Mensaje(Name, 6) & " " & ComboBox5.Text, myfont9)
        ct.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, 30, Document.PageSize.Height - (Posicion_Linea), 20, Element.ALIGN_JUSTIFIED)
        ct.AddText(Texto)
        ct.Go()
        Texto = New Phrase(12, Mensaje(Name, 7) & " " & ComboBox6.Text, myfont9)
        ct.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, 300, Document.PageSize.Height - (Posicion_Linea), 20, Element.ALIGN_JUSTIFIED)
        ct.AddText(Texto)
        ct.Go()
        Contador_Lineas += 1
        Posicion_Linea += 15
        Texto = New Phrase(12, Mensaje(Name, 20) & " " & ComboBox7.Text, myfont9)
        ct.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, 30, Document.PageSize.Height - (Posicion_Linea), 20, Element.ALIGN_JUSTIFIED)
        ct.AddText(Texto)
        ct.Go()
        Texto = New Phrase(12, Mensaje(Name, 21) & " " & ComboBox8.Text, myfont9)
        ct.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, 300, Document.PageSize.Height - (Posicion_Linea), 20, Element.ALIGN_JUSTIFIED)
        ct.AddText(Texto)
        ct.Go()
        ' Columnas holds the heading x positions; Columnas(5) = 375 gets no heading in this
        ' header.
        Columnas(0) = 30
        Columnas(1) = 110
        Columnas(2) = 140
        Columnas(3) = 315
        Columnas(4) = 345
        Columnas(5) = 375
        Columnas(6) = 395
        Columnas(7) = 550
        ' Headings go at 140 below the top and the method ends at 145, where the first data row
        ' starts.
        Posicion_Linea += 25
        Dim Buffer As String
        Buffer = Mensaje(Name, 9)
        ' A trailing colon is dropped from each heading text, e.g. "Door:" becomes "Door".
        If Mid(Buffer, Len(Buffer), 1) = ":" Then Buffer = Mid(Buffer, 1, Len(Buffer) - 1)
        Texto = New Phrase(12, Buffer, myfont9B)
        ct.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(0), Document.PageSize.Height - (Posicion_Linea), 20, Element.ALIGN_LEFT)
        ct.AddText(Texto)
        ct.Go()
        Buffer = Mensaje(Name, 10)
        If Mid(Buffer, Len(Buffer), 1) = ":" Then Buffer = Mid(Buffer, 1, Len(Buffer) - 1)
        Texto = New Phrase(12, Buffer, myfont9B)
        ct.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(1), Document.PageSize.Height - (Posicion_Linea), 20, Element.ALIGN_LEFT)
        ct.AddText(Texto)
        ct.Go()
        Buffer = Mensaje(Name, 11)
        If Mid(Buffer, Len(Buffer), 1) = ":" Then Buffer = Mid(Buffer, 1, Len(Buffer) - 1)
        Texto = New Phrase(12, Buffer, myfont9B)
        ct.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(2), Document.PageSize.Height - (Posicion_Linea), 20, Element.ALIGN_LEFT)
        ct.AddText(Texto)
        ct.Go()
        Buffer = Mensaje(Name, 12)
        If Mid(Buffer, Len(Buffer), 1) = ":" Then Buffer = Mid(Buffer, 1, Len(Buffer) - 1)
        Texto = New Phrase(12, Buffer, myfont9B)
        ct.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(3), Document.PageSize.Height - (Posicion_Linea), 20, Element.ALIGN_LEFT)
        ct.AddText(Texto)
        ct.Go()
        Buffer = Mensaje(Name, 15)
        If Mid(Buffer, Len(Buffer), 1) = ":" Then Buffer = Mid(Buffer, 1, Len(Buffer) - 1)
        ' This heading is cut to its first three characters to fit the narrow 345 to 375 column.
        Texto = New Phrase(12, Mid(Buffer, 1, 3), myfont9B)
        ct.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(4), Document.PageSize.Height - (Posicion_Linea), 20, Element.ALIGN_LEFT)
        ct.AddText(Texto)
        ct.Go()
        Buffer = Mensaje(Name, 13)
        If Mid(Buffer, Len(Buffer), 1) = ":" Then Buffer = Mid(Buffer, 1, Len(Buffer) - 1)
        Texto = New Phrase(12, Buffer, myfont9B)
        ct.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(6), Document.PageSize.Height - (Posicion_Linea), 20, Element.ALIGN_LEFT)
        ct.AddText(Texto)
        ct.Go()
        Buffer = Mensaje(Name, 14)
        If Mid(Buffer, Len(Buffer), 1) = ":" Then Buffer = Mid(Buffer, 1, Len(Buffer) - 1)
        Texto = New Phrase(12, Buffer, myfont9B)
        ct.SetSimpleColumn(MARGEN_DERECHO, MARGEN_INFERIOR, Columnas(7), Document.PageSize.Height - (Posicion_Linea), 20, Element.ALIGN_LEFT)
        ct.AddText(Texto)
        ct.Go()
        Posicion_Linea += 5
    End Sub


End Class
