#Region "DOCUMENTACION"
'ÚÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄ¿
'³    MODULO DE ACCESO A FICHERO DE CONFIGURACIÓN                                 ³
'ÀÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÙ 
'³ Proyecto            :  NetPopuo:     96  NetPopupup2.bas                     ³
'ÀÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÙ 
'³ Acceso sistema v3.0 2004                                                  ³
'ÀÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÄÙ 
#End Region
Module AllaDor2

    ''' <summary>
    ''' The second overload takes the key as Integer, so a number can be passed where the first
    ''' expects text.
    ''' </summary>
    Private Declare Function GetPrivateProfileString Lib "kernel32" Alias "GetPrivateProfileStringA" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As String, ByVal nSize As Integer, ByVal lpFileName As String) As Integer
    Private Declare Function GetPrivateProfileString Lib "kernel32" Alias "GetPrivateProfileStringA" (ByVal lpApplicationName As String, ByVal lpKeyName As Integer, ByVal lpDefault As String, ByVal lpReturnedString As String, ByVal nSize As Integer, ByVal lpFileName As String) As Integer

    ''' <summary>
    ''' These overloads differ only in whether the key and value are passed as String or Integer.
    ''' </summary>
    Private Declare Function WritePrivateProfileString Lib "kernel32" Alias "WritePrivateProfileStringA" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Integer
    Private Declare Function WritePrivateProfileString Lib "kernel32" Alias "WritePrivateProfileStringA" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpString As Integer, ByVal lpFileName As String) As Integer
    Private Declare Function WritePrivateProfileString Lib "kernel32" Alias "WritePrivateProfileStringA" (ByVal lpApplicationName As String, ByVal lpKeyName As Integer, ByVal lpString As Integer, ByVal lpFileName As String) As Integer

    Public Grabador_General, Camara_General As Integer
    Public Instruccion_General As String
    Public Fecha_Video_General As String

    Public Segundos_Preambulo_General, Segundos_PostAmbulo_General As Double

    ''' <summary>
    ''' Waits by polling Now and pumping window messages, so the form keeps repainting; zero returns
    ''' at once.
    ''' </summary>
    Public Sub Esperar(ByVal Segundos As Long)
        Dim sinicio As Date
        Dim sFin As Date

        If Segundos = 0 Then Exit Sub
        sinicio = Now
Oesperar:
        ' Now is passed first, so the difference is negative and Math.Abs is needed.
        If Math.Abs(DateDiff(DateInterval.Second, Now, sinicio)) < Segundos Then
            DoEvents()
            GoTo Oesperar
        End If
    End Sub
    Public Sub DoEvents()
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Dots become spaces, which Val skips, and commas become the decimal point: "1.234,5" becomes
    ''' "1 234.5", giving 1234.5.
    ''' </summary>
    Public Function Valor(ByVal Texto) As Double
        If IsDBNull(Texto) = True Then Texto = ""
        Dim Longitud As Integer, LCaracter As Integer
        Dim i As Integer
        Dim NumSep As Integer
        Dim Cnt As Integer

        Longitud = Len(Texto)

        ' DBNull and empty text both give 0.
        If Longitud = 0 Then
            Valor = 0
            Exit Function
        End If

        Texto = Replace(Texto, ".", " ")
        Texto = Replace(Texto, ",", ".")
        On Error Resume Next
        Valor = Val(Texto)
    End Function
    ''' <summary>
    ''' Passes any non-null value through as a String; a database null becomes "".
    ''' </summary>
    Public Function Validar(ByVal Texto) As String
        If IsDBNull(Texto) = True Then
            Validar = ""
            Exit Function
        End If
        Validar = Texto
    End Function
    Public Function LeeINI(ByVal Archivo As String, ByVal Seccion As String, ByVal Clave As String, ByVal porDefecto As String) As String
        Dim L As Integer
        Dim s As String
        ' The buffer holds 255 characters; the API stops at 254 plus a terminating null, so longer
        ' values are cut.
        s = New String(Chr(0), 255)
        L = GetPrivateProfileString(Seccion, Clave, porDefecto, s, Len(s), Archivo)
        ' A return of 0 also happens when the key exists but is empty, and then the default is
        ' returned.
        If L = 0 Then
            LeeINI = porDefecto
        Else
            LeeINI = Left(s, L)
        End If
    End Function

    Public Sub GrabaINI(ByVal Archivo As String, ByVal Seccion As String, ByVal Clave As String, ByVal Text As String)
        ' Creates the section or key if absent; the API result is ignored.
        WritePrivateProfileString(Seccion, Clave, Text, Archivo)
    End Sub
End Module
