Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Threading
Imports System.Drawing.Drawing2D
Imports Microsoft.Win32
Imports System.Runtime.InteropServices
Imports Microsoft.VisualBasic.PowerPacks
Imports System.Drawing.Printing
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.Math
Imports WinUSBDeviceLib

Partial Friend Class Ctrl001
    Inherits System.Windows.Forms.Form
#Region "Código generado por el Diseñador de Windows Forms "
    ''' <summary>
    ''' Returns one shared form, creating a new one whenever the stored instance is Nothing or
    ''' disposed. m_InitializingDefInstance is True only while that constructor runs.
    ''' </summary>
    Public Shared Property DefInstance() As Ctrl001
        Get
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New Ctrl001()
                m_InitializingDefInstance = False
            End If
            DefInstance = m_vb6FormDefInstance
        End Get
        Set(ByVal Value As Ctrl001)
            m_vb6FormDefInstance = Value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Timers stop first so no tick runs while the connections below are being closed. On Error
    ''' Resume Next lets every later step run even if one fails, such as a client that never opened.
    ''' </summary>
    Private Sub Ctrl001_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        On Error Resume Next
        MvtosTimer.Enabled = False
        TimerchkIp.Enabled = False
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


        Dim Pr As Process
        ' Ends every running process named LOG-EV1Pop before the connections close.
        For Each Pr In Process.GetProcessesByName("LOG-EV1Pop")
            Pr.Kill()
            Pr.Close()
            Pr.Dispose()
        Next Pr

        tcpClient01.Close()
        tcpClient02.Close()
        tcpClient03.Close()
        tcpClient04.Close()
        tcpClient05.Close()
        tcpClient06.Close()
        tcpClient07.Close()
        tcpClient08.Close()
        tcpClient09.Close()
        tcpClient10.Close()
        tcpClient11.Close()
        tcpClient12.Close()
        tcpClient13.Close()
        tcpClient14.Close()
        tcpClient15.Close()
        tcpClient16.Close()


        ' The exit movement is recorded before the company texts are saved and the temporary files
        ' are removed.
        Grabar_Movimiento(Usuario_Aplicacion)

        ' ACTUALIZACION DE LOS TEXTOS A TRADUCIR DE LA EMPRESA
        Grabar_Texto_Empresa()
        ' Deletes every file in the Temp folder; if there are none, the error is skipped.
        Kill(UNIDAD_WINDOWS & ":\LANRAREX\Temp\*.*")
    End Sub
    ''' <summary>
    ''' Each assignment replaces the previous one, so only the last value, "Ver. 10.31", stays on
    ''' screen.
    ''' </summary>
    Private Sub Traducir_Principal()
        Versiones.Text = "Ver. 10.1" 'PARA NO PERDER LAS TRADUCCIONES EN ESTE TEXTO
        Versiones.Text = "Ver. 10.2" 'PARA NO PERDER LAS TRADUCCIONES EN ESTE TEXTO
        Versiones.Text = "Ver. 10.3" 'PARA NO PERDER LAS TRADUCCIONES EN ESTE TEXTO
        Versiones.Text = "Ver. 10.31" 'PARA NO PERDER LAS TRADUCCIONES EN ESTE TEXTO
        Versiones.Text = "Ver. 10.4" 'PARA NO PERDER LAS TRADUCCIONES EN ESTE TEXTO
        Versiones.Text = "Ver. 10.5" 'PARA NO PERDER LAS TRADUCCIONES EN ESTE TEXTO
        Versiones.Text = "Ver. 10.6" 'PARA NO PERDER LAS TRADUCCIONES EN ESTE TEXTO
        Versiones.Text = "Ver. 10.7" 'PARA NO PERDER LAS TRADUCCIONES EN ESTE TEXTO
        Versiones.Text = "Ver. 10.8" 'PARA NO PERDER LAS TRADUCCIONES EN ESTE TEXTO
        Versiones.Text = "Ver. 10.9" 'PARA NO PERDER LAS TRADUCCIONES EN ESTE TEXTO
        Versiones.Text = "Ver. 10.10" 'PARA NO PERDER LAS TRADUCCIONES EN ESTE TEXTO
        Versiones.Text = "Ver. 10.11" 'PARA NO PERDER LAS TRADUCCIONES EN ESTE TEXTO
        Versiones.Text = "Ver. 10.12" 'PARA NO PERDER LAS TRADUCCIONES EN ESTE TEXTO
        Versiones.Text = "Ver. 10.20" 'PARA NO PERDER LAS TRADUCCIONES EN ESTE TEXTO
        Versiones.Text = "Ver. 10.13" 'PARA NO PERDER LAS TRADUCCIONES EN ESTE TEXTO
        Versiones.Text = "Ver. 10.21" 'PARA NO PERDER LAS TRADUCCIONES EN ESTE TEXTO
        Versiones.Text = "Ver. 10.14" 'PARA NO PERDER LAS TRADUCCIONES EN ESTE TEXTO
        Versiones.Text = "Ver. 10.22" 'PARA NO PERDER LAS TRADUCCIONES EN ESTE TEXTO
        Versiones.Text = "Ver. 10.15" 'PARA NO PERDER LAS TRADUCCIONES EN ESTE TEXTO
        Versiones.Text = "Ver. 10.23" 'PARA NO PERDER LAS TRADUCCIONES EN ESTE TEXTO
        Versiones.Text = "Ver. 10.151" 'PARA NO PERDER LAS TRADUCCIONES EN ESTE TEXTO
        Versiones.Text = "Ver. 10.231" 'PARA NO PERDER LAS TRADUCCIONES EN ESTE TEXTO
        Versiones.Text = "Ver. 10.152" 'PARA NO PERDER LAS TRADUCCIONES EN ESTE TEXTO
        Versiones.Text = "Ver. 10.232" 'PARA NO PERDER LAS TRADUCCIONES EN ESTE TEXTO
        Versiones.Text = "Ver. 10.30" 'PARA NO PERDER LAS TRADUCCIONES EN ESTE TEXTO
        Versiones.Text = "Ver. 10.30" 'PARA NO PERDER LAS TRADUCCIONES EN ESTE TEXTO

        Versiones.Text = "Ver. 10.30b" 'PARA NO PERDER LAS TRADUCCIONES EN ESTE TEXTO

        Versiones.Text = "Ver. 10.31" 'PARA NO PERDER LAS TRADUCCIONES EN ESTE TEXTO

        Text = Cargar_Idioma("Ctrl001", "Ctrl001")

        Label15.Text = Cargar_Idioma("Ctrl001", "MYY")
        Label16.Text = Cargar_Idioma("Ctrl001", "MAS")
        Label1.Text = Cargar_Idioma("Ctrl047", "Label1")

        sts1.Panels(1).Text = Usuario_Aplicacion & " - " & Mensaje("Ctrl001", 200) & " " & Nivel_Usuario
        ' A user name starting with "M1", "M2" or "M3" replaces the status text with its own
        ' message plus up to 15 characters after the prefix. For example, "M2ABC" shows message
        ' 203 followed by "ABC".
        If Mid(Usuario_Aplicacion, 1, 2) = "M1" Then sts1.Panels(1).Text = Mensaje("Ctrl001", 202) & " " & Mid(Usuario_Aplicacion, 3, 15)
        If Mid(Usuario_Aplicacion, 1, 2) = "M2" Then sts1.Panels(1).Text = Mensaje("Ctrl001", 203) & " " & Mid(Usuario_Aplicacion, 3, 15)
        If Mid(Usuario_Aplicacion, 1, 2) = "M3" Then sts1.Panels(1).Text = Mensaje("Ctrl001", 204) & " " & Mid(Usuario_Aplicacion, 3, 15)
        M1.Text = Mensaje(Name, 505)
        M2.Text = Mensaje(Name, 507)
        M3.Text = Mensaje(Name, 506)

        Plan1.Text = Cargar_Idioma("Ctrl068", "label1")
        Plan2.Text = Cargar_Idioma("Ctrl068", "label2")
        Plan3.Text = Cargar_Idioma("Ctrl068", "label3")
        Plan4.Text = Cargar_Idioma("Ctrl068", "label4")

        lblTitPlanes.Text = Mensaje(Name, 508)
        lblTitEstado.Text = Mensaje(Name, 509)

        Configurar_Columnas()

    End Sub
    Private Sub Pedir_Licencia()
        Dim frm50 As New Ctrl995

        On Error Resume Next

        frm50.ShowDialog(Me)

    End Sub
    ''' <summary>
    ''' With command-line arguments this runs an unattended export or import and ends the process.
    ''' Without them it prepares folders, logs in and shows the menu.
    ''' </summary>
    Private Sub Ctrl001_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        If Trim(Command()) = "" Then
            WindowState = FormWindowState.Maximized
        End If
        Reloj(Me)
        PicLibreAcceso.Image = PictureVacio.Image
        lblLicencia.Text = ""
        lblExpbloques.Text = ""
        DataGrid1.Visible = False
        Panel2.Visible = False
        Panel3.Visible = False
        lblTitPlanes.Visible = False
        lblTitEstado.Visible = False
        lblEmpresa.Text = ""
        Sw_Expandiendo = False
        Sw_No_Mostrar_Popup = False
        xID_DESCONOCIDO = ""
        xULTIMA_MATRICULA = ""
        UID_General = ""
        Sw_Grabador_Sincronizado = False
        Ruta_App = ""
        Ruta_App = System.Windows.Forms.Application.StartupPath
        NotifyIconIm.Visible = False
        NotifyIconEx.Visible = False
        Sw_Cuadro_Rojo_Parpadeando = False
        Sw_Cuadro_Verde_Parpadeando = False
        Sw_Button1_Parpadeando = False
        Sw_Button2_Parpadeando = False
        Sw_Button3_Parpadeando = False
        Sw_Button4_Parpadeando = False
        CuadroRojo.Visible = False
        CuadroVerde.Visible = False
        ' Each ButtonG label takes its Button's Left, so whichever of the pair is visible appears
        ' at the same horizontal position.
        ButtonG1.Left = Button1.Left
        ButtonG2.Left = Button2.Left
        ButtonG3.Left = Button3.Left
        ButtonG4.Left = Button4.Left
        Button1.Visible = False
        Button2.Visible = False
        Button3.Visible = False
        Button4.Visible = False
        ButtonG1.Visible = False
        ButtonG2.Visible = False
        ButtonG3.Visible = False
        ButtonG4.Visible = False
        Parpadeo_ON = False
        Anterior_Tick_Dyndns = 0
        Anterior_IP_Dyndns = ""
        ' Ruta_App is reassigned to the current directory, replacing the startup path set above.
        ' The INI lookups below use this value.
        Ruta_App = CurDir()
        IMPOREXPOR_AUTOMATICA = False
        TIPO_IMPOREXPOR_AUTOMATICA = ""
        COD_IMPOREXPOR_AUTOMATICA = ""
        Sw_Bloqueo_IP = False
        Sw_Inicio = False
        TextBox1.Visible = False
        Label1.Visible = False
        mnutvw1.Visible = False
        Tvw1.Left = 4
        Usuario = ""
        ' The database of the default installation, which Ctrl046 names DatsysNet.mdb.
        BASE_DATOS = "DatsysNet.mdb"

        Iniciar_BD()
        Crear_Bd()
        Cargar_Colores_Grid()
        Cargar_Parametros()
        Traducir_Principal()

        If Trim(Command()) <> "" Then
            Me.WindowState = FormWindowState.Minimized
            Me.Hide()
            Me.ShowInTaskbar = False

            IMPOREXPOR_AUTOMATICA = True
            ' The first character selects the mode: "E" exports and "I" imports. The text up to a
            ' "-" is the company code, and the text after it is the site code. For example,
            ' "EABC-7" gives type "E", code "ABC" and database "Jalnotor+Data_7\DatsysNet.mdb".
            TIPO_IMPOREXPOR_AUTOMATICA = Mid(Command(), 1, 1)
            If Len(Command()) > 1 Then
                COD_IMPOREXPOR_AUTOMATICA = Mid(Command(), 2, Len(Command()))
                If InStr(Command(), "-") > 0 Then
                    COD_IMPOREXPOR_AUTOMATICA = Mid(Command(), 2, InStr(Command(), "-") - 2)
                End If
            End If

            ' Without a company code the unattended run cannot be checked, so the program ends.
            If Trim(COD_IMPOREXPOR_AUTOMATICA) = "" Then
                MsgBox(Mensaje("USB", 5), MsgBoxStyle.Question, "Log-Ev1")
                End
            End If

            Dim Codigo_Site As String = ""

            If InStr(Command(), "-") > 0 Then
                Codigo_Site = Mid(Command(), InStr(Command(), "-") + 1, Len(Command()))
                BASE_DATOS = "Jalnotor+Data_" & Codigo_Site & "\DatsysNet.mdb"

                Dim Longitud As Double
                Longitud = 0
                On Error Resume Next
                ' FileLen raises an error for a missing file, and Resume Next skips it, leaving
                ' Longitud at 0. A missing file and an empty file both end the run. Errors stay
                ' ignored for the rest of this routine. (Mono's FileLen doesn't map the backslash.)
                Longitud = FileLen(Replace(BASE_DATOS, "\", IO.Path.DirectorySeparatorChar))

                If Longitud = 0 Then
                    MsgBox(Mensaje("Upgrade40", 4), MsgBoxStyle.Question, "Log-Ev1")
                    End
                End If

                ' The database is initialised again so the steps below work on the site's database
                ' instead of the default one.
                Iniciar_BD()

                Crear_Bd()
                Cargar_Parametros()
                Traducir_Principal()
            End If

            Dim xCnn As New OleDb.OleDbConnection(CONEXIONMDB)
            Dim xDa As New OleDb.OleDbDataAdapter
            Dim xDs As New DataSet
            Dim Codigo_Emp As String = ""
            Dim x_SQL As String

            xCnn.Open()

            x_SQL = "Select * from FSites order by xSite"

            xDa = New OleDb.OleDbDataAdapter(x_SQL, xCnn)
            xDs.Clear()
            xDa.SelectCommand.CommandText = x_SQL
            xDa.Fill(xDs)


            ' The company code comes from the first FSites row ordered by xSite. With no rows it
            ' stays empty, fails the comparison below, and the program ends.
            If xDs.Tables(0).Rows.Count <> 0 Then

                Codigo_Emp = Trim(Validar(xDs.Tables(0).Rows(0)("xCodS")))

            End If

            If Codigo_Emp <> COD_IMPOREXPOR_AUTOMATICA Then
                MsgBox(Mensaje("USB", 22), MsgBoxStyle.Critical, "Log-Ev1")
                End
            End If

            SW_CONECTADO = False

            Iniciar_Parpadeos()

            lblExpbloques.Text = ""

            Configurar_Columnas()

            btnConectar.Text = Mensaje("Ctrl032", 201) & "..."
            sts1.Panels(0).Text = ""
            sts1.Panels(4).Icon = sts2.Panels(0).Icon
            'UPGRADE_WARNING: (1068) Defecto de Propiedad Timer.Enabled se actualizó a System.Windows.Forms.Timer.Enabled. Haga clic aquí para más información: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
            MvtosTimer.Enabled = False
            'UPGRADE_WARNING: (1068) Defecto de Propiedad Timer.Enabled se actualizó a System.Windows.Forms.Timer.Enabled. Haga clic aquí para más información: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
            TimerControlAcceso.Enabled = False
            'UPGRADE_WARNING: (1068) Defecto de Propiedad Timer.Interval se actualizó a System.Windows.Forms.Timer.Interval. Haga clic aquí para más información: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
            TimerControlAcceso.Interval = SEGUNDOS_REFRESCO_ACCESO
            Sw_Icono = 0

            ' Connects before the export or import starts.
            btnConectar_Click(eventSender, eventArgs)


            If TIPO_IMPOREXPOR_AUTOMATICA = "E" Then

                NotifyIconEx.Text = ""
                NotifyIconEx.Visible = True

                Dim frm9 As New Ctrl011

                On Error Resume Next

                ' Accept is triggered before the dialog is shown, so the operation starts without
                ' operator input.
                frm9.btnAceptar_Click(eventSender, eventArgs)

                frm9.ShowDialog(Me)

                NotifyIconEx.Visible = False

            End If

            If TIPO_IMPOREXPOR_AUTOMATICA = "I" Then

                NotifyIconIm.Text = ""
                NotifyIconIm.Visible = True

                Dim frm9 As New Ctrl021

                On Error Resume Next

                frm9.btnAceptar_Click(eventSender, eventArgs)

                frm9.ShowDialog(Me)

                NotifyIconIm.Visible = False

                Dim lRow As Integer
                ' After an import, movements are read for each grid row whose second column is not
                ' blank, using the first column as the identifier.
                For lRow = 0 To DataGrid1.RowCount - 1

                    If Trim(Validar(DataGrid1(1, lRow).Value)) <> "" Then
                        Leer_Movimientos("CENTRAL", Valor(Validar(DataGrid1(0, lRow).Value)))
                    End If

                Next lRow
            End If


            End
        End If

        Dim p As String

        ' The drive letter comes from the first character of windir. When windir is empty, C is
        ' used.
        p = System.Environment.GetEnvironmentVariable("windir")

        UNIDAD_WINDOWS = ""
        If Trim(p) <> "" Then
            UNIDAD_WINDOWS = Mid(p, 1, 1)
        End If

        If Trim(UNIDAD_WINDOWS) = "" Then
            UNIDAD_WINDOWS = "C"
        End If

        ' Errors are ignored here so folders that already exist, or files that are already gone,
        ' do not stop startup. The Kill calls remove leftover .Jalnotor files and trace logs
        ' relative to the current directory.
        On Error Resume Next

        MkDir(UNIDAD_WINDOWS & ":\SVisor")
        MkDir(UNIDAD_WINDOWS & ":\LANRAREX")
        MkDir(UNIDAD_WINDOWS & ":\LANRAREX\Temp")
        MkDir("Log")
        MkDir("Mvtos")
        Kill(".\Mvtos\*.Jalnotor")
        Kill(".\Traza_Log*.*")


        ' From here any error sends control to err_acceso, which shows the error and ends the
        ' program.
        On Error GoTo err_acceso

        ' The site record is created before login and again at 460, after the database and
        ' parameters are ready.
        Crear_Registro_Sitio()


        Dim frm66 As New Ctrl046
        frm66.ShowDialog()

        ' A failed or cancelled login ends the process at once.
        If LoginSucceeded = False Then
            End
        End If

        Cargar_GMT()

        ' The order matters: parameters are reloaded after the default records are created, and
        ' timetables come after the site record exists.
        Crear_Bd()
        Crear_Usuario_Defecto()
        Cargar_Parametros()
        Crear_Registro_Sitio()
        Crear_Registros_Defecto()
        Cargar_Parametros()
        Crear_Sitio_Horarios()

        Cargar_Empresa()

        Traducir_Principal()

        Convertir_Visitas()

        Crear_Campos()
        SW_CONECTADO = False

        Iniciar_Parpadeos()

        lblExpbloques.Text = ""

        Configurar_Columnas()

        btnConectar.Text = Mensaje("Ctrl032", 201) & "..."
        sts1.Panels(0).Text = ""
        sts1.Panels(4).Icon = sts2.Panels(0).Icon
        'UPGRADE_WARNING: (1068) Defecto de Propiedad Timer.Enabled se actualizó a System.Windows.Forms.Timer.Enabled. Haga clic aquí para más información: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
        MvtosTimer.Enabled = False
        'UPGRADE_WARNING: (1068) Defecto de Propiedad Timer.Enabled se actualizó a System.Windows.Forms.Timer.Enabled. Haga clic aquí para más información: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
        TimerControlAcceso.Enabled = False
        'UPGRADE_WARNING: (1068) Defecto de Propiedad Timer.Interval se actualizó a System.Windows.Forms.Timer.Interval. Haga clic aquí para más información: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
        TimerControlAcceso.Interval = SEGUNDOS_REFRESCO_ACCESO
        'UPGRADE_WARNING: (1068) Defecto de Propiedad Timer.Enabled se actualizó a System.Windows.Forms.Timer.Enabled. Haga clic aquí para más información: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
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

        Sw_Icono = 0
        Usuario = ""

        ' The main form stays disabled while the second login dialog is open, and the login result
        ' is checked again afterwards.
        Me.Enabled = False

        Dim frm As New Ctrl002
        frm.ShowDialog(Me)

        Me.Enabled = True

        If LoginSucceeded = False Then
            End
        End If

        sts1.Panels(1).Text = Usuario_Aplicacion & " - " & Mensaje("Ctrl001", 200) & " " & Nivel_Usuario
        If Mid(Usuario_Aplicacion, 1, 2) = "M1" Then sts1.Panels(1).Text = Mensaje("Ctrl001", 202) & " " & Mid(Usuario_Aplicacion, 3, 15)
        If Mid(Usuario_Aplicacion, 1, 2) = "M2" Then sts1.Panels(1).Text = Mensaje("Ctrl001", 203) & " " & Mid(Usuario_Aplicacion, 3, 15)
        If Mid(Usuario_Aplicacion, 1, 2) = "M3" Then sts1.Panels(1).Text = Mensaje("Ctrl001", 204) & " " & Mid(Usuario_Aplicacion, 3, 15)

        ' Errors are raised normally from this point on.
        On Error GoTo 0

        ' Level 0 users also see TextBox1 and Label1.
        If Valor(Nivel_Usuario) = 0 Then
            TextBox1.Visible = True
            Label1.Visible = True
        End If

        Cargar_Menu()

        Fecha_Inicio = Now()
        Fecha_Fin = Now()

        Grabar_Movimiento(Usuario_Aplicacion)

        ' A setting of 0 becomes 10 seconds. The interval is in milliseconds, so 10 gives 10000.
        If SEGUNDOS_ACTUALIZACION_CENTRAL = 0 Then SEGUNDOS_ACTUALIZACION_CENTRAL = 10
        'UPGRADE_WARNING: (1068) Defecto de Propiedad Timer.Interval se actualizó a System.Windows.Forms.Timer.Interval. Haga clic aquí para más información: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
        MvtosTimer.Interval = CInt(SEGUNDOS_ACTUALIZACION_CENTRAL * 1000) 'Cada 10 seg se actualiza la central.
        'UPGRADE_WARNING: (1068) Defecto de Propiedad Timer.Enabled se actualizó a System.Windows.Forms.Timer.Enabled. Haga clic aquí para más información: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
        MvtosTimer.Enabled = False
        'UPGRADE_WARNING: (1068) Defecto de Propiedad Timer.Enabled se actualizó a System.Windows.Forms.Timer.Enabled. Haga clic aquí para más información: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
        TimerControlAcceso.Enabled = False
        'UPGRADE_WARNING: (1068) Defecto de Propiedad Timer.Enabled se actualizó a System.Windows.Forms.Timer.Enabled. Haga clic aquí para más información: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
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

        Sw_Inicio = True
        m_pct = 0.25

        ' Places frm1 to the right of the tree, 3 pixels past its width, inset 1 pixel at the top
        ' and bottom.
        With frm1
            .Top = Tvw1.Top + 1
            .Height = Tvw1.Height - 2
            .Left = Tvw1.Width + 3
        End With

        Dim Fuente_Limpia As System.Drawing.Font
        Dim Fuente_Sucia As System.Drawing.Font
        ' The font comes from the user's INI section. Each style flag is "True" or "False": CBool
        ' then CInt gives -1 or 0, and Abs turns that into 1 or 0, which switches Bold and Italic
        ' on or off. For example, bold "True" with italic "False" gives Bold only.
        Fuente_Sucia = New System.Drawing.Font(LorviVel.LeeINI(LorviVel.Ruta_App & "\Jalnotor+Net.ini", LorviVel.Usuario, "MPFontName", "Tahoma"), LorviVel.Valor(LorviVel.LeeINI(LorviVel.Ruta_App & "\Jalnotor+Net.ini", LorviVel.Usuario, "MPFontSize", "8")), FontStyle.Bold * System.Math.Abs(CInt(CBool(LorviVel.LeeINI(LorviVel.Ruta_App & "\Jalnotor+Net.ini", LorviVel.Usuario, "MPFontBold", "False")))) Or FontStyle.Italic * System.Math.Abs(CInt(CBool(LorviVel.LeeINI(LorviVel.Ruta_App & "\Jalnotor+Net.ini", LorviVel.Usuario, "MPFontItalic", "False")))), GraphicsUnit.Point)
        Tvw1.Font = Fuente_Sucia
        Fuente_Limpia = New System.Drawing.Font(LorviVel.LeeINI(LorviVel.Ruta_App & "\Jalnotor+Net.ini", LorviVel.Usuario, "MFFontName", "Tahoma"), LorviVel.Valor(LorviVel.LeeINI(LorviVel.Ruta_App & "\Jalnotor+Net.ini", LorviVel.Usuario, "MFFontSize", "8")), FontStyle.Bold * System.Math.Abs(CInt(CBool(LorviVel.LeeINI(LorviVel.Ruta_App & "\Jalnotor+Net.ini", LorviVel.Usuario, "MFFontBold", "False")))) Or FontStyle.Italic * System.Math.Abs(CInt(CBool(LorviVel.LeeINI(LorviVel.Ruta_App & "\Jalnotor+Net.ini", LorviVel.Usuario, "MFFontItalic", "False")))), GraphicsUnit.Point)

        ' A nonzero numeric INI value gives -1, which is CInt(True); zero gives 0.
        Apagado = CInt(LorviVel.Valor(LorviVel.LeeINI(LorviVel.Ruta_App & "\Jalnotor+Net.ini", LorviVel.Usuario, "Apagado", "False")) <> 0)

        Configurar_Columnas()

        Borrado_Automatico_Datos()

        ' Carga un popus al entrar en el programa
        Cargar_PopUp()

        Exit Sub

err_acceso:
        MsgBox(Err.Description, MsgBoxStyle.Critical, "Log-Ev1")
        End
    End Sub
    ''' <summary>
    ''' The cancel flag is read and written back unchanged, so this handler never blocks closing.
    ''' </summary>
    Private Sub Ctrl001_Closing(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim Cancel As Short = eventArgs.Cancel
        Dim strResp As String
        strResp = "¿Está seguro de salir de la aplicación?"
        Do
            Err.Clear()
        Loop While Err.Number <> 0
        eventArgs.Cancel = Cancel

    End Sub
    ''' <summary>
    ''' Opening the exit menu closes the form straight away, with no confirmation.
    ''' </summary>
    Public Sub mnuSalir_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuSalir.Popup
        mnuSalir_Click(eventSender, eventArgs)
    End Sub

    Public Sub mnuSalir_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuSalir.Click
        Me.Close()
    End Sub

    Private Sub Cargar_Menu()

        Crea_Menu(0, Usuario, Tvw1)

        ' Menu width comes from the user's INI section, defaulting to 300.
        Tvw1.Width = LeeINI(Ruta_App & "\Jalnotor+Net.ini", Usuario, "ANCHOMENU", "300")

        Exit Sub
    End Sub
End Class
