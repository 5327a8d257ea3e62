' Copies every user table of a second database file into the same-named tables of the main
' database opened through CONEXIONMDB. Each source column is written to a destination column with
' the same name prefixed by "x", and xSite is set to 1 when it evaluates to 0. Load sets the
' localized captions and hides the progress display. Command1 runs the row-by-row copy with two
' progress bars (tables, then rows), then closes both connections and renames the source file with
' a timestamp. DefInstance keeps one shared form instance.
Partial Class Ctrl064
    Inherits System.Windows.Forms.Form
    Dim Db As New OleDb.OleDbConnection(CONEXIONMDB)
    Dim Da As New OleDb.OleDbDataAdapter
    Dim Archivo As New DataSet
    Dim Criterio As String
    Dim I As Integer

    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Creates a fresh form when none exists or the last one was disposed, so callers always
    ''' receive a form that has not been disposed; m_InitializingDefInstance is True only while that
    ''' constructor runs.
    ''' </summary>
    Public Overloads Shared Property DefInstance() As Ctrl064
        Get
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New Ctrl064()
                m_InitializingDefInstance = False
            End If
            DefInstance = m_vb6FormDefInstance
        End Get
        Set(ByVal Value As Ctrl064)
            m_vb6FormDefInstance = Value
        End Set
    End Property
    Private Shared m_vb6FormDefInstance As Ctrl064
    Private Shared m_InitializingDefInstance As Boolean

    Private Sub Ctrl064_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim Texto As String

        ' A blank or whitespace-only text leaves the designer's caption or tooltip unchanged.
        Texto = Cargar_Idioma(Me.Name, Me.Name)
        If Trim(Texto) <> "" Then
            Me.Text = Texto
        End If
        Texto = Cargar_Idioma(Me.Name, "Command1")
        If Trim(Texto) <> "" Then
            ToolTip1.SetToolTip(Me.Command1, Texto)
        End If
        Texto = Cargar_Idioma(Me.Name, "Command2")
        If Trim(Texto) <> "" Then
            ToolTip1.SetToolTip(Me.Command2, Texto)
        End If

        ' Unlike the captions above, the labels take the message even when it is empty.
        Label1.Text = Mensaje(Me.Name, 1)
        Label2.Text = Mensaje(Me.Name, 2)
        Label3.Text = Mensaje(Me.Name, 3)

        ' The progress bars and the status label stay hidden until a copy is started.
        Barra1.Visible = False
        Barra2.Visible = False
        Label4.Text = ""

    End Sub

    Private Sub btnAceptar_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        On Error GoTo merror

        Dim cnCon1 As New OleDb.OleDbDataAdapter
        Dim dtData As New DataSet
        Dim cnCon2 As New OleDb.OleDbDataAdapter
        Dim dtData2 As New DataSet


        Dim cnCon3 As New OleDb.OleDbDataAdapter
        Dim dtData3 As New DataSet
        Dim dr As DataRow
        Dim bValor As Boolean
        Dim i As Integer
        Dim j As Integer
        Dim Campo As String
        Dim Nombre As String
        Dim esquema(3) As Object


        ' bValor is True only while Update runs, which tells the error handler whether the failing
        ' row was already added to dtData3.
        bValor = False
        Reloj(Me)

        ' The buttons are disabled because DoEvents inside the loop processes clicks, which could
        ' otherwise start a second copy or close the form mid-run.
        Command1.Enabled = False
        Command2.Enabled = False

        Barra1.Maximum = 100
        Barra1.Minimum = 0
        Barra2.Maximum = 100
        Barra2.Minimum = 0
        Barra1.Value = 0
        Barra2.Value = 0
        Barra1.Visible = True
        Barra2.Visible = True


        Dim conMDB As OleDb.OleDbConnection
        Dim conAXL As OleDb.OleDbConnection
        Dim DestinoDB As String
        Dim mconString As String
        Dim Registro As Double
        Dim Cbuilder As OleDb.OleDbCommandBuilder

        ' Strips the last seven characters of BASE_DATOS and appends ".mdb", so "X:\f\Jalnotor1234567"
        ' becomes "X:\f\Jalnotor.mdb".
        DestinoDB = Mid(BASE_DATOS, 1, Len(BASE_DATOS) - 7) & ".mdb"

        mconString = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & DestinoDB

        conAXL = New System.Data.OleDb.OleDbConnection(mconString)

        ' conMDB is never opened here; Fill and Update open and close it themselves around each
        ' call.
        conMDB = New OleDb.OleDbConnection(CONEXIONMDB)
        Cbuilder = New OleDb.OleDbCommandBuilder

        ' Schema restrictions are catalog, schema, table name and table type; Nothing matches
        ' anything, and "TABLE" limits the list to user tables, leaving out views and system
        ' tables.
        esquema(0) = Nothing
        esquema(1) = Nothing
        esquema(2) = Nothing
        esquema(3) = "TABLE"


        conAXL.Open()

        '' Consulto todas las tablas 
        Dim dt As DataTable = conAXL.GetOleDbSchemaTable(OleDb.OleDbSchemaGuid.Tables, esquema)

        ''Fijo el valor maximo del valor
        If dt.Rows.Count > 0 Then
            ' With 5 tables, Maximum becomes 4, so index values 0 to 4 fill the bar exactly.
            Barra1.Maximum = dt.Rows.Count - 1
        End If
        '' Recorro cada tabla para extraer sus datos.
        For i = 0 To dt.Rows.Count - 1
            Barra1.Value = i


            Nombre = dt.Rows(i).Item("TABLE_NAME").ToString()
            dr = Nothing
            Label4.Text = Nombre
            dtData = New DataSet
            Criterio = "Select * from [" & Nombre & "]"
            cnCon1 = New OleDb.OleDbDataAdapter(Criterio, conAXL)
            cnCon1.Fill(dtData, Nombre)

            Criterio = "Select * from [" & Nombre & "]"
            cnCon2 = New OleDb.OleDbDataAdapter(Criterio, conAXL)
            dtData2.Clear()
            cnCon2.SelectCommand.CommandText = Criterio
            cnCon2.Fill(dtData2)

            Criterio = "Select * from [" & Nombre & "]"
            cnCon3 = New OleDb.OleDbDataAdapter(Criterio, conMDB)
            dtData3.Clear()
            cnCon3.SelectCommand.CommandText = Criterio
            Cbuilder = New OleDb.OleDbCommandBuilder(cnCon3)
            cnCon3.UpdateCommand = Cbuilder.GetUpdateCommand
            cnCon3.InsertCommand = Cbuilder.GetInsertCommand
            cnCon3.Fill(dtData3)

            If dtData2.Tables(0).Rows.Count > 0 Then
                Barra2.Maximum = dtData2.Tables(0).Rows.Count - 1
            End If

            ' dtData and dtData2 come from the same query, so row index Registro addresses the
            ' same source row in both.
            For Registro = 0 To dtData2.Tables(0).Rows.Count - 1
                Barra2.Value = CInt(Registro)
                ' NewRow takes the destination schema; a source column "Code" is copied into the
                ' destination column "xCode".
                dr = dtData3.Tables(0).NewRow()
                Label4.Text = Nombre & " - Reg: " & Registro & " / " & Barra2.Maximum
                For j = 0 To dtData.Tables(Nombre).Columns.Count - 1
                    Campo = dtData.Tables(Nombre).Columns(j).ColumnName
                    dr("x" & Campo) = dtData.Tables(0).Rows(CInt(Registro))(Campo)
                Next
                If Valor(Validar(dr("xSite"))) = 0 Then
                    dr("xSite") = 1
                End If
                dtData3.Tables(0).Rows.Add(dr)
                bValor = True
                ' Update sends the insert after every row; a successful Update accepts the
                ' changes, so each later call inserts only the newly added row.
                cnCon3.Update(dtData3)
                bValor = False
                ' Lets the form repaint the bars and the status label between rows.
                DoEvents()
            Next
        Next
        Dim NombreViejo As String

        '' Cierro la tabla
        conAXL.Close()

        conMDB.Close()


        NombreViejo = DestinoDB
        ' Removes the 4-character ".mdb" and appends the date and time, so "X:\f\Jalnotor.mdb"
        ' becomes "X:\f\Jalnotor_yyyyMMdd_hhmmss.mdb" with the current values filled in.
        Rename(NombreViejo, Mid(DestinoDB, 1, Len(DestinoDB) - 4) & "_" & Format(Now, "yyyyMMdd") & "_" & Format(Now, "hhmmss") & ".mdb")

        Command1.Enabled = True
        Command2.Enabled = True
        Flecha(Me)
        Label4.Text = ""
        Barra1.Visible = False
        Barra2.Visible = False
        MsgBox(Mensaje(Me.Name, 4))
        Close()

        Exit Sub
' Error 5 while a row is copied (a column the destination lacks, such as xSite of FTag, or a failed
' Update) is skipped with Resume Next. If it comes from Update, the unsaved row is first removed
' so later Update calls do not retry it.
merror:
        If Err.Number = 5 AndAlso Not dr Is Nothing Then
            If bValor Then
                dtData3.Tables(0).Rows.Remove(dr)
            End If
            Resume Next
        End If
        ' Any other error ends the copy, while rows already saved by earlier Update calls stay in
        ' the destination.
        If Not conAXL Is Nothing Then conAXL.Close()
        Command1.Enabled = True
        Command2.Enabled = True
        Flecha(Me)
        Visualizar_Error(Me.Name & " - Conversion")
    End Sub

    Private Sub btnCancelar_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
        ' Command2 is disabled during a copy, so it can only close the form before or after one
        ' runs.
        Close()
    End Sub
End Class
