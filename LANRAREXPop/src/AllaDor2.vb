Module AllaDor2
    Public Grabador_General, Camara_General As Integer
    Public Instruccion_General, Fecha_Video_General As String
    Public Segundos_Preambulo_General, Segundos_PostAmbulo_General As Double

    Public IP As String
    Public Puerto As String
    Public Puertohttp As String
    Public Usuario As String
    Public Pw As String
    Public Tipo_Grabador As Integer

    Public Principal_Left As Double
    Public Principal_Top As Double
    Public Principal_Width As Double
    Public Principal_Height As Double

    'declaraciones para manejo de archivos INI
    Private Declare Function GetPrivateProfileString Lib "kernel32" Alias "GetPrivateProfileStringA" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As String, ByVal nSize As Integer, ByVal lpFileName As String) As Integer
    Private Declare Function GetPrivateProfileString Lib "kernel32" Alias "GetPrivateProfileStringA" (ByVal lpApplicationName As String, ByVal lpKeyName As Integer, ByVal lpDefault As String, ByVal lpReturnedString As String, ByVal nSize As Integer, ByVal lpFileName As String) As Integer

    Private Declare Function WritePrivateProfileString Lib "kernel32" Alias "WritePrivateProfileStringA" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Integer
    Private Declare Function WritePrivateProfileString Lib "kernel32" Alias "WritePrivateProfileStringA" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpString As Integer, ByVal lpFileName As String) As Integer
    Private Declare Function WritePrivateProfileString Lib "kernel32" Alias "WritePrivateProfileStringA" (ByVal lpApplicationName As String, ByVal lpKeyName As Integer, ByVal lpString As Integer, ByVal lpFileName As String) As Integer

    Public Sub Esperar(ByVal Segundos As Long)
        Dim HoraInicial As Date
        If Segundos = 0 Then Exit Sub
        HoraInicial = Now
        ' DateDiff with "s" counts second boundaries crossed and is negative here because Now
        ' comes first, so Abs is taken; the wait can end up to almost a second early, while
        ' DoEvents keeps the UI responsive during the busy loop.
        Do While Math.Abs(DateDiff("s", Now, HoraInicial)) < Segundos
            DoEvents()
        Loop
    End Sub

    Public Sub DoEvents()
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Parses text written with dot thousands and comma decimals: for example "1.234,5" becomes "1
    ''' 234.5", which Val reads as 1234.5 because Val skips spaces.
    ''' </summary>
    Public Function Valor(ByVal Texto As Object) As Double
        Dim Numero As Integer

        If IsDBNull(Texto) Then Texto = ""
        Numero = Len(Texto)
        ' DBNull and empty input both return 0 without calling Val.
        If Numero = 0 Then Valor = 0 : Exit Function

        Texto = Replace(Texto, ".", " ")
        Texto = Replace(Texto, ",", ".")

        ' If Val raises an error, the function's return value stays at its default of 0.
        On Error Resume Next
        Valor = Val(Texto)

    End Function

    Public Function Validar(ByVal Texto As Object) As String

        ' Turns a database null into an empty string and passes every other value through
        ' unchanged.
        If IsDBNull(Texto) Then Return "" Else Return Texto

    End Function

    Public Function LeeINI(ByVal Archivo As String, ByVal Seccion As String, ByVal Clave As String, ByVal porDefecto As String) As String
        Dim res As Integer
        ' A buffer of 255 null characters that GetPrivateProfileString fills in; its length is the
        ' size passed to the API.
        Dim Valor As String = New String(Chr(0), 255)
        res = GetPrivateProfileString(Seccion, Clave, porDefecto, Valor, Len(Valor), Archivo)
        ' A zero count is returned both for a missing key and for an empty value, and both fall
        ' back to porDefecto.
        If res = 0 Then
            LeeINI = porDefecto
        Else
            ' res is the number of characters written, so Left$ drops the unused trailing nulls.
            LeeINI = Left$(Valor, res)
        End If
    End Function

    Public Sub GrabaINI(ByVal Archivo As String, ByVal Seccion As String, ByVal Clave As String, ByVal Text As String) 'Ok!
        WritePrivateProfileString(Seccion, Clave, Text, Archivo)
    End Sub

End Module
