''' <summary>
''' Loads every record from FMvtosK, newest first, into a tree with a root node, one child per
''' year-month and one leaf per movement showing its date, id and door. Iniciar_Campos builds the
''' tree on load and rebuilds it on Cancel, sharing the form-level connection, adapter and DataSet.
''' Mouse-up selects the node under the pointer and, for names starting with "I", parses site, door
''' and entry numbers into fields. Closing the form re-enables the timer on Ctrl001, and DefInstance
''' hands out one shared instance, creating a new one when none exists or the last was disposed.
''' </summary>
Friend Class Ctrl074
    Inherits System.Windows.Forms.Form
    Dim Db As New OleDb.OleDbConnection(CONEXIONMDB)

    Dim Da As New OleDb.OleDbDataAdapter()
    Dim FTabla As New DataSet
    Dim FTag As New DataSet
    Dim FMvtosk As New DataSet
    Dim Fila As DataRow
    Dim Criterio As String

    Dim I As Integer
    Dim SitioAnt As Double
    Dim PuertaAnt As Double
    Dim SwCambio As Boolean

    Dim Sitio As Double
    Dim Puerta As Double
    Dim Entrada As Double
    Dim xTag As Double

#Region "Soporte de actualización "
    Private Shared m_vb6FormDefInstance As Ctrl074
    Private Shared m_InitializingDefInstance As Boolean
    Public Shared Property DefInstance() As Ctrl074
        Get
            ' A disposed form cannot be shown again, so a fresh instance replaces it.
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New Ctrl074()
                m_InitializingDefInstance = False
            End If
            DefInstance = m_vb6FormDefInstance
        End Get
        Set(ByVal Value As Ctrl074)
            m_vb6FormDefInstance = Value
        End Set
    End Property
#End Region

    Private Sub Ctrl074_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Runs on every close path, including the Exit button and menu item.
        Ctrl001.MvtosTimer.Enabled = True
    End Sub
    Private Sub Iniciar_Campos()
        Dim Texto1 As String
        Dim Status As Integer
        Dim Fecha1 As String
        Dim Fecha2 As String
        Dim TNodo As TreeNode
        Dim Idd As String
        Tvw.Visible = False
        Tvw.Nodes.Clear()
        Tvw.ImageList = imgl1
        Tvw.Nodes.Add("K", Cargar_Idioma(Me.Name, Me.Name), 2)


        Err.Clear()
        Db.Open()
        Try

        ' Descending date order keeps each month's rows adjacent, so one pass can open each month
        ' node once.
        Criterio = "Select * from FMvtosK  Order by xDate Desc "

        Da = New OleDb.OleDbDataAdapter(Criterio, Db)
        FTabla.Clear()
        Da.SelectCommand.CommandText = Criterio
        Da.Fill(FTabla)
        ' No "yyyyMM" value can equal "999999" because the month digits never exceed 12, so the
        ' first row always opens a month node.
        Fecha1 = "999999"
        For I = 0 To FTabla.Tables(0).Rows.Count - 1
            Fecha2 = Format(FTabla.Tables(0).Rows(I).Item("xDate"), "yyyyMM")
            If Fecha2 <> Fecha1 Then
                Status = 0
                ' The message index is 80 plus the month, so "202403" gives 83; the year is then
                ' appended from the first four characters.
                Texto1 = Mensaje("Ctrl053", 80 + Valor(Mid(Fecha2, 5, 2)))
                TNodo = Tvw.Nodes(0).Nodes.Add("F" & Fecha2, Texto1 & " " & Mid(Fecha2, 1, 4), Status)

            End If

            Status = 3
            Idd = Trim(Validar(FTabla.Tables(0).Rows(I).Item("xId")))
            ' The key is "M" plus the full timestamp plus the id, and the door is padded to two
            ' digits, so door 2 shows as "02".
            TNodo.Nodes.Add("M" & Format(FTabla.Tables(0).Rows(I).Item("xDate"), "yyyyMMddHHmmss") & Idd, Format(FTabla.Tables(0).Rows(I).Item("xDate"), "dd/MM/yy HH:mm:ss") & " " & Idd & " - " & Format(Valor(Validar(FTabla.Tables(0).Rows(I).Item("xDoor"))), "00"), Status)
            TNodo.ExpandAll()
            Fecha1 = Fecha2
        Next I
        Finally
        ' Finally closes the connection even if filling or tree building throws.
        Db.Close()
        End Try
        Tvw.EndUpdate()
        Tvw.Nodes(0).Expand()
        Flecha(Me) : Tvw.Visible = True
        SwCambio = False
    End Sub

    Private Sub Ctrl074_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Me.Text = Cargar_Idioma(Me.Name, Me.Name)
        Iniciar_Campos()
        Salir.Text = Cargar_Idioma("Ctrl001", "MAS")
        Archivo.Text = Cargar_Idioma("Ctrl001", "MA")

        ToolTip1.SetToolTip(btnAceptar, Cargar_Idioma("Ctrl001", "ME2"))
        ToolTip1.SetToolTip(btnCancelar, Cargar_Idioma("Ctrl001", "ME1"))
        ToolTip1.SetToolTip(btnSalir, Cargar_Idioma("Ctrl001", "MAS"))
    End Sub
    Private Sub btnSalir_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnSalir.Click
        Me.Close()

    End Sub
    Private Sub Salir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Salir.Click
        Me.Close()
    End Sub
    Private Sub btnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        Iniciar_Campos()
    End Sub
    Private Sub Tvw_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Tvw.MouseUp
        Dim origen As TreeView = CType(sender, TreeView)
        Dim selected As TreeNode = origen.GetNodeAt(e.X, e.Y)
        ' Selecting on mouse-up also selects the node for right clicks, and clears the selection
        ' when the click misses every node.
        Tvw.SelectedNode = selected
        If selected Is Nothing Then Exit Sub
        If Mid(selected.Name, 1, 1) = "S" Then Exit Sub
        If Mid(selected.Name, 1, 1) = "P" Then Exit Sub
        ' "I" names hold fixed positions: characters 2-3 are the site, 4-5 the door and 6 the
        ' entry, so "I03121" gives Sitio 3, Puerta 12 and Entrada 1.
        If Mid(selected.Name, 1, 1) = "I" Then
            Sitio = Valor(Mid(selected.Name, 2, 2))
            Puerta = Valor(Mid(selected.Name, 4, 2))
            Entrada = Valor(Mid(selected.Name, 6, 1))
        End If

    End Sub
    ''' <summary>
    ''' Turns on Cancel, Accept and Exit together; Deshabilitar_Controles below turns the same three
    ''' off.
    ''' </summary>
    Private Sub Habilitar_Controles()
        btnCancelar.Enabled = True
        btnAceptar.Enabled = True
        btnSalir.Enabled = True

    End Sub
    Private Sub Deshabilitar_Controles()
        btnCancelar.Enabled = False
        btnAceptar.Enabled = False
        btnSalir.Enabled = False

    End Sub


End Class
