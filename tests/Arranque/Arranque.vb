''' <summary>
''' Runs the Shared Sub of Tests.dll named in LV_METODO ("Namespace.Class.Method") in a process of
''' its own whose command line is empty, as a user's start of LorviVel is: Ctrl001_Load takes any
''' Command() text for an unattended export or import. Prints OK when the body returns.
''' </summary>
Module Arranque
    Sub Main()
        Dim Nombre As String = Environment.GetEnvironmentVariable("LV_METODO")
        Dim Pruebas As Reflection.Assembly = Reflection.Assembly.LoadFrom(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Tests.dll"))
        Dim Tipo As Type = Pruebas.GetType(Nombre.Substring(0, Nombre.LastIndexOf(".")), True)
        Tipo.GetMethod(Nombre.Substring(Nombre.LastIndexOf(".") + 1)).Invoke(Nothing, Nothing)
        Console.WriteLine("OK")
    End Sub
End Module
