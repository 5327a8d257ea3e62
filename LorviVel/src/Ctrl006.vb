' Declares one part of a Windows Forms form: its per-instance data-access fields, its constructor
' and disposal, and the controls that InitializeComponent creates. Each instance builds its own
' OleDb connection from CONEXIONMDB and an empty data adapter. The controls follow Label1 and
' Command2 in three runs, each with a label, seven check boxes, one plain text box and two to four
' masked text boxes.
Partial Friend Class Ctrl006
    Inherits System.Windows.Forms.Form

    'Descripción: Protocolización Muestreo 
    'Form: Ctrl006.frm

    Dim Db As New System.Data.OleDb.OleDbConnection(CONEXIONMDB)
    ''' <summary>
    ''' The adapter is created with no commands, and each form instance gets its own, as it does its
    ''' own connection.
    ''' </summary>
    Dim Da As New System.Data.OleDb.OleDbDataAdapter
    Dim Fila As DataRow
    Dim Criterio As String
    Dim I As Integer
    Dim SwPrim As Boolean

    Dim TB As System.Windows.Forms.Control
    Dim TBc As System.Windows.Forms.CheckBox
    Dim Indice As Double
    Dim SwCambio As Boolean

    ''' <summary>
    ''' Field initializers, including the connection and adapter, run after MyBase.New and before
    ''' InitializeComponent, so no control exists yet when those objects are built.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Disposing is True on an explicit Dispose call and False during finalization. Designer
    ''' components are released only in the True case, and only if any were created, while the base
    ''' call runs in both cases.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If components IsNot Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Es necesario para el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    Public ToolTip1 As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' WithEvents lets handlers in other parts of this partial class attach to these controls with
    ''' Handles clauses.
    ''' </summary>
    Public WithEvents Command2 As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBox28 As System.Windows.Forms.MaskedTextBox
    Friend WithEvents TextBox27 As System.Windows.Forms.MaskedTextBox
    Friend WithEvents lbl06 As System.Windows.Forms.Label
    Friend WithEvents chk42 As System.Windows.Forms.CheckBox
    Friend WithEvents chk41 As System.Windows.Forms.CheckBox
    Friend WithEvents chk40 As System.Windows.Forms.CheckBox
    Friend WithEvents chk39 As System.Windows.Forms.CheckBox
    Friend WithEvents chk38 As System.Windows.Forms.CheckBox
    Friend WithEvents chk37 As System.Windows.Forms.CheckBox
    Friend WithEvents chk36 As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox26 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox35 As System.Windows.Forms.MaskedTextBox
    Friend WithEvents TextBox34 As System.Windows.Forms.MaskedTextBox
    Friend WithEvents TextBox33 As System.Windows.Forms.MaskedTextBox
    Friend WithEvents TextBox32 As System.Windows.Forms.MaskedTextBox
    Friend WithEvents lbl07 As System.Windows.Forms.Label
    Friend WithEvents chk49 As System.Windows.Forms.CheckBox
    Friend WithEvents chk48 As System.Windows.Forms.CheckBox
    Friend WithEvents chk47 As System.Windows.Forms.CheckBox
    Friend WithEvents chk46 As System.Windows.Forms.CheckBox
    Friend WithEvents chk45 As System.Windows.Forms.CheckBox
    Friend WithEvents chk44 As System.Windows.Forms.CheckBox
    Friend WithEvents chk43 As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox31 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox40 As System.Windows.Forms.MaskedTextBox
    Friend WithEvents TextBox39 As System.Windows.Forms.MaskedTextBox
    Friend WithEvents TextBox38 As System.Windows.Forms.MaskedTextBox
    Friend WithEvents TextBox37 As System.Windows.Forms.MaskedTextBox
    Friend WithEvents lbl08 As System.Windows.Forms.Label
    Friend WithEvents chk56 As System.Windows.Forms.CheckBox
    Friend WithEvents chk55 As System.Windows.Forms.CheckBox
    Friend WithEvents chk54 As System.Windows.Forms.CheckBox
    Friend WithEvents chk53 As System.Windows.Forms.CheckBox
    Friend WithEvents chk52 As System.Windows.Forms.CheckBox
    Friend WithEvents chk51 As System.Windows.Forms.CheckBox
    Friend WithEvents chk50 As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox36 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' These Shared fields hold one value for the whole class, so every Ctrl006 instance sees the
    ''' same stored instance and the same initializing flag.
    ''' </summary>
    Private Shared m_vb6FormDefInstance As Ctrl006
    Private Shared m_InitializingDefInstance As Boolean
End Class
