''' <summary>
''' Start-up window of the upgrade tool: on load it resets shared global values, opens the database,
''' loads parameters and applies translated captions, then offers three actions. Each action has a
''' button and a caption label, and clicking either one runs the same handler. The handlers open
''' Upgrade2 or Upgrade3 as modal dialogs, or open a help PDF chosen by PARAMETRO_IDIOMA. Hovering a
''' button or its label italicises that label, and leaving restores a regular style. The export
''' button and its label end the load disabled.
''' </summary>
Public Class Upgrade1

    Private Sub Upgrade1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        xID_DESCONOCIDO = ""
        UID_General = ""
        Ruta_App = ""

        Ruta_App = System.Windows.Forms.Application.StartupPath
        Directorio_Upgrade = ""

        ' Overwrites the startup path assigned above, so Ruta_App ends up as the process's current
        ' working directory, which can differ from the executable's folder.
        Ruta_App = CurDir()

        Usuario = ""
        BASE_DATOS = "DatsysNet.mdb"

        cmdExportar.Enabled = False
        lblBoton2.Enabled = False
        ' These first calls run before any error handler is set, so an error raised here is not
        ' trapped by this method.
        Iniciar_BD()
        Cargar_Parametros()

        Traducir_Principal()

        ' From here any runtime error jumps to L0, whose Resume Next continues after the failing
        ' statement, so a failed reload or translation is skipped and the export controls are
        ' still disabled.
        On Error GoTo L0

        Cargar_Parametros()

        Traducir_Principal()

        'Deshabilitados hasta que se termine el procedimiento indicado en el PDF
        cmdExportar.Enabled = False
        lblBoton2.Enabled = False
        Exit Sub
L0:
        Resume Next
    End Sub
    ''' <summary>
    ''' Every visible text comes from Cargar_Idioma under section "Upgrade": the form title, one
    ''' tooltip per button and each label caption, whose keys are lower case.
    ''' </summary>
    Private Sub Traducir_Principal()
        Me.Text = Cargar_Idioma("Upgrade", "Upgrade")
        ToolTip1.SetToolTip(cmdConvertir, Cargar_Idioma("Upgrade", "cmdConvertir"))
        ToolTip1.SetToolTip(cmdExportar, Cargar_Idioma("Upgrade", "cmdExportar"))
        ToolTip1.SetToolTip(cmdAyuda, Cargar_Idioma("Upgrade", "cmdAyuda"))

        lblBoton1.Text = Cargar_Idioma("Upgrade", "lblboton1")
        lblBoton2.Text = Cargar_Idioma("Upgrade", "lblboton2")
        lblBoton3.Text = Cargar_Idioma("Upgrade", "lblboton3")
    End Sub

    Private Sub cmdConvertir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdConvertir.Click
        ' ShowDialog with this form as owner blocks here until Upgrade2 closes.
        Dim I As New Upgrade2
        I.ShowDialog(Me)
    End Sub

    Private Sub cmdConvertir_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdConvertir.MouseLeave
        ' Font(prototype, style) replaces the whole style, so leaving resets the label to plain
        ' regular rather than only removing italic.
        Dim MiFuente As New Font(lblBoton1.Font, FontStyle.Regular)
        lblBoton1.Font = MiFuente
    End Sub

    Private Sub cmdConvertir_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdConvertir.MouseMove
        ' The italic check avoids building a new Font on every mouse-move event while the pointer
        ' stays over the button.
        If Not lblBoton1.Font.Italic Then
            Dim MiFuente As New Font(lblBoton1.Font, FontStyle.Italic)
            lblBoton1.Font = MiFuente
        End If
    End Sub

    Private Sub cmdExportar_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdExportar.MouseLeave
        Dim MiFuente As New Font(lblBoton2.Font, FontStyle.Regular)
        lblBoton2.Font = MiFuente
    End Sub

    Private Sub cmdExportar_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdExportar.MouseMove
        If Not lblBoton2.Font.Italic Then
            Dim MiFuente As New Font(lblBoton2.Font, FontStyle.Italic)
            lblBoton2.Font = MiFuente
        End If
    End Sub

    Private Sub cmdAyuda_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAyuda.MouseLeave
        Dim MiFuente As New Font(lblBoton3.Font, FontStyle.Regular)
        lblBoton3.Font = MiFuente
    End Sub

    Private Sub cmdAyuda_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdAyuda.MouseMove
        If Not lblBoton3.Font.Italic Then
            Dim MiFuente As New Font(lblBoton3.Font, FontStyle.Italic)
            lblBoton3.Font = MiFuente
        End If
    End Sub

    Private Sub lblBoton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblBoton1.Click
        ' The caption label acts as a second click target for the button's action.
        cmdConvertir_Click(sender, e)
    End Sub

    Private Sub lblBoton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblBoton2.Click
        ' While lblBoton2 is disabled, as Load leaves it, it raises no Click, so this route stays
        ' closed together with the button.
        cmdExportar_Click(sender, e)
    End Sub

    Private Sub lblBoton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblBoton3.Click
        cmdAyuda_Click(sender, e)
    End Sub

    Private Sub cmdExportar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExportar.Click
        Dim j As New Upgrade3
        j.ShowDialog(Me)
    End Sub

    Private Sub cmdAyuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAyuda.Click
        Dim NombreArchivo As String
        Dim ip As System.Diagnostics.Process
        NombreArchivo = ""
        ' Language 1 selects the EN file, 2 the FR file and 3 the ES file; for example
        ' PARAMETRO_IDIOMA = 2 gives the _FR name. Any other value leaves the name empty and
        ' nothing opens.
        If PARAMETRO_IDIOMA = 1 Then
            NombreArchivo = "UPGRADE CT3000 vs CT-EVOLUTION_EN.pdf"
        End If
        If PARAMETRO_IDIOMA = 2 Then
            NombreArchivo = "UPGRADE CT3000 vs CT-EVOLUTION_FR.pdf"
        End If
        If PARAMETRO_IDIOMA = 3 Then
            NombreArchivo = "UPGRADE CT3000 vs CT-EVOLUTION_ES.pdf"
        End If
        If NombreArchivo <> "" Then
            ' The name has no folder, so it is looked up relative to the current working
            ' directory.
            ip = New System.Diagnostics.Process
            With ip
                .StartInfo.FileName = NombreArchivo  'este es el archivo pdf
                .Start()
            End With
            ip = Nothing
        End If
    End Sub

    Private Sub lblBoton1_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblBoton1.MouseLeave
        Dim MiFuente As New Font(lblBoton1.Font, FontStyle.Regular)
        lblBoton1.Font = MiFuente
    End Sub

    Private Sub lblBoton1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblBoton1.MouseMove
        ' Same rule as the button handlers, so pointing at either the button or its label gives
        ' the same italic caption.
        If Not lblBoton1.Font.Italic Then
            Dim MiFuente As New Font(lblBoton1.Font, FontStyle.Italic)
            lblBoton1.Font = MiFuente
        End If
    End Sub

    Private Sub lblBoton2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblBoton2.MouseLeave
        Dim MiFuente As New Font(lblBoton2.Font, FontStyle.Regular)
        lblBoton2.Font = MiFuente
    End Sub

    Private Sub lblBoton2_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblBoton2.MouseMove
        If Not lblBoton2.Font.Italic Then
            Dim MiFuente As New Font(lblBoton2.Font, FontStyle.Italic)
            lblBoton2.Font = MiFuente
        End If
    End Sub

    Private Sub lblBoton3_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblBoton3.MouseLeave
        Dim MiFuente As New Font(lblBoton3.Font, FontStyle.Regular)
        lblBoton3.Font = MiFuente
    End Sub

    Private Sub lblBoton3_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblBoton3.MouseMove
        If Not lblBoton3.Font.Italic Then
            Dim MiFuente As New Font(lblBoton3.Font, FontStyle.Italic)
            lblBoton3.Font = MiFuente
        End If
    End Sub
End Class
