' Lets the user pick, create or delete an installation. Each installation is a folder named
' Jalnotor+Data_ plus a name, holding its own DatsysNet.mdb, and the grid's first row stands for
' the database in the current folder. Configurar_Columnas fills the grid from the folders on disk
' and runs again after each create or delete. OK or a double-click sets the shared BASE_DATOS,
' Directorio_Trabajo and CONEXIONMDB, sets LoginSucceeded and closes the form, while Cancel only
' clears LoginSucceeded. All paths are relative, so they resolve against the current directory.
Option Strict Off
Option Explicit On
Imports System.Data.OleDb
Friend Class Ctrl046
    Inherits System.Windows.Forms.Form

    Shared m_vb6FormDefInstance As Ctrl046
    Shared m_InitializingDefInstance As Boolean

    Dim Db As New OleDbConnection(CONEXIONMDB)
    Dim Da As New OleDbDataAdapter()
    Dim FUsuarios As New DataSet
    Dim Fila As DataRow
    Dim Criterio As String
    Dim I As Integer
    Dim SwPrim As Boolean

    ''' <summary>
    ''' Returns one shared form and creates a new one whenever none exists or the last one was
    ''' disposed; the initializing flag is True only while that constructor runs.
    ''' </summary>
    Public Shared Property DefInstance() As Ctrl046
        Get
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New Ctrl046
                m_InitializingDefInstance = False
            End If
            DefInstance = m_vb6FormDefInstance
        End Get
        Set(ByVal Value As Ctrl046)
            m_vb6FormDefInstance = Value
        End Set
    End Property

    Private Sub Ctrl046_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        Me.Text = Cargar_Idioma(Me.Name, Me.Name)
        Me.ToolTip1.SetToolTip(cmdOk, Cargar_Idioma(Me.Name, "CmdOk"))
        Me.ToolTip1.SetToolTip(cmdCancel, Cargar_Idioma(Me.Name, "CmdCancel"))
        ToolTip1.SetToolTip(Command1, Cargar_Idioma(Me.Name, "Command1"))
        ToolTip1.SetToolTip(Command2, Cargar_Idioma(Me.Name, "Command2"))

        SwPrim = True
        Call Configurar_Columnas()

    End Sub

    Private Sub Configurar_Columnas()

        ' Starts at -1 so the first increment puts the default entry at row 0 and each folder
        ' found on the rows after it; rows past the last folder stay empty.
        Dim I As Integer = -1
        Dim Nom_Dir As String

        With DataGrid1

            .Columns.Clear()

            .Columns.Add("Instalacion", Mensaje(Me.Name, 4)) 'idioma
            .Columns(0).Width = 600

            'Cargar Grid
            .RowCount = 100  'ojo.... numero de instalaciones

            I = I + 1
            .Item(0, I).Value = Mensaje(Me.Name, 4) 'idioma

            'buscamos carpetas que empiecen por "Jalnotor+Data_"
            Nom_Dir = Dir("Jalnotor+Data_*", vbDirectory)

            ' Dir with a pattern returns the first match, each bare Dir() call returns the next
            ' one, and an empty string once none remain, which ends the loop.
            Do While Len(Nom_Dir) <> 0

                I = I + 1
                ' "Jalnotor+Data_" is 14 characters, so starting at character 15 keeps only the
                ' installation name: "Jalnotor+Data_Norte" becomes "Norte".
                .Item(0, I).Value = Mid(Nom_Dir, 15, Len(Nom_Dir))

                Nom_Dir = Dir()

            Loop

            .Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

            .RowHeadersVisible = False
            .ColumnHeadersVisible = False

        End With

    End Sub
    Private Sub btnAceptar_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOk.Click

        Dim Inst As String

        Inst = Trim(CStr(DataGrid1.CurrentCell.Value))

        BASE_DATOS = "Jalnotor+Data_" & Inst & "\DatsysNet.mdb"
        Directorio_Trabajo = "Jalnotor+Data_" & Inst & "\"

        ' The default row's text equals message 4, so it maps to DatsysNet.mdb in the current
        ' folder with no working directory; any other row, say Norte, gives
        ' Jalnotor+Data_Norte\DatsysNet.mdb and Jalnotor+Data_Norte\.
        If Inst = Mensaje(Me.Name, 4) Then 'idioma
            BASE_DATOS = "DatsysNet.mdb"
            Directorio_Trabajo = ""
        End If
        CONEXIONMDB = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & BASE_DATOS
        LoginSucceeded = True
        Me.Close()

    End Sub

    Private Sub btnCancelar_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click

        LoginSucceeded = False
        Me.Close()

    End Sub

    Private Sub DataGrid1_CellDoubleClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGrid1.CellDoubleClick

        Dim Inst As String

        ' Makes the same selection as OK, but reads the double-clicked cell instead of the current
        ' cell.
        Inst = Trim(CStr(DataGrid1.Item(e.ColumnIndex, e.RowIndex).Value))

        BASE_DATOS = "Jalnotor+Data_" & Inst & "\DatsysNet.mdb"
        Directorio_Trabajo = "Jalnotor+Data_" & Inst & "\"

        If Inst = Mensaje(Me.Name, 4) Then 'idioma
            BASE_DATOS = "DatsysNet.mdb"
            Directorio_Trabajo = ""
        End If
        CONEXIONMDB = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & BASE_DATOS
        LoginSucceeded = True
        Me.Close()

    End Sub

    Private Sub Command2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command2.Click

        Dim Inst As String

        Inst = Trim(CStr(DataGrid1.CurrentCell.Value))

        If MsgBox(Mensaje(Me.Name, 1) & ": " & Inst & "?", MsgBoxStyle.Question + vbDefaultButton2 + vbYesNo, Mensaje(Me.Name, 2)) = MsgBoxResult.No Then Exit Sub 'idioma 1 y 2

        ' From here on, a failing Kill or RmDir is passed over and the grid is still reloaded.
        On Error Resume Next

        ' Files are deleted first because RmDir only removes an empty folder.
        Kill("Jalnotor+Data_" & Inst & "\*.*")
        RmDir("Jalnotor+Data_" & Inst)

        Configurar_Columnas()

    End Sub
    Private Sub Command1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command1.Click

        Dim Inst As String
        Dim Inst_Orig As String
        Dim Nuevo As String
        Dim comm As OleDbCommand
        Dim conn As OleDbConnection
        Dim Comando As String
        Dim Inst_Ori As Double

        ' The row selected before the prompt is the template: a named installation supplies its
        ' database to copy, while the default row or a blank cell supplies the one in the current
        ' folder.
        Inst_Orig = Trim(CStr(DataGrid1.CurrentCell.Value))

        Inst = InputBox(Mensaje(Me.Name, 3), Mensaje(Me.Name, 5)) 'idioma

        If Trim(Inst) = "" Then
            Exit Sub
        End If

        'creamos nuevo directorio de trabajo
        ' A name already taken leaves that installation as it is, with the error's message.
        Try
            MkDir("Jalnotor+Data_" & Inst)
        Catch Ex As IO.IOException
            MsgBox(Ex.Message, MsgBoxStyle.Information, Mensaje(Me.Name, 5))
            Exit Sub
        End Try

        If Trim(Inst_Orig) <> "" And Trim(Inst_Orig) <> Mensaje(Me.Name, 4) Then 'idioma
            FileCopy("Jalnotor+Data_" & Inst_Orig & "\DatsysNet.mdb", "Jalnotor+Data_" & Inst & "\DatsysNet.mdb")
        Else
            FileCopy("DatsysNet.mdb", "Jalnotor+Data_" & Inst & "\DatsysNet.mdb")
        End If

        ' After this, CONEXIONMDB points at the new installation's database, not at the row that
        ' was selected.
        CONEXIONMDB = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=Jalnotor+Data_" & Inst & "\DatsysNet.mdb"
        'abrimos base de datos correspondiente a esa instalación para actualizar el código.
        conn = New OleDbConnection(CONEXIONMDB)
        conn.Open()

        ' OleDb binds ? placeholders by position, so the parameter's name does not matter. The new
        ' name is written into the FConfig row with xCode 3, and Inst_Ori gets the count of rows
        ' changed.
        Comando = "Update FConfig Set xText1 = ? Where xCode = 3"
        comm = New OleDbCommand(Comando, conn)
        comm.Parameters.AddWithValue("?", Inst)

        Inst_Ori = comm.ExecuteNonQuery()

        conn.Close()

        Call Configurar_Columnas()

    End Sub

    Private Sub DataGrid1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGrid1.CellContentClick

    End Sub
End Class
