''' <summary>
''' Windows Forms form that keeps one shared default instance. The constructor and DefInstance
''' cooperate through the initializing flag: a form built while the flag is set, or one whose type
''' declares the program's entry point, becomes the default. DefInstance creates a new form whenever
''' the stored one is missing or disposed.
''' </summary>
Friend Class Ctrl001
    Inherits System.Windows.Forms.Form

    Private Shared m_vb6FormDefInstance As Ctrl001
    Private Shared m_InitializingDefInstance As Boolean

    Public Sub New()
        MyBase.New()
        If m_vb6FormDefInstance Is Nothing Then
            If m_InitializingDefInstance Then
                m_vb6FormDefInstance = Me
            Else
                ' Any exception from the entry-point check is swallowed, so the form still
                ' initializes without becoming the default.
                Try
                    'El formulario de inicio es la instancia predeterminada.
                    If System.Reflection.Assembly.GetExecutingAssembly.EntryPoint.DeclaringType Is Me.GetType Then
                        m_vb6FormDefInstance = Me
                    End If
                Catch ex As Exception
                End Try
            End If
        End If
        InitializeComponent()
    End Sub

    Public Shared Property DefInstance() As Ctrl001
        Get
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                ' The flag makes the constructor store this new form as the default instance.
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New Ctrl001()
                m_InitializingDefInstance = False
            End If
            DefInstance = m_vb6FormDefInstance
        End Get
        Set(ByVal Value As Ctrl001)
            m_vb6FormDefInstance = Value
        End Set
    End Property

    Private Sub Ctrl001_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
End Class
