Imports System.Runtime.InteropServices

Module LorviVel

    Public SEMAFORO As String

    <DllImport("kernel32")> Public Function GetTickCount() As Long
    End Function

    ''' <summary>
    ''' Overload with a String key. Passing a real key reads that one value, and LeeINI uses this
    ''' form.
    ''' </summary>
    Private Declare Function GetPrivateProfileString Lib "kernel32" Alias "GetPrivateProfileStringA" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As String, ByVal nSize As Int32, ByVal lpFileName As String) As Int32
    ''' <summary>
    ''' Overload with an Int32 key. A caller can pass 0 as lpKeyName, which Windows takes as a null
    ''' pointer; it then fills the buffer with every key name in the section, each ended by a NUL.
    ''' </summary>
    Private Declare Function GetPrivateProfileString Lib "kernel32" Alias "GetPrivateProfileStringA" (ByVal lpApplicationName As String, ByVal lpKeyName As Int32, ByVal lpDefault As String, ByVal lpReturnedString As String, ByVal nSize As Int32, ByVal lpFileName As String) As Int32
    ''' <summary>
    ''' Plain write. Windows creates the file, section and key as needed and sets the value.
    ''' </summary>
    Private Declare Function WritePrivateProfileString Lib "kernel32" Alias "WritePrivateProfileStringA" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Int32
    ''' <summary>
    ''' Overload with an Int32 value. Passing 0 as lpString sends a null pointer, which makes
    ''' Windows delete the key; BorraINI uses it to remove one key.
    ''' </summary>
    Private Declare Function WritePrivateProfileString Lib "kernel32" Alias "WritePrivateProfileStringA" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpString As Int32, ByVal lpFileName As String) As Int32
    ''' <summary>
    ''' Overload with Int32 key and value. With 0 as lpKeyName, Windows deletes the whole section;
    ''' BorraINI uses it when no key is given.
    ''' </summary>
    Private Declare Function WritePrivateProfileString Lib "kernel32" Alias "WritePrivateProfileStringA" (ByVal lpApplicationName As String, ByVal lpKeyName As Int32, ByVal lpString As Int32, ByVal lpFileName As String) As Int32
    'Leer secciones enteras !!!!!
    Private Declare Function GetPrivateProfileSection Lib "kernel32" Alias "GetPrivateProfileSectionA" (ByVal lpAppName As String, ByVal lpReturnedString As String, ByVal nSize As Int32, ByVal lpFileName As String) As Int32

    Public Const Version_App As String = "1.0.0"

    Public Ruta_App As String
    ''' <summary>
    ''' The three Jet connection strings stay empty until Iniciar_BD fills them, and every database
    ''' routine below opens one of them.
    ''' </summary>
    Public CONEXIONMDB As String
    Public CONEXIONMDB2 As String
    Public CONEXIONMDBSYS As String
    Public CONEXIONSQL As String
    Public CONEXIONSQL2 As String
    Public Usuario As String
    Public Password As String
    Public Const TOPE_BARRA_EXPORTAR As Integer = 1250
    Public Leyenda1_Exportar As String
    Public Leyenda2_Exportar As String
    Public Valor_Barra_Exportar As Double
    Public Directorio_Upgrade As String
    Public ORIGEN_GENERAL As String            'que programa la esta usando
    Public SwErrorMvtos As Boolean
    Public Contador_Grabar_Usuarios As Double
    ''' <summary>
    ''' Picks the column that Mensaje and Cargar_Idioma read, 1 for Ingles through 8 for Ruso.
    ''' Cargar_Parametros sets it from FConfig code 1 after first setting it to 1.
    ''' </summary>
    Public PARAMETRO_IDIOMA As Integer              'idioma en el que mustra los mensajes
    Public BASE_DATOS As String                'base de datos que se usa para conectar
    Public Directorio_Trabajo As String            'DIRECTORIO por defecto
    Public LoginSucceeded As Boolean                'para      "
    Public Contador_Milisegundos As Double          'para contar milisegundos de video
    Public Usuario_Aplicacion As String       'Para saber que usuario está conectado a  en este puesto (nombre maquina)
    Public Nivel_Usuario As Double                  'Nivel de seguridad del usuario
    Public SW_CONECTADO As Boolean                  'true, está conectado, false, está desconectado
    Public IMPOREXPOR_AUTOMATICA As Boolean         'TRUE=automatica, false== manual
    Public SW_MATRICULAS As Boolean                 'gestion de matriculas (FConfig 106 xVal1 = 1)
    Public Sw_Bloqueo_IP As Boolean                 'El mecanismo de bloqueo de videos hay que activarlo correctamente
    Public Fecha_Inicio As Date              'para operar con fechas
    Public Fecha_Fin As Date                 'para operar con fechas

    ''' <summary>
    ''' Declared with upper bound 50, so it holds 51 entries, indexes 0 to 50.
    ''' </summary>
    Public Fecha_Conexion(50) As String             'Mysql limita el tiempo de acceso a 30 minutos     
    Public Archivo_Solicitado As String              'Para las busquedas
    Public Criterio_Solicitado As String             'para las busquedas
    Public Registro_Solicitado As String             'para las busquedas
    Public Registro_Solicitado2 As String             'para las busquedas
    Public Presencia_Ausencia As String             ' Para la visualización de presencia/ausencia si fue o no llamdo.
    Public UNIDAD_WINDOWS As String
    Public SEGUNDOS_REFRESCO_GRID As Double
    Public SEGUNDOS_ACTUALIZACION_CENTRAL As Double
    ''' <summary>
    ''' Set by Cargar_Parametros from FConfig code 1, field xText11. It stays 0 when that field
    ''' reads as zero or the row is missing.
    ''' </summary>
    Public IDENTIFICADOR_USB As Long
    ''' <summary>
    ''' Holds "USB", "IP" or "USBHID" after Cargar_Parametros, which uses "USBHID" unless FConfig
    ''' code 105 names one of the others.
    ''' </summary>
    Public TIPO_CONEXION As String
    Public Apagado As Integer                        'Identificador de apagado para el ejecutable exportar /importar

    ''' <summary>
    ''' Upper bound 400 gives 401 flags, indexes 0 to 400.
    ''' </summary>
    Public Bloques_Tag_Grabar(400) As Boolean     'Mapa de bits de los Tag que hay que grabar

    Public Parametro_Archivo As String          'fuera del bucle procedimientos 
    Public Parametro_Texto As String            'fuera del bucle procedimientos
    Public Parametro_Seleccion As String        'fuera del bucle procedimientos
    Public Parametro_Solo_Devolucion As Boolean 'fuera del bucle procedimientos
    Public Parametro_Existencias As Boolean     'salir del bucle procedimientos
    Public Parametro_UNO As String          'fuera del bucle procedimientos
    Public Parametro_DOS As String          'fuera del bucle procedimientos
    Public Parametro_TRES As String          'fuera del bucle procedimientos
    Public Parametro_Respuesta As String    'fuera del bucle procedimientos

    Public Nombre_Empresa As String
    Public Poblacion_Empresa As String

    'Anular exportacion e importacion
    Public Anular_Exportacion As Boolean
    Public Anular_Importacion As Boolean

    ''' <summary>
    ''' Both tables have upper bound 100, so each holds 101 entries, indexes 0 to 100.
    ''' </summary>
    Public Tabla_Horas_GMT(100) As Double
    Public Tabla_Minutos_GMT(100) As Double


    Public Traza_Tick As Double   'contador de milisegundos para la traza
    Public Traza_Tick_Anterior As Double      'para medir tiempo entre llamadas
    Public SW_BAJA_TAG As Boolean                'para cobrar el TAG
    '---------------------FORMULARIO VIDEO------------------------
    Public Grabador_General As Integer
    Public Camara_General As Integer
    Public Instruccion_General As String
    Public Fecha_Video_General As String
    Public Segundos_Preambulo_General As Double
    Public Segundos_PostAmbulo_General As Double

    Public UID_General As String             'para poder identificar llamadas concretas a funciones del FORMULARIO VIDEO

    Public Respuesta_Confirmacion As String          'si es BOT031, capturamos si pulsan SI o NO para hacer el alta del BOT 1
    Public Mensaje_036 As String
    Public Titulo_036 As String

    Public Sw_No_Mostrar_Popup As Boolean

    'Variables para formatear grids
    Public Grid_AlternatingBackColor
    ''' <summary>
    ''' These Grid_ fields have no declared type, so each is an Object that stays Nothing until set;
    ''' Formatear_Grid tests for Nothing before using them.
    ''' </summary>
    Public Grid_BackColor
    Public Grid_ForeColor
    Public Grid_GridLineColor
    Public Grid_GridLineStyle
    Public Grid_HeaderBackColor
    Public Grid_HeaderForeColor
    Public Grid_SelectionBackColor
    Public Grid_SelectionForeColor
    Public Grid_BorderStyle
    Public Grid_BackGroundColor


    Public Declare Function SetWindowPos Lib "user32" (ByVal hWnd As Long, ByVal hWndInsertAfter As Long, ByVal x As Long, ByVal Y As Long, ByVal cx As Long, ByVal cy As Long, ByVal wFlags As Long) As Long
    Public Declare Function SetParent Lib "user32" (ByVal hWndChild As Long, ByVal hWndNewParent As Long) As Long
    Private Declare Function ExitWindowsEx Lib "user32" (ByVal uFlags As Long, ByVal dwReserved As Long) As Long

    Public Declare Function GetDeviceCaps Lib "GDI32" (ByVal hDC As Long, ByVal nIndex As Long) As Long

    Public Const EWX_LOGOFF = 0
    Public Const EWX_SHUTDOWN = 1
    Public Const EWX_REBOOT = 2
    Public Const EWX_FORCE = 4

    Public DATAGRID_INTRO As Boolean

    Public xID_DESCONOCIDO As String
    Public tContenidos() As String
    ''' <summary>
    ''' Scratch string used only by LeeSeccionINI. After a call it holds the trimmed section text.
    ''' </summary>
    Private sBuffer As String

    ''' <summary>
    ''' Wraps Application.DoEvents so that module code such as Esperar can pump the Windows message
    ''' queue while it waits.
    ''' </summary>
    Public Sub DoEvents()
        Application.DoEvents()


    End Sub

    ''' <summary>
    ''' Must run after BASE_DATOS is set and before any routine that opens a connection. langsys.mdb
    ''' and softsys.mdb have no folder, so Jet looks for them in the current directory.
    ''' </summary>
    Public Sub Iniciar_BD()
        CONEXIONMDB = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & BASE_DATOS
        CONEXIONMDB2 = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=langsys.mdb"
        CONEXIONMDBSYS = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=softsys.mdb"
    End Sub

    ''' <summary>
    ''' Reads one value through a 255-character buffer filled with NULs. The API returns the number
    ''' of characters copied, not counting the ending NUL, so Left(Buffer, Valor) cuts off the
    ''' padding. A count of 0, whether from a missing key or an empty value, gives porDefecto. At
    ''' most 254 characters come back.
    ''' </summary>
    Public Function LeeINI(ByVal Archivo As String, _
                             ByVal Seccion As String, ByVal Clave As String, _
                             ByVal porDefecto As String) As String

        Dim Valor As Int32
        Dim Buffer As String = New String(Chr(0), 255)

        Valor = GetPrivateProfileString(Seccion, Clave, porDefecto, _
                                        Buffer, Len(Buffer), Archivo)

        If Valor = 0 Then
            LeeINI = porDefecto
        Else : LeeINI = Left(Buffer, Valor)
        End If

    End Function

    ''' <summary>
    ''' Writes Text under Seccion and Clave, creating the section or key if needed. The API's result
    ''' is dropped, so the caller cannot tell whether the write succeeded.
    ''' </summary>
    Public Sub GrabaINI(ByVal Archivo As String, _
                              ByVal Seccion As String, ByVal Clave As String, _
                              ByVal Text As String)

        Call WritePrivateProfileString(Seccion, Clave, Text, Archivo)

    End Sub

    ''' <summary>
    ''' With no Clave, the Int32 overload passes null for both key and value, which deletes the
    ''' whole section. With a Clave, only the value is null, which deletes just that key. For
    ''' example, BorraINI(f, "Red") removes [Red] and all its keys.
    ''' </summary>
    Public Sub BorraINI(ByVal Archivo As String, _
                               ByVal Seccion As String, _
                               Optional ByVal Clave As String = "")

        If Len(Clave) = 0 Then
            Call WritePrivateProfileString(Seccion, 0, 0, Archivo)
        Else : Call WritePrivateProfileString(Seccion, Clave, 0, Archivo)
        End If

    End Sub


    ''' <summary>
    ''' Returns the entries of one section. A missing or empty section gives a one-element array
    ''' holding Nothing.
    ''' </summary>
    Public Function LeeSeccionINI(ByVal Archivo As String, ByVal Seccion As String) As String()

        Dim Secciones(0) As String
        Dim Cantidad As Int32
        'Esta API necesita un buffer lleno de NULLs al tomar esta 
        ' lógica es muy útil generar un array asigantdo el delimitador Chr$(0)
        sBuffer = New String(Chr(0), Short.MaxValue)
        ' The API fills the buffer with key=value entries, each ended by a NUL, plus one more NUL
        ' after the last. Its return count leaves out that final NUL. A section longer than the
        ' 32767-character buffer is cut.
        Cantidad = GetPrivateProfileSection(Seccion, sBuffer, sBuffer.Length, Archivo)
        If Cantidad > 0 Then
            ' Cantidad - 1 drops the NUL after the last entry before the text is split at the
            ' separator characters.
            sBuffer = sBuffer.Substring(0, Cantidad - 1).TrimEnd()
            Secciones = sBuffer.Split(Chr(0) & Chr(61))
        End If
        Return Secciones

    End Function


    ''' <summary>
    ''' Right-aligns by padding on the left with spaces, so ("42", 5) gives "   42". Text already as
    ''' long as Caracteres, or longer, comes back whole.
    ''' </summary>
    Public Function Alinear(ByVal Texto As String, ByVal Caracteres As Integer) As String

        Dim Longitud As Integer
        Longitud = Len(Texto)

        Alinear = Texto
        If Caracteres > Longitud Then

            Alinear = Space(Caracteres - Longitud) & Texto
        End If

    End Function

    ''' <summary>
    ''' Text that is already a date comes back unchanged. Otherwise Valor reads it as a number, and
    ''' it is laid out as three two-digit groups: "010520" becomes 10520 and then "01/05/20".
    ''' </summary>
    Public Function Validar_Fecha(ByVal Fecha As String) As String

        If Not IsDate(Fecha) Then Validar_Fecha = Format(Valor(Fecha), "00/00/00") Else Validar_Fecha = Fecha

    End Function

    ''' <summary>
    ''' Turns a database NULL into an empty string, and any other value is converted to String on
    ''' return. Callers can then Trim or Valor a field without checking for DBNull first.
    ''' </summary>
    Public Function Validar(ByVal Texto) As String

        If IsDBNull(Texto) Then Return "" Else Return Texto

    End Function

    ''' <summary>
    ''' Shows the error that the caller's handler caught, then returns to that handler. (A Resume
    ''' here has no error of its own to resume and would throw "Resume without error".)
    ''' </summary>
    Public Function Visualizar_Error(ByVal Texto) As String

        ' Err still holds the caller's error here, since nothing in this function raises one.
        ' Nothing as the style shows an OK button only, and Texto is the title.
        MsgBox(Err.Description & " " & Err.Number, Nothing, Texto)

    End Function

    ''' <summary>
    ''' Text that already has a comma comes back unchanged, and blank text gives 0. Otherwise each
    ''' point becomes a comma and characters that are neither digits nor a minus are cut out, so
    ''' "12.50" gives "12,50".
    ''' </summary>
    Public Function Convertir_Coma(ByVal Texto) As String
        Dim Largo, Indice As Integer

        If Trim(Texto) = "" Then Convertir_Coma = 0 : Exit Function

        If InStr(1, Texto, ",") Then
            Convertir_Coma = Texto
            Exit Function
        End If

        If Len(Texto) = 0 Then Convertir_Coma = 0 : Exit Function

        'Buscamos si hay algún ","

        Largo = Len(Texto)
        If Largo = 0 Then GoTo Salir

        For Indice = 1 To Largo
            If Mid(Texto, Indice, 1) = "." Or Mid(Texto, Indice, 1) = "," Then

                ' The Mid statement overwrites in place as many characters as the replacement has,
                ' here one, so Texto keeps its length.
                Mid(Texto, Indice) = ","

            ElseIf ((Mid(Texto, Indice, 1) < "0") Or (Mid(Texto, Indice, 1) > "9")) And (Mid(Texto, Indice, 1) <> "-") Then

                Texto = Left(Texto, Indice - 1) + Right(Texto, Largo - Indice)

            End If
        Next Indice

        Convertir_Coma = Texto

Salir:
    End Function

    ''' <summary>
    ''' Parses a number written with the comma as decimal mark and the point as thousands mark. Val
    ''' skips spaces and stops at the first character it cannot read, so "1.234,5" becomes "1 234.5"
    ''' and then 1234.5. DBNull and empty text give 0, and so does text with no leading number, such
    ''' as "abc".
    ''' </summary>
    Public Function Valor(ByVal Texto) As Double

        If IsDBNull(Texto) Then Texto = ""
        Dim Largo As Integer

        Largo = Len(Texto)
        If Largo = 0 Then
            Valor = 0
            Exit Function
        End If

        ' Order matters here: points must become spaces before commas become points, or the new
        ' points would be blanked as well.
        Texto = Replace(Texto, ".", " ")
        Texto = Replace(Texto, ",", ".")

        On Error Resume Next
        Valor = Val(Texto)

    End Function

    ''' <summary>
    ''' Returns True for every program and user without checking anything.
    ''' </summary>
    Public Function Control_Usuario(ByVal Programa As String, ByVal Usuario As String) As Boolean
        Control_Usuario = True
    End Function

    ''' <summary>
    ''' Color is never assigned, so it holds an empty Color, used for each Grid_ field still
    ''' Nothing. GridLineStyle is set straight from its field; a field left Nothing converts to 0,
    ''' DataGridLineStyle.None.
    ''' </summary>
    Public Sub Formatear_Grid(ByVal Ts As System.Windows.Forms.DataGridTableStyle)

        Dim Color As Color

        Ts.AlternatingBackColor = If(Grid_AlternatingBackColor Is Nothing, Color, Grid_AlternatingBackColor)
        Ts.AlternatingBackColor = If(Grid_AlternatingBackColor Is Nothing, Color, Grid_AlternatingBackColor)
        Ts.BackColor = If(Grid_BackColor Is Nothing, Color, Grid_BackColor)
        Ts.ForeColor = If(Grid_ForeColor Is Nothing, Color, Grid_ForeColor)
        Ts.GridLineColor = If(Grid_GridLineColor Is Nothing, Color, Grid_GridLineColor)
        Ts.GridLineStyle = Grid_GridLineStyle
        Ts.HeaderBackColor = If(Grid_HeaderBackColor Is Nothing, Color, Grid_HeaderBackColor)
        Ts.HeaderForeColor = If(Grid_HeaderForeColor Is Nothing, Color, Grid_HeaderForeColor)
        Ts.SelectionBackColor = If(Grid_SelectionBackColor Is Nothing, Color, Grid_SelectionBackColor)
        Ts.SelectionForeColor = If(Grid_SelectionForeColor Is Nothing, Color, Grid_SelectionForeColor)

    End Sub

    ''' <summary>
    ''' Output is all decimal digits, in this order. Three digits give Cuantos (3 to 15) and three
    ''' give the text length. Then come Cuantos - 1 random three-digit groups, then each character's
    ''' code times three as three digits, then random digits up to at least 95 characters. For "000"
    ''' with Cuantos 3 the result starts "003003", then two random groups, then "144144144". Rnd
    ''' changes the filler and offset on each call.
    ''' </summary>
    Public Function Encriptar(ByVal Texto As String) As String

        Texto = Trim(Texto)
        Dim Cuantos As Integer
        Dim Contador As Integer
        Dim Largo As Integer

        'Reservamos más rango para los últimos caracteres que evidentemente contienen más letras, vocales, espacios, etc 
        Cuantos = Int((15 * Rnd()) + 1)
        ' Int(15 * Rnd() + 1) ranges from 1 to 15. Raising 1 and 2 to 3 keeps at least two random
        ' groups in front of the text.
        If Cuantos < 3 Then Cuantos = 3

        Largo = Len(Texto)
        Encriptar = Format(Cuantos, "000") + Format(Largo, "000")

        For Contador = 1 To Cuantos - 1
            Encriptar = Encriptar + Format(Int((900 * Rnd()) + 1), "000")
        Next Contador

        For Contador = 1 To Len(Texto)
            ' Each code is stored times three in three digits. Desencriptar reads three digits per
            ' character, so it only gets back characters with codes up to 333.
            Encriptar = Encriptar + Format(Asc(Mid(Texto, Contador, 1)) * 3, "000")
        Next

        Do While Len(Encriptar) < 95
            Encriptar = Encriptar + Format(Int((9 * Rnd()) + 1), "0")
        Loop

    End Function

    ''' <summary>
    ''' The header is six digits, and Cuantos - 1 filler groups take 3 * Cuantos - 3 more, so the
    ''' first character starts at position 3 * Cuantos + 4; with Cuantos 3 that is position 13.
    ''' Largo groups are read, each divided by three, and the padding after them is ignored.
    ''' </summary>
    Public Function Desencriptar(ByVal Texto As String) As String

        Texto = Trim(Texto)
        Dim Cuantos As Integer
        Dim Contador As Integer
        Dim Largo As Integer
        Desencriptar = ""
        Cuantos = Valor(Strings.Left(Texto, 3))
        Largo = Valor(Strings.Right(Left(Texto, 6), 3))

        For Contador = (Cuantos * 3) + 4 To ((Cuantos * 3) + 4) + ((Largo - 1) * 3) Step 3
            Desencriptar = Desencriptar + Chr(Valor(Mid(Texto, Contador, 3)) / 3)
        Next
        Desencriptar = Trim(Desencriptar)

    End Function


    ''' <summary>
    ''' Waits by looping and pumping messages, so the form keeps repainting. A value of 0 returns at
    ''' once. A negative value also returns at once, because the absolute difference is never below
    ''' it.
    ''' </summary>
    Public Sub Esperar(ByVal Segundos As Long)

        Dim Tick As Date

        If Segundos = 0 Then Exit Sub

        Tick = Now
        Do While Math.Abs(DateDiff("s", Now, Tick)) < Segundos
            DoEvents()
        Loop

    End Sub

    ''' <summary>
    ''' Four-digit year, then two-digit month and two-digit day, so the texts sort in date order.
    ''' </summary>
    Public Function FechaInv(ByVal Fecha As Date) As String

        FechaInv = Format(Fecha, "yyyyMMdd")

    End Function

    ''' <summary>
    ''' Keeps only digits and decimal commas, turns commas into points and puts back a leading
    ''' minus, so "-1.234,56" gives "-1234.56" for a SQL statement. A trailing non-digit, as in
    ''' "12,", is cut to give "12". Blank text, or anything Valor reads as zero, gives "0".
    ''' </summary>
    Public Function Valor_SQL(ByVal Texto As String) As String

        'Función para operar con datos cuando estan dentro de una base de datos en Access y se implementan las sentencias sql concretas para el simbolo de las mil,
        'Es decir la "," que se utiliza en nuestro idioma y ellos utilizan el "."

        Dim Swe As Boolean
        Dim Indice, Final As Integer

        Swe = False


        ' The sign is noted first because the loop below removes the minus along with the other
        ' non-digits.
        If Strings.Left(Trim(Texto), 1) = "-" Then Swe = True
        If Trim(Texto) = "" Then Valor_SQL = 0

        Final = Len(Texto)
        If Final = 0 Then Exit Function

        ' From the end, so that a character taken out doesn't move those still to be read.
        For Indice = Final To 1 Step -1
            If Mid(Texto, Indice, 1) = "," Then
                Mid(Texto, Indice) = "."
            ElseIf Mid(Texto, Indice, 1) < "0" Or Mid(Texto, Indice, 1) > "9" Then
                Texto = Strings.Left(Texto, Indice - 1) + Strings.Right(Texto, Len(Texto) - Indice)
            End If
        Next Indice

        If Texto <> "" AndAlso (Strings.Right(Texto, 1) < "0" Or Strings.Right(Texto, 1) > "9") Then
            Texto = Strings.Left(Texto, Len(Texto) - 1)
        End If

        If Swe Then Texto = "-" + Texto

        Valor_SQL = Texto
        ' The zero test goes through Valor, which takes a point as a thousands mark; here it only
        ' tells zero from non-zero.
        If Valor(Texto) = 0 Then Valor_SQL = 0

    End Function

    ''' <summary>
    ''' Rounds to two decimals by formatting with "0.00" and reading the text back with Valor, which
    ''' takes a comma as the decimal mark. With a comma culture, 2.456 becomes "2,46" and then 2.46.
    ''' </summary>
    Public Function AEntero99(ByVal Numero As Double) As Double

        '23/09/2010 Convierte cualquier número a 2 decimales exactos siempre, es una manera de limitar la precision...

        AEntero99 = Valor(Format(Numero, "0.00"))

    End Function

    ''' <summary>
    ''' Swaps day and month only when FECHAMMDD.INI exists in the current directory and is not
    ''' empty. For a missing file, FileLen raises an error that On Error Resume Next passes over,
    ''' leaving Valor at 0 and the text unchanged. dd-mm-yyyy becomes mm-dd-yyyy, and both dd-mm-yy
    ''' and ddmmyy become mm-dd-20yy. Other lengths come back as given.
    ''' </summary>
    Public Function Formatear_Fecha(ByVal Texto As String) As String

        On Error Resume Next
        Formatear_Fecha = Texto
        ' This local Valor hides the module's Valor function inside this method.
        Dim Valor As Double
        Valor = 0

        Valor = FileLen("FECHAMMDD.INI")
        If Valor > 0 Then

            '10-05-2011

            If Len(Texto) = 10 Then Formatear_Fecha = Mid(Texto, 4, 2) & "-" & Mid(Texto, 1, 2) & "-" & Mid(Texto, 7, 4)

            '10-05-11 año de 2 cifras
            If Len(Texto) = 8 Then Formatear_Fecha = Mid(Texto, 4, 2) & "-" & Mid(Texto, 1, 2) & "-20" & Mid(Texto, 7, 2)

            '20/09/110920

            If Len(Texto) = 6 Then Formatear_Fecha = Mid(Texto, 3, 2) & "-" & Mid(Texto, 1, 2) & "-20" & Mid(Texto, 5, 2)

        End If


    End Function

    ''' <summary>
    ''' Reads message Codigo for Formulario from FMensajes and returns the trimmed column chosen by
    ''' PARAMETRO_IDIOMA. No row, or a language outside 1 to 8, leaves the result Nothing. There is
    ''' no error trap, so a failed open or query reaches the caller.
    ''' </summary>
    Public Function Mensaje(ByVal Formulario As String, ByVal Codigo As Integer) As String

        Dim Consulta As String
        Dim Conex As New OleDb.OleDbConnection(CONEXIONMDB2)
        Dim Adaptador As New OleDb.OleDbDataAdapter
        Dim Ds As New DataSet

        Conex.Open()

        ' Codigo is an Integer and goes into the text as digits. Formulario goes through the
        ' positional ? placeholder, which OleDb fills in the order the parameters were added.
        Consulta = "Select * from FMensajes where Formulario = ? and Mensaje = " & Codigo
        Adaptador = New OleDb.OleDbDataAdapter(Consulta, Conex)
        Adaptador.SelectCommand.Parameters.AddWithValue("@Formulario", If(Formulario, ""))
        Ds.Clear()
        Adaptador.SelectCommand.CommandText = Consulta
        Adaptador.Fill(Ds)
        If Ds.Tables(0).Rows.Count <> 0 Then

            If PARAMETRO_IDIOMA = 1 Then Mensaje = Trim(Validar(Ds.Tables(0).Rows(0).Item("Ingles")))
            If PARAMETRO_IDIOMA = 2 Then Mensaje = Trim(Validar(Ds.Tables(0).Rows(0).Item("Frances")))
            If PARAMETRO_IDIOMA = 3 Then Mensaje = Trim(Validar(Ds.Tables(0).Rows(0).Item("Espanol")))
            If PARAMETRO_IDIOMA = 4 Then Mensaje = Trim(Validar(Ds.Tables(0).Rows(0).Item("Aleman")))
            If PARAMETRO_IDIOMA = 5 Then Mensaje = Trim(Validar(Ds.Tables(0).Rows(0).Item("Italiano")))
            If PARAMETRO_IDIOMA = 6 Then Mensaje = Trim(Validar(Ds.Tables(0).Rows(0).Item("Neerlandes")))
            If PARAMETRO_IDIOMA = 7 Then Mensaje = Trim(Validar(Ds.Tables(0).Rows(0).Item("Polaco")))
            If PARAMETRO_IDIOMA = 8 Then Mensaje = Trim(Validar(Ds.Tables(0).Rows(0).Item("Ruso")))

        End If

        Conex.Close()

    End Function

    ''' <summary>
    ''' Loads startup settings from FConfig rows 1, 105, 106 and 3, in that order. Each global first
    ''' gets its default, so a missing row leaves that default in place. There is no error trap, so
    ''' a failed query skips the settings after it.
    ''' </summary>
    Public Sub Cargar_Parametros()

        Dim Consulta As String
        Dim Conex As New OleDb.OleDbConnection(CONEXIONMDB)
        Dim Adaptador As New OleDb.OleDbDataAdapter
        Dim Ds As New DataSet

        PARAMETRO_IDIOMA = 1
        IDENTIFICADOR_USB = 0

        Conex.Open()

        Consulta = "Select * from FConfig Where xCode = 1"
        Adaptador = New OleDb.OleDbDataAdapter(Consulta, Conex)
        Ds.Clear()
        Adaptador.SelectCommand.CommandText = Consulta
        Adaptador.Fill(Ds)
        If Ds.Tables(0).Rows.Count <> 0 Then
            PARAMETRO_IDIOMA = Valor(Validar(Ds.Tables(0).Rows(0).Item("xVal1")))

            If Valor(Validar(Ds.Tables(0).Rows(0).Item("xText11"))) <> 0 Then

                IDENTIFICADOR_USB = Valor(Validar(Ds.Tables(0).Rows(0).Item("xText11")))
                ' Values below 10 are added to &HF0F1, so 5 gives &HF0F6. From 10 up, the two
                ' decimal digits are taken as hex digits and added to &HEFF1: 23 gives &H23 +
                ' &HEFF1 = &HF014. With three or more digits, only the first two are used.
                If IDENTIFICADOR_USB < 10 Then
                    IDENTIFICADOR_USB = IDENTIFICADOR_USB + &HF0F1
                Else
                    IDENTIFICADOR_USB = Valor(Mid(Format(IDENTIFICADOR_USB, "00"), 1, 1)) * 16 + Valor(Mid(Format(IDENTIFICADOR_USB, "00"), 2, 1)) + &HEFF1
                End If

            End If

        End If


        TIPO_CONEXION = "USBHID"
        Consulta = "Select * from FConfig Where xCode = 105"
        Adaptador = New OleDb.OleDbDataAdapter(Consulta, Conex)
        Ds.Clear()
        Adaptador.SelectCommand.CommandText = Consulta
        Adaptador.Fill(Ds)
        If Ds.Tables(0).Rows.Count <> 0 Then
            ' Any other text in xText1 keeps the "USBHID" default set above.
            If Trim(Validar(Ds.Tables(0).Rows(0).Item("xText1"))) = "USB" Then
                TIPO_CONEXION = "USB"
            End If
            If Trim(Validar(Ds.Tables(0).Rows(0).Item("xText1"))) = "IP" Then
                TIPO_CONEXION = "IP"
            End If
            If Trim(Validar(Ds.Tables(0).Rows(0).Item("xText1"))) = "USBHID" Then
                TIPO_CONEXION = "USBHID"
            End If

        End If

        SW_MATRICULAS = False
        Consulta = "Select * from FConfig Where xCode = ?"
        Adaptador = New OleDb.OleDbDataAdapter(Consulta, Conex)
        Adaptador.SelectCommand.Parameters.AddWithValue("@xCode", 106)
        Ds.Clear()
        Adaptador.Fill(Ds)
        If Ds.Tables(0).Rows.Count <> 0 Then
            ' True only when xVal1 reads as exactly 1.
            SW_MATRICULAS = Valor(Validar(Ds.Tables(0).Rows(0).Item("xVal1"))) = 1
        End If

        Conex.Close()

        ' The connection is closed and opened again around this last query. Both values are zeroed
        ' first, so a missing row 3 leaves them at 0.
        SEGUNDOS_REFRESCO_GRID = 0
        SEGUNDOS_ACTUALIZACION_CENTRAL = 0

        Conex.Open()

        Consulta = "Select * from FConfig Where xCode = 3"
        Adaptador = New OleDb.OleDbDataAdapter(Consulta, Conex)
        Ds.Clear()
        Adaptador.SelectCommand.CommandText = Consulta
        Adaptador.Fill(Ds)
        If Ds.Tables(0).Rows.Count <> 0 Then

            SEGUNDOS_REFRESCO_GRID = Valor(Validar(Ds.Tables(0).Rows(0).Item("xVal1")))
            SEGUNDOS_ACTUALIZACION_CENTRAL = Valor(Validar(Ds.Tables(0).Rows(0).Item("xVal2")))

        End If

        Conex.Close()

    End Sub

    ''' <summary>
    ''' Returns the caption of one control on one form in the current language. It returns "" for no
    ''' row, for a language outside 1 to 8, or for any error, since On Error Resume Next passes over
    ''' failed steps and Cadena keeps its empty start.
    ''' </summary>
    Public Function Cargar_Idioma(ByVal Formulario As String, ByVal Nombre_Control As String) As String

        Dim Consulta As String
        Dim Conex As New OleDb.OleDbConnection(CONEXIONMDB2)
        Dim Adaptador As New OleDb.OleDbDataAdapter
        Dim Ds As New DataSet
        Dim Cadena As String

        On Error Resume Next
        Cargar_Idioma = ""
        Cadena = ""

        Conex.Open()

        Consulta = "Select * from FIdiomas where Formulario = ? and Control = ? "
        Adaptador = New OleDb.OleDbDataAdapter(Consulta, Conex)
        Adaptador.SelectCommand.Parameters.AddWithValue("@Formulario", If(Formulario, ""))
        Adaptador.SelectCommand.Parameters.AddWithValue("@Control", If(Nombre_Control, ""))
        Ds.Clear()
        Adaptador.SelectCommand.CommandText = Consulta
        Adaptador.Fill(Ds)
        If Ds.Tables(0).Rows.Count <> 0 Then

            If PARAMETRO_IDIOMA = 1 Then Cadena = Trim(Validar(Ds.Tables(0).Rows(0).Item("Ingles")))
            If PARAMETRO_IDIOMA = 2 Then Cadena = Trim(Validar(Ds.Tables(0).Rows(0).Item("Frances")))
            If PARAMETRO_IDIOMA = 3 Then Cadena = Trim(Validar(Ds.Tables(0).Rows(0).Item("Espanol")))
            If PARAMETRO_IDIOMA = 4 Then Cadena = Trim(Validar(Ds.Tables(0).Rows(0).Item("Aleman")))
            If PARAMETRO_IDIOMA = 5 Then Cadena = Trim(Validar(Ds.Tables(0).Rows(0).Item("Italiano")))
            If PARAMETRO_IDIOMA = 6 Then Cadena = Trim(Validar(Ds.Tables(0).Rows(0).Item("Neerlandes")))
            If PARAMETRO_IDIOMA = 7 Then Cadena = Trim(Validar(Ds.Tables(0).Rows(0).Item("Polaco")))
            If PARAMETRO_IDIOMA = 8 Then Cadena = Trim(Validar(Ds.Tables(0).Rows(0).Item("Ruso")))

        End If

        Cargar_Idioma = Cadena
        Conex.Close()

    End Function

    ''' <summary>
    ''' Adds one user only when FUser has no rows at all: number 0, password "000" and level "0",
    ''' both stored through Encriptar. The command builder writes the INSERT from the SELECT's
    ''' columns, so the fields set here must exist in FUser.
    ''' </summary>
    Public Sub Crear_Usuario_Defecto()

        Dim Consulta As String
        Dim Conex As New OleDb.OleDbConnection(CONEXIONMDB)
        Dim Adaptador As New OleDb.OleDbDataAdapter
        Dim Ds As New DataSet
        Dim Command As OleDb.OleDbCommandBuilder
        Dim Fila As DataRow

        Conex.Open()

        Consulta = "Select * from FUser "
        Adaptador = New OleDb.OleDbDataAdapter(Consulta, Conex)
        Ds.Clear()
        Adaptador.SelectCommand.CommandText = Consulta
        Command = New OleDb.OleDbCommandBuilder(Adaptador)
        Adaptador.UpdateCommand = Command.GetUpdateCommand
        Adaptador.InsertCommand = Command.GetInsertCommand
        Adaptador.Fill(Ds)
        If Ds.Tables(0).Rows.Count = 0 Then
            Fila = Ds.Tables(0).NewRow
            Fila.Item("xNumber") = 0
            Fila.Item("xPwd") = Encriptar("000")
            Fila.Item("xLebel") = Encriptar("0")
            Fila.Item("xName") = ""
            Ds.Tables(0).Rows.Add(Fila)
            Adaptador.Update(Ds)
        End If

        Conex.Close()

    End Sub

    ''' <summary>
    ''' For every site in FSites, adds door 31 if that site lacks one, described by message 5005 of
    ''' form "General" in the current language. Existing door rows are left alone, so a second run
    ''' adds nothing.
    ''' </summary>
    Public Sub Crear_Periferico31()

        Dim Consulta As String
        Dim Conex As New OleDb.OleDbConnection(CONEXIONMDB)
        Dim Adaptador As New OleDb.OleDbDataAdapter
        Dim Ds As New DataSet
        Dim Command As OleDb.OleDbCommandBuilder
        Dim Fila As DataRow
        Dim Adaptador2 As New OleDb.OleDbDataAdapter
        Dim Ds2 As New DataSet
        Dim Indice As Integer


        Conex.Open()

        Consulta = "Select xSite from FSites order by xSite"
        Adaptador = New OleDb.OleDbDataAdapter(Consulta, Conex)
        Ds.Clear()
        Adaptador.SelectCommand.CommandText = Consulta
        Adaptador.Fill(Ds)

        For Indice = 0 To Ds.Tables(0).Rows.Count - 1
            Consulta = "Select * from FDoor where xSite = ? and xDoor = 31"
            Adaptador2 = New OleDb.OleDbDataAdapter(Consulta, Conex)
            Adaptador2.SelectCommand.Parameters.AddWithValue("@xSite", Ds.Tables(0).Rows(Indice).Item("xSite"))
            ' Ds2 and Adaptador2 are reused for each site. Clearing Ds2 first keeps the previous
            ' site's rows out of the count and out of Update.
            Ds2.Clear()
            Adaptador2.SelectCommand.CommandText = Consulta
            Command = New OleDb.OleDbCommandBuilder(Adaptador2)
            Adaptador2.UpdateCommand = Command.GetUpdateCommand
            Adaptador2.InsertCommand = Command.GetInsertCommand
            Adaptador2.Fill(Ds2)
            If Ds2.Tables(0).Rows.Count = 0 Then
                Fila = Ds2.Tables(0).NewRow
                Fila.Item("xSite") = Ds.Tables(0).Rows(Indice).Item("xSite")
                Fila.Item("xDoor") = 31
                Fila.Item("xDescription") = Mensaje("General", 5005)
                Fila.Item("xType") = "010"
                Fila.Item("xProtection") = "000"
                Fila.Item("xIO") = ""

                Ds2.Tables(0).Rows.Add(Fila)
                Adaptador2.Update(Ds2)
            End If
        Next

        Conex.Close()

    End Sub

    ''' <summary>
    ''' Sets the wait cursor on the form; Flecha puts the arrow back.
    ''' </summary>
    Public Sub Reloj(ByVal Formulario As Form)
        Formulario.Cursor = Cursors.WaitCursor
    End Sub

    Public Sub Flecha(ByVal Formulario As Form)
        Formulario.Cursor = Cursors.Arrow
    End Sub

    ''' <summary>
    ''' Reads the bit string from its rightmost character, giving that bit weight 1 and doubling the
    ''' weight each step, so "1011" gives 1 + 2 + 8 = 11. Any character other than "1" counts as 0,
    ''' and an empty string gives 0.
    ''' </summary>
    Public Function Pasar_Bits_A_Numero(ByVal Texto As String) As Long

        Dim Exponente As Integer
        Pasar_Bits_A_Numero = 0

        Dim Indice As Integer
        Dim Bits As String
        Bits = Texto
        Exponente = 0
        For Indice = 1 To Len(Bits)
            If Right(Bits, 1) = "1" Then
                Pasar_Bits_A_Numero = Pasar_Bits_A_Numero + (2 ^ Exponente)
            End If
            Bits = Left(Bits, Len(Bits) - 1)
            Exponente = Exponente + 1
        Next

    End Function

    ''' <summary>A panel's reply over IP, read whole although it may come in several pieces.</summary>
    Public Sub Leer_Completo(ByVal Wnet As System.Net.Sockets.NetworkStream, ByVal Buffer As Byte(), ByVal Orden As String)
        ' A device that takes the order and never answers fails the read after 8 s, as a HID
        ' report read does (TIEMPO_ESPERA_USBHID), instead of holding SEMAFORO forever.
        Wnet.ReadTimeout = 8000
        ' The first read returns whatever has already arrived, at least one byte.
        Dim Leidos As Integer = Wnet.Read(Buffer, 0, Buffer.Length)
        Dim N As Integer = Leidos
        ' Only whole frames are waited for: the orders that Leer_Datos lets answer with one byte
        ' and "@E" error replies keep the single read.
        If Mid(Orden, 1, 3) = "@EE" Or Mid(Orden, 1, 3) = "@AR" Or Mid(Orden, 1, 3) = "@SR" Or Mid(Orden, 1, 3) = "@RR" Or Mid(Orden, 1, 2) = "@D" Or Mid(Orden, 1, 2) = "@F" Then Exit Sub
        If Chr(Buffer(0)) & Chr(Buffer(1)) = "@E" Then Exit Sub
        ' Keeps reading until the buffer is full or Read returns 0, which means the other side
        ' closed; Buffer.Length is therefore the frame size the caller expects. A timeout raises
        ' an IOException instead.
        Do While N > 0 And Leidos < Buffer.Length
            N = Wnet.Read(Buffer, Leidos, Buffer.Length - Leidos)
            Leidos += N
        Loop
    End Sub

    ''' <summary>
    ''' Writes the value as four bits, most significant first, by subtracting 8, 4, 2 and 1 in turn.
    ''' The loop stops when the remainder reaches 0, and the padding restores the missing low zeros:
    ''' 4 gives "01" and then "0100", and 0 gives "0000". Input must be 0 to 15.
    ''' </summary>
    Public Function Pasar_Ascii_a_4_Bits(ByVal Numero As Object) As String

        Dim Divisor As Integer
        Dim Asci As Integer
        Asci = CInt(Numero)
        Pasar_Ascii_a_4_Bits = ""
        Divisor = 8
        Do While Asci > 0
            If Asci >= Divisor Then
                Pasar_Ascii_a_4_Bits = Pasar_Ascii_a_4_Bits + "1"
                Asci = Asci - Divisor
            Else
                Pasar_Ascii_a_4_Bits = Pasar_Ascii_a_4_Bits + "0"
            End If
            Divisor = Divisor / 2
        Loop

        If Len(Pasar_Ascii_a_4_Bits) < 4 Then
            Pasar_Ascii_a_4_Bits = Left(Pasar_Ascii_a_4_Bits + "00000000", 4)
        End If

    End Function

    ''' <summary>
    ''' Same method with weights from 128 down to 1, for input from 0 to 255. For 5, the loop stops
    ''' after the last "1" and the result is "00000101".
    ''' </summary>
    Public Function Pasar_Ascii_a_8_Bits(ByVal Numero As Object) As String

        Dim Divisor As Integer
        Dim Asci As Integer
        Asci = CInt(Numero)
        Pasar_Ascii_a_8_Bits = ""
        Divisor = 128
        Do While Asci > 0
            If Asci >= Divisor Then
                Pasar_Ascii_a_8_Bits = Pasar_Ascii_a_8_Bits + "1"
                Asci = Asci - Divisor
            Else
                Pasar_Ascii_a_8_Bits = Pasar_Ascii_a_8_Bits + "0"
            End If
            Divisor = Divisor / 2
        Loop

        If Len(Pasar_Ascii_a_8_Bits) < 8 Then
            Pasar_Ascii_a_8_Bits = Left(Pasar_Ascii_a_8_Bits + "00000000", 8)
        End If

    End Function

    ''' <summary>
    ''' Same method with weights from 32768 down to 1, for input from 0 to 65535, always returning
    ''' 16 characters.
    ''' </summary>
    Public Function Pasar_Ascii_a_16_Bits(ByVal Numero As Object) As String

        Dim Divisor As Long
        Dim Asci As Integer
        Asci = CInt(Numero)
        Pasar_Ascii_a_16_Bits = ""
        Divisor = 32768
        Do While Asci > 0
            If Asci >= Divisor Then
                Pasar_Ascii_a_16_Bits = Pasar_Ascii_a_16_Bits + "1"
                Asci = Asci - Divisor
            Else
                Pasar_Ascii_a_16_Bits = Pasar_Ascii_a_16_Bits + "0"
            End If
            Divisor = Divisor / 2
        Loop

        If Len(Pasar_Ascii_a_16_Bits) < 16 Then
            Pasar_Ascii_a_16_Bits = Left(Pasar_Ascii_a_16_Bits + "0000000000000000", 16)
        End If

    End Function

    ''' <summary>
    ''' Expands each hex digit to four bits, so "A5" gives "10100101". Only 0 to 9 and capital A to
    ''' F are recognised; any other character adds nothing and shortens the result.
    ''' </summary>
    Public Function Pasar_A_Binario(ByVal Serie As String) As String

        Dim Numero As String
        Dim Cadena As String

        Cadena = Serie
        Pasar_A_Binario = ""
        Do While Len(Cadena) >= 1
            Numero = Left(Cadena, 1)
            If Numero = "0" Then Pasar_A_Binario = Pasar_A_Binario + "0000"
            If Numero = "1" Then Pasar_A_Binario = Pasar_A_Binario + "0001"
            If Numero = "2" Then Pasar_A_Binario = Pasar_A_Binario + "0010"
            If Numero = "3" Then Pasar_A_Binario = Pasar_A_Binario + "0011"
            If Numero = "4" Then Pasar_A_Binario = Pasar_A_Binario + "0100"
            If Numero = "5" Then Pasar_A_Binario = Pasar_A_Binario + "0101"
            If Numero = "6" Then Pasar_A_Binario = Pasar_A_Binario + "0110"
            If Numero = "7" Then Pasar_A_Binario = Pasar_A_Binario + "0111"
            If Numero = "8" Then Pasar_A_Binario = Pasar_A_Binario + "1000"
            If Numero = "9" Then Pasar_A_Binario = Pasar_A_Binario + "1001"
            If Numero = "A" Then Pasar_A_Binario = Pasar_A_Binario + "1010"
            If Numero = "B" Then Pasar_A_Binario = Pasar_A_Binario + "1011"
            If Numero = "C" Then Pasar_A_Binario = Pasar_A_Binario + "1100"
            If Numero = "D" Then Pasar_A_Binario = Pasar_A_Binario + "1101"
            If Numero = "E" Then Pasar_A_Binario = Pasar_A_Binario + "1110"
            If Numero = "F" Then Pasar_A_Binario = Pasar_A_Binario + "1111"
            Cadena = Right(Cadena, Len(Cadena) - 1)
        Loop

    End Function

    ''' <summary>
    ''' Turns each pair of capital hex digits into the character with that code, so "4142" gives
    ''' "AB". The high digit sets a multiple of 16 and the low digit adds 0 to 15. An odd last digit
    ''' is dropped.
    ''' </summary>
    Public Function Pasar_A_Caracter(ByVal Serie As String) As String

        Dim Numero1 As String
        Dim Numero2 As String
        Dim Numero3 As String
        Dim Cadena As String
        Dim Caracter As Integer

        Cadena = Serie
        Pasar_A_Caracter = ""
        Do While Len(Cadena) >= 2
            Numero1 = Left(Cadena, 2)
            Numero2 = Left(Numero1, 1)
            Numero3 = Right(Numero1, 1)
            Caracter = 0
            If Numero2 = "0" Then Caracter = 0
            If Numero2 = "1" Then Caracter = 16
            If Numero2 = "2" Then Caracter = 32
            If Numero2 = "3" Then Caracter = 48
            If Numero2 = "4" Then Caracter = 64
            If Numero2 = "5" Then Caracter = 80
            If Numero2 = "6" Then Caracter = 96
            If Numero2 = "7" Then Caracter = 112
            If Numero2 = "8" Then Caracter = 128
            If Numero2 = "9" Then Caracter = 144
            If Numero2 = "A" Then Caracter = 160
            If Numero2 = "B" Then Caracter = 176
            If Numero2 = "C" Then Caracter = 192
            If Numero2 = "D" Then Caracter = 208
            If Numero2 = "E" Then Caracter = 224
            If Numero2 = "F" Then Caracter = 240
            If Numero3 = "1" Then Caracter = Caracter + 1
            If Numero3 = "2" Then Caracter = Caracter + 2
            If Numero3 = "3" Then Caracter = Caracter + 3
            If Numero3 = "4" Then Caracter = Caracter + 4
            If Numero3 = "5" Then Caracter = Caracter + 5
            If Numero3 = "6" Then Caracter = Caracter + 6
            If Numero3 = "7" Then Caracter = Caracter + 7
            If Numero3 = "8" Then Caracter = Caracter + 8
            If Numero3 = "9" Then Caracter = Caracter + 9
            If Numero3 = "A" Then Caracter = Caracter + 10
            If Numero3 = "B" Then Caracter = Caracter + 11
            If Numero3 = "C" Then Caracter = Caracter + 12
            If Numero3 = "D" Then Caracter = Caracter + 13
            If Numero3 = "E" Then Caracter = Caracter + 14
            If Numero3 = "F" Then Caracter = Caracter + 15
            Pasar_A_Caracter = Pasar_A_Caracter + Chr(Caracter)
            If Numero1 = "0000" Then
                Pasar_A_Caracter = Pasar_A_Caracter & "0"
            End If
            Cadena = Right(Cadena, Len(Cadena) - 2)
        Loop

    End Function

    ''' <summary>
    ''' Reverse of Pasar_A_Binario: each group of four bits becomes one hex digit, so "10100101"
    ''' gives "A5". A last group shorter than four bits is dropped.
    ''' </summary>
    Public Function Pasar_A_Hex(ByVal Serie As String) As String

        Dim Numero As String
        Dim Cadena As String

        Cadena = Serie
        Pasar_A_Hex = ""
        Do While Len(Cadena) >= 4
            Numero = Left(Cadena, 4)
            If Numero = "0000" Then Pasar_A_Hex = Pasar_A_Hex + "0"
            If Numero = "0001" Then Pasar_A_Hex = Pasar_A_Hex + "1"
            If Numero = "0010" Then Pasar_A_Hex = Pasar_A_Hex + "2"
            If Numero = "0011" Then Pasar_A_Hex = Pasar_A_Hex + "3"
            If Numero = "0100" Then Pasar_A_Hex = Pasar_A_Hex + "4"
            If Numero = "0101" Then Pasar_A_Hex = Pasar_A_Hex + "5"
            If Numero = "0110" Then Pasar_A_Hex = Pasar_A_Hex + "6"
            If Numero = "0111" Then Pasar_A_Hex = Pasar_A_Hex + "7"
            If Numero = "1000" Then Pasar_A_Hex = Pasar_A_Hex + "8"
            If Numero = "1001" Then Pasar_A_Hex = Pasar_A_Hex + "9"
            If Numero = "1010" Then Pasar_A_Hex = Pasar_A_Hex + "A"
            If Numero = "1011" Then Pasar_A_Hex = Pasar_A_Hex + "B"
            If Numero = "1100" Then Pasar_A_Hex = Pasar_A_Hex + "C"
            If Numero = "1101" Then Pasar_A_Hex = Pasar_A_Hex + "D"
            If Numero = "1110" Then Pasar_A_Hex = Pasar_A_Hex + "E"
            If Numero = "1111" Then Pasar_A_Hex = Pasar_A_Hex + "F"
            Cadena = Right(Cadena, Len(Cadena) - 4)
        Loop

    End Function

    ''' <summary>
    ''' Both codes are read as decimal digits, any other character counting as 0, and each digit
    ''' becomes four bits. The security bits are XORed with the communication bits repeated twice,
    ''' rotated left by a count of 0 to 7, and returned as hex. With security "57" and communication
    ''' "1234": 01010111 XOR 00010010 = 01000101, the count is (00010010 XOR 00110100) AND 00000111
    ''' = 6, and the rotation gives 01010001, returned as "51".
    ''' </summary>
    Public Function Encriptar_Comunicacion(ByVal Codigo_Seguridad As String, ByVal Codigo_Comunicacion As String) As String

        Dim Resultado As String
        Dim Mensaje As String
        Dim Clave As String
        Dim Resultado2 As String
        Dim Serie As String
        Dim Serie2 As String
        Dim Numero As Integer
        Dim Largo As Integer
        Dim Indice As Integer
        Dim Desplazamiento As Integer
        Dim Cadena2 As String
        Resultado = ""
        Mensaje = ""
        Resultado2 = ""
        For Indice = 1 To Len(Codigo_Seguridad)
            Resultado = Resultado + Pasar_Ascii_a_4_Bits(Valor(Mid(Codigo_Seguridad, Indice, 1)))
        Next
        For Indice = 1 To Len(Codigo_Comunicacion)
            Mensaje = Mensaje + Pasar_Ascii_a_4_Bits(Valor(Mid(Codigo_Comunicacion, Indice, 1)))
        Next
        ' Doubling lets the communication code cover a security code up to twice its length, since
        ' the XOR below runs over every security bit.
        Mensaje = Mensaje + Mensaje

        Largo = Len(Resultado)
        For Indice = 1 To Largo
            If Mid(Resultado, Indice, 1) = Mid(Mensaje, Indice, 1) Then
                Resultado2 = Resultado2 + "0"
            Else
                Resultado2 = Resultado2 + "1"
            End If
        Next

        Resultado = Resultado2
        Desplazamiento = 0
        Resultado2 = ""
        'Encriptamos el desplazamiento
        Resultado = Resultado
        Resultado2 = ""
        Mensaje = ""
        Clave = ""
        ' The rotation count comes from the first two digits XORed with the next two, eight bits
        ' each.
        Largo = Len(Mid(Codigo_Comunicacion, 1, 2))
        For Indice = 1 To Largo
            Mensaje = Mensaje + Pasar_Ascii_a_4_Bits(Valor(Mid(Mid(Codigo_Comunicacion, 1, 2), Indice, 1)))
        Next
        Largo = Len(Mid(Codigo_Comunicacion, 3, 2))
        For Indice = 1 To Largo
            Clave = Clave + Pasar_Ascii_a_4_Bits(Valor(Mid(Mid(Codigo_Comunicacion, 3, 2), Indice, 1)))

        Next
        Largo = Len(Mensaje)
        For Indice = 1 To Largo
            If Mid(Mensaje, Indice, 1) = Mid(Clave, Indice, 1) Then
                Resultado2 = Resultado2 + "0"
            Else
                Resultado2 = Resultado2 + "1"
            End If
        Next

        'Encriptamos la longitud del mensaje
        Mensaje = Resultado2
        ' ANDing with 00000111 keeps the low three bits, so the count is 0 to 7.
        Clave = "00000111"
        Resultado2 = ""
        Largo = Len(Mensaje)
        For Indice = 1 To Largo
            If Mid(Mensaje, Indice, 1) = "1" And Mid(Clave, Indice, 1) = "1" Then
                Resultado2 = Resultado2 + "1"
            Else
                Resultado2 = Resultado2 + "0"
            End If
        Next

        Desplazamiento = Pasar_Bits_A_Numero(Resultado2)
        Serie = Resultado
        ' Moves the first Desplazamiento bits to the end. The security code needs at least two
        ' digits, eight bits, so a count up to 7 fits inside Serie.
        Serie = Right(Serie, Len(Serie) - Desplazamiento) & Left(Serie, Desplazamiento)

        Serie = Pasar_A_Hex(Serie)
        Encriptar_Comunicacion = Serie

    End Function

    ''' <summary>
    ''' Adds a row with the current time, Codigo and the trimmed first 200 characters of Mensaje,
    ''' but only when the query finds no row for today's date. Conex is never opened here, because
    ''' Fill and Update open and close a closed connection on their own.
    ''' </summary>
    Public Sub Grabar_Historico(ByVal Mensaje As String, ByVal Codigo As String)

        Dim Consulta As String
        Dim Conex As New OleDb.OleDbConnection(CONEXIONMDB)
        Dim Adaptador As New OleDb.OleDbDataAdapter
        Dim Ds As New DataSet
        Dim Command As OleDb.OleDbCommandBuilder
        Dim Fila As DataRow

        ' The date goes in as a Jet #...# literal in month-day-year order, which Jet reads the
        ' same whatever the machine's culture.
        Consulta = "Select * from FHist where Date = CVDate(#" & Format(Now, "MM-dd-yyyy") & "#) "
        Adaptador = New OleDb.OleDbDataAdapter(Consulta, Conex)


        Ds.Clear()
        Adaptador.SelectCommand.CommandText = Consulta
        Command = New OleDb.OleDbCommandBuilder(Adaptador)
        Adaptador.UpdateCommand = Command.GetUpdateCommand
        Adaptador.InsertCommand = Command.GetInsertCommand
        Adaptador.Fill(Ds)

        If Ds.Tables(0).Rows.Count = 0 Then
            Fila = Ds.Tables(0).NewRow
            Fila.Item("xDate") = Now
            Fila.Item("XCode") = Codigo
            Fila.Item("XText") = Trim(Mid(Mensaje, 1, 200))
            Ds.Tables(0).Rows.Add(Fila)
            Adaptador.Update(Ds)
        End If
        Conex.Close()

    End Sub

    Public Class SoundClass

        Public Const SND_SYNC = &H0 'play synchronously (default)
        Public Const SND_ASYNC = &H1 ' play asynchronously
        Public Const SND_FILENAME = &H20000 'name is a file name
        Public Const SND_RESOURCE = &H40004 'name is a resource name or atom

        Public Declare Auto Function PlaySound Lib "winmm.dll" (ByVal name As String, ByVal hmod As Int32, ByVal flags As Int32) As Int32

        ''' <summary>
        ''' SND_ASYNC makes PlaySound return at once while the file plays, and a new call stops any
        ''' sound already playing.
        ''' </summary>
        Public Sub PlaySoundFile(ByVal filename As String)
            PlaySound(filename, 0, SND_FILENAME Or SND_ASYNC)
        End Sub

    End Class

    Public Class DataGrid
        Inherits DataGridView

        ''' <summary>
        ''' Message 257 is WM_KEYUP and 13 is Enter. By key-up, the DataGridView has already moved
        ''' down a row. This code moves back to the row above and one column to the right, or to
        ''' column 0 from the last column, so Enter walks across a row. On the first row nothing
        ''' changes.
        ''' </summary>
        Public Overrides Function PreProcessMessage(ByRef msg As Message) As Boolean
            If msg.Msg = 257 And msg.WParam.ToInt32 = 13 AndAlso CurrentCell IsNot Nothing Then
                Dim row As Integer = 0
                Dim col As Integer = 0
                row = CurrentCell.RowIndex - 1
                If CurrentCell.ColumnIndex < ColumnCount - 1 Then
                    col = CurrentCell.ColumnIndex + 1
                End If
                If row > -1 Then
                    ' The DataGridView indexer takes the column first, then the row.
                    CurrentCell = Me(col, row)
                End If
            End If
            Return MyBase.PreProcessMessage(msg)
        End Function

    End Class

    Public Class DataGridPlus
        Inherits DataGridView

        ''' <summary>
        ''' Enter is turned into a Tab keystroke so that focus moves to the next cell instead of the
        ''' next row. ProcessDialogKey catches Enter while a cell is being edited, and OnKeyDown
        ''' catches it otherwise; returning True marks the key as handled.
        ''' </summary>
        Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean

            If keyData = Keys.Enter Then
                SendKeys.Send(vbTab)
                Return True
            Else
                Return MyBase.ProcessDialogKey(keyData)
            End If

        End Function


        Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
            If e.KeyData = Keys.Enter Then
                SendKeys.Send(vbTab)
            Else
                MyBase.OnKeyDown(e)
            End If
        End Sub

    End Class

    Public Sub Traza(ByVal Texto As String)

    End Sub

    Public Sub Traza_Read(ByVal Texto As String)

    End Sub

    ''' <summary>
    ''' Adds Timestamp seconds to midnight at the start of 1970 with no time-zone change, so 86400
    ''' gives midnight of the next day. The base text reads the same in day-month and month-day
    ''' order.
    ''' </summary>
    Public Function Convertir_TimeStamp_Date(ByVal Timestamp As Double) As DateTime
        Return DateAdd("s", Timestamp, "01-01-1970")
    End Function

    ''' <summary>
    ''' Ends every running LOG-EV1Pop process, then starts a new one only if FConfig code 50 has "S"
    ''' in xText2. With that setting off, a call leaves no pop-up running. On Error Resume Next
    ''' passes over failures such as a process that has already exited or a missing executable.
    ''' </summary>
    Public Sub Cargar_PopUp()

        Dim Consulta As String
        Dim Conex As New OleDb.OleDbConnection(CONEXIONMDB)
        Dim Adaptador As New OleDb.OleDbDataAdapter
        Dim Ds As New DataSet


        Dim procesos As Process()
        Dim proceso As Process
        Dim lanzar_popup As Boolean
        Dim resultado As Double

        On Error Resume Next

        procesos = Process.GetProcessesByName("LOG-EV1Pop")


        For Each proceso In procesos
            proceso.Kill()
            proceso.Close()
            proceso.Dispose()
        Next

        lanzar_popup = False


        Conex.Open()
        Consulta = "Select * from FConfig Where xCode = 50"
        Adaptador = New OleDb.OleDbDataAdapter(Consulta, Conex)
        Ds.Clear()
        Adaptador.SelectCommand.CommandText = Consulta
        Adaptador.Fill(Ds)
        If Ds.Tables(0).Rows.Count <> 0 Then

            If Trim(Validar(Ds.Tables(0).Rows(0).Item("xText2"))) = "S" Then
                lanzar_popup = True

            End If

        End If
        Conex.Close()

        If lanzar_popup Then
            ' Windows looks for the pop-up in the program's own folder first (the run folder); Mono's
            ' Shell looks for a bare name only along PATH, so the folder is named.
            resultado = Shell(IO.Path.Combine(System.Windows.Forms.Application.StartupPath, "LOG-EV1Pop.exe"), AppWinStyle.NormalNoFocus)
        End If

    End Sub

    ''' <summary>
    ''' Creates an empty Jet 4 database (Engine Type=5) at BASE_DATOS through ADOX when FileLen
    ''' gives 0. A missing file also lands here, because FileLen's error is skipped and Longitud
    ''' stays 0.
    ''' </summary>
    Public Sub Crear_Bd()


        Dim NuevaDb
        Dim Longitud As Double

        On Error Resume Next

        Longitud = FileLen(BASE_DATOS)

        If Longitud = 0 Then

            NuevaDb = CreateObject("ADOX.Catalog")
            NuevaDb.Create("Provider=Microsoft.Jet.OLEDB.4.0;Jet OLEDB:Engine Type=5;Data Source=" & BASE_DATOS)

            NuevaDb = Nothing  'Cerramos base de datos ¡ muy ¡ importante

        End If

        'Creamos primero las tablas y luegoi los indices.(los indices se generan a partir de las tablas)
        Crear_Tablas()
        Crear_Indices()
    End Sub

    ''' <summary>
    ''' Walks the field list in FTablas of softsys.mdb and sends one ALTER TABLE ... ADD per field
    ''' to the main database. Tipo 7 gives double, 8 gives date and 10 gives char of length Tamaño;
    ''' other codes add the name with no type. Tabla FUser, Campo xName, Tipo 10 and Tamaño 30 give
    ''' "ALTER TABLE FUser ADD xName char(30) ".
    ''' </summary>
    Public Sub Añadir_Campos()

        Dim Consulta As String
        Dim Conex As New OleDb.OleDbConnection(CONEXIONMDB)
        Dim Conex2 As New OleDb.OleDbConnection(CONEXIONMDBSYS)
        Dim Adaptador2 As New OleDb.OleDbDataAdapter
        Dim Adaptador As New OleDb.OleDbDataAdapter
        Dim Ds As New DataSet
        Dim Ds2 As New DataSet
        Dim Cadena As String
        Dim Instruccion As OleDb.OleDbCommand
        Dim Indice As Integer
        Dim Indice2 As Integer
        Dim Resultado As Double

        On Error GoTo Salir

        Conex.Open()
        Conex2.Open()

        Consulta = "Select Distinct Tabla from FTablas Order by Tabla "
        Adaptador = New OleDb.OleDbDataAdapter(Consulta, Conex2)
        Ds.Clear()
        Adaptador.SelectCommand.CommandText = Consulta
        Adaptador.Fill(Ds)

        For Indice = 0 To Ds.Tables(0).Rows.Count - 1

            Consulta = "Select * from FTablas Where Tabla = ? Order by Orden "
            Adaptador2 = New OleDb.OleDbDataAdapter(Consulta, Conex2)
            Adaptador2.SelectCommand.Parameters.AddWithValue("@Tabla", Trim(Validar(Ds.Tables(0).Rows(Indice).Item("Tabla"))))
            Ds2.Clear()
            Adaptador2.SelectCommand.CommandText = Consulta
            Adaptador2.Fill(Ds2)

            For Indice2 = 0 To Ds2.Tables(0).Rows.Count - 1
                Cadena = "ALTER TABLE " & _
                                Trim(Validar(Ds.Tables(0).Rows(Indice).Item("Tabla"))) & _
                                " ADD "

                Cadena = Cadena & Trim(Validar(Ds2.Tables(0).Rows(Indice2).Item("Campo")))
                If Valor(Validar(Ds2.Tables(0).Rows(Indice2).Item("Tipo"))) = 7 Then
                    Cadena = Cadena & " double "
                End If
                If Valor(Validar(Ds2.Tables(0).Rows(Indice2).Item("Tipo"))) = 8 Then
                    Cadena = Cadena & " date "
                End If
                If Valor(Validar(Ds2.Tables(0).Rows(Indice2).Item("Tipo"))) = 10 Then
                    Cadena = Cadena & " char(" & Valor(Validar(Ds2.Tables(0).Rows(Indice2).Item("Tamaño"))) & ") "
                End If


                Instruccion = New OleDb.OleDbCommand(Cadena, Conex)
                Resultado = Instruccion.ExecuteNonQuery
            Next

        Next

        Conex.Close()
        Exit Sub

Salir:

        ' Error 5 resumes at the statement after the failing one, so the loop goes on to the next
        ' field. Any other error shows its number and text, and End then stops the whole program.
        If Err.Number = 5 Then Resume Next
        MsgBox(Err.Number & " " & Err.Description)
        End

    End Sub

    ''' <summary>
    ''' Builds one CREATE TABLE per distinct table in FTablas, with the fields in Orden order. Each
    ''' field adds its name, its type and ", ", and the last ", " is cut before closing. Two fields
    ''' give "CREATE TABLE FUser (xNumber double , xName char(30) ) ".
    ''' </summary>
    Public Sub Crear_Tablas()

        Dim Consulta As String
        Dim Conex As New OleDb.OleDbConnection(CONEXIONMDB)
        Dim Conex2 As New OleDb.OleDbConnection(CONEXIONMDBSYS)
        Dim Adaptador2 As New OleDb.OleDbDataAdapter
        Dim Adaptador As New OleDb.OleDbDataAdapter
        Dim Ds As New DataSet
        Dim Ds2 As New DataSet
        Dim Cadena As String
        Dim Instruccion As OleDb.OleDbCommand
        Dim Indice As Integer
        Dim Indice2 As Integer
        Dim Resultado As Double

        On Error GoTo Salir

        Conex.Open()
        Conex2.Open()

        Consulta = "Select Distinct Tabla from FTablas Order by Tabla "
        Adaptador = New OleDb.OleDbDataAdapter(Consulta, Conex2)
        Ds.Clear()
        Adaptador.SelectCommand.CommandText = Consulta
        Adaptador.Fill(Ds)

        For Indice = 0 To Ds.Tables(0).Rows.Count - 1
            'Componemos la Tabla
            Cadena = "CREATE TABLE " & Trim(Validar(Ds.Tables(0).Rows(Indice).Item("Tabla"))) + " ("
            Consulta = "Select * from FTablas Where Tabla = ? Order by Orden "
            Adaptador2 = New OleDb.OleDbDataAdapter(Consulta, Conex2)
            Adaptador2.SelectCommand.Parameters.AddWithValue("@Tabla", Trim(Validar(Ds.Tables(0).Rows(Indice).Item("Tabla"))))
            Ds2.Clear()
            Adaptador2.SelectCommand.CommandText = Consulta
            Adaptador2.Fill(Ds2)
            For Indice2 = 0 To Ds2.Tables(0).Rows.Count - 1
                Cadena = Cadena & Trim(Validar(Ds2.Tables(0).Rows(Indice2).Item("Campo")))
                If Valor(Validar(Ds2.Tables(0).Rows(Indice2).Item("Tipo"))) = 7 Then
                    Cadena = Cadena & " double "
                End If
                If Valor(Validar(Ds2.Tables(0).Rows(Indice2).Item("Tipo"))) = 8 Then
                    Cadena = Cadena & " date "
                End If
                If Valor(Validar(Ds2.Tables(0).Rows(Indice2).Item("Tipo"))) = 10 Then
                    Cadena = Cadena & " char(" & Valor(Validar(Ds2.Tables(0).Rows(Indice2).Item("Tamaño"))) & ") "
                End If
                Cadena = Cadena & ", "
            Next
            Cadena = Mid(Cadena, 1, Len(Cadena) - 2) + ") "
            Instruccion = New OleDb.OleDbCommand(Cadena, Conex)
            Resultado = Instruccion.ExecuteNonQuery
        Next

        Conex.Close()
        Exit Sub
Salir:
        ' As in Añadir_Campos, error 5 moves on to the next statement, and any other error ends
        ' the program after a message.
        If Err.Number = 5 Then Resume Next
        MsgBox(Err.Number & " " & Err.Description)
        End

    End Sub

    ''' <summary>
    ''' Sends one ALTER TABLE ... ADD PRIMARY KEY per row of FIndices. Clave goes between the
    ''' parentheses as written, so a list such as "xSite, xDoor" makes a composite key.
    ''' </summary>
    Private Sub Crear_Indices()

        Dim Consulta As String
        Dim Conex As New OleDb.OleDbConnection(CONEXIONMDB)
        Dim Conex2 As New OleDb.OleDbConnection(CONEXIONMDBSYS)
        Dim Adaptador As New OleDb.OleDbDataAdapter
        Dim Ds As New DataSet
        Dim Cadena As String
        Dim Instruccion As OleDb.OleDbCommand
        Dim Indice As Integer
        Dim Resultado As Double

        On Error GoTo Salir

        Conex.Open()
        Conex2.Open()

        Consulta = "Select * from FIndices order by Tabla "
        Adaptador = New OleDb.OleDbDataAdapter(Consulta, Conex2)
        Ds.Clear()
        Adaptador.SelectCommand.CommandText = Consulta
        Adaptador.Fill(Ds)

        For Indice = 0 To Ds.Tables(0).Rows.Count - 1

            Cadena = "ALTER TABLE " & _
                        Trim(Validar(Ds.Tables(0).Rows(Indice).Item("Tabla"))) & _
                        " ADD PRIMARY KEY ("

            Cadena = Cadena & Trim(Validar(Ds.Tables(0).Rows(Indice).Item("Clave"))) + ") "
            Instruccion = New OleDb.OleDbCommand(Cadena, Conex)
            Resultado = Instruccion.ExecuteNonQuery
        Next

        Conex.Close()
        Exit Sub
Salir:
        If Err.Number = 5 Then Resume Next
        MsgBox(Err.Number & " " & Err.Description)
        End

    End Sub

    ''' <summary>
    ''' Appends one line to the monthly file .\Log\Trace_yyyyMM.txt: the user name cut or padded
    ''' with NUL characters to 15, then the time and Texto.
    ''' </summary>
    Public Sub Grabar_Anotacion(ByVal Texto As String)
        ' Generamos los datos a grabar:

        Dim Mensaje As String
        ' Holds the number FreeFile returns, one not in use at that moment; FileClose releases it.
        Dim NF As Integer


        ' Cogemos el nombre de usuario:

        Mensaje = Mid(Usuario_Aplicacion & New String(Chr(0), 15), 1, 15) & Format(Now, "dd/MM/yy hh:mm:ss") & " " & Texto

        ' hh in the timestamp is the 12-hour clock with no AM/PM mark, so 01:00 and 13:00 both log
        ' as 01.
        NF = FreeFile()
        ' The path is relative to the current directory. The Log folder must already exist,
        ' because Append mode creates the file but not the folder.
        FileOpen(NF, ".\Log\Trace_" & Format(Now, "yyyyMM") & ".txt", OpenMode.Append)
        ' WriteLine writes the string inside double quotes.
        WriteLine(NF, Mensaje)
        ' Closing right after each line writes it out, so the file holds every entry made before
        ' the program ends.
        FileClose(NF)

    End Sub

End Module
