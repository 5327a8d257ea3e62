Imports System.Data
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports Mono.Data.Sqlite

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' What the tests share: a fresh working folder holding the run folder's data files (the programs
''' open their files relative to the working directory), and Conductor, which answers the modal
''' forms and message boxes that a job opens.
''' </summary>
Friend Module Ayuda

    Public ReadOnly Carpeta_Run As String = Path.GetDirectoryName(GetType(Ayuda).Assembly.Location)

    <DllImport("libc")>
    Private Function symlink(ByVal Destino As String, ByVal Nombre As String) As Integer
    End Function

    ''' <summary>
    ''' A new empty working folder, made current, with what the run folder holds beside the
    ''' programs: softsys.mdb, langsys.mdb, C:\LANRAREX\Temp and the font of C:\windows\fonts (linked;
    ''' libc's symlink, since MONO_IOMAP would map the backslashes of the font's plain name).
    ''' </summary>
    Public Function Nueva_Carpeta() As String
        Dim Carpeta As String = Path.Combine(Path.GetTempPath(), "lv-" & Guid.NewGuid().ToString("N").Substring(0, 10))
        Directory.CreateDirectory(Path.Combine(Carpeta, "C:", "LANRAREX", "Temp"))
        For Each Nombre As String In {"softsys.mdb", "langsys.mdb"}
            File.Copy(Path.Combine(Carpeta_Run, Nombre), Path.Combine(Carpeta, Nombre))
        Next
        For Each Nombre As String In {"C:/windows", "C:\windows\fonts\arial.ttf"}
            symlink(Carpeta_Run & "/" & Nombre, Carpeta & "/" & Nombre)
        Next
        Directory.SetCurrentDirectory(Carpeta)
        Return Carpeta
    End Function

    ''' <summary>
    ''' A fresh folder with the database as LorviVel's start leaves it for the default installation
    ''' (Ctrl001_Load's calls after Ctrl046, in their order) and operator 0 logged in.
    ''' </summary>
    Public Function Preparar_Base() As String
        Dim Carpeta As String = Nueva_Carpeta()
        LorviVel.LorviVel.BASE_DATOS = "DatsysNet.mdb"
        LorviVel.LorviVel.Directorio_Trabajo = ""
        LorviVel.LorviVel.UNIDAD_WINDOWS = "C"
        LorviVel.LorviVel.Iniciar_BD()
        LorviVel.LorviVel.Crear_Bd()
        LorviVel.LorviVel.Crear_Usuario_Defecto()
        LorviVel.LorviVel.Cargar_Parametros()
        LorviVel.LorviVel.Crear_Registro_Sitio()
        LorviVel.LorviVel.Crear_Registros_Defecto()
        LorviVel.LorviVel.Cargar_Parametros()
        LorviVel.LorviVel.Crear_Sitio_Horarios()
        LorviVel.LorviVel.Usuario_Aplicacion = "M101"
        LorviVel.LorviVel.Nivel_Usuario = 0
        Return Carpeta
    End Function

    ''' <summary>Lets the forms run until Hecho is true, for at most Segundos.</summary>
    Public Function Esperar(ByVal Hecho As Func(Of Boolean), Optional ByVal Segundos As Double = 20) As Boolean
        Dim Fin As Date = Now.AddSeconds(Segundos)
        Do Until Hecho()
            If Now > Fin Then Return False
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
        Return True
    End Function

    ''' <summary>
    ''' Runs the Shared Sub Metodo ("Tests.Class.Method") of this assembly through Arranque.exe, in a
    ''' process of its own with an empty command line, in the current folder; fails with what it
    ''' printed unless it ran to its end.
    ''' </summary>
    Public Sub En_Proceso(ByVal Metodo As String, Optional ByVal Segundos As Integer = 120)
        ' Xvfb resets, refusing connections for a moment, whenever its last client leaves: this
        ' process stays a client (opening the display once), so one child's exit can't fail the next.
        Dim Pantalla As Screen = Screen.PrimaryScreen
        Dim Inicio As New ProcessStartInfo("mono", Path.Combine(Carpeta_Run, "Arranque.exe")) With {
            .WorkingDirectory = Directory.GetCurrentDirectory(), .UseShellExecute = False,
            .RedirectStandardOutput = True, .RedirectStandardError = True}
        Inicio.EnvironmentVariables("LV_METODO") = Metodo
        Inicio.EnvironmentVariables("MONO_IOMAP") = "all"
        Using P As Process = Process.Start(Inicio)
            Dim Errores As Threading.Tasks.Task(Of String) = P.StandardError.ReadToEndAsync()
            Dim Salida As Threading.Tasks.Task(Of String) = P.StandardOutput.ReadToEndAsync()
            ' Read asynchronously: a blocking read would wait past the time limit for a child that
            ' hangs (and for a panel stand-in it started, which keeps its error output open).
            If Not P.WaitForExit(Segundos * 1000) Then P.Kill()
            Dim Texto As String = If(Salida.Wait(5000), Salida.Result, "") & If(Errores.Wait(5000), Errores.Result, "")
            Assert.True(Texto.Contains("OK"), Metodo & ":" & vbLf & Texto)
        End Using
    End Sub

    ''' <summary>The rows a query gives, read from the SQLite file itself, not through the program.</summary>
    Public Function Tabla(ByVal Archivo As String, ByVal Sql As String) As DataTable
        Using Conexion As New SqliteConnection("Data Source=" & Archivo)
            Conexion.Open()
            Using Orden As New SqliteCommand(Sql, Conexion)
                Dim Resultado As New DataTable
                Resultado.Load(Orden.ExecuteReader())
                Return Resultado
            End Using
        End Using
    End Function

    ''' <summary>Runs a statement on the SQLite file itself, as a test's input.</summary>
    Public Sub Ejecutar(ByVal Archivo As String, ByVal Sql As String)
        Using Conexion As New SqliteConnection("Data Source=" & Archivo)
            Conexion.Open()
            Using Orden As New SqliteCommand(Sql, Conexion)
                Orden.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>The control of that name anywhere on the form.</summary>
    Public Function Hallar(ByVal Formulario As Form, ByVal Nombre As String) As Control
        Return Formulario.Controls.Find(Nombre, True).Single()
    End Function

    ''' <summary>Every node of a tree, depth first.</summary>
    Public Function Nodos(ByVal Lista As TreeNodeCollection) As List(Of TreeNode)
        Dim Todos As New List(Of TreeNode)
        For Each N As TreeNode In Lista
            Todos.Add(N)
            Todos.AddRange(Nodos(N.Nodes))
        Next
        Return Todos
    End Function

End Module

''' <summary>
''' While it lives, a timer on the test's thread (it ticks inside every modal loop) offers each
''' open form once to Paso, which acts on it and returns True, or returns False to be asked again
''' on the next tick. Message boxes are answered with Respuesta and their texts kept in Mensajes.
''' </summary>
Friend Class Conductor
    Implements IDisposable

    Public ReadOnly Mensajes As New List(Of String)
    Public Respuesta As DialogResult = DialogResult.OK
    Private ReadOnly Paso As Func(Of Form, Boolean)
    Private ReadOnly Atendidos As New HashSet(Of Form)
    Private WithEvents Reloj As New Timer With {.Interval = 50}

    Public Sub New(Optional ByVal Paso As Func(Of Form, Boolean) = Nothing)
        Me.Paso = Paso
        Reloj.Start()
    End Sub

    Private Sub Reloj_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Reloj.Tick
        For Each F As Form In Application.OpenForms.Cast(Of Form).ToList()
            ' A form that recreates its window (as one whose ShowInTaskbar changes) has none for a moment.
            If F.IsDisposed OrElse Not F.Visible OrElse Not F.IsHandleCreated OrElse Not Atendidos.Add(F) Then Continue For
            Dim Texto As FieldInfo = F.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
            If Texto IsNot Nothing Then
                Mensajes.Add(CStr(Texto.GetValue(F)))
                F.DialogResult = Respuesta
            ElseIf Paso Is Nothing Then
                Atendidos.Remove(F)
            Else
                ' Posted, not called: Mono doesn't tick a timer again while its Tick runs, so a
                ' dialog that Paso opens would wait for an answer that never came.
                Dim Formulario As Form = F
                F.BeginInvoke(New MethodInvoker(Sub() If Not Paso(Formulario) Then Atendidos.Remove(Formulario)))
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Reloj.Stop()
        Reloj.Dispose()
    End Sub

End Class
