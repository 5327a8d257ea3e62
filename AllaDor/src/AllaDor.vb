''' <summary>
''' Shows a small popup in the lower-right corner of the primary screen for each movement file that
''' appears in the Mvtos folder. On load the form is placed there, made fully transparent and kept
''' off the taskbar, and the working directory is moved to D:\JALNOTOR+NET so the relative folder
''' resolves there. Then the timer starts. Each tick takes one *.Jalnotor file and reads its
''' Movimiento keys with LeeINI, then reads the display time from the database the file names. It
''' fills the photo and labels, fades the form in, holds it, fades it out, deletes the file and
''' clears the fields with Iniciar_Campos.
''' </summary>
Public Class AllaDor
    ''' <summary>
    ''' Seconds the popup stays fully visible; reset to 5 for each file, replaced by FConfig xVal1
    ''' when that row exists.
    ''' </summary>
    Dim Segundos_Activo As Double
    Private Sub AllaDor_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Top = Screen.PrimaryScreen.WorkingArea.Height - Me.Height - 10
        Me.Left = Screen.PrimaryScreen.WorkingArea.Width - Me.Width - 10
        Me.Opacity = 0
        Me.ShowInTaskbar = False

        ' Every ".\Mvtos\" path below is relative, so it depends on this drive and directory
        ' change.
        ChDrive("d:")
        ChDir("\JALNOTOR+NET")


        Iniciar_Campos()

        Timer1.Enabled = True
    End Sub
    Private Sub Iniciar_Campos()
        ' Any failing step, such as the empty image load, is skipped, so the remaining labels and
        ' the background are still reset.
        On Error Resume Next
        Me.Foto1.Visible = False
        lblDato1.Visible = False
        lblDato2.Visible = False
        lblDato3.Visible = False
        lblDato4.Visible = False
        lblDato5.Visible = False

        Me.Foto1.Load("")

        lblDato1.Text = ""
        lblDato2.Text = ""
        lblDato3.Text = ""
        lblDato4.Text = ""
        lblDato5.Text = ""
        Me.BackColor = Color.White
    End Sub
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        On Error Resume Next

        Dim Foto, Path_Foto, Path_Sonido, Path_Sonido_Rechazo, ConnectionMDB, sdb As String
        Dim Archivo_a_procesar, Tag, Nombre, Tipo_Movimiento, Fecha, Periferico, Es_Con_Video, TipoAcceso As String
        Dim Ln As Double

        ' The tick pauses the timer because the fades and Esperar run for seconds, and Esperar
        ' pumps messages through DoEvents.
        Timer1.Enabled = False

        ' Dir returns the first matching name or an empty string, so one file is handled per tick.
        Archivo_a_procesar = Dir(".\Mvtos\" & "*.Jalnotor")
        If Len(Archivo_a_procesar) = 0 Then
            'NO HAY ARCHIVO
            GoTo Fin_Timer
        End If

        ConnectionMDB = LeeINI(".\Mvtos\" & Archivo_a_procesar, "Movimiento", "CONEXIONMDB", "")
        ' Without a connection string nothing is shown, but the file is still deleted so it is not
        ' read again.
        If Trim(ConnectionMDB) = "" Then
            GoTo Fin_Notificar
        End If

        Path_Foto = LeeINI(".\Mvtos\" & Archivo_a_procesar, "Movimiento", "Foto", "")
        Tag = Trim(LeeINI(".\Mvtos\" & Archivo_a_procesar, "Movimiento", "Tag", ""))
        Tipo_Movimiento = LeeINI(".\Mvtos\" & Archivo_a_procesar, "Movimiento", "Tipo_Movimiento", "")
        Periferico = LeeINI(".\Mvtos\" & Archivo_a_procesar, "Movimiento", "Periferico", "")
        Nombre = LeeINI(".\Mvtos\" & Archivo_a_procesar, "Movimiento", "Nombre", "")
        Fecha = LeeINI(".\Mvtos\" & Archivo_a_procesar, "Movimiento", "FechaHora", "")
        Path_Sonido = LeeINI(".\Mvtos\" & Archivo_a_procesar, "Movimiento", "Archivo_Sonido", "")
        Path_Sonido_Rechazo = LeeINI(".\Mvtos\" & Archivo_a_procesar, "Movimiento", "Archivo_Sonido_Rechazo", "")
        TipoAcceso = LeeINI(".\Mvtos\" & Archivo_a_procesar, "Movimiento", "Tipo_Acceso", "")
        Es_Con_Video = "N"

        ' Only an exact "S" widens the form; a missing key gives "N".
        Es_Con_Video = LeeINI(".\Mvtos\" & Archivo_a_procesar, "Movimiento", "Video", "N")

        Me.Width = 252
        If Es_Con_Video = "S" Then
            Me.Width = 552
        End If


        ' The form is moved again because its width may have just changed.
        Me.Top = Screen.PrimaryScreen.WorkingArea.Height - Me.Height - 10
        Me.Left = Screen.PrimaryScreen.WorkingArea.Width - Me.Width - 10
        Me.Opacity = 0
        Segundos_Activo = 5


        ' Create the database connection and query the database.

        Dim oleDbCon As New OleDb.OleDbConnection(ConnectionMDB)
        Dim oleDbAdpt As New OleDb.OleDbDataAdapter
        Dim ds As New DataSet
        Dim Movimientos As DataRow

        oleDbCon.Open()

        sdb = "Select * from FConfig Where xCode = 50 "
        oleDbAdpt = New OleDb.OleDbDataAdapter(sdb, oleDbCon)

        ds.Clear()
        oleDbAdpt.SelectCommand.CommandText = sdb
        oleDbAdpt.Fill(ds)
        If ds.Tables(0).Rows.Count <> 0 Then
            Movimientos = ds.Tables(0).Rows(0)
            ' A null xVal1 becomes "" through Validar and 0 through Valor, which ends the program
            ' on the next check.
            Segundos_Activo = Valor(Validar(Movimientos("xVal1")))
        End If
        oleDbCon.Close()

        ' End terminates the whole application before the movement file is deleted.
        If Segundos_Activo = 0 Then End

        Me.Foto1.Load("")
        Me.Foto1.Load(Path_Foto)
        lblDato1.Text = Fecha
        lblDato2.Text = Tag
        lblDato3.Text = Nombre
        lblDato4.Text = Periferico
        lblDato5.Text = TipoAcceso

        ' A Tipo_Movimiento of "0", empty or non-numeric gives 0 and uses ModeloVerde with the
        ' normal sound; "1" uses ModeloRojo and the rejection sound.
        If Valor(Tipo_Movimiento) = 0 Then
            Me.BackColor = ModeloVerde.BackColor
            My.Computer.Audio.Play(Path_Sonido, AudioPlayMode.Background)
        Else
            Me.BackColor = ModeloRojo.BackColor
            My.Computer.Audio.Play(Path_Sonido_Rechazo, AudioPlayMode.Background)
        End If

        If Es_Con_Video = "S" Then
        End If

        Me.Foto1.Visible = True
        lblDato1.Visible = True
        lblDato2.Visible = True
        lblDato3.Visible = True
        lblDato4.Visible = True
        lblDato5.Visible = True

        ' Fade-in raises opacity by 0.1 every 100 ms until it passes 1, about eleven steps or 1.1
        ' seconds, blocking the UI thread meanwhile.
        Ln = 0
        Do
            Threading.Thread.Sleep(100)
            Me.Opacity = Ln
            Ln = Ln + 0.1
        Loop Until Ln > 1

        Esperar(Segundos_Activo)

        Ln = 1
        Do
            Threading.Thread.Sleep(100)
            Me.Opacity = Ln
            Ln = Ln - 0.1
        Loop Until Ln < 0

Fin_Notificar:
        ' Deleting the file lets the next tick's Dir call find the next pending movement.
        Kill(".\Mvtos\" & Archivo_a_procesar)

        Iniciar_Campos()

Fin_Timer:
        Timer1.Enabled = True
    End Sub

    Private Sub lblDato5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblDato5.Click

    End Sub
End Class
