' Dispatches short uppercase action codes from the main form's menu to the forms and maintenance
' routines they open, and adds a database repair routine, help and exit click handlers, and a
' grid-colour loader. Lanzador is the single entry point: it pauses TimerchkIp, runs the one
' matching Case, and then re-enables the timer. Most cases show a dialog and then refresh shared
' state such as plans, columns or parameters that the dialog may have changed. Some cases pause
' MvtosTimer and the other timers during the dialog and restart them only while SW_CONECTADO is
' set. Reparar keeps two copies of the database file before compacting it, and restores the
' fixed-name copy if compaction fails.
Imports vb = Microsoft.VisualBasic
Imports System.Data.OleDb
Imports System.Runtime.InteropServices
Imports System.Threading
Imports System.Diagnostics
Imports System.BitConverter
Imports System.IO.Ports
Imports System.Drawing.Printing
Imports System.Drawing.Font
Imports System.Drawing.Color

Partial Friend Class Ctrl001
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the action for one menu code. The parameter is ByRef and is uppercased in place, so the
    ''' caller's variable is uppercase after the call. An unknown code matches no Case, and the only
    ''' effect is that TimerchkIp is turned off and back on.
    ''' </summary>
    Private Sub Lanzador(ByRef accionT As String)
        Dim codEx1 As String
        Dim wcont As Integer
        Dim wnod As TreeNode
        ' Holds one flag per top-level tree node, indexed by the node's Index from 0 to 100. The
        ' MUG case uses it to record which branches were expanded.
        Dim wnexp(100) As String
        Dim wmsg As Object
        ' An empty code returns before TimerchkIp is touched, so the timer keeps whatever state it
        ' had.
        If accionT = "" Then
            Exit Sub
        End If
        codEx1 = ""
        ' Uppercasing makes the Case labels match whatever case the caller used, so "mah" and
        ' "MAH" open the same form.
        accionT = UCase(accionT)
        ' TimerchkIp is held off while any dialog below is open and is switched back on after End
        ' Select.
        TimerchkIp.Enabled = False
        ' Cases wrapped in #If FORMULARIOS_AUSENTES exist only when that compile constant is
        ' defined. In any other build those codes reach no Case and do nothing.
        Select Case accionT

            '---------------------------------------------------
            '               MAESTROS DE HUELLAS
            '---------------------------------------------------
            Case "MAH"
                Dim MH As New Ctrl073
                ' Comienza el tratamiento de errores localmente
                On Error Resume Next
                ' Once On Error Resume Next runs, it stays in force until Lanzador returns. Any
                ' failure in the dialog, in the refresh calls after it, or in re-enabling
                ' TimerchkIp is silently skipped.
                MH.ShowDialog(Me)

                '---------------------------------------------------
                '               MAESTROS DE USUARIOS
                '---------------------------------------------------
            Case "MAU"
                Dim MU As New Ctrl009
                ' Comienza el tratamiento de errores localmente
                On Error Resume Next
                MU.ShowDialog(Me)

                '---------------------------------------------------
                '          MAESTROS DE USUARIOS CON HUELLA
                '---------------------------------------------------
#If FORMULARIOS_AUSENTES Then
            Case "MAC"
                Dim MC As New Ctrl038
                ' Comienza el tratamiento de errores localmente
                On Error Resume Next
                MC.ShowDialog(Me)
#End If

                '---------------------------------------------------
                '               MAESTROS DE EMPRESAS
                '---------------------------------------------------
#If FORMULARIOS_AUSENTES Then
            Case "MAF"
                Dim [ME] As New Ctrl067
                ' Comienza el tratamiento de errores localmente
                On Error Resume Next
                [ME].ShowDialog(Me)
#End If

                '---------------------------------------------------
                '               MAESTROS DE TIPOS DE HORARIO
                '---------------------------------------------------
            Case "MAT"
                Dim MTH As New Ctrl012
                ' Comienza el tratamiento de errores localmente
                On Error Resume Next
                MTH.ShowDialog(Me)


                '---------------------------------------------------
                '               MAESTROS DE HORARIOS
                '---------------------------------------------------
            Case "MAV"
                ' This Case declares a local with the same name as the one in MAH. Only one Case
                ' runs per call, so the two never meet at run time.
                Dim MH As New Ctrl039
                ' Comienza el tratamiento de errores localmente
                On Error Resume Next
                MH.ShowDialog(Me)

                '---------------------------------------------------
                '               MAESTROS DE GRUPOS HORARIOS
                '---------------------------------------------------
            Case "MA8"
                Dim MA As New Ctrl065
                ' Comienza el tratamiento de errores localmente
                On Error Resume Next
                MA.ShowDialog(Me)
                ' Runs after the group-schedule dialog closes, so the column layout reflects any
                ' groups edited there.
                Configurar_Columnas()

                '---------------------------------------------------
                '               MAESTROS DE CALENDARIOS
                '---------------------------------------------------
#If FORMULARIOS_AUSENTES Then
            Case "MA9"
                Dim MCL As New Ctrl075
                ' Comienza el tratamiento de errores localmente
                On Error Resume Next
                MCL.ShowDialog(Me)
#End If


                '--------------------------------------------------
                '               MAESTROS DE INCIDENCIAS
                '--------------------------------------------------
#If FORMULARIOS_AUSENTES Then
            Case "MAX"
                Dim MIN As New Ctrl066
                ' Comienza el tratamiento de errores localmente
                On Error Resume Next
                MIN.ShowDialog(Me)
#End If


                '--------------------------------------------------
                '               MAESTROS DE ALARMAS
                '--------------------------------------------------
            Case "MAG"
                Dim MINC As New Ctrl023
                ' Comienza el tratamiento de errores localmente
                On Error Resume Next
                MINC.ShowDialog(Me)

                '-----------------------------------------------
                '               MAESTROS DE EQUIPOS
                '-----------------------------------------------
            Case "MAP"
                Dim CME As New Ctrl008
                ' Comienza el tratamiento de errores localmente
                On Error Resume Next
                CME.ShowDialog(Me)

                '---------------------------------------------------
                '               MAESTROS DE LOCALIZACIONES
                '---------------------------------------------------
            Case "MAL"
                Dim CML As New Ctrl026
                ' Comienza el tratamiento de errores localmente
                On Error Resume Next
                CML.ShowDialog(Me)

                ' Plans and free-access data are reloaded after the locations dialog closes, in
                ' this order, because that dialog can change what they read.
                Cargar_Planes()
                Leer_Planes_Y_Libre_Acceso()


                '--------------------------------------------------
                '               MAESTROS DE IMPRESORAS
                '--------------------------------------------------
            Case "MAZ"
                Dim CMISP As New Ctrl040
                ' Comienza el tratamiento de errores localmente
                On Error Resume Next
                CMISP.ShowDialog(Me)

                '------------------------------------------------------
                '               MAESTROS DE TARJETAS HID
                '------------------------------------------------------
#If FORMULARIOS_AUSENTES Then
            Case "MAY"
                Dim MIHID As New Ctrl042
                ' Comienza el tratamiento de errores localmente
                On Error Resume Next
                MIHID.ShowDialog(Me)
#End If

                '-----------------------------------------------------
                '               MANTENIMIENTO DE PLANES
                '-----------------------------------------------------
            Case "MAE"
                Dim MPL As New Ctrl068
                ' Comienza el tratamiento de errores localmente
                On Error Resume Next
                ' This dialog is shown without an owner, unlike most cases that pass Me. The same
                ' holds for MAR, MCI, MCE, MCM and the database utilities.
                MPL.ShowDialog()

                Cargar_Planes()
                Leer_Planes_Y_Libre_Acceso()


                '-----------------------------------------------------
                '               MANTENIMIENTO DE MESES
                '-----------------------------------------------------
            Case "MAQ"
                Dim MES As New Ctrl053
                ' Comienza el tratamiento de errores localmente
                On Error Resume Next
                MES.ShowDialog(Me)
                '-----------------------------------------------------
                '               MANTENIMIENTO DE DIAS ESPECIALES
                '-----------------------------------------------------
            Case "MAK"
                Dim DSPS As New Ctrl069
                ' Comienza el tratamiento de errores localmente
                On Error Resume Next
                DSPS.ShowDialog(Me)

                '-----------------------------------------------------
                '               MANTENIMIENTO DE PERIODOS DE DIAS ESPECIALES
                '-----------------------------------------------------
            Case "MAW"
                Dim DSPR As New Ctrl070
                ' Comienza el tratamiento de errores localmente
                On Error Resume Next
                DSPR.ShowDialog(Me)

                '------------------------------------------------------------------
                '               MANTENIMIENTO DE ACCESO A GRUPOS LIBRES
                '------------------------------------------------------------------
            Case "MAR"
                Dim AGL As New Ctrl024
                ' Comienza el tratamiento de errores localmente
                On Error Resume Next
                AGL.ShowDialog()

                '------------------------------------------------------------
                '               CONFIGURACION DE INDICES DE PERSONAL
                '------------------------------------------------------------
            Case "MCI"
                Dim MCIN As New Ctrl021
                ' Comienza el tratamiento de errores localmente
                On Error Resume Next
                ' The movements timer is stopped while the personnel-index dialog is open, so its
                ' refresh does not run against settings being changed. It is restarted only while
                ' SW_CONECTADO is true.
                MvtosTimer.Enabled = False
                MCIN.ShowDialog()
                If SW_CONECTADO Then
                    MvtosTimer.Enabled = True
                End If
                ' Plans are reloaded after the index configuration closes, because the plans
                ' depend on it.
                Cargar_Planes()
                Leer_Planes_Y_Libre_Acceso()

                '-----------------------------------------------------------
                '               CONFIGURACION DE CAMPOS EXTRAS
                '-----------------------------------------------------------
            Case "MCE"
                Dim MCEX As New Ctrl011
                ' Comienza el tratamiento de errores localmente
                On Error Resume Next
                ' Same pause and conditional restart of MvtosTimer as the MCI case, around the
                ' extra-fields dialog.
                MvtosTimer.Enabled = False
                MCEX.ShowDialog()
                If SW_CONECTADO Then
                    MvtosTimer.Enabled = True
                End If
                '-----------------------------------------------------------
                '               MANTENIMIENTO DE CAMPOS DE FICHA
                '-----------------------------------------------------------
            Case "MCM"
                Dim MCCF As New Ctrl077
                ' Comienza el tratamiento de errores localmente
                On Error Resume Next
                ' Same pause and conditional restart of MvtosTimer as the MCI case, around the
                ' record-fields dialog.
                MvtosTimer.Enabled = False
                MCCF.ShowDialog()
                If SW_CONECTADO Then
                    MvtosTimer.Enabled = True
                End If

                '-----------------------------------------------------
                '               TABLAS CONTROL DE MOVIMIENTOS
                '-----------------------------------------------------
            Case "MTS"
                Dim MTS As New Ctrl017
                ' Comienza el tratamiento de errores localmente
                On Error Resume Next
                MTS.ShowDialog(Me)

                '-----------------------------------------------------
                '               TABLAS DE MOVIMIENTOS
                '-----------------------------------------------------
            Case "MTR"
                Dim MTR As New Ctrl018
                ' Comienza el tratamiento de errores localmente
                On Error Resume Next
                ' Show is modeless, unlike the other cases. Lanzador carries on at once and turns
                ' TimerchkIp back on while this form is still open.
                MTR.Show(Me)


                '-------------------------------------------------------------
                '               VISUALIZACION DE MOVIMIENTOS
                '-------------------------------------------------------------
#If FORMULARIOS_AUSENTES Then
            Case "MTU"
                Dim MTU As New Ctrl019
                ' Comienza el tratamiento de errores localmente
                On Error Resume Next
                MTU.ShowDialog(Me)
#End If

                '-------------------------------------------------------------
                '               MANTENIMIENTO DE TARJETAS
                '-------------------------------------------------------------
            Case "MTM"
                Dim MTM As New Ctrl020
                ' Comienza el tratamiento de errores localmente
                On Error Resume Next
                MTM.ShowDialog(Me)

                '---------------------------------------------------------------
                '               TRABAJO PRESENCIAL
                '--------------------------------------------------------------
            Case "MTY"
                Dim TPR As New Ctrl048
                ' Comienza el tratamiento de errores localmente
                On Error Resume Next
                ' Ctrl048 serves both presence and absence work. Presencia_Ausencia must be set
                ' before ShowDialog because it is the only difference between this case and MTX.
                Presencia_Ausencia = "P"
                TPR.ShowDialog(Me)

                '---------------------------------------------------------------
                '               TRABAJO AUSENTE
                '--------------------------------------------------------------
            Case "MTX"
                Dim TAU As New Ctrl048
                ' Comienza el tratamiento de errores localmente
                On Error Resume Next
                ' "A" selects the absence mode of the same form that MTY opens with "P".
                Presencia_Ausencia = "A"
                TAU.ShowDialog(Me)

                '---------------------------------------------------------------
                '               CONFIGURACION DE INCIDENCIAS
                '--------------------------------------------------------------
#If FORMULARIOS_AUSENTES Then
            Case "MIU"
                Dim MIU As New Ctrl016
                ' Comienza el tratamiento de errores localmente
                On Error Resume Next
                MIU.ShowDialog(Me)
#End If

                '---------------------------------------------------------------
                '               CREACION DE INCIDENCIAS
                '--------------------------------------------------------------
            Case "MIC"
                Dim MINC As New Ctrl043
                ' Comienza el tratamiento de errores localmente
                On Error Resume Next
                MINC.ShowDialog(Me)

                '---------------------------------------------------------------
                '               FINALIZACION DE INCIDENCIAS
                '--------------------------------------------------------------
            Case "MIF"
                Dim MIFN As New Ctrl072
                ' Comienza el tratamiento de errores localmente
                On Error Resume Next
                MIFN.ShowDialog(Me)

                '---------------------------------------------------------------
                '               TOTALIZACION DE INCIDENCIAS
                '--------------------------------------------------------------
            Case "MIT"
                Dim MITO As New Ctrl015
                ' Comienza el tratamiento de errores localmente
                On Error Resume Next
                MITO.ShowDialog(Me)

                '---------------------------------------------------------------
                '               RECUENTO DE INCIDENCIAS
                '--------------------------------------------------------------
            Case "MIX"
                Dim MIXC As New Ctrl071
                ' Comienza el tratamiento de errores localmente
                On Error Resume Next
                MIXC.ShowDialog(Me)

                '---------------------------------------------------------------
                '               HORAS JUSTIFICADAS
                '--------------------------------------------------------------
            Case "MIH"
                Dim MIH As New Ctrl013
                ' Comienza el tratamiento de errores localmente
                On Error Resume Next
                MIH.ShowDialog(Me)

                '---------------------------------------------------------------
                '               PRORRATEO DE INCIDENCIAS
                '--------------------------------------------------------------
            Case "MIP"
                Dim MIPR As New Ctrl010
                ' Comienza el tratamiento de errores localmente
                On Error Resume Next
                MIPR.ShowDialog(Me)

                '-------------------------------------------------------------
                '               REVISION DE INCIDENCIAS
                '--------------------------------------------------------------
            Case "MIV"
                Dim MIVS As New Ctrl044
                ' Comienza el tratamiento de errores localmente
                On Error Resume Next
                MIVS.ShowDialog(Me)

                '---------------------------------------------------------------
                '              VISUALIZACION DE INCIDENCIAS
                '--------------------------------------------------------------
            Case "MIW"
                Dim MIWS As New Ctrl063
                ' Comienza el tratamiento de errores localmente
                On Error Resume Next
                MIWS.ShowDialog(Me)

                '-------------------------------------------------------------
                '               OTROS INFORMES DE INCIDENCIAS
                '--------------------------------------------------------------
#If FORMULARIOS_AUSENTES Then
            Case "MIZ"
                Dim MIZI As New Ctrl045
                ' Comienza el tratamiento de errores localmente
                On Error Resume Next
                MIZI.ShowDialog(Me)
#End If


                '------------------------------------------------------------
                '               INCIDENCIAS DE RELOJ
                '------------------------------------------------------------
#If FORMULARIOS_AUSENTES Then
            Case "MIQ"
                Dim MIR As New Ctrl057
                ' Comienza el tratamiento de errores localmente
                On Error Resume Next
                MIR.ShowDialog(Me)
#End If

                '-----------------------------------------------------------
                '               INCIDENCIAS SEGURIDAD
                '-----------------------------------------------------------
            Case "MIS"
                Dim MIS As New Ctrl078
                ' Comienza el tratamiento de errores localmente
                On Error Resume Next
                MIS.ShowDialog(Me)

                '--------------------------------------------------------------
                '               CONFIGURACION BOTONERA
                '--------------------------------------------------------------
#If FORMULARIOS_AUSENTES Then
            Case "MUI"
                Dim CONBOT As New Ctrl076
                ' Comienza el tratamiento de errores localmente
                On Error Resume Next
                CONBOT.ShowDialog()
#End If


                '-----------------------------------------------------------
                '               GENERAR ARCHIVOS BBDD
                '-----------------------------------------------------------
            Case "MUG"
                Dim UPAR As New Ctrl005
                ' Comienza el tratamiento de errores localmente
                On Error Resume Next
                ' Clears all 101 flags, so no stale value from an earlier call can re-expand a
                ' branch.
                For wcont = 0 To 100
                    wnexp(wcont) = ""
                Next wcont
                ' Only direct children of the first root node are recorded, marked "S" at their
                ' Index position.
                For Each wnod In Tvw1.Nodes(0).Nodes
                    If wnod.IsExpanded Then
                        wnexp(wnod.Index) = "S"
                    End If
                Next
                ' Stops every timer and hides the status squares and the eight buttons before the
                ' parameters dialog opens. The timers are restarted below only when connected.
                MvtosTimer.Enabled = False
                IconoConexion.Enabled = False
                TimerControlAcceso.Enabled = False
                TimerParpadeo.Enabled = False
                CuadroRojo.Visible = False
                CuadroVerde.Visible = False
                Button1.Visible = False
                Button2.Visible = False
                Button3.Visible = False
                Button4.Visible = False
                ButtonG1.Visible = False
                ButtonG2.Visible = False
                ButtonG3.Visible = False
                ButtonG4.Visible = False
                ' After the parameters dialog closes, parameters, translations, company and menu
                ' are reloaded in that order. Translation and menu then see the new parameter
                ' values.
                UPAR.ShowDialog()
                Cargar_Parametros()
                Traducir_Principal()
                Cargar_Empresa()
                Cargar_Menu()
                ' Re-expands branches by position rather than by identity. If the reloaded menu
                ' puts a different node at a given index, that node is expanded instead.
                For Each wnod In Tvw1.Nodes(0).Nodes
                    If wnexp(wnod.Index) = "S" Then
                        wnod.Expand()
                    End If
                Next
                ' The setting is in seconds and the timer takes milliseconds. For example, 30
                ' becomes 30000.
                MvtosTimer.Interval = SEGUNDOS_ACTUALIZACION_CENTRAL * 1000
                ' While connected, the connect button shows message 202 and all four timers
                ' restart. Otherwise it shows message 201 and the timers stay off.
                If SW_CONECTADO Then
                    btnConectar.Text = Mensaje("Ctrl032", 202) & "..."
                    MvtosTimer.Enabled = True
                    IconoConexion.Enabled = True
                    TimerControlAcceso.Enabled = True
                    TimerParpadeo.Enabled = True
                Else
                    btnConectar.Text = Mensaje("Ctrl032", 201) & "..."
                End If

                '------------------------------------------------------------
                '               RECONTRUIR BASE DE DATOS
                '------------------------------------------------------------
            Case "MUR"
                ' No On Error statement runs in this path, so an error in Crear_Bd or
                ' Añadir_Campos leaves Lanzador and goes to its caller. Crear_Bd runs before
                ' Añadir_Campos, and the work is bracketed by Reloj and Flecha on this form.
                Call Reloj(Me)
                Call Crear_Bd()
                Call Añadir_Campos()
                Call Flecha(Me)
                wmsg = MsgBox(Mensaje("Archivos", 1), MsgBoxStyle.Information, "")
                '------------------------------------------------------------
                '               REPARAR BASE DE DATOS
                '------------------------------------------------------------
            Case "MUC"
                ' Reparar has its own confirmation prompt and error handler.
                Call Reparar()
                '------------------------------------------------------------
                '               TRANSFORMADOR BASE DE DATOS
                '------------------------------------------------------------
            Case "MUU"
                Dim UTBD As New Ctrl004
                ' Comienza el tratamiento de errores localmente
                On Error Resume Next
                UTBD.ShowDialog()


                '--------------------------------------------------------------------
                '               TRANSFORMADOR BBDD AUDITORIA
                '---------------------------------------------------------------------------
            Case "MUF"
                Dim UTBA As New Ctrl041
                ' Comienza el tratamiento de errores localmente
                On Error Resume Next
                UTBA.ShowDialog()

                '--------------------------------------------------------------------------------
                '               ENVIAR UPDATE FTP
                '--------------------------------------------------------------------------------
#If FORMULARIOS_AUSENTES Then
            Case "MUJ"
                Dim UENF As New Ctrl054
                ' Comienza el tratamiento de errores localmente
                On Error Resume Next
                UENF.ShowDialog()
#End If

                '--------------------------------------------------------------------------------
                '               CONFIGURAR BBDD
                '--------------------------------------------------------------------------------
            Case "MUB"
                Dim UCONFBD As New Ctrl022
                ' Comienza el tratamiento de errores localmente
                On Error Resume Next
                UCONFBD.ShowDialog()

                '---------------------------------------------------------------------------------
                '               BORRAR REGISTROS BBDD
                '---------------------------------------------------------------------------------
            Case "MUD"
                Dim UBORRARBD As New Ctrl058
                ' Comienza el tratamiento de errores localmente
                On Error Resume Next
                UBORRARBD.ShowDialog()
                '-------------------------------------------------
                '     MODIFICAR BBDD
                '--------------------------------------------------
#If FORMULARIOS_AUSENTES Then
            Case "MUA"
                Dim UMODBD As New Ctrl025
                ' Comienza el tratamiento de errores localmente
                On Error Resume Next
                UMODBD.ShowDialog()
#End If
                '----------------------------------------------------------------
                '             RECONFIGURAR SERVICIO CREACION BBDD
                '----------------------------------------------------------------
            Case "MUS"
                Dim USERV As New Ctrl059
                ' Comienza el tratamiento de errores localmente
                On Error Resume Next
                USERV.ShowDialog()

                '-------------------------------------------------------------------------------
                '               INICIALIZAR BBDD
                '-------------------------------------------------------------------------------
            Case "MUZ"
                Dim INIBD As New Ctrl990
                ' Comienza el tratamiento de errores localmente
                On Error Resume Next
                INIBD.ShowDialog()

        End Select
        ' Reached after every handled code, including unknown ones. Under an active On Error
        ' Resume Next, a failure here is skipped.
        TimerchkIp.Enabled = True


    End Sub

    ''' <summary>
    ''' Compacts the database at BASE_DATOS in place, using a Jet engine object from the JRO
    ''' library. WTEXT records the last step reached, so the handler knows whether to restore the
    ''' file and which step to report.
    ''' </summary>
    Private Sub Reparar()
        Dim WTEXT As String
        Dim wjet As Object
        Dim clsid As Guid
        ' Comienza el tratamiento de errores localmente
        On Error GoTo Fallo


        ' The question defaults to the second button, so pressing Enter answers No and nothing is
        ' changed.
        If MsgBox(Mensaje(Name, 1), MsgBoxStyle.DefaultButton2 Or MsgBoxStyle.Question Or MsgBoxStyle.YesNo, Text) = MsgBoxResult.No Then
            Exit Sub
        End If
        ' Each WTEXT assignment marks the step that is about to run. The error message then
        ' reports the last marker set before the failure.
        WTEXT = "01"
        Call Reloj(Me)
        WTEXT = "02"
        '  Declare a class id.
        clsid = New Guid("DE88C160-FF2C-11D1-BB6F-00C04FAE22DA")

        ' Create the DBEngine object through its ProgId, JRO.JetEngine, the class of this id.
        wjet = CreateObject("JRO.JetEngine")

        WTEXT = "03"
        ' The first copy is named from the current time as month, day, hours, minutes and seconds
        ' plus ".mdb". Each run therefore leaves its own copy unless two runs fall within the same
        ' second.
        FileCopy(BASE_DATOS, Directorio_Trabajo & Format(Now, "MMddHHmmss") & ".mdb")
        WTEXT = "04"
        ' This fixed-name copy is overwritten on every run. It serves both as the compaction
        ' source and as the restore source in the handler.
        FileCopy(BASE_DATOS, Directorio_Trabajo & "DatsysNet.Bak")
        WTEXT = "05"
        ' From here until CompactDatabase succeeds, no live database exists at BASE_DATOS. If
        ' compaction fails, the handler below copies DatsysNet.Bak back to BASE_DATOS.
        Kill(BASE_DATOS)
        WTEXT = "07"
        ' Reads the backup and writes a new compacted database at the original path. Engine Type 5
        ' selects the Jet 4.0 file format.
        wjet.CompactDatabase("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Directorio_Trabajo & "DatsysNet.Bak", "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & BASE_DATOS & ";Jet OLEDB:Engine Type=5")
        WTEXT = "08"
        Call Flecha(Me)
        WTEXT = "09"
        MsgBox(Mensaje(Name, 3), MsgBoxStyle.Information, Text)
        WTEXT = "10"
        Exit Sub
' Flecha runs first, undoing the earlier Reloj call however far the repair got.
Fallo:
        Call Flecha(Me)
        ' The backup is copied back only when the failure happened during compaction, marker "07".
        ' That is the only step at which the original file has already been deleted.
        If WTEXT = "07" Then FileCopy(Directorio_Trabajo & "DatsysNet.Bak", BASE_DATOS)
        ' Error 55 gets a general message of its own. Every other error is shown with the step
        ' marker, for example "Process: 04" when the fixed-name copy failed.
        If Err.Number = 55 Then
            MsgBox(Mensaje("General", 200), MsgBoxStyle.Exclamation)
        Else
            Call Visualizar_Error("Error repairing BD. Process: " & WTEXT)
        End If
    End Sub


    ''' <summary>
    ''' Forwards a click on the label to the exit picture's handler, so both act the same way.
    ''' </summary>
    Private Sub Label16_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Label16.MouseDown
        ' Mouse buttons are flag values. Dividing by &H100000 maps Left (&H100000) to 1 and Right
        ' (&H200000) to 2, and the multiplication below restores the flag.
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim X As Single = eventArgs.X
        Dim Y As Single = eventArgs.Y
        ' The rebuilt event has zero clicks and zero wheel delta. Only the button and position are
        ' passed on.
        picSalir_MouseDown(picSalir, New System.Windows.Forms.MouseEventArgs(Button * &H100000, 0, X, Y, 0))
    End Sub

    Private Sub picSalir_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles picSalir.MouseDown
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim X As Single = eventArgs.X
        Dim Y As Single = eventArgs.Y
        ' When the form's Tag is "EXE", an exit click only activates this form. Otherwise it runs
        ' the same code as the Exit menu item.
        If Me.Tag = "EXE" Then
            Activate()
        Else
            mnuSalir_Click(mnuSalir, New System.EventArgs())
        End If

    End Sub

    Private Sub Label15_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Label15.MouseDown
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim X As Single = eventArgs.X
        Dim Y As Single = eventArgs.Y
        picture4_MouseDown(Picture4, New System.Windows.Forms.MouseEventArgs(Button * &H100000, 0, X, Y, 0))
    End Sub

    ''' <summary>
    ''' Opens the PDF manual for the current language: 1 is English, 2 is French, 3 is Spanish. Any
    ''' other value leaves the name empty and opens nothing.
    ''' </summary>
    Private Sub picture4_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Picture4.MouseDown

        Dim nfichero As String
        nfichero = ""
        If PARAMETRO_IDIOMA = 1 Then nfichero = "LOG-EV1_EN.pdf"
        If PARAMETRO_IDIOMA = 2 Then nfichero = "LOG-EV1_FR.pdf"
        If PARAMETRO_IDIOMA = 3 Then nfichero = "LOG-EV1_ES.pdf"
        If nfichero <> "" Then
            ' The file name has no folder, so it is resolved against the process's current
            ' directory when the process starts.
            With New Process
                .StartInfo.FileName = nfichero
                .Start()
            End With
        End If
    End Sub
    ''' <summary>
    ''' Copies the colours, line style and border style of the ModeloGrid control into the Grid_*
    ''' variables. Code outside this method then reads the appearance from those variables rather
    ''' than from the control.
    ''' </summary>
    Private Sub Cargar_Colores_Grid()


        Grid_AlternatingBackColor = ModeloGrid.AlternatingBackColor
        Grid_AlternatingBackColor = ModeloGrid.AlternatingBackColor
        Grid_BackColor = ModeloGrid.BackColor
        Grid_ForeColor = ModeloGrid.ForeColor
        Grid_GridLineColor = ModeloGrid.GridLineColor
        Grid_GridLineStyle = ModeloGrid.GridLineStyle
        Grid_HeaderBackColor = ModeloGrid.HeaderBackColor
        Grid_HeaderForeColor = ModeloGrid.HeaderForeColor
        Grid_SelectionBackColor = ModeloGrid.SelectionBackColor
        Grid_SelectionForeColor = ModeloGrid.SelectionForeColor
        Grid_BorderStyle = ModeloGrid.BorderStyle
        Grid_BackGroundColor = ModeloGrid.BackgroundColor


    End Sub

    ''' <summary>
    ''' Passes a fixed web address to Process.Start, which opens it with the system's default
    ''' handler for that scheme.
    ''' </summary>
    Private Sub lnkWeb_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        Process.Start("http://www.vendor.example")
    End Sub

    ''' <summary>
    ''' Passes a mailto address to Process.Start, so the default mail client opens with that
    ''' recipient filled in.
    ''' </summary>
    Private Sub lnkCorreo_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        System.Diagnostics.Process.Start("mailto:info@vendor.example")
    End Sub


End Class
