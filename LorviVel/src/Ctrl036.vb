''' <summary>
''' Shows a four-button dialog in which each button stores a number from 1 to 4 in
''' Respuesta_Confirmacion and then closes the form. On load, the caption and Aviso text come from
''' Titulo_036 and Mensaje_036. Each button's text comes from Cargar_Idioma, called with the form's
''' Name and a key such as "Boton(0)". DefInstance hands out one shared instance and builds a new
''' one when none exists or the last one was disposed.
''' </summary>
Friend Class Ctrl036
    Inherits System.Windows.Forms.Form

    Private Shared m_vb6FormDefInstance As Ctrl036
    Private Shared m_InitializingDefInstance As Boolean

    Public Shared Property DefInstance() As Ctrl036
        Get
            ' Checking IsDisposed makes a disposed form get replaced rather than returned.
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New Ctrl036()
                m_InitializingDefInstance = False
            End If
            Return m_vb6FormDefInstance
        End Get
        Set(ByVal Value As Ctrl036)
            m_vb6FormDefInstance = Value
        End Set
    End Property

    Private Sub Ctrl036_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Me.Text = Titulo_036
        Aviso.Text = Mensaje_036
        Boton0.Text = Cargar_Idioma(Me.Name, "Boton(0)")
        Boton1.Text = Cargar_Idioma(Me.Name, "Boton(1)")
        Boton2.Text = Cargar_Idioma(Me.Name, "Boton(2)")
        Boton3.Text = Cargar_Idioma(Me.Name, "Boton(3)")
    End Sub

    Private Sub Boton0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Boton0.Click
        ' Buttons map to codes by position, so Boton0 gives 1 and Boton3 gives 4.
        Respuesta_Confirmacion = 1
        Me.Close()
    End Sub
    Private Sub Boton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Boton1.Click
        Respuesta_Confirmacion = 2
        Me.Close()
    End Sub
    Private Sub Boton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Boton2.Click
        Respuesta_Confirmacion = 3
        Me.Close()
    End Sub

    Private Sub Boton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Boton3.Click
        Respuesta_Confirmacion = 4
        Me.Close()
    End Sub

    Private Sub Aviso_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Aviso.Click

    End Sub
End Class
