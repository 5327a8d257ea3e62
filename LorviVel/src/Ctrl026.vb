' A Windows form that assigns one group to each site and stores that choice in the FPassGroupEx
' table. On load it fills the site combo from FSites. Selecting a site reloads that site's groups
' from FGroups into the group combo and then selects the group stored for the site. Saving, from
' the accept button or when the form closes with a changed selection, deletes the site's rows and
' inserts one new row inside a transaction. The Db and Da fields, the FPassGroupEx data set and
' GrupoEntrada are shared between reading and saving.
Imports System.Data.OleDb
Imports System.Data.OleDb.OleDbConnection
Imports System.Data.OleDb.OleDbDataAdapter
Imports System.Data.OleDb.OleDbCommandBuilder

''' <summary>
''' GrupoEntrada holds the group value last read or saved for the current site, and FormClosing
''' compares the current selection against it.
''' </summary>
Friend Class Ctrl026
    Inherits System.Windows.Forms.Form

    '************************************************************
    ' SISTEMA     : CONTROL HORARIO                            *
    ' PROGRAMA    : CONTROLES                                  *
    ' FECHA       : JULIO-2012                                 *
    ' MODULO      : Ctrl026                                    *
    ' OBJETIVO    : MANEJO DE CONTROLES DE PUERTAS             *
    ' NUM PROGS.  : 001,                                       *
    '************************************************************

    Private Shared m_vb6FormDefInstance As Ctrl026
    ''' <summary>
    ''' Set to True only while DefInstance is constructing a new form, and back to False right
    ''' after.
    ''' </summary>
    Private Shared m_InitializingDefInstance As Boolean

    ''' <summary>
    ''' Opened and closed within each read or save rather than held open; Cargar_Sitios and
    ''' Cargar_Grupos declare local variables with the same names, so they use their own connection.
    ''' </summary>
    Private Db As System.Data.OleDb.OleDbConnection = New System.Data.OleDb.OleDbConnection(CONEXIONMDB)
    Private Da As System.Data.OleDb.OleDbDataAdapter = New System.Data.OleDb.OleDbDataAdapter

    Private FDoor As System.Data.DataSet = New DataSet
    Private FPassGroupEx As System.Data.DataSet = New DataSet

    Private Fila As DataRow
    Private FilaP As DataRow
    Private Criterio As String
    Private I As Integer
    '============================
    Private GrupoEntrada As Double
    ''' <summary>
    ''' Set on every group selection change, including ones made by code, and reset after each load
    ''' and save.
    ''' </summary>
    Private SwCambio As Boolean

    Public Shared Property DefInstance() As Ctrl026
        Get
            ' A closed form is disposed and cannot be shown again, so a fresh instance is built
            ' whenever the cached one is missing or disposed.
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New Ctrl026()
                m_InitializingDefInstance = False
            End If
            DefInstance = m_vb6FormDefInstance
        End Get
        Set(ByVal Value As Ctrl026)
            m_vb6FormDefInstance = Value
        End Set
    End Property

    Private Sub Ctrl026_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' A save is offered only when the selected group differs from the one loaded or last
        ' saved; if the user declines, the form still closes without saving.
        If GrupoEntrada <> Valor(ComboBox1.Text) Then
            Grabar_Registro()
        End If
    End Sub

    Private Sub Grabar_Registro()
        Dim Rta As Double
        Dim Tr As OleDbTransaction = Nothing
        '==============================

        If MsgBox(Mensaje(Me.Name, 2), MsgBoxStyle.Question + MsgBoxStyle.YesNo, Me.Text) = vbNo Then
            ' Declining leaves the database and the controls untouched.
            Exit Sub
        End If

        ' From here on, any runtime error jumps to Err_Grabar, including errors after the commit.
        On Error GoTo Err_Grabar

        Call Reloj(Me)
        '================
        Call Deshabilitar_Controles()
        '============================
        Db.Open()
        ' The delete and the insert run in one transaction so that a failure between them rolls
        ' back to the previous assignment instead of leaving the site with no row.
        Tr = Db.BeginTransaction()
        ' Every existing row for the site is removed, so after a successful save the site keeps
        ' only the single row inserted below.
        Criterio = "Delete from FPassGroupEx Where xSite = " & Valor(ComboBox2.Text)
        ' OleDb rejects commands on a connection that has a pending transaction unless the
        ' command's Transaction is set, so each command here is bound to Tr.
        Dim CMD As New OleDbCommand(Criterio, Db)
        CMD.Transaction = Tr
        Rta = CMD.ExecuteNonQuery()
        '==========================
        Criterio = "Select * from FPassGroupEx Where xSite = " & Valor(ComboBox2.Text)
        ' A new adapter replaces the Da field on each save; the select runs inside the transaction
        ' and sees the rows already deleted, so it supplies only the table schema for NewRow.
        Da = New System.Data.OleDb.OleDbDataAdapter(Criterio, Db)
        '========================================================
        FPassGroupEx.Clear()
        '===================
        Da.SelectCommand.CommandText = Criterio
        Da.SelectCommand.Transaction = Tr
        ' The command builder derives the insert and update statements from the select text; the
        ' generated commands do not inherit the transaction, hence the explicit assignments below.
        Dim cbPCE As New OleDbCommandBuilder(Da)
        Da.UpdateCommand = cbPCE.GetUpdateCommand
        Da.InsertCommand = cbPCE.GetInsertCommand
        Da.UpdateCommand.Transaction = Tr
        Da.InsertCommand.Transaction = Tr
        '========================================
        Da.Fill(FPassGroupEx)
        '====================

        FilaP = FPassGroupEx.Tables(0).NewRow
        '=====================================

        FilaP("xSite") = Valor(ComboBox2.Text)
        ' Only xSite and xGroup1 are filled; any other column of the new row keeps its default.
        FilaP("xGroup1") = Valor(ComboBox1.Text)
        '=======================================
        FPassGroupEx.Tables(0).Rows.Add(FilaP)
        '=====================================
        Da.Update(FPassGroupEx)
        ' The commit happens only after Update has inserted the row, so the deletion and the
        ' insertion become visible together.
        Tr.Commit()
        ' Clearing Tr keeps the error handler from calling Rollback on a transaction that has
        ' already been committed if a later step fails.
        Tr = Nothing
        '======================
        Db.Close()
        '=========

        Call Flecha(Me)

        ' The global flag chooses between calling Grabar_Multicentral and showing a message.
        If SW_CONECTADO = True Then
            '=================================
            Call Grabar_Multicentral("LIBRE", 0)
        Else
            MsgBox(Mensaje("Ctrl001", 32), MsgBoxStyle.OkOnly, Me.Name)
        End If
        '============================
        Call Habilitar_Controles()
        '==========================

        SwCambio = False
        ' Moving the baseline to the saved value stops FormClosing from offering the same save
        ' again.
        GrupoEntrada = Valor(ComboBox1.Text)
        '===================================
        Exit Sub

' Rolls back if a transaction is still open, closes the connection and re-enables the buttons that
' were disabled before the save, then reports the error.
Err_Grabar:
        '======
        If Not Tr Is Nothing Then Tr.Rollback()
        Db.Close()
        Call Habilitar_Controles()
        '========================
        Call Visualizar_Error(Me.Name & " - Grab. ")

        Exit Sub

    End Sub

    ''' <summary>
    ''' The group list is rebuilt for the selected site first, because the stored group can only be
    ''' selected once its item exists in ComboBox1.
    ''' </summary>
    Private Sub Leer_Registro()
        Dim Grupo1 As Double = 0
        '=======================
        Call Cargar_Grupos()
        '===================

        Db.Open()

        ' The site number is concatenated directly into the SQL text.
        Criterio = "Select * from FPassGroupEx Where xSite = " & Valor(ComboBox2.Text)
        Da = New System.Data.OleDb.OleDbDataAdapter(Criterio, Db)
        '=========================================================
        FPassGroupEx.Clear()
        '===================
        Da.SelectCommand.CommandText = Criterio
        ' Finally closes the connection even when Fill fails; the exception then reaches the site
        ' combo's SelectedIndexChanged handler.
        Try
            Da.Fill(FPassGroupEx)
        Finally
            Db.Close()
        End Try
        '====================

        If FPassGroupEx.Tables(0).Rows.Count <> 0 Then
            ' Only the first row is used; Grupo1 stays 0 when the site has no row.
            FilaP = FPassGroupEx.Tables(0).Rows(0)
            '=====================================
            Grupo1 = Valor(Validar(FilaP("xGroup1")))
            '========================================
        End If
        '========================================
        For I = ComboBox1.Items.Count - 1 To 0 Step -1
            '==========================================
            ComboBox1.SelectedIndex = -1
            ' The search runs from the last item down to index 0. SelectedIndex is reset to -1 on
            ' each pass, so if no item matches Grupo1 nothing stays selected. For example, with
            ' three items where item 2 matches, index 2 is selected on the first pass and the loop
            ' ends.
            If Valor(ComboBox1.Items(I)) = Grupo1 Then
                '======================================
                ComboBox1.SelectedIndex = I
                Exit For
            End If
        Next I

        ' The connection was already closed in Finally; closing it again has no effect.
        Db.Close()
        '=========

        ComboBox1.Focus()
        ' Selecting the stored group raised SelectedIndexChanged and set SwCambio, so both values
        ' are reset here to treat the loaded state as unchanged.
        SwCambio = False
        GrupoEntrada = Valor(ComboBox1.Text)
        '===================================

    End Sub

    ''' <summary>
    ''' Local variables shadow the fields, so loading sites leaves the form's shared connection,
    ''' adapter and data sets untouched.
    ''' </summary>
    Private Sub Cargar_Sitios()
        '=======================
        Dim Db As System.Data.OleDb.OleDbConnection = New System.Data.OleDb.OleDbConnection(CONEXIONMDB)
        Dim Da As System.Data.OleDb.OleDbDataAdapter = New System.Data.OleDb.OleDbDataAdapter
        '======================================================================================
        Dim FDoor As System.Data.DataSet = New DataSet
        Dim Criterio As String
        '=====================
        Dim I As Integer
        '================

        ComboBox2.Items.Clear()
        '======================
        Db.Open()
        '========
        Criterio = "Select * from FSites Order by xSite "
        Da = New System.Data.OleDb.OleDbDataAdapter(Criterio, Db)
        '========================================================
        FDoor.Clear()
        '============
        Da.SelectCommand.CommandText = Criterio
        ' Setting SelectedIndex to 0 afterwards fires ComboBox2_SelectedIndexChanged and so loads
        ' the first site's groups; if FSites has no rows, that assignment throws.
        Da.Fill(FDoor)
        '=============

        For I = 0 To FDoor.Tables(0).Rows.Count - 1
            '=======================================
            ComboBox2.Items.Add(Valor(Validar(FDoor.Tables(0).Rows(I)("xSite"))) & " - " & Trim(Validar(FDoor.Tables(0).Rows(I)("xName"))))
            '=============================================================================================================================
        Next
        '==
        Db.Close()
        '=========

        ComboBox2.SelectedIndex = 0
        '==========================

    End Sub

    ''' <summary>
    ''' Has no body, so the call from Load does nothing.
    ''' </summary>
    Private Sub Iniciar_Campos()
        '=======================

    End Sub
    '===================================================================================================
    Private Sub Ctrl026_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        '===============================================================================

        Me.Text = Cargar_Idioma(Me.Name, Me.Name)
        '========================================

        Label14.Text = Cargar_Idioma("Ctrl038", "label1(0)")
        '===================================================
        Label1.Text = Mensaje("Ctrl063", 21) & ":"
        '=========================================
        Call Iniciar_Campos()
        '====================
        Salir.Text = Cargar_Idioma("Ctrl001", "MAS")
        Archivo.Text = Cargar_Idioma("Ctrl001", "MA")
        '============================================
        Me.ToolTip1.SetToolTip(Me.btnAceptar, Cargar_Idioma("Ctrl001", "ME2"))
        Me.ToolTip1.SetToolTip(Me.btnSalir, Cargar_Idioma("Ctrl001", "MAS"))
        '===================================================================
        Call Cargar_Sitios()
        '===================

    End Sub
    ''' <summary>
    ''' The list always starts with a blank item. When Valor of the site text is 0, the method
    ''' returns with only that item and leaves nothing selected.
    ''' </summary>
    Private Sub Cargar_Grupos()
        '======================
        Dim Db As System.Data.OleDb.OleDbConnection = New System.Data.OleDb.OleDbConnection(CONEXIONMDB)
        Dim Da As System.Data.OleDb.OleDbDataAdapter = New System.Data.OleDb.OleDbDataAdapter
        '======================================================================================
        Dim FGroups As System.Data.DataSet = New DataSet
        Dim Criterio As String
        '=====================
        Dim I As Integer
        '===============

        ComboBox1.Items.Clear()
        '=====================

        ComboBox1.Items.Add("")
        '======================

        If Valor(ComboBox2.Text) = 0 Then
            Exit Sub
        End If

        Db.Open()
        '========
        Criterio = "Select * from FGroups where xSite = " & Valor(ComboBox2.Text) & " Order by xGroups "
        Da = New System.Data.OleDb.OleDbDataAdapter(Criterio, Db)
        '=======================================================
        FGroups.Clear()
        '=============
        Da.SelectCommand.CommandText = Criterio
        ' Groups are filtered to the selected site and ordered by xGroups; each item shows the
        ' group value and its trimmed name.
        Da.Fill(FGroups)
        '===============

        For I = 0 To FGroups.Tables(0).Rows.Count - 1
            '========================================
            ComboBox1.Items.Add(Valor(Validar(FGroups.Tables(0).Rows(I)("xGroups"))) & " - " & Trim(Validar(FGroups.Tables(0).Rows(I)("xName"))))
            '==============================================================================================================================
        Next

        Db.Close()
        '=========

        ComboBox1.SelectedIndex = 0
        '==========================
    End Sub
    ''' <summary>
    ''' Closing raises FormClosing, which may offer to save a changed group.
    ''' </summary>
    Private Sub btnSalir_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnSalir.Click
        '========================================================================================================================
        Me.Close()
        '=========
    End Sub

    Private Sub Salir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Salir.Click
        '=================================================================================================
        Me.Close()
        '========
    End Sub

    ''' <summary>
    ''' Saves at once; Grabar_Registro itself asks for confirmation.
    ''' </summary>
    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        '==================================================================================================
        Grabar_Registro()
        '========
    End Sub
    ''' <summary>
    ''' It has no Handles clause and forwards to the accept button's handler.
    ''' </summary>
    Private Sub GrabarToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        '===============================================================================================
        btnAceptar_Click(sender, e)
        '==========================
    End Sub
    Private Sub Habilitar_Controles()
        '============================
        btnAceptar.Enabled = True
        btnSalir.Enabled = True
        '======================

    End Sub

    ''' <summary>
    ''' Save and exit are disabled while the transaction runs and are re-enabled on both the success
    ''' and error paths.
    ''' </summary>
    Private Sub Deshabilitar_Controles()
        '===============================
        btnAceptar.Enabled = False
        btnSalir.Enabled = False
        '=======================

    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        '========================================================================================================================================
        SwCambio = True
        '==============
    End Sub

    ''' <summary>
    ''' Changing the site reloads everything for the new site; an unsaved group choice for the
    ''' previous site is dropped without a prompt.
    ''' </summary>
    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
        '========================================================================================================================================
        Call Leer_Registro()
        '===================

    End Sub
End Class
