' Declares a Windows Forms window: its controls are held in WithEvents fields, and private fields
' hold the rest of its state. That state includes an OleDb connection, data adapter and DataSet
' for database access, a UDP client on port 30303 with a broadcast endpoint on the same port, two
' WinForms timers, and fields that keep earlier values and switches. Creating the form runs the
' field initializers and then builds the controls.
Option Explicit On
Imports System.Data.SqlClient
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading
Imports System.Data.OleDb
Imports System.IO.Ports
Partial Friend Class Ctrl008
    Inherits System.Windows.Forms.Form

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents btnSalir As System.Windows.Forms.Button
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Archivo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Salir As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents chkLector As System.Windows.Forms.CheckBox

#Region " Declaraciones  "
    ''' <summary>
    ''' Shared fields, so one value is kept for all instances of the form rather than one per
    ''' window.
    ''' </summary>
    Private Shared m_vb6FormDefInstance As Ctrl008
    Private Shared m_InitializingDefInstance As Boolean
    ''' <summary>
    ''' The connection string is read when the form object is created; constructing an
    ''' OleDbConnection does not open it.
    ''' </summary>
    Dim Db As New OleDbConnection(LorviVel.CONEXIONMDB)
    Dim Da As New OleDbDataAdapter
    Dim FDoor As New DataSet
    Dim Fila As DataRow
    Dim Criterio As String
    Dim I As Integer
    Dim SitioAnt, PuertaAnt As Double
    Dim SwCambio As Boolean
    Dim semaforo As Long
    Dim logfile As Integer
    Dim numerofic As Integer
    Dim eventoenfic As Integer
    ''' <summary>
    ''' Target for broadcast datagrams: every host on the local network at port 30303.
    ''' </summary>
    Dim RemoteIpEndPointB As New Net.IPEndPoint(Net.IPAddress.Broadcast, 30303)
    Dim puertoudp As Integer = 30303
    ''' <summary>
    ''' Field initializers run in declaration order, so puertoudp is already 30303 here. The socket
    ''' binds that local port as soon as the form is created, so creating it throws a
    ''' SocketException if another socket already holds port 30303.
    ''' </summary>
    Dim udpClient As New UdpClient(puertoudp)
    Dim Contador_Ciclo As Integer
    Dim IP_Ant, CodC_Ant, CodS_Ant, Ratio_Ant As String
    Dim Puerto_Ant As Double
    Dim Sw_Icono As Double 'Switch para hacer el cambio de iconos
    Dim Sw_Lector_Conectado As Boolean  'Switch para ver si el Lector esta conectado o no 
#End Region

    ''' <summary>
    ''' The base constructor and the field initializers above run before this body, so the UDP port
    ''' is bound before any control exists.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Disposing is True only on an explicit Dispose call; from the finalizer, managed objects
        ' must not be touched.
        If Disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' Called in both cases so the base form can release the window handle.
        MyBase.Dispose(Disposing)
    End Sub

End Class
