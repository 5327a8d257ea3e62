' Shows a tree of controllers (centrals), their zones, doors, relays, inputs and cameras, read
' from the FSites and FDoor tables, and lets the operator pulse, latch or release relays, rename
' items and open live camera views. Cargar_Arbol writes each node's central, zone, door, item type
' and index into fixed character positions of the node name. Every menu, mouse and refresh handler
' reads those same positions back, so that naming scheme is the contract between them.
' TimerStsReles polls each central through Leer_Estado_Reles and Leer_Estado_Entradas, recolours
' relay and input nodes, and lists the relay slots reported for the current central in DataGrid1.
' Handlers set SwOcupado while they work, and the poll skips its turn while it is set.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Data.OleDb
Imports Excel = Microsoft.Office.Interop.Excel

Friend Class Ctrl069
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Backing store for DefInstance, built again on the next access once the form has been
    ''' disposed.
    ''' </summary>
    Private Shared m_vb6FormDefInstance As Ctrl069
    ''' <summary>
    ''' True only while DefInstance is constructing a new form.
    ''' </summary>
    Private Shared m_InitializingDefInstance As Boolean
    ''' <summary>
    ''' Shared connection that Load, Cargar_Arbol and Grabar_Leyenda open and close around each use;
    ''' the poll and the camera lookup open their own local connections instead.
    ''' </summary>
    Dim Db As OleDbConnection = New OleDbConnection(CONEXIONMDB)
    Dim Da As OleDbDataAdapter = New OleDbDataAdapter()
    Dim DaV As OleDbDataAdapter = New OleDbDataAdapter()
    Dim FZones As New DataSet
    Dim FSites As New DataSet
    Dim FRelOut As New DataSet
    ''' <summary>
    ''' Holds the doors of one zone at a time while Cargar_Arbol builds the tree, so it is cleared
    ''' before each fill.
    ''' </summary>
    Dim FTabla As New DataSet
    ''' <summary>
    ''' Holds the FVidWriter row looked up for the writer of the camera being shown.
    ''' </summary>
    Dim FVidWriter As New DataSet
    Dim FilaZ, FilaR As DataRow
    Dim Criterio As String
    Dim I As Integer
    Dim SwPrim, SwCambio As Boolean
    ''' <summary>
    ''' Cleared before each hardware read. An empty result makes the refresh routines return without
    ''' touching the tree.
    ''' </summary>
    Dim Bloque_Estado As String 'Respuesta del USB
    ''' <summary>
    ''' True only during Load, so the ComboBox2 handler ignores selection changes fired while the
    ''' form is being set up.
    ''' </summary>
    Dim Sw_Cargando As Boolean
    ''' <summary>
    ''' Set only after a left press has actually called Accionar_Rele. A release whose press was
    ''' ignored (wrong node, or relay already on) therefore sends nothing.
    ''' </summary>
    Dim Sw_Pulsado As Boolean 'Flag para indicar si has pulsado el botón Esto es
    'para permitir efectuar el click desde pulsador
    Const ICONO_OFF As Integer = 10
    ''' <summary>
    ''' Image-list indices: off, on and disconnected for relay nodes, then off, on and disconnected
    ''' for input nodes. Refrescar_Reles writes the disconnected relay image as the literal 16, the
    ''' same value as ICONO_DES.
    ''' </summary>
    Const ICONO_ON As Integer = 11
    Const ICONO_DES As Integer = 16
    Const PUERTA_OFF As Integer = 15
    Const PUERTA_ON As Integer = 14
    Const PUERTA_DES As Integer = 17


    ''' <summary>
    ''' Image-list index used for central nodes, both normal and selected.
    ''' </summary>
    Const ICONO_CENTRAL As Integer = 19

    ''' <summary>
    ''' Busy flag. The status poll and both refresh routines return at once while it is True, so
    ''' they never redraw nodes in the middle of a handler.
    ''' </summary>
    Dim SwOcupado As Boolean

    ''' <summary>
    ''' Sw_Rele, Sw_Comentario, Sw_Entrada and Sw_Camara pick which FDoor column Grabar_Leyenda
    ''' writes. M4 and M8 set them before showing the edit box.
    ''' </summary>
    Dim Sw_Rele As Boolean
    Dim Sw_Comentario As Boolean
    Dim Sw_Entrada As Boolean
    Dim Sw_Camara As Boolean

    Dim cmd As OleDbCommand

    Dim Registros As Double
    ''' <summary>
    ''' Indices 1 to 32 hold one on/off flag per peripheral, taken from the status block; index 0 is
    ''' cleared but never filled. Doors 31 and above are left out of the tree, so every door number
    ''' used as an index fits.
    ''' </summary>
    Dim Tabla_Perifericos_Supervision(32) As Double
    ''' <summary>
    ''' Central whose relay slots are listed in DataGrid1. It starts as the first FSites row and
    ''' Tvw_MouseDown changes it to the central of any clicked node.
    ''' </summary>
    Dim Central_Actual As Double

    ''' <summary>
    ''' Lazy single instance: a new form is created when none exists or the previous one was
    ''' disposed, and the setter lets callers replace it.
    ''' </summary>
    Public Shared Property DefInstance() As Ctrl069
        Get
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New Ctrl069()
                m_InitializingDefInstance = False
            End If
            DefInstance = m_vb6FormDefInstance
        End Get
        Set(ByVal Value As Ctrl069)
            m_vb6FormDefInstance = Value
        End Set
    End Property

    ''' <summary>
    ''' Stops both timers first so no tick runs against a tree being closed, then saves the expanded
    ''' state of every zone and door node.
    ''' </summary>
    Private Sub Ctrl069_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Timer1.Enabled = False
        TimerStsReles.Enabled = False
        Dim CentralNode As System.Windows.Forms.TreeNode
        Dim ZonasNode As System.Windows.Forms.TreeNode
        ' Node 0 is the root, its children are the centrals, and only the zone and door levels are
        ' saved, because Cargar_Arbol always expands centrals itself.
        For Each CentralNode In Tvw.Nodes.Item(0).Nodes
            For Each ZonasNode In CentralNode.Nodes
                If ZonasNode.IsExpanded Then
                    ' The INI key is the node name, e.g. zone "031" or door "03105". It stays the
                    ' same across reloads while the central, zone and door numbers are unchanged,
                    ' and Cargar_Arbol reads it back with "N" as the default.
                    GrabaINI("Ctrl069.ini", "Tvw", ZonasNode.Name, "S")
                Else
                    GrabaINI("Ctrl069.ini", "Tvw", ZonasNode.Name, "N")
                End If

                Dim ElementosNode As System.Windows.Forms.TreeNode
                For Each ElementosNode In ZonasNode.Nodes
                    If ElementosNode.IsExpanded Then
                        GrabaINI("Ctrl069.ini", "Tvw", ElementosNode.Name, "S")
                    Else
                        GrabaINI("Ctrl069.ini", "Tvw", ElementosNode.Name, "N")
                    End If
                Next
            Next
        Next

    End Sub

    ''' <summary>
    ''' SwOcupado stays True until the end of Load, so the status poll cannot run during setup;
    ''' Cargar_Arbol is what finally starts it.
    ''' </summary>
    Private Sub Ctrl069_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Sw_Cargando = True
        SwOcupado = True
        GroupBox1.Visible = False
        Sw_Rele = False
        Sw_Comentario = False
        Sw_Entrada = False
        Sw_Camara = False
        ' All captions, tooltips and menu texts come from Cargar_Idioma or Mensaje, keyed by form
        ' name and entry.
        Text = Cargar_Idioma("Ctrl001", "MAK")
        ToolTip1.SetToolTip(Command3, Cargar_Idioma("Visor", "MAA"))
        ToolTip1.SetToolTip(Command2, Cargar_Idioma("Visor", "MAS"))
        ToolTip1.SetToolTip(Button1, Mensaje(Name, 5))
        ToolTip1.SetToolTip(btnAceptar, Cargar_Idioma("Ctrl051", "CmdOk"))
        ToolTip1.SetToolTip(Button3, Cargar_Idioma("Ctrl051", "CmdCancel"))

        Label2.Text = Cargar_Idioma(Me.Name, "label2")
        Label3.Text = Cargar_Idioma(Me.Name, "label3")
        Mnu.Items.Item(0).Text = Cargar_Idioma(Me.Name, "M1")
        Mnu.Items.Item(1).Text = Cargar_Idioma(Me.Name, "M2")
        Mnu.Items.Item(2).Text = Cargar_Idioma(Me.Name, "M3")
        Mnu.Items.Item(3).Text = Cargar_Idioma(Me.Name, "M4")
        Mnu.Items.Item(4).Text = Cargar_Idioma(Me.Name, "M5")
        Mnu.Items.Item(5).Text = Cargar_Idioma(Me.Name, "M6")
        Mnu.Items.Item(6).Text = Cargar_Idioma(Me.Name, "M7")
        Mnu.Items.Item(7).Text = Cargar_Idioma(Me.Name, "M9")

        Salir.Text = Cargar_Idioma("Ctrl001", "MAS")
        Archivo.Text = Cargar_Idioma("Ctrl001", "MA")
        Dim strSql As String

        ' Lets each ALTER TABLE fail without stopping Load when its column already exists, so the
        ' statements run on every load and only missing columns are added. The setting stays in
        ' force for the rest of Load, so later errors are passed over as well.
        On Error Resume Next
        Db.Open()

        ' Adds the 30-character columns xNameRele1, xNameRele2, xNameES1 to xNameES8 and xCamera,
        ' which Cargar_Arbol reads for node labels and Grabar_Leyenda writes.
        strSql = "ALTER TABLE FDOOR ADD "
        strSql = strSql & "xNameRele1 "
        strSql = strSql & " char(30) "
        cmd = New OleDbCommand(strSql, Db)
        Registros = cmd.ExecuteNonQuery()

        strSql = "ALTER TABLE FDOOR ADD "
        strSql = strSql & "xNameRele2 "
        strSql = strSql & " char(30) "
        cmd = New OleDbCommand(strSql, Db)
        Registros = cmd.ExecuteNonQuery()

        strSql = "ALTER TABLE FDOOR ADD "
        strSql = strSql & "xNameES1 "
        strSql = strSql & " char(30) "
        cmd = New OleDbCommand(strSql, Db)
        Registros = cmd.ExecuteNonQuery()

        strSql = "ALTER TABLE FDOOR ADD "
        strSql = strSql & "xNameES2 "
        strSql = strSql & " char(30) "
        cmd = New OleDbCommand(strSql, Db)
        Registros = cmd.ExecuteNonQuery()

        strSql = "ALTER TABLE FDOOR ADD "
        strSql = strSql & "xNameES3 "
        strSql = strSql & " char(30) "
        cmd = New OleDbCommand(strSql, Db)
        Registros = cmd.ExecuteNonQuery()

        strSql = "ALTER TABLE FDOOR ADD "
        strSql = strSql & "xNameES4 "
        strSql = strSql & " char(30) "
        cmd = New OleDbCommand(strSql, Db)
        Registros = cmd.ExecuteNonQuery()

        strSql = "ALTER TABLE FDOOR ADD "
        strSql = strSql & "xNameES5 "
        strSql = strSql & " char(30) "
        cmd = New OleDbCommand(strSql, Db)
        Registros = cmd.ExecuteNonQuery()

        strSql = "ALTER TABLE FDOOR ADD "
        strSql = strSql & "xNameES6 "
        strSql = strSql & " char(30) "
        cmd = New OleDbCommand(strSql, Db)
        Registros = cmd.ExecuteNonQuery()

        strSql = "ALTER TABLE FDOOR ADD "
        strSql = strSql & "xNameES7 "
        strSql = strSql & " char(30) "
        cmd = New OleDbCommand(strSql, Db)
        Registros = cmd.ExecuteNonQuery()

        strSql = "ALTER TABLE FDOOR ADD "
        strSql = strSql & "xNameES8 "
        strSql = strSql & " char(30) "
        cmd = New OleDbCommand(strSql, Db)
        Registros = cmd.ExecuteNonQuery()

        strSql = "ALTER TABLE FDOOR ADD "
        strSql = strSql & "xCamera "
        strSql = strSql & " char(30) "
        cmd = New OleDbCommand(strSql, Db)
        Registros = cmd.ExecuteNonQuery()

        Db.Close()

        'Icono del pulsador en reposo
        PictureBox1.Image = PictureBox2.Image

        ' The grid must have its three columns and eight rows before any refresh writes into rows
        ' 0 to 7.
        Configurar_Columnas()
        SwCambio = False
        Sw_Cargando = False
        Sw_Pulsado = False
        ' Polling stays off here; Cargar_Arbol enables TimerStsReles at its end, so it starts only
        ' once the tree exists.
        TimerStsReles.Enabled = False
        Leer_Registro()
        SwOcupado = False
    End Sub

    Private Sub Cargar_Arbol_Antes()
    End Sub

    ''' <summary>
    ''' Rebuilds the whole tree from the database: one node per central, five zone nodes under each,
    ''' door nodes under each zone, and relay, input and camera nodes under each door. Expansion
    ''' state is restored from Ctrl069.ini.
    ''' </summary>
    Private Sub Cargar_Arbol()
        Dim I, J As Integer
        Dim J1 As Integer
        Dim Label1 As String

        Dim Registro As Double

        ' Any error jumps to L0, which resets the same flags and timer as the normal exit and then
        ' shows the error number and text.
        On Error GoTo L0
        SwOcupado = True
        ' Hidden while it is rebuilt so the clearing and refilling are not drawn node by node.
        Tvw.Visible = False
        Tvw.Nodes.Clear()
        Tvw.ImageList = imgl1
        ' Root node, keyed by Mensaje(Name, 9) and captioned with the form title.
        Tvw.Nodes.Add(Mensaje(Name, 9), Text)
        Err.Clear()
        Db.Open()
        Dim Da As OleDbDataAdapter = New OleDbDataAdapter
        Dim Tabla As DataSet = New DataSet
        Dim Central1 As Double

        ' Reset so that the first site read below becomes the current central.
        Central_Actual = 0
        Criterio = "Select * from FSites Order by xSite "
        Da = New OleDbDataAdapter(Criterio, Db)
        Tabla.Clear()
        Da.SelectCommand.CommandText = Criterio
        Da.Fill(Tabla)

        ' One central node per FSites row, in xSite order.
        For Registro = 0 To Tabla.Tables(0).Rows.Count - 1
            Central1 = Valor(Validar(Tabla.Tables(0).Rows(Registro).Item("xSite")))
            If Central_Actual = 0 Then
                Central_Actual = Central1
            End If
            ' Central key is "C" plus the two-digit site, e.g. site 3 gives "C03", with the text
            ' "3 - name".
            Dim CentralNode As System.Windows.Forms.TreeNode = Tvw.Nodes.Item(0).Nodes.Add("C" & Format(Central1, "00"), Valor(Validar(Tabla.Tables(0).Rows(Registro).Item("xSite"))) & " - " & Trim(Validar(Tabla.Tables(0).Rows(Registro).Item("xName"))), ICONO_CENTRAL)
            CentralNode.SelectedImageIndex = ICONO_CENTRAL
            ' Zone groups 0 to 4 are always created, even when no door belongs to them.
            For J = 0 To 4
                Dim ZonasNode As System.Windows.Forms.TreeNode
                Dim Inc As Integer
                Inc = 6
                If J = 0 Then
                    ' Zone key is the two-digit central plus the zone digit, e.g. central 3 zone 1
                    ' gives "031". The refresh routines match a zone to its central by the first
                    ' two characters.
                    ZonasNode = CentralNode.Nodes.Add(Format(Central1, "00") & Trim(Str(J)), Mensaje("Ctrl040", 14), Inc)
                End If
                If J = 1 Then
                    ZonasNode = CentralNode.Nodes.Add(Format(Central1, "00") & Trim(Str(J)), Mensaje("Ctrl040", 10), Inc)
                End If
                If J = 2 Then
                    ZonasNode = CentralNode.Nodes.Add(Format(Central1, "00") & Trim(Str(J)), Mensaje("Ctrl040", 11), Inc)
                End If
                If J = 3 Then
                    ZonasNode = CentralNode.Nodes.Add(Format(Central1, "00") & Trim(Str(J)), Mensaje("Ctrl040", 12), Inc)
                End If
                If J = 4 Then
                    ZonasNode = CentralNode.Nodes.Add(Format(Central1, "00") & Trim(Str(J)), Mensaje("Ctrl040", 13), Inc)
                End If
                ZonasNode.SelectedImageIndex = Inc

                ' Doors of this central, leaving out type '000' and doors 31 and above. Zone 0
                ' also takes rows whose xZone is null.
                Criterio = "Select * from FDoor where xSite = " & Central1 & " and xType <> '000' "
                If J = 0 Then
                    Criterio = Criterio & " and (Isnull(xZone) or xZone = 0) "
                End If
                If J = 1 Then
                    Criterio = Criterio & " and xZone = 1 "
                End If
                If J = 2 Then
                    Criterio = Criterio & " and xZone = 2 "
                End If
                If J = 3 Then
                    Criterio = Criterio & " and xZone = 3 "
                End If
                If J = 4 Then
                    Criterio = Criterio & " and xZone = 4 "
                End If
                Criterio = Criterio & " and xDoor < 31 order by xZone, xDoor "
                Da = New OleDbDataAdapter(Criterio, Db)
                FTabla.Clear()
                Da.SelectCommand.CommandText = Criterio
                Da.Fill(FTabla)


                For I = 0 To FTabla.Tables(0).Rows.Count - 1
                    Inc = 5
                    ' Door key is central (2) + zone (1) + door (2), e.g. "03105". Child keys
                    ' append a type letter at position 6 and an index from position 7, and the
                    ' handlers decode them with Mid.
                    Dim ElementosNode As System.Windows.Forms.TreeNode = ZonasNode.Nodes.Add(Format(Central1, "00") & J & Format(Valor(Validar(FTabla.Tables(0).Rows(I).Item("xDoor"))), "00"), Format(Valor(Validar(FTabla.Tables(0).Rows(I).Item("xDoor"))), "00") & " - " & Trim(Validar(FTabla.Tables(0).Rows(I).Item("xDescription"))), Inc)
                    ElementosNode.SelectedImageIndex = Inc 'Peatonal

                    Dim Acceso, NumRelesAcceso As Integer
                    Acceso = Valor(Validar(FTabla.Tables(0).Rows(I).Item("xDoor")))
                    ' Two relays by default, eight when characters 2 and 3 of the trimmed xType
                    ' are "11". The inputs below use the same test to choose between one and
                    ' eight.
                    NumRelesAcceso = 2
                    If Mid(Trim(Validar(FTabla.Tables(0).Rows(I).Item("xType"))), 2, 2) = "11" Then
                        NumRelesAcceso = 8
                    End If


                    For J1 = 1 To NumRelesAcceso
                        Inc = ICONO_OFF
                        ' Default label is the "RE" text plus the relay number. Only relays 1 and
                        ' 2 have name columns, so any other relay keeps its default label.
                        Label1 = Cargar_Idioma(Me.Name, "RE") & " " & J1
                        If J1 = 1 Then
                            If Trim(Validar(FTabla.Tables(0).Rows(I).Item("xNameRele1"))) <> "" Then
                                Label1 = Trim(Validar(FTabla.Tables(0).Rows(I).Item("xNameRele1")))
                            End If
                        End If
                        If J1 = 2 Then
                            If Trim(Validar(FTabla.Tables(0).Rows(I).Item("xNameRele2"))) <> "" Then
                                Label1 = Trim(Validar(FTabla.Tables(0).Rows(I).Item("xNameRele2")))
                            End If
                        End If
                        ' Relay key e.g. "03105R2": characters 1–2 give central 3, 4–5 give door
                        ' 5, 6 is "R" and 7 is relay 2. The index takes a single character, which
                        ' holds relays 1 to 8.
                        Dim Boton As System.Windows.Forms.TreeNode = ElementosNode.Nodes.Add(Format(Central1, "00") & J & Format(Valor(Validar(FTabla.Tables(0).Rows(I).Item("xDoor"))), "00") & "R" & J1, Label1, Inc)
                        Boton.SelectedImageIndex = Inc
                    Next J1

                    Dim NumReles As Integer

                    NumReles = 1
                    If Mid(Trim(Validar(FTabla.Tables(0).Rows(I).Item("xType"))), 2, 2) = "11" Then
                        NumReles = 8
                    End If

                    For J1 = 1 To NumReles
                        Inc = PUERTA_OFF
                        Label1 = Cargar_Idioma("Ctrl068", "label11") & ": " & J1
                        ' Builds the column name from the index (xNameES1 to xNameES8), which
                        ' depends on Load having added those columns.
                        If Trim(Validar(FTabla.Tables(0).Rows(I)("xNameES" & J1))) <> "" Then
                            Label1 = Trim(Validar(FTabla.Tables(0).Rows(I)("xNameES" & J1)))
                        End If
                        Dim Boton As System.Windows.Forms.TreeNode = ElementosNode.Nodes.Add(Format(Central1, "00") & J & Format(Valor(Validar(FTabla.Tables(0).Rows(I).Item("xDoor"))), "00") & "E" & J1, Label1, Inc) 'Pulsador
                        Boton.SelectedImageIndex = Inc 'Pulsador
                    Next J1

                    ' si numero de grabador <> 0
                    If Valor(Validar(FTabla.Tables(0).Rows(I).Item("xWriter"))) <> 0 Then
                        ' Camera node key e.g. "03105W02C07" is 11 characters long, with the
                        ' writer at 7–8 and the camera at 10–11. M5 and M6 accept a node only when
                        ' its name has exactly this length.
                        Inc = 7
                        ' Default label shows the writer and camera numbers; a non-empty xCamera
                        ' name replaces it.
                        Label1 = Mensaje("Ctrl010", 19) & ": " & Format(Valor(Validar(FTabla.Tables(0).Rows(I).Item("xWriter"))), "00") & " / " & Mensaje("Ctrl010", 20) & ": " & Format(Valor(Validar(FTabla.Tables(0).Rows(I).Item("xCameraNb"))), "00")

                        If Trim(Validar(FTabla.Tables(0).Rows(I).Item("xCamera"))) <> "" Then
                            Label1 = Trim(Validar(FTabla.Tables(0).Rows(I).Item("xCamera")))
                        End If

                        ' nodo de la cámara bajo el nodo de la puerta
                        Dim Boton As System.Windows.Forms.TreeNode = ElementosNode.Nodes.Add(Format(Central1, "00") & J & Format(Valor(Validar(FTabla.Tables(0).Rows(I).Item("xDoor"))), "00") & "W" & Format(Valor(Validar(FTabla.Tables(0).Rows(I).Item("xWriter"))), "00") & "C" & Format(Valor(Validar(FTabla.Tables(0).Rows(I).Item("xCameraNb"))), "00"), Label1, Inc) 'Pulsador
                        Boton.SelectedImageIndex = Inc 'Pulsador
                    End If

                    ' Restores the expanded state saved when the form closed; a door missing from
                    ' the INI stays collapsed.
                    If LeeINI("Ctrl069.ini", "Tvw", ElementosNode.Name, "N") = "S" Then
                        ElementosNode.Expand()
                    End If
                Next I

                If LeeINI("Ctrl069.ini", "Tvw", ZonasNode.Name, "N") = "S" Then
                    ZonasNode.Expand()
                End If
            Next J

            ' Centrals are always expanded, which is why FormClosing does not save them.
            CentralNode.Expand()
        Next Registro 'Central
        Db.Close()
        Tvw.Nodes.Item(0).Expand()

        Db.Close()
        Tvw.EndUpdate()
        Flecha(Me)
        Tvw.Visible = True
        Sw_Pulsado = False
        SwOcupado = False
        ' The status poll starts only after a complete rebuild, and also after a failed one
        ' through L0.
        TimerStsReles.Enabled = True
        Exit Sub
' Error path: mirrors the normal exit so the form is never left hidden or busy, then reports the
' error.
L0:
        Db.Close()
        Flecha(Me)
        Tvw.Visible = True
        Sw_Pulsado = False
        SwOcupado = False
        TimerStsReles.Enabled = True
        MsgBox(Err.Number & " " & Err.Description)
    End Sub

    ''' <summary>
    ''' Warns when SW_CONECTADO is False but still builds the tree from the database. The refresh
    ''' routines check the same flag and skip hardware reads while it is False.
    ''' </summary>
    Private Sub Leer_Registro()
        SwOcupado = True
        If SW_CONECTADO = False Then
            MsgBox(Mensaje("USB", 1))
        End If


        Bloque_Estado = "" 'Para la lectura periódica de estado
        Cargar_Arbol()

        SwOcupado = False
    End Sub

    Private Sub btnCancelar_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
        Me.Close()
    End Sub

    Private Sub Salir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Salir.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Ignores changes while Load is running, otherwise rebuilds the tree.
    ''' </summary>
    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Sw_Cargando = True Then Exit Sub
        SwOcupado = True
        Leer_Registro()
        SwOcupado = False
    End Sub

    ''' <summary>
    ''' Press half of a press-and-hold relay pulse on the selected tree node; Button1_MouseUp
    ''' releases it.
    ''' </summary>
    Private Sub Button1_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        Dim Central, Posicion, Rele As Double

        On Error Resume Next

        'Pulsado el botón del mouse
        If e.Button = MouseButtons.Left And VB.Mid(Tvw.SelectedNode.Name, 6, 1) = "R" Then
            ' A relay already shown as on is left alone. Sw_Pulsado stays False, so the matching
            ' release is ignored too.
            If Tvw.SelectedNode.ImageIndex = ICONO_ON Then
                Exit Sub
            End If
            SwOcupado = True

            ' Decodes the node key, e.g. "03105R2" gives central 3, door 5, relay 2.
            Central = Valor(VB.Mid(Tvw.SelectedNode.Name, 1, 2))
            Posicion = Valor(VB.Mid(Tvw.SelectedNode.Name, 4, 2))
            Rele = Valor(VB.Mid(Tvw.SelectedNode.Name, 7, 1))
            Reloj(Me)

            ' Sets the icon before the hardware call, and DoEvents lets the tree repaint before
            ' Accionar_Rele runs.
            Tvw.SelectedNode.ImageIndex = ICONO_ON
            DoEvents()
            Tvw.SelectedNode.SelectedImageIndex = ICONO_ON

            Accionar_Rele(Central, Posicion, Rele)

            ' Arms the release only after the relay has been driven.
            Sw_Pulsado = True
            SwOcupado = False
        Else
            Exit Sub
        End If
    End Sub

    Private Sub Button1_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim Central, Posicion, Rele As Double

        On Error Resume Next
        ' Clears the flag before doing anything, so a second release without a new press sends
        ' nothing.
        If Sw_Pulsado = False Then Exit Sub
        Sw_Pulsado = False
        'Soltado el botón del mouse
        If e.Button = MouseButtons.Left And VB.Mid(Tvw.SelectedNode.Name, 6, 1) = "R" Then

            SwOcupado = True

            Central = Valor(VB.Mid(Tvw.SelectedNode.Name, 1, 2))
            Posicion = Valor(VB.Mid(Tvw.SelectedNode.Name, 4, 2))
            Rele = Valor(VB.Mid(Tvw.SelectedNode.Name, 7, 1))

            Tvw.SelectedNode.ImageIndex = ICONO_OFF
            DoEvents()
            Tvw.SelectedNode.SelectedImageIndex = ICONO_OFF
            ' Returns the relay to its normal state through the same decoded central, door and
            ' relay numbers as the press.
            Activar_Normal_Rele(Central, Posicion, Rele)

            Tvw.Focus()

            SwOcupado = False
            Flecha(Me)

        Else
            Exit Sub
        End If
    End Sub

    Private Sub Tvw_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Tvw.Click

    End Sub


    ''' <summary>
    ''' Left and right clicks both update the current central and its highlight; only a right click
    ''' opens the context menu.
    ''' </summary>
    Private Sub Tvw_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Tvw.MouseDown

        Dim NombreNodo As String = ""

        ' A click on empty space makes GetNodeAt return Nothing. The Name access then fails and is
        ' skipped, NombreNodo stays "", and the handler exits.
        On Error Resume Next
        'Obtiene el nombre del nodo pulsado

        NombreNodo = Tvw.GetNodeAt(e.X, e.Y).Name

        If NombreNodo = "" Then Exit Sub

        ' Central nodes carry "C" first, e.g. "C03" gives 3; every other key starts with the
        ' two-digit central, e.g. "03105R2" gives 3.
        If VB.Mid(NombreNodo, 1, 1) = "C" Then
            Central_Actual = Valor(VB.Mid(NombreNodo, 2, 2))
        Else
            Central_Actual = Valor(VB.Mid(NombreNodo, 1, 2))
        End If

        ' When the result is 0 the highlight is left as it was.
        If Central_Actual = 0 Then
        Else
            Dim CentralNode As System.Windows.Forms.TreeNode
            Dim ZonasNode As System.Windows.Forms.TreeNode

            ' Walks the root and its children, the central nodes keyed "C" plus two digits. The
            ' matching central turns yellow on dark blue and the others go back to the tree
            ' colours.
            For Each CentralNode In Tvw.Nodes
                For Each ZonasNode In CentralNode.Nodes
                    If ZonasNode.Name = "C" & Format(Central_Actual, "00") Then
                        ZonasNode.ForeColor = Color.Yellow
                        ZonasNode.BackColor = Color.DarkBlue
                    Else
                        ZonasNode.ForeColor = Tvw.ForeColor
                        ZonasNode.BackColor = Tvw.BackColor
                    End If

                Next
            Next
        End If

        If e.Button = MouseButtons.Right Then
            ' The right click also selects the node, so the menu handlers act on it through
            ' Tvw.SelectedNode.
            Tvw.SelectedNode = Tvw.GetNodeAt(e.X, e.Y)
            ' Nodes whose first two characters give 0 get no menu.
            If Valor(VB.Mid(Tvw.SelectedNode.Name, 1, 2)) = 0 Then : Exit Sub : End If
            SwOcupado = True
            ' Hides every item first, then shows only those that fit the type letter at position
            ' 6.
            M1.Visible = False
            M2.Visible = False
            M3.Visible = False
            M4.Visible = False
            M5.Visible = False
            M6.Visible = False
            M7.Visible = False
            M8.Visible = False
            M9.Visible = False
            M10.Visible = False
            M2.Enabled = True
            ' Relay nodes get momentary (M1), permanent (M2) and normal (M3) actions plus rename
            ' (M8).
            If VB.Mid(Tvw.SelectedNode.Name, 6, 1) = "R" Then
                M1.Visible = True
                M2.Visible = True
                M3.Visible = True
                M8.Visible = True

                M1.Enabled = True
                M2.Enabled = True
                M3.Enabled = True

                ' activación permanente deshabilitada
                ' cuando ya hay alguna activada
                If Valor(Validar(DataGrid1.Item(0, 7).Value)) <> 0 Then
                    ' Permanent activation is refused once the eighth and last grid row holds a
                    ' central, meaning all eight listed relay slots are in use.
                    M2.Enabled = False
                End If

                ' A relay drawn as disconnected by Refrescar_Reles cannot be switched from the
                ' menu.
                If Tvw.SelectedNode.ImageIndex = ICONO_DES Then 'Rele desconectado
                    M1.Enabled = False
                    M2.Enabled = False
                    M3.Enabled = False
                End If

            End If
            ' Input nodes can only be renamed.
            If VB.Mid(Tvw.SelectedNode.Name, 6, 1) = "E" Then
                M8.Visible = True
            End If
            If VB.Mid(Tvw.SelectedNode.Name, 6, 1) = "C" Then
                M4.Visible = True
            End If
            ' Camera nodes, marked "W", get live view, stop view and rename.
            If VB.Mid(Tvw.SelectedNode.Name, 6, 1) = "W" Then
                M5.Visible = True
                M6.Visible = True
                M8.Visible = True
            End If
            Mnu.Show(Tvw, New Point(e.X, e.Y))
            SwOcupado = False
        End If

    End Sub

    ''' <summary>
    ''' Drives the selected relay through Accionar_Rele once. Unlike the press-and-hold path, no
    ''' release is tracked.
    ''' </summary>
    Private Sub M1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles M1.Click
        Dim Central, Posicion, Rele As Double

        ' Acts only on relay nodes, whose key has "R" at position 6.
        If VB.Mid(Tvw.SelectedNode.Name, 6, 1) <> "R" Then Exit Sub
        SwOcupado = True

        Central = Valor(VB.Mid(Tvw.SelectedNode.Name, 1, 2))
        Posicion = Valor(VB.Mid(Tvw.SelectedNode.Name, 4, 2))
        Rele = Valor(VB.Mid(Tvw.SelectedNode.Name, 7, 1))

        Accionar_Rele(Central, Posicion, Rele)

        SwOcupado = False


    End Sub

    ''' <summary>
    ''' Latches the selected relay through Activar_Permanente_Rele using the central, door and relay
    ''' decoded from its key.
    ''' </summary>
    Private Sub M2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles M2.Click
        Dim Central, Posicion, Rele As Double

        If VB.Mid(Tvw.SelectedNode.Name, 6, 1) <> "R" Then Exit Sub
        SwOcupado = True

        Central = Valor(VB.Mid(Tvw.SelectedNode.Name, 1, 2))
        Posicion = Valor(VB.Mid(Tvw.SelectedNode.Name, 4, 2))
        Rele = Valor(VB.Mid(Tvw.SelectedNode.Name, 7, 1))

        Activar_Permanente_Rele(Central, Posicion, Rele)
        SwOcupado = False

    End Sub

    ''' <summary>
    ''' Returns the selected relay to normal through Activar_Normal_Rele.
    ''' </summary>
    Private Sub M3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles M3.Click

        Dim Central, Posicion, Rele As Double

        If VB.Mid(Tvw.SelectedNode.Name, 6, 1) <> "R" Then Exit Sub
        SwOcupado = True

        Central = Valor(VB.Mid(Tvw.SelectedNode.Name, 1, 2))
        Posicion = Valor(VB.Mid(Tvw.SelectedNode.Name, 4, 2))
        Rele = Valor(VB.Mid(Tvw.SelectedNode.Name, 7, 1))

        Activar_Normal_Rele(Central, Posicion, Rele)
        SwOcupado = False

    End Sub

    ''' <summary>
    ''' Opens a live view for the selected camera node; Tipo starts at 0 and Visualizar_Camara_Vivo
    ''' replaces it.
    ''' </summary>
    Private Sub M5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles M5.Click
        Dim Grabador, Camara, Tipo As Integer

        ' controlamos que el nodo seleccionado sea de grabador
        If Len(Tvw.SelectedNode.Name) <> 11 Then Exit Sub
        SwOcupado = True

        ' Writer and camera come from the fixed positions of the key, e.g. "03105W02C07" gives
        ' writer 2 and camera 7.
        Grabador = Valor(VB.Mid(Tvw.SelectedNode.Name, 7, 2))
        Camara = Valor(VB.Mid(Tvw.SelectedNode.Name, 10, 2))

        Visualizar_Camara_Vivo(Grabador, Camara, Tipo)

        SwOcupado = False

    End Sub

    ''' <summary>
    ''' Stops the live view of the selected camera node, reading characters 10–11 of its
    ''' 11-character key.
    ''' </summary>
    Private Sub M6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles M6.Click
        Dim Central As Integer

        If Len(Tvw.SelectedNode.Name) <> 11 Then Exit Sub
        SwOcupado = True
        Central = Valor(VB.Mid(Tvw.SelectedNode.Name, 10, 2))
        Parar_Camara_Vivo(Central)
        SwOcupado = False

    End Sub
    ''' <summary>
    ''' Enables the reload (Command3) and close (Command2) buttons; Configurar_Columnas calls it on
    ''' both its exits.
    ''' </summary>
    Private Sub Habilitar_Controles()
        SwOcupado = True

        Command3.Enabled = True
        Command2.Enabled = True

        SwOcupado = False
    End Sub
    Private Sub Deshabilitar_Controles()
        SwOcupado = True

        Command3.Enabled = False
        Command2.Enabled = False

        SwOcupado = False
    End Sub

    ''' <summary>
    ''' Publishes the writer and camera through Grabador_General and Camara_General, finds the
    ''' writer's type in FVidWriter, and opens the viewer form that type selects.
    ''' </summary>
    Private Sub Visualizar_Camara_Vivo(ByVal Grabador As Integer, ByVal Camara As Integer, ByVal Tipo As Integer)
        Dim Db As OleDbConnection = New OleDbConnection(CONEXIONMDB)
        SwOcupado = True

        Grabador_General = Grabador
        Camara_General = Camara
        Tipo = 0
        Db.Open()

        ' leemos desde fvidwriter por tipo
        Criterio = "Select * from FVidWriter Where xNb = " & Grabador_General
        ' The adapter and dataset are form fields reused on each call, so the dataset is cleared
        ' before it is filled.
        DaV = New OleDbDataAdapter(Criterio, Db)
        FVidWriter.Clear()
        DaV.SelectCommand.CommandText = Criterio
        DaV.Fill(FVidWriter)
        ' si no hay tipo se queda el tipo por defecto
        If FVidWriter.Tables(0).Rows.Count <> 0 Then
            Tipo = Valor(Validar(FVidWriter.Tables(0).Rows(0).Item("xType")))
        End If
        Db.Close()

        ' parámetros para los formularios de vision
        Instruccion_General = "CAMARA VIVO"
        ' Tipo 0 framework, tipo 1 microsoft.activex.controls.dll
        ' tipo 2 emsp.dll (comp_2), tipo3 PanasonicViewrX.dll (comp_3)
        ' visualizar (monitor)
        If Tipo < 3 Then
            ' Types 0 to 2 share CtrlVid, type 3 uses CtrlVidPan, and types 4 to 7 use
            ' CtrlVidVisio. Any other type opens no viewer, but Timer1 still starts.
            Dim Vis As New CtrlVid
            ' A failure while showing the viewer does not stop the method, so Timer1 is still
            ' enabled and SwOcupado still cleared.
            On Error Resume Next
            Vis.Show(Me)
        End If
        ' panasonic framework
        If Tipo = 3 Then
            Dim Vis As New CtrlVidPan
            On Error Resume Next
            Vis.Show(Me)
        End If

        If Tipo = 4 Or Tipo = 5 Or Tipo = 6 Or Tipo = 7 Then
            Dim Vis As New CtrlVidVisio
            On Error Resume Next
            Vis.Show(Me)
        End If
        Timer1.Enabled = True

        SwOcupado = False

    End Sub

    ''' <summary>
    ''' Sets Instruccion_General to the stop instruction and disables Timer1.
    ''' </summary>
    Private Sub Parar_Camara_Vivo(ByVal Camara As Integer)

        SwOcupado = True
        Instruccion_General = "PARAR CAMARA VIVO"

        Timer1.Enabled = False

        SwOcupado = False

    End Sub

    ''' <summary>
    ''' Rebuilds the tree from the database, with the same connection warning as on load.
    ''' </summary>
    Private Sub Command3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command3.Click
        Leer_Registro()
    End Sub


    ''' <summary>
    ''' Same press logic as the tree version, but the feedback is the PictureBox1 image: PictureBox3
    ''' while pressed, PictureBox2 at rest.
    ''' </summary>
    Private Sub PictureBox1_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseDown
        Dim Central, Posicion, Rele As Double

        On Error Resume Next

        'Pulsado el botón del mouse
        If e.Button = MouseButtons.Left And VB.Mid(Tvw.SelectedNode.Name, 6, 1) = "R" Then
            If Tvw.SelectedNode.ImageIndex = ICONO_ON Then
                Exit Sub
            End If
            SwOcupado = True

            Central = Valor(VB.Mid(Tvw.SelectedNode.Name, 1, 2))
            Posicion = Valor(VB.Mid(Tvw.SelectedNode.Name, 4, 2))
            Rele = Valor(VB.Mid(Tvw.SelectedNode.Name, 7, 1))
            Reloj(Me)
            PictureBox1.Image = PictureBox3.Image
            DoEvents()

            Accionar_Rele(Central, Posicion, Rele)
            Sw_Pulsado = True
            SwOcupado = False
            ' Turning the timer off and on restarts its countdown, so the next poll comes a full
            ' interval after the press.
            TimerStsReles.Enabled = False
            TimerStsReles.Enabled = True
        Else
            Exit Sub
        End If

    End Sub
    Private Sub PictureBox1_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseUp
        Dim Central, Posicion, Rele As Double

        On Error Resume Next
        If Sw_Pulsado = False Then Exit Sub
        Sw_Pulsado = False
        'Soltado el botón del mouse
        If e.Button = MouseButtons.Left And VB.Mid(Tvw.SelectedNode.Name, 6, 1) = "R" Then

            SwOcupado = True

            Central = Valor(VB.Mid(Tvw.SelectedNode.Name, 1, 2))
            Posicion = Valor(VB.Mid(Tvw.SelectedNode.Name, 4, 2))
            Rele = Valor(VB.Mid(Tvw.SelectedNode.Name, 7, 1))

            PictureBox1.Image = PictureBox2.Image
            DoEvents()
            Activar_Normal_Rele(Central, Posicion, Rele)

            Tvw.Focus()

            SwOcupado = False
            Flecha(Me)
            ' Restarts the poll interval after the release, as the press does.
            TimerStsReles.Enabled = False
            TimerStsReles.Enabled = True
        Else
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Polls every central in FSites and redraws its relay and input nodes, and the grid for the
    ''' current central.
    ''' </summary>
    Private Sub TimerStsReles_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerStsReles.Tick
        Dim Central As Double
        Dim Criterio As String
        Dim Da As OleDbDataAdapter = New OleDbDataAdapter()
        Dim Db As OleDbConnection = New OleDbConnection(CONEXIONMDB)
        Dim Tabla As New DataSet
        Dim I As Double

        ' Skips this tick while a handler is busy; the timer stays enabled, so it tries again next
        ' tick.
        If SwOcupado = True Then Exit Sub
        ' Disabled during the work so a slow hardware read cannot let ticks pile up. Finally
        ' enables it again even after an exception, and the Catch drops the exception.
        TimerStsReles.Enabled = False
        Try
        ' Empties the grid to eight blank rows on each tick, so it shows only the slots in the
        ' latest status block.
        Configurar_Columnas()
        Db.Open()
        Criterio = "Select * from FSites Order by xSite "
        Da = New OleDbDataAdapter(Criterio, Db)
        Tabla.Clear()
        Da.SelectCommand.CommandText = Criterio
        Da.Fill(Tabla)

        ' Refrescar_Reles must run before Refrescar_Entradas for the same central, because it
        ' fills Tabla_Perifericos_Supervision, which the input refresh reads.
        For I = 0 To Tabla.Tables(0).Rows.Count - 1
            Central = Valor(Validar(Tabla.Tables(0).Rows(I).Item("xSite")))
            Refrescar_Reles(Central)
            Refrescar_Entradas(Central)
        Next
        Catch
            ' A failed tick is left for the next one, so polling goes on.
        Finally
        Db.Close()
        TimerStsReles.Enabled = True
        End Try
    End Sub

    ''' <summary>
    ''' Reads the relay status block of one central, records which peripherals report as on, sets
    ''' every relay icon of that central, and fills DataGrid1 when it is the current central.
    ''' </summary>
    Private Sub Refrescar_Reles(ByVal Central As Double)
        Dim ByteX, Estado As String
        Dim I As Integer
        Dim LastRow As Integer
        Dim NodeRaiz, NodeCentral, NodeZone, NodeElements, NodeRele As System.Windows.Forms.TreeNode
        Dim Puerta, NumRelesAcceso As Integer
        Dim NumPuerta, Tipo As Double

        If SwOcupado = True Then Exit Sub

        Bloque_Estado = ""

        ' Cleared before the read, so a failed read or a disconnected device leaves every
        ' peripheral flagged 0.
        For I = 0 To 32
            Tabla_Perifericos_Supervision(I) = 0
        Next I
        If SW_CONECTADO = True Then

            Bloque_Estado = Leer_Estado_Reles(Central)

            ' An empty block leaves the tree as it was. Because the flags stay 0,
            ' Refrescar_Entradas then greys every input of this central if its own read succeeds.
            If Bloque_Estado = "" Then Exit Sub
            'PRIMER BYTE PRIMEROS 8 PERIFERICOS
            ByteX = Pasar_Ascii_a_8_Bits(Asc(Mid$(Bloque_Estado, 43, 1)))

            'SEGUNDO BYTE SEGUNDOS 8 PERIFERICOS
            ByteX = ByteX & Pasar_Ascii_a_8_Bits(Asc(Mid$(Bloque_Estado, 44, 1)))

            'TERCERO BYTE TERCEROS 8 PERIFERICOS
            ByteX = ByteX & Pasar_Ascii_a_8_Bits(Asc(Mid$(Bloque_Estado, 45, 1)))

            'CUARTO BYTE CUARTOS 8 PERIFERICOS
            ByteX = ByteX & Pasar_Ascii_a_8_Bits(Asc(Mid$(Bloque_Estado, 46, 1)))
            For I = 1 To 32
                Tabla_Perifericos_Supervision(I) = Valor(Mid(ByteX, I, 1))
            Next I

            For Each NodeRaiz In Tvw.Nodes
                For Each NodeCentral In NodeRaiz.Nodes
                    For Each NodeZone In NodeCentral.Nodes
                        ' Only zone nodes whose key starts with this central's two digits are
                        ' visited.
                        If Valor(Mid(NodeZone.Name, 1, 2)) = Central Then

                            For Each NodeElements In NodeZone.Nodes
                                For Each NodeRele In NodeElements.Nodes
                                    If Mid(NodeRele.Name, 6, 1) = "R" Then
                                        ' The door number picks the byte of the block: door 5 is
                                        ' read from character 16, since the offset is the door
                                        ' number plus 11.
                                        Puerta = Valor(Mid(NodeRele.Name, 4, 2))
                                        NumRelesAcceso = Valor(Mid(NodeRele.Name, 7, 1))
                                        'Estado de las salidas del periférico

                                        Estado = Pasar_Ascii_a_8_Bits(Asc(Mid$(Bloque_Estado, Puerta + 11, 1)))

                                        'SI LA PLACA DE LA PUERTA QUE COMPRUEBO ESTA APAGADA PONER TODAS
                                        'SUS SALIDAS EN GRIS
                                        If Tabla_Perifericos_Supervision(Puerta) = 0 Then
                                            ' Images are written only when they differ, so
                                            ' unchanged nodes are not redrawn on every tick.
                                            If NodeRele.ImageIndex <> 16 Then
                                                NodeRele.ForeColor = System.Drawing.Color.Gray
                                                NodeRele.ImageIndex = 16
                                                NodeRele.SelectedImageIndex = 16
                                            End If
                                        Else
                                            NodeRele.ForeColor = Tvw.ForeColor
                                            ' Relay N is bit character 9 − N of the eight: relay 1
                                            ' is the last, relay 2 the seventh, relay 8 the first.
                                            If Mid$(Estado, (8 - (NumRelesAcceso - 1)), 1) = "1" Then
                                                If NodeRele.ImageIndex <> ICONO_ON Then
                                                    NodeRele.ImageIndex = ICONO_ON
                                                    NodeRele.SelectedImageIndex = ICONO_ON
                                                End If
                                            Else
                                                If NodeRele.ImageIndex <> ICONO_OFF Then
                                                    NodeRele.ImageIndex = ICONO_OFF
                                                    NodeRele.SelectedImageIndex = ICONO_OFF
                                                End If
                                            End If
                                        End If
                                    End If
                                Next
                            Next
                        End If
                    Next
                Next
            Next
            ' The grid shows only the current central, although every central's tree nodes are
            ' refreshed.
            If Central <> Central_Actual Then Exit Sub
            ' Eight bytes from position 55, one per relay slot.
            Estado = Mid$(Bloque_Estado, 55, 8)
            LastRow = -1
            For I = 1 To 8
                ByteX = Pasar_Ascii_a_8_Bits(Asc(Mid$(Estado, I, 1)))
                ' In each slot the first three bits plus one give the relay number and the last
                ' five give the door number. Slots with door 0 are skipped, and listed slots fill
                ' the grid from row 0 down.
                Tipo = Pasar_Bits_A_Numero(Mid$(ByteX, 1, 3)) + 1
                NumPuerta = Pasar_Bits_A_Numero(Mid$(ByteX, 4, 5))
                If NumPuerta <> 0 Then
                    LastRow = LastRow + 1
                    DataGrid1.Item(0, LastRow).Value = Central
                    DataGrid1.Item(1, LastRow).Value = NumPuerta
                    DataGrid1.Item(2, LastRow).Value = Tipo
                End If

            Next I

        End If

    End Sub

    ''' <summary>
    ''' Same walk as Refrescar_Reles, but over input nodes ("E"), using the input status block and
    ''' the peripheral flags left by the relay read.
    ''' </summary>
    Private Sub Refrescar_Entradas(ByVal Central As Double)
        Dim Estado As String
        Dim NodeRaiz, NodeCentral, NodeZone, NodeElements, NodeEntrada As System.Windows.Forms.TreeNode
        Dim Puerta, NumEntradasAcceso As Integer

        If SwOcupado = True Then Exit Sub

        Bloque_Estado = ""

        If SW_CONECTADO = True Then

            Bloque_Estado = Leer_Estado_Entradas(Central)

            If Bloque_Estado = "" Then Exit Sub
            For Each NodeRaiz In Tvw.Nodes
                For Each NodeCentral In NodeRaiz.Nodes
                    For Each NodeZone In NodeCentral.Nodes
                        If Valor(Mid(NodeZone.Name, 1, 2)) = Central Then

                            For Each NodeElements In NodeZone.Nodes
                                For Each NodeEntrada In NodeElements.Nodes
                                    If Mid(NodeEntrada.Name, 6, 1) = "E" Then
                                        Puerta = Valor(Mid(NodeEntrada.Name, 4, 2))
                                        ' The door's byte is at the door number plus 11, and input
                                        ' N is bit character 9 − N, as for relays.
                                        NumEntradasAcceso = Valor(Mid(NodeEntrada.Name, 7, 1))
                                        'Estado de las entradas del periférico

                                        Estado = Pasar_Ascii_a_8_Bits(Asc(Mid$(Bloque_Estado, Puerta + 11, 1)))

                                        'SI LA PLACA DE LA PUERTA QUE COMPRUEBO ESTA APAGADA PONER TODAS
                                        'SUS ENTRADAS EN GRIS
                                        If Tabla_Perifericos_Supervision(Puerta) = 0 Then
                                            ' Inputs of a peripheral flagged off turn grey with
                                            ' the disconnected input image, only when not already
                                            ' shown.
                                            If NodeEntrada.ImageIndex <> PUERTA_DES Then
                                                NodeEntrada.ForeColor = System.Drawing.Color.Gray
                                                NodeEntrada.ImageIndex = PUERTA_DES
                                                NodeEntrada.SelectedImageIndex = PUERTA_DES
                                            End If
                                        Else
                                            NodeEntrada.ForeColor = Tvw.ForeColor
                                            If Mid$(Estado, (8 - (NumEntradasAcceso - 1)), 1) = "1" Then
                                                If NodeEntrada.ImageIndex <> PUERTA_ON Then
                                                    NodeEntrada.ImageIndex = PUERTA_ON
                                                    NodeEntrada.SelectedImageIndex = PUERTA_ON
                                                End If
                                            Else
                                                If NodeEntrada.ImageIndex <> PUERTA_OFF Then
                                                    NodeEntrada.ImageIndex = PUERTA_OFF
                                                    NodeEntrada.SelectedImageIndex = PUERTA_OFF
                                                End If
                                            End If
                                        End If
                                    End If
                                Next
                            Next
                        End If
                    Next
                Next
            Next
        End If

    End Sub
    ''' <summary>
    ''' Rebuilds the three grid columns with eight empty rows. It runs on load and on every poll, so
    ''' previous rows are discarded each time.
    ''' </summary>
    Private Sub Configurar_Columnas()
        On Error GoTo L0
        With DataGrid1
            .Columns.Clear()
            .Columns.Add("Central", Mensaje("General", 5005))
            .Columns.Add("Periferico", Cargar_Idioma("Ctrl068", "label10"))
            .Columns.Add("Rele", Cargar_Idioma("Ctrl067", "R"))
            .Columns.Item(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns.Item(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns.Item(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns.Item(0).Width = 50
            .Columns.Item(1).Width = 55
            .Columns.Item(2).Width = 50
            .RowHeadersVisible = False
            ' Eight rows match the eight relay slots Refrescar_Reles can report.
            .RowCount = 8
        End With

        Habilitar_Controles()
        Exit Sub
L0:
        Habilitar_Controles()
        ' Errors still re-enable the buttons before they are reported.
        Visualizar_Error("Ctrl069 - Config. Cols.")
    End Sub
    ''' <summary>
    ''' Closes the edit box without saving.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        GroupBox1.Visible = False
    End Sub

    ''' <summary>
    ''' Writes the edit box text to the FDoor column chosen by the flag M4 or M8 set, for the site
    ''' and door decoded from the selected node's key.
    ''' </summary>
    Private Sub Grabar_Leyenda()
        Dim ActionDB As String
        If Sw_Rele Then
            ' The node text changes before the database write, so a failed write leaves the new
            ' label shown until the next reload.
            Tvw.SelectedNode.Text = Trim(TextBox1.Text)
            Db.Open()
            Try
            ' The relay index at position 7 picks the column, e.g. "03105R2" updates xNameRele2
            ' for site 3, door 5.
            ActionDB = "Update FDoor Set xNameRele" & Mid(Tvw.SelectedNode.Name, 7, 1) & " = ? "
            ActionDB = ActionDB & " Where xSite = " & Valor(Mid(Tvw.SelectedNode.Name, 1, 2)) & " and xDoor = " & Valor(Mid(Tvw.SelectedNode.Name, 4, 2))
            cmd = New OleDbCommand(ActionDB, Db)
            ' The text goes in as a positional OleDb parameter; the site and door numbers are
            ' built into the SQL from the parsed key.
            cmd.Parameters.AddWithValue("@Texto", Trim(TextBox1.Text))
            Registros = cmd.ExecuteNonQuery()
            Finally
            ' Closes the shared connection even when the update throws; the exception still
            ' reaches the caller.
            Db.Close()
            End Try
        End If
        If Sw_Entrada Then
            Tvw.SelectedNode.Text = Trim(TextBox1.Text)
            Db.Open()
            Try
            ' The input index picks xNameES1 to xNameES8 in the same way.
            ActionDB = "Update FDoor Set xNameES" & Mid(Tvw.SelectedNode.Name, 7, 1) & " = ? "
            ActionDB = ActionDB & " Where xSite = " & Valor(Mid(Tvw.SelectedNode.Name, 1, 2)) & " and xDoor = " & Valor(Mid(Tvw.SelectedNode.Name, 4, 2))
            cmd = New OleDbCommand(ActionDB, Db)
            cmd.Parameters.AddWithValue("@Texto", Trim(TextBox1.Text))
            Registros = cmd.ExecuteNonQuery()
            Finally
            Db.Close()
            End Try
        End If
        If Sw_Comentario Then
            Tvw.SelectedNode.Text = Trim(TextBox1.Text)
            Db.Open()
            Try
            ' Writes xComent for the door.
            ActionDB = "Update FDoor Set xComent = ? "
            ActionDB = ActionDB & " Where xSite = " & Valor(Mid(Tvw.SelectedNode.Name, 1, 2)) & " and xDoor = " & Valor(Mid(Tvw.SelectedNode.Name, 4, 2))
            cmd = New OleDbCommand(ActionDB, Db)
            cmd.Parameters.AddWithValue("@Texto", Trim(TextBox1.Text))
            Registros = cmd.ExecuteNonQuery()
            Finally
            Db.Close()
            End Try
        End If
        If Sw_Camara Then
            Tvw.SelectedNode.Text = Trim(TextBox1.Text)
            Db.Open()
            Try
            ' xCamera is keyed only by site and door, so each door has a single camera name.
            ActionDB = "Update FDoor Set xCamera = ? "
            ActionDB = ActionDB & " Where xSite = " & Valor(Mid(Tvw.SelectedNode.Name, 1, 2)) & " and xDoor = " & Valor(Mid(Tvw.SelectedNode.Name, 4, 2))
            cmd = New OleDbCommand(ActionDB, Db)
            cmd.Parameters.AddWithValue("@Texto", Trim(TextBox1.Text))
            Registros = cmd.ExecuteNonQuery()
            Finally
            Db.Close()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Saves the edit and hides the box.
    ''' </summary>
    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        Grabar_Leyenda()
        GroupBox1.Visible = False
    End Sub

    ''' <summary>
    ''' Enter saves the same way as OK; other keys pass through to the text box.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        If e.KeyCode <> Keys.Enter Then
            Exit Sub
        End If
        Grabar_Leyenda()
        GroupBox1.Visible = False
    End Sub

    ''' <summary>
    ''' Opens the edit box for the xComent column.
    ''' </summary>
    Private Sub M4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles M4.Click
        If VB.Mid(Tvw.SelectedNode.Name, 6, 1) <> "C" Then Exit Sub
        TextBox1.Text = Trim(Tvw.SelectedNode.Text)
        ' Centres the box horizontally over the tree and vertically within the tree's height.
        GroupBox1.Left = Tvw.Left + Tvw.Width / 2 - GroupBox1.Width / 2
        GroupBox1.Top = Tvw.Height / 2 - GroupBox1.Height / 2
        TextBox1.Visible = True
        GroupBox1.Visible = True
        Sw_Rele = False
        Sw_Comentario = True
        Sw_Entrada = False
        TextBox1.Focus()

    End Sub

    ''' <summary>
    ''' Opens the edit box for the label of a relay, input or camera node, setting only the flag
    ''' that matches the key's type letter.
    ''' </summary>
    Private Sub M8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles M8.Click

        If VB.Mid(Tvw.SelectedNode.Name, 6, 1) = "R" Then
            TextBox1.Text = Trim(Tvw.SelectedNode.Text)
            GroupBox1.Left = Tvw.Left + Tvw.Width / 2 - GroupBox1.Width / 2
            GroupBox1.Top = Tvw.Height / 2 - GroupBox1.Height / 2
            TextBox1.Visible = True
            GroupBox1.Visible = True
            Sw_Rele = True
            Sw_Comentario = False
            Sw_Entrada = False
            Sw_Camara = False
            TextBox1.Focus()
        End If

        If VB.Mid(Tvw.SelectedNode.Name, 6, 1) = "E" Then
            TextBox1.Text = Trim(Tvw.SelectedNode.Text)
            GroupBox1.Left = Tvw.Left + Tvw.Width / 2 - GroupBox1.Width / 2
            GroupBox1.Top = Tvw.Height / 2 - GroupBox1.Height / 2
            TextBox1.Visible = True
            GroupBox1.Visible = True
            Sw_Rele = False
            Sw_Comentario = False
            Sw_Entrada = True
            Sw_Camara = False
            TextBox1.Focus()
        End If

        If VB.Mid(Tvw.SelectedNode.Name, 6, 1) = "W" Then
            TextBox1.Text = Trim(Tvw.SelectedNode.Text)
            GroupBox1.Left = Tvw.Left + Tvw.Width / 2 - GroupBox1.Width / 2
            GroupBox1.Top = Tvw.Height / 2 - GroupBox1.Height / 2
            TextBox1.Visible = True
            GroupBox1.Visible = True
            Sw_Rele = False
            Sw_Comentario = False
            Sw_Entrada = False
            Sw_Camara = True
            TextBox1.Focus()
        End If


    End Sub

    ''' <summary>
    ''' Hides the edit box without saving, like Button3.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        GroupBox1.Visible = False
    End Sub


    ''' <summary>
    ''' After a Yes/No confirmation, returns every relay listed in DataGrid1 to normal.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        'Desactivar los relés de la lista
        Dim Central As Double
        Dim Rele As Integer
        Dim Puerta As Integer

        If MsgBox(Mensaje(Me.Name, 6), MsgBoxStyle.YesNo + MsgBoxStyle.Question, Me.Name) = vbNo Then Exit Sub

        SwOcupado = True
        ' Loops over all eight rows with the form field I. Blank rows give door or relay 0 and are
        ' skipped.
        For I = 0 To DataGrid1.RowCount - 1
            Central = Valor(DataGrid1.Item(0, I).Value)
            Puerta = Valor(DataGrid1.Item(1, I).Value)
            Rele = Valor(DataGrid1.Item(2, I).Value)
            If Puerta <> 0 And Rele <> 0 Then
                Activar_Normal_Rele(Central, Puerta, Rele)
            End If
        Next I

        SwOcupado = False

    End Sub

    Private Sub Tvw_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles Tvw.AfterSelect

    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick

    End Sub
End Class
