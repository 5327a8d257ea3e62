' Loads movement records into DataGrid1, filtered by the date, tag, site, door and group ranges
' chosen on the form, and can later append only the records added since the last load. A full load
' rebuilds the columns and restarts at row 0. An incremental load runs when Sw_Añadir is set by
' the Timer1 tick, and queries only rows after each site's last seen date and line, which are kept
' in FechaAntx and LineaAntx. For each movement the tag and door tables are queried to fill names,
' icons and direction, and a type code picks the status texts and colour. Ultima_Fila holds the
' next free grid row across calls, so both load kinds share it.
Option Strict Off
Option Explicit On

Imports System.Data.OleDb

Partial Friend Class Ctrl018
    Inherits System.Windows.Forms.Form

#Region "Código generado por el Diseñador de Windows Forms "
#End Region


    ''' <summary>
    ''' Stops the timer and buttons, builds and runs the FMvtos query, then writes one grid row per
    ''' movement that passes the group filter. Controls and the timer are turned back on only when
    ''' the method ends without error.
    ''' </summary>
    Private Sub Cargar_Grid()
        ' Any runtime error jumps to LPrincipal, and Proceso holds a step tag that the error
        ' message reports.
        On Error GoTo LPrincipal
        Dim A As Double
        Dim B As String
        Dim C As String
        Dim D As Double
        Dim FilaX As Integer
        Dim Num_Fila As Integer
        Dim NFila As Integer
        Dim N_A As String
        Dim Proceso As String
        Dim Proyecto As String


        Timer1.Enabled = False

        Deshabilitar_Controles()

        Proceso = "P-01"
        ' In add mode the row counter and columns are kept, so new movements go below the rows
        ' already shown.
        If Sw_Añadir = True Then GoTo P_02

        Ultima_Fila = 0
        Configurar_Columnas()

P_02:

        Proceso = "P-02"
        Db.Open()

        ' The "1 = 1" lets every later condition be appended with " and " whether or not an
        ' earlier one exists.
        Criterio = "Select * from FMvtos"
        Criterio = Criterio & " where 1 = 1 "


        If Sw_Añadir = False Then GoTo P_04

        Proceso = "P-03"

        ' Add mode rebuilds the query with an OR group of per-site conditions in place of the
        ' plain start.
        Criterio = "Select * from FMvtos"
        Criterio = Criterio & " where 1 = 1 "
        Criterio = Criterio & " and ( "

        NFila = 0
        ' Sites are indexed 1 to 99, and a marker whose year is 2000 counts as unset, so that site
        ' is left out of the group.
        For FilaX = 1 To 99
            If Year(FechaAntx(FilaX)) = 2000 Then GoTo P_03

            NFila = NFila + 1
            If NFila <> 1 Then
                Criterio = Criterio & " or "
            End If
            ' For site 3 with a stored line of 17 this adds "(xSite = 3 and ((xDate > #marker#) or
            ' (xDate = #marker# and xLine > 17)))", so rows that share the marker's time but have
            ' a higher line are still fetched.
            Criterio = Criterio & " (xSite = " & FilaX
            Criterio = Criterio & " and ((xDate > #" & Format(FechaAntx(FilaX), "MM-dd-yyyy HH:mm:ss") & "#) "
            Criterio = Criterio & "         or (xDate = #" & Format(FechaAntx(FilaX), "MM-dd-yyyy HH:mm:ss") & "# and xLine > " & LineaAntx(FilaX) & "))) "
P_03:
        Next FilaX
        ' With no markers the group reads "( 1 = 1 )", and every row in the date range qualifies.
        If NFila = 0 Then Criterio = Criterio & " 1 = 1 "
        Criterio = Criterio & " ) "

P_04:
        ' Characters 4-5, 1-2 and 7-10 of the picker text are taken as month, day and year, so
        ' this relies on dd/MM/yyyy text and produces the MM-dd-yyyy order used inside # literals;
        ' the time picker text is appended as is.
        Criterio = Criterio & " and xDate > #"
        Criterio = Criterio & Mid(DateTimePicker1.Text, 4, 2) & "-"
        Criterio = Criterio & Mid(DateTimePicker1.Text, 1, 2) & "-"
        Criterio = Criterio & Mid(DateTimePicker1.Text, 7, 4) & " "
        Criterio = Criterio & DateTimePicker2.Text & "# "
        Criterio = Criterio & " and xDate < #"
        Criterio = Criterio & Mid(DateTimePicker3.Text, 4, 2) & "-"
        Criterio = Criterio & Mid(DateTimePicker3.Text, 1, 2) & "-"
        Criterio = Criterio & Mid(DateTimePicker3.Text, 7, 4) & " "
        Criterio = Criterio & DateTimePicker4.Text & "# "

        ' A combo whose Valor is 0 adds no bound, so 0 cannot serve as a tag, site or door limit.
        If Valor(Combobox1.Text) <> 0 Then
            Criterio = Criterio & " and xTag >= " & Valor(Combobox1.Text)
        End If

        If Valor(ComboBox2.Text) <> 0 Then
            Criterio = Criterio & " and xTag <= " & Valor(ComboBox2.Text)
        End If
        If Valor(ComboBox3.Text) <> 0 Then
            Criterio = Criterio & " and xSite >= " & Valor(ComboBox3.Text)
        End If
        If Valor(ComboBox4.Text) <> 0 Then
            Criterio = Criterio & " and xSite <= " & Valor(ComboBox4.Text)
        End If
        If Valor(ComboBox5.Text) <> 0 Then
            Criterio = Criterio & " and xDoor >= " & Valor(ComboBox5.Text)
        End If
        If Valor(ComboBox6.Text) <> 0 Then
            Criterio = Criterio & " and xDoor <= " & Valor(ComboBox6.Text)
        End If

        ' Sorting by date then line means the last row seen for each site is the newest, which the
        ' markers stored later depend on.
        Criterio = Criterio & " order by xDate, xLine, xTag  "

        Da = New OleDbDataAdapter(Criterio, Db)
        ' Clearing the dataset keeps Tables(0) to only this query's rows.
        FMvtos.Clear()

        Da.SelectCommand.CommandText = Criterio
        Da.Fill(FMvtos)

        NFila = 0
        Barra.Minimum = 0
        Barra.Maximum = FMvtos.Tables(0).Rows.Count

        Barra.Value = 0
        Barra.Visible = True

        ' Large results set the row count in one step: 60 rows with Ultima_Fila at 10 give 75
        ' rows.
        If FMvtos.Tables(0).Rows.Count > 50 Then
            DataGrid1.RowCount = Ultima_Fila + FMvtos.Tables(0).Rows.Count + 5
        End If

        For FilaX = 0 To FMvtos.Tables(0).Rows.Count - 1
            Barra.Value = Barra.Value + 1
            Proceso = "P-04 I:" & NFila
            Fila = FMvtos.Tables(0).Rows(FilaX)
            D = 0
            Proceso = "P-05 I:" & NFila


            ' One tag query runs per movement, and its first row, if any, supplies the group, name
            ' and photo.
            Criterio = "Select * from FTag where xTag = " & Valor(Validar(Fila("xTag")))
            Da = New OleDbDataAdapter(Criterio, Db)
            FTag.Clear()

            Da.SelectCommand.CommandText = Criterio
            Da.Fill(FTag)

            Proceso = "P-09 I:" & NFila

            Proyecto = ""
            C = ""
            ' With no tag record the group stays 0 and the name and photo stay empty.
            If FTag.Tables(0).Rows.Count = 0 Then GoTo P_05

            D = Valor(Validar(FTag.Tables(0).Rows(0)("xGroups")))
            Proyecto = Trim(Validar(FTag.Tables(0).Rows(0)("xName")))
            C = Trim(Validar(FTag.Tables(0).Rows(0)("xPhoto")))

P_05:
            ' Group bounds are checked here rather than in SQL because the group comes from the
            ' tag table; with ComboBox7 at 3, a tag in group 2 is skipped.
            If Valor(ComboBox7.Text) <> 0 Then
                If Not (D >= Valor(ComboBox7.Text)) Then
                    GoTo P_Salta_Fila
                End If
            End If

            If Valor(ComboBox8.Text) <> 0 Then
                If Not (D <= Valor(ComboBox8.Text)) Then
                    GoTo P_Salta_Fila
                End If
            End If

            ' Rows are written at Ultima_Fila, not at the loop index, so skipped movements leave
            ' no gaps.
            NFila = Ultima_Fila
            Proceso = "P-06 I:" & NFila

            ' Keeps five spare rows: RowCount 40 with NFila 36 grows to 45.
            If NFila > DataGrid1.RowCount - 5 Then
                DataGrid1.RowCount = DataGrid1.RowCount + 5
            End If

            Proceso = "P-07 I:" & NFila
            Proceso = "P-07X I:" & NFila
            DataGrid1(0, NFila).Value = Format(Fila("xDate"), "dd/MM/yy HH:mm:ss")
            If Valor(Validar(Fila("xTag"))) <> 0 Then
                DataGrid1(1, NFila).Value = Fila("xTag")
            End If

            ' Icon 1 marks a known tag, and icon 2 replaces it when the tag has a photo.
            If Valor(Validar(Fila("xTag"))) <> 0 Then
                If FTag.Tables(0).Rows.Count <> 0 Then
                    DataGrid1(8, NFila).Value = ImageList1.Images.Item(1)
                    If Trim(Validar(FTag.Tables(0).Rows(0)("xPhoto"))) <> "" Then
                        DataGrid1(8, NFila).Value = ImageList1.Images.Item(2)
                    End If
                End If
            End If

            ' The name stored on the movement wins, and the tag's name is used only when it is
            ' blank.
            N_A = Trim(Validar(Fila("xName")))
            If Trim(N_A) = "" Then N_A = Proyecto

            DataGrid1(2, NFila).Value = N_A

            Proceso = "P-08 I:" & NFila
            DataGrid1(6, NFila).Value = ""

            B = ""
            ' The door for this site and door number supplies description, direction, writer and
            ' camera; with no match these columns stay empty.
            Criterio = "Select xDescription, xIO, xCameraNB, xWriter" & _
                       " from FDoor where xSite = " & Valor(Validar(Fila("xSite"))) & _
                       " and xDoor = " & Valor(Validar(Fila("xDoor")))

            Da = New OleDbDataAdapter(Criterio, Db)
            FDoor.Clear()

            Da.SelectCommand.CommandText = Criterio
            Da.Fill(FDoor)

            Proceso = "P-09 I:" & NFila
            If FDoor.Tables(0).Rows.Count = 0 Then GoTo P_07
            B = Trim(Validar(FDoor.Tables(0).Rows(0)("xIO")))
            DataGrid1(6, NFila).Value = Trim(Validar(FDoor.Tables(0).Rows(0)("xDescription")))

            DataGrid1(11, NFila).Value = Valor(Validar(FDoor.Tables(0).Rows(0)("xWriter")))
            DataGrid1(12, NFila).Value = Valor(Validar(FDoor.Tables(0).Rows(0)("xCameraNb")))
            ' Icon 3 is shown only when both the writer and the camera number are nonzero.
            If Not (Valor(Validar(FDoor.Tables(0).Rows(0)("xWriter"))) = 0) And _
               Not (Valor(Validar(FDoor.Tables(0).Rows(0)("xCameraNb"))) = 0) Then
                DataGrid1(9, NFila).Value = ImageList1.Images.Item(3)
            End If

P_07:
            DataGrid1(3, NFila).Value = B
            ' Direction codes E and S are replaced by translated texts, and any other code is
            ' shown raw.
            If B = "E" Then DataGrid1(3, NFila).Value = Mensaje("Ctrl001", 401)
            If B = "S" Then DataGrid1(3, NFila).Value = Mensaje("Ctrl001", 402)

            DataGrid1(4, NFila).Value = Fila("xSite")

            If Valor(Validar(Fila("xDoor"))) <> 0 Then
                DataGrid1(5, NFila).Value = Fila("xDoor")
            End If

            DataGrid1(7, NFila).Value = ""
            Proceso = "P-10 I:" & FilaX

            ' Movements without a tag use message numbers 111-117 and 311-317 by type, and only
            ' type 15 is coloured red.
            If Valor(Validar(Fila("xTag"))) = 0 Then
                ' TAG = 0
                If Valor(Validar(Fila("xType"))) = 0 Then
                    DataGrid1(7, NFila).Value = Mensaje("Ctrl001", 111)
                    DataGrid1(10, NFila).Value = Mensaje("Ctrl001", 311)
                End If

                If Valor(Validar(Fila("xType"))) = 1 Then
                    DataGrid1(7, NFila).Value = Mensaje("Ctrl001", 112)
                    DataGrid1(10, NFila).Value = Mensaje("Ctrl001", 312)
                End If

                If Valor(Validar(Fila("xType"))) = 2 Then
                    DataGrid1(7, NFila).Value = Mensaje("Ctrl001", 113)
                    DataGrid1(10, NFila).Value = Mensaje("Ctrl001", 313)
                End If

                If Valor(Validar(Fila("xType"))) = 3 Then
                    DataGrid1(7, NFila).Value = Mensaje("Ctrl001", 114)
                    DataGrid1(10, NFila).Value = Mensaje("Ctrl001", 314)
                End If

                If Valor(Validar(Fila("xType"))) = 4 Then
                    DataGrid1(7, NFila).Value = Mensaje("Ctrl001", 115)
                    DataGrid1(10, NFila).Value = Mensaje("Ctrl001", 315)
                End If


                If Valor(Validar(Fila("xType"))) = 5 Then
                    DataGrid1(7, NFila).Value = Mensaje("Ctrl001", 116)
                    DataGrid1(10, NFila).Value = Mensaje("Ctrl001", 316)
                End If


                ' Type 15 also overwrites the name column with xId.
                If Valor(Validar(Fila("xType"))) = 15 Then
                    DataGrid1(7, NFila).Value = Mensaje("Ctrl001", 117)
                    DataGrid1(7, NFila).Style.ForeColor = Color.Red
                    DataGrid1(10, NFila).Style.ForeColor = Color.Red
                    DataGrid1(10, NFila).Value = Mensaje("Ctrl001", 317)
                End If

                If Valor(Validar(Fila("xType"))) = 15 Then
                    DataGrid1(2, NFila).Value = Trim(Validar(Fila("xId")))
                End If

            Else

                ' Tagged movements use 101-109 and 118-121 with 301-310 and 411-412; every listed
                ' type except 0 is red, and unlisted types leave column 7 empty.
                If Valor(Validar(Fila("xType"))) = 0 Then
                    DataGrid1(7, NFila).Value = Mensaje("Ctrl001", 101)
                    DataGrid1(10, NFila).Value = Mensaje("Ctrl001", 301)
                End If


                If Valor(Validar(Fila("xType"))) = 1 Then
                    DataGrid1(7, NFila).Value = Mensaje("Ctrl001", 102)
                    DataGrid1(7, NFila).Style.ForeColor = Color.Red
                    DataGrid1(10, NFila).Style.ForeColor = Color.Red
                    DataGrid1(10, NFila).Value = Mensaje("Ctrl001", 302)
                End If


                If Valor(Validar(Fila("xType"))) = 2 Then
                    DataGrid1(7, NFila).Value = Mensaje("Ctrl001", 103)
                    DataGrid1(7, NFila).Style.ForeColor = Color.Red
                    DataGrid1(10, NFila).Style.ForeColor = Color.Red
                    DataGrid1(10, NFila).Value = Mensaje("Ctrl001", 303)
                End If

                If Valor(Validar(Fila("xType"))) = 3 Then
                    DataGrid1(7, NFila).Value = Mensaje("Ctrl001", 104)
                    DataGrid1(7, NFila).Style.ForeColor = Color.Red
                    DataGrid1(10, NFila).Style.ForeColor = Color.Red
                    DataGrid1(10, NFila).Value = Mensaje("Ctrl001", 304)
                End If


                If Valor(Validar(Fila("xType"))) = 4 Then
                    DataGrid1(7, NFila).Value = Mensaje("Ctrl001", 105)
                    DataGrid1(7, NFila).Style.ForeColor = Color.Red
                    DataGrid1(10, NFila).Style.ForeColor = Color.Red
                    DataGrid1(10, NFila).Value = Mensaje("Ctrl001", 305)
                End If

                If Valor(Validar(Fila("xType"))) = 5 Then
                    DataGrid1(7, NFila).Value = Mensaje("Ctrl001", 106)
                    DataGrid1(7, NFila).Style.ForeColor = Color.Red
                    DataGrid1(10, NFila).Style.ForeColor = Color.Red
                    DataGrid1(10, NFila).Value = Mensaje("Ctrl001", 306)
                End If

                If Valor(Validar(Fila("xType"))) = 6 Then
                    DataGrid1(7, NFila).Value = Mensaje("Ctrl001", 107)
                    DataGrid1(7, NFila).Style.ForeColor = Color.Red
                    DataGrid1(10, NFila).Style.ForeColor = Color.Red
                    DataGrid1(10, NFila).Value = Mensaje("Ctrl001", 307)
                End If

                If Valor(Validar(Fila("xType"))) = 7 Then
                    DataGrid1(7, NFila).Value = Mensaje("Ctrl001", 108)
                    DataGrid1(7, NFila).Style.ForeColor = Color.Red
                    DataGrid1(10, NFila).Style.ForeColor = Color.Red
                    DataGrid1(10, NFila).Value = Mensaje("Ctrl001", 308)
                End If

                If Valor(Validar(Fila("xType"))) = 8 Then
                    DataGrid1(7, NFila).Value = Mensaje("Ctrl001", 109)
                    DataGrid1(7, NFila).Style.ForeColor = Color.Red
                    DataGrid1(10, NFila).Style.ForeColor = Color.Red
                    DataGrid1(10, NFila).Value = Mensaje("Ctrl001", 309)
                End If

                If Valor(Validar(Fila("xType"))) = 9 Then
                    DataGrid1(7, NFila).Value = Mensaje("Ctrl001", 118)
                    DataGrid1(7, NFila).Style.ForeColor = Color.Red
                    DataGrid1(10, NFila).Style.ForeColor = Color.Red
                    DataGrid1(10, NFila).Value = Mensaje("Ctrl001", 310)
                End If


                If Valor(Validar(Fila("xType"))) = 10 Then
                    DataGrid1(7, NFila).Value = Mensaje("Ctrl001", 119)
                    DataGrid1(7, NFila).Style.ForeColor = Color.Red
                    DataGrid1(10, NFila).Style.ForeColor = Color.Red
                    DataGrid1(10, NFila).Value = Mensaje("Ctrl001", 411)
                End If

                If Valor(Validar(Fila("xType"))) = 12 Then
                    DataGrid1(7, NFila).Value = Mensaje("Ctrl001", 121)
                    DataGrid1(7, NFila).Style.ForeColor = Color.Red
                    DataGrid1(10, NFila).Style.ForeColor = Color.Red
                    DataGrid1(10, NFila).Value = Mensaje("Ctrl001", 412)
                End If

            End If

            Proceso = "P-11 I:" & FilaX
            ' Stores this row as the site's marker for the next incremental query. Skipped rows
            ' jump past this, so they are fetched again on each later pass.
            FechaAntx(Valor(Validar(Fila("xSite")))) = Fila("xDate")
            LineaAntx(Valor(Validar(Fila("xSite")))) = Valor(Validar(Fila("xLine")))

            If Sw_Añadir = True Then
                On Error Resume Next
                On Error GoTo LPrincipal
            End If

            ' Counted only for rows actually written, so it stays the next free grid row.
            Ultima_Fila = Ultima_Fila + 1
P_Salta_Fila:
        Next FilaX

        Proceso = "P-15"
        Db.Close()

        Barra.Value = 0
        Barra.Visible = False

        ' With more than 15 rows the view scrolls to the end: Ultima_Fila 20 and RowCount 24 grow
        ' to 30, and the current cell moves to row 25.
        If Ultima_Fila > 15 Then

            If DataGrid1.RowCount < Ultima_Fila + 6 Then
                DataGrid1.RowCount = DataGrid1.RowCount + 6
            End If


            DataGrid1.CurrentCell = DataGrid1.Rows.Item(Ultima_Fila + 5).Cells(0)

        End If

        Command2.Focus()

        Habilitar_Controles()
        Timer1.Enabled = True

        Exit Sub

' On error the buttons come back, but Timer1 stays off, so periodic appends stop until a later
' load completes.
LPrincipal:


        DataGrid1.Visible = True
        Habilitar_Controles()

        Flecha(Me)

        Db.Close()
        ' Errors during timer-driven appends close the connection and return without a message.
        If Sw_Añadir = True Then Exit Sub

        ' The message title carries the error number and FilaX, the index of the movement being
        ' processed.
        MsgBox("Mvtos Grid:" & Err.Description & " Process: " & Proceso, MsgBoxStyle.Information, Err.Number & " " & FilaX)
        Db.Close()

    End Sub

    ''' <summary>
    ''' Sets the add flag only for the length of one load, so button-driven loads always run in full
    ''' mode.
    ''' </summary>
    Private Sub Añadir_Movimientos()

        Sw_Añadir = True
        Cargar_Grid()
        Sw_Añadir = False

    End Sub

    ''' <summary>
    ''' Command3 runs a full reload with the current filters.
    ''' </summary>
    Private Sub btnAceptar_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Click
        Cargar_Grid()
    End Sub

    Private Sub btnCancelar_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
        Close()
    End Sub

    Private Sub Salir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Close()
    End Sub

    Private Sub Habilitar_Controles()

        Command3.Enabled = True
        Command2.Enabled = True
    End Sub

    Private Sub Deshabilitar_Controles()
        Command3.Enabled = False
        Command2.Enabled = False
    End Sub

    ''' <summary>
    ''' Each tick appends movements newer than the stored per-site markers.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick

        Añadir_Movimientos()

    End Sub

    ''' <summary>
    ''' Button1 only hides Panel1.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Panel1.Visible = False
    End Sub

    Private Sub DataGrid1_ContextMenuChanged(ByVal sender As System.Object, ByVal e As EventArgs) Handles DataGrid1.ContextMenuChanged

    End Sub

End Class
