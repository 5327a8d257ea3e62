' Declares the controls of a Windows Forms window and the state it keeps. That state is one OleDb
' connection, three data adapters, seven datasets and row fields, date and number arrays,
' connection and media settings, and iTextSharp fonts and counters for building PDF text. The
' constructor creates the controls through InitializeComponent. Dispose releases the components
' container only during explicit disposal, then always lets the base Form finish cleanup.
Partial Friend Class Ctrl018
	Inherits System.Windows.Forms.Form
#Region "Fixed Windows Form Designer Code"

	Public Sub New()
		MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub
    'Form reemplaza a Dispose para limpiar la lista de componentes.
    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Disposing is True only for an explicit Dispose call, not from the finalizer, so managed
        ' components are released only in that case.
        If Disposing Then
            ' The guard skips disposal when no container was ever assigned, avoiding a
            ' NullReferenceException.
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        ' The base call runs whatever Disposing is, so the form's handle and child controls are
        ' still released.
        MyBase.Dispose(Disposing)
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    Public ToolTip1 As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' WithEvents lets Handles clauses bind to this button's events, and Public makes it reachable
    ''' from outside the form.
    ''' </summary>
    Public WithEvents Command2 As System.Windows.Forms.Button
    Friend WithEvents Inst As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGrid1 As System.Windows.Forms.DataGridView
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents DateTimePicker2 As System.Windows.Forms.DateTimePicker
    Friend WithEvents DateTimePicker1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents DateTimePicker4 As System.Windows.Forms.DateTimePicker
    Friend WithEvents DateTimePicker3 As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Combobox1 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox4 As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents ComboBox5 As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents ComboBox6 As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents ComboBox7 As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents ComboBox8 As System.Windows.Forms.ComboBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
#End Region

    ''' <summary>
    ''' Both fields are Shared, so each holds a single value for the whole class rather than one per
    ''' form.
    ''' </summary>
    Private Shared m_vb6FormDefInstance As Ctrl018
    Private Shared m_InitializingDefInstance As Boolean

    ''' <summary>
    ''' Field initializers run after MyBase.New and before InitializeComponent, so the connection
    ''' string is read on each construction. The OleDbConnection constructor does not open the
    ''' connection.
    ''' </summary>
    Private Db As New System.Data.OleDb.OleDbConnection(LorviVel.CONEXIONMDB)
    ''' <summary>
    ''' The adapters start with no commands, so they need a SelectCommand before any Fill.
    ''' </summary>
    Private Da As New System.Data.OleDb.OleDbDataAdapter()
    Private DaG As New System.Data.OleDb.OleDbDataAdapter()
    Private DaV As New System.Data.OleDb.OleDbDataAdapter()
    ''' <summary>
    ''' Each dataset is a separate object, so filling or clearing one leaves the others untouched.
    ''' </summary>
    Private FMvtos As New System.Data.DataSet()
    Private FSites As New System.Data.DataSet()
    Private FDoor As New System.Data.DataSet()
    Private FTag As New System.Data.DataSet()
    Private FGroup As New System.Data.DataSet()
    Private FConfig As New System.Data.DataSet()
    Private FVidWriter As New System.Data.DataSet()
    Private Fila As System.Data.DataRow
    Private FilaD As System.Data.DataRow
    Private FilaS As System.Data.DataRow
    Private FilaT As System.Data.DataRow
    Private FilaG As System.Data.DataRow
    Private FilaC As System.Data.DataRow
    Private Criterio As String
    Private I As Integer
    Private Ultima_Fila As Integer
    Private Sw_Añadir As Boolean
    ''' <summary>
    ''' VB array bounds are inclusive, so (99) gives 100 slots, indices 0 to 99, for this array and
    ''' LineaAntx.
    ''' </summary>
    Private FechaAntx(99) As Date
    Private LineaAntx(99) As Double
    Private IP As String
    Private Puerto As String
    Private Usuario As String
    Private Pw As String
    Private Grabador As Integer
    Private Camara As Integer
    Private UID As String
    Private Segundos_Foto As Double
    Private Archivo_Sonido As String
    Private Archivo_Sonido_Rechazo As String
    Private Foto_Visible As Boolean
    Private Video_Visible As Boolean
    Private Posicion_Foco As Integer
    ''' <summary>
    ''' These are instance fields with initial values, so each form starts from 700, 40 and 80 and
    ''' can change them without affecting other instances.
    ''' </summary>
    Private MARGEN_DERECHO As Double = 700
    Private MARGEN_INFERIOR As Double = 40
    Private INTERLINEADO As Double = 80
    Private Posicion_Linea As Double
    ''' <summary>
    ''' Upper bound 13 gives 14 column values, indices 0 to 13.
    ''' </summary>
    Private Columnas(13) As Double
    ''' <summary>
    ''' In iTextSharp a style of 0 means normal. Wrapping the GetFont result in New Font gives this
    ''' field its own Font object.
    ''' </summary>
    Private myfont10 As New iTextSharp.text.Font(iTextSharp.text.FontFactory.GetFont("Tahoma", 10, 0))
    Private myfont9 As New iTextSharp.text.Font(iTextSharp.text.FontFactory.GetFont("Tahoma", 9, 0))
    Private myfont8 As New iTextSharp.text.Font(iTextSharp.text.FontFactory.GetFont("Tahoma", 8, 0))
    ''' <summary>
    ''' Style 1 is bold, so these three fonts mirror the 10, 9 and 8 point normal fonts.
    ''' </summary>
    Private myfont10B As New iTextSharp.text.Font(iTextSharp.text.FontFactory.GetFont("Tahoma", 10, 1))
    Private myfont9B As New iTextSharp.text.Font(iTextSharp.text.FontFactory.GetFont("Tahoma", 9, 1))
    Private myfont8B As New iTextSharp.text.Font(iTextSharp.text.FontFactory.GetFont("Tahoma", 8, 1))
    Private Contador_Paginas As Double
    Private Contador_Lineas As Double
    Private Texto As New iTextSharp.text.Phrase()
    ''' <summary>
    ''' The field stays Nothing until code assigns it, so any drawing through it must come after
    ''' that assignment.
    ''' </summary>
    Private cb As iTextSharp.text.pdf.PdfContentByte

End Class
