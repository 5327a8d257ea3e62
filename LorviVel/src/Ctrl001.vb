' Declares the fields of a Windows Forms window: labels and panels used as lines and frames, a
' picture box, a menu tree, HID device storage, and Boolean and numeric state flags. The
' constructor records the first suitable instance in a shared field as the form's default
' instance, then builds the controls. Dispose releases the designer's component container before
' passing control to the base form.
Imports HIDLibrary

Partial Class Ctrl001

    Inherits System.Windows.Forms.Form
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents Label16 As System.Windows.Forms.Label
    Public WithEvents picSalir As System.Windows.Forms.Panel
    Public WithEvents Label15 As System.Windows.Forms.Label
    Public WithEvents Picture4 As System.Windows.Forms.Panel
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Line4 As System.Windows.Forms.Label
    Public WithEvents Line6 As System.Windows.Forms.Label
    Public WithEvents Versiones As System.Windows.Forms.Label
    Public WithEvents Line3 As System.Windows.Forms.Label
    Public WithEvents Line2 As System.Windows.Forms.Label
    Public WithEvents Line1 As System.Windows.Forms.Label
    Public WithEvents Line7 As System.Windows.Forms.Label
    Public WithEvents Line5 As System.Windows.Forms.Label
    Public WithEvents Image2 As System.Windows.Forms.PictureBox
    Public WithEvents fr1 As System.Windows.Forms.Panel
    Public WithEvents frm1 As System.Windows.Forms.Panel
    Public WithEvents lblFondoBotones As System.Windows.Forms.Label
    Public WithEvents a As System.Windows.Forms.MenuItem
    Public WithEvents mnuSalir As System.Windows.Forms.MenuItem
    Public WithEvents mnuArchivo As System.Windows.Forms.MenuItem
    Public WithEvents mnukk As System.Windows.Forms.MenuItem
    Public WithEvents mnuSalir_tvw1 As System.Windows.Forms.MenuItem
    Public WithEvents mnutvw1 As System.Windows.Forms.MenuItem
    Public WithEvents MYA As System.Windows.Forms.MenuItem
    Public WithEvents MYC As System.Windows.Forms.MenuItem
    Public WithEvents MY As System.Windows.Forms.MenuItem
    Public MainMenu1 As System.Windows.Forms.MainMenu
    Private m_md As Boolean
    Private m_pct As Double
    ''' <summary>
    ''' Holds an array of devices from HIDLibrary and stays Nothing until something assigns it, so
    ''' callers must check it before indexing.
    ''' </summary>
    Private HidDeviceList As HidDevice()
    Private Sw_Icono As Double
    Private Sw_Inicio As Boolean
    Private Central_Seleccionada As Double
    Private Sw_Grabador_Sincronizado As Boolean
    Private Const SEGUNDOS_REFRESCO_ACCESO As Integer = 15000
    Private Sw_Expandiendo As Boolean
    Private Sw_Cuadro_Rojo_Parpadeando As Boolean
    Private Sw_Cuadro_Verde_Parpadeando As Boolean
    Private Sw_Button1_Parpadeando As Boolean
    Private Sw_Button2_Parpadeando As Boolean
    Private Sw_Button3_Parpadeando As Boolean
    Private Sw_Button4_Parpadeando As Boolean
    Private Parpadeo_ON As Boolean
    Private Sw_Sin_Grupo_Libre_Acceso As Boolean

#Region "Upgrade Support "
    ''' <summary>
    ''' Shared by every Ctrl001 instance and set at most once by the constructor. Later instances
    ''' never replace it.
    ''' </summary>
    Private Shared m_vb6FormDefInstance As Ctrl001
    ''' <summary>
    ''' When True, the next constructed instance becomes the default instance without the
    ''' entry-point check.
    ''' </summary>
    Private Shared m_InitializingDefInstance As Boolean
#End Region
#Region "Windows Form Designer generated code "
    Public Sub New()
        MyBase.New()
        ' This check runs before InitializeComponent, so the default is recorded even if building
        ' the controls later fails.
        If m_vb6FormDefInstance Is Nothing Then
            If m_InitializingDefInstance Then
                m_vb6FormDefInstance = Me
            Else
                ' Reading EntryPoint.DeclaringType throws when the running assembly has no entry
                ' point. The empty Catch then leaves the default instance unset instead of
                ' aborting construction.
                Try
                    'For the start-up form, the first instance created is the default instance.
                    If System.Reflection.Assembly.GetExecutingAssembly.EntryPoint.DeclaringType Is Me.GetType Then
                        m_vb6FormDefInstance = Me
                    End If
                Catch
                End Try
            End If
        End If
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub
    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Disposing is True on an explicit Dispose call, which is the only case where managed
        ' components are released here.
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        ' Runs on both paths so the base form always frees its own resources.
        MyBase.Dispose(Disposing)
    End Sub
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
#End Region
End Class
