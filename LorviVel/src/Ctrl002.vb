Option Strict Off
Option Explicit On
Imports System.Data.OleDb
''' <summary>
''' Operator login. The code typed is looked up among the FUser accounts that Ctrl004 writes
''' (xPwd = Encriptar(UCase(code)), xLebel = Encriptar(level)). A match sets LoginSucceeded,
''' Nivel_Usuario and Usuario_Aplicacion = "M" & level + 1 & the account's place in its block of
''' ten, two digits from 01 (Ctrl041 reads it back that way). A wrong code is refused and may be
''' typed again; Cancel leaves LoginSucceeded False. Upgrade2 logs in against the old CT3000
''' database, whose FUser columns have no "x" prefix (Number, Pwd, Lebel).
''' </summary>
Friend Class Ctrl002
    Inherits System.Windows.Forms.Form

    Private Sub Ctrl002_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        LoginSucceeded = False
        Me.Text = Cargar_Idioma(Me.Name, Me.Name)
        _lblLabels_1.Text = Cargar_Idioma(Me.Name, "lbllabels(1)")
        cmdOK.Text = Cargar_Idioma(Me.Name, "cmdOK")
        cmdCancel.Text = Cargar_Idioma(Me.Name, "cmdCancel")

    End Sub

    Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click

        Dim Db As New OleDbConnection(CONEXIONMDB)
        Dim Adaptador As OleDbDataAdapter
        Dim Ds As New DataSet
        Dim Fila As DataRow
        Dim Numero As Integer
        Dim Prefijo As String

        Db.Open()
        Adaptador = New OleDbDataAdapter("Select * from FUser", Db)
        Adaptador.Fill(Ds)
        Db.Close()
        Prefijo = If(Ds.Tables(0).Columns.Contains("xPwd"), "x", "")

        For Each Fila In Ds.Tables(0).Select("", Prefijo & "Number")
            Dim Codigo As String = Desencriptar(Trim(Validar(Fila(Prefijo & "Pwd"))))
            If Codigo <> "" And Codigo = UCase(Trim(txtPassword.Text)) Then
                Numero = Valor(Fila(Prefijo & "Number"))
                Nivel_Usuario = Valor(Desencriptar(Trim(Validar(Fila(Prefijo & "Lebel")))))
                Usuario_Aplicacion = "M" & (Nivel_Usuario + 1) & Format((Numero Mod 10) + 1, "00")
                LoginSucceeded = True
                Me.Close()
                Exit Sub
            End If
        Next

        MsgBox(Mensaje(Me.Name, 1), MsgBoxStyle.Exclamation, Me.Text)
        txtPassword.Text = ""
        txtPassword.Focus()

    End Sub

    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click

        LoginSucceeded = False
        Me.Close()

    End Sub

End Class
