' Stand-in for a door's IP plate reader (FDoor xIPLec / xPortLec), answered on the second port of
' the panel stand-in (Central.vb) with the same frames. Its configuration block, read by "@RC" and
' written by "@WC", holds as Ctrl008 reads and writes it: bytes 0-3 the address, 4 the port less
' 18700, 8 the mode, 9 the rate, 10-11 the reader's xCodCLec and 12-15 its xCodSLec (two digits a
' byte), 16-31 the label, 32-37 the hardware address, 38-41 the read counters. A frame must carry
' the key of the codes the block holds now, else "@E6" (Ctrl008: wrong security code). "@WB" writes
' the plate table that Ctrl077 sends (blocks 0 to 749, four plates a block) and "@RB" reads it
' back. "@LM" gives the last plate read, which stays empty: no camera reads plates here.
Module Lector

    Private Const BLOQUES_LECTOR As Integer = 750

    Private Memoria_Lector(BLOQUES_LECTOR * 64 - 1) As Byte
    Private Configuracion(63) As Byte
    Private Cerrojo_Lector As New Object

    Public Sub Iniciar(ByVal Puerto As Integer, ByVal Codigo_Seguridad As String, ByVal Codigo As String)
        SyncLock Cerrojo_Lector
            Configuracion(0) = 127
            Configuracion(3) = 1
            If Puerto >= 18700 And Puerto <= 18955 Then Configuracion(4) = Puerto - 18700
            Configuracion(10) = Empaquetar(Codigo, 1)
            Configuracion(11) = Empaquetar(Codigo, 3)
            For I As Integer = 0 To 3
                Configuracion(12 + I) = Empaquetar(Codigo_Seguridad, 1 + I * 2)
            Next
            For I As Integer = 16 To 31
                Configuracion(I) = Asc(" ")
            Next
        End SyncLock
    End Sub

    Public Function Atender_Lector(ByVal Trama() As Byte) As Byte()
        Dim Orden As String = Chr(Trama(0)) & Chr(Trama(1)) & Chr(Trama(2))
        Dim Datos(63) As Byte

        SyncLock Cerrojo_Lector
            If Not Clave_Correcta(Trama, Clave(Digitos(12, 4), Digitos(10, 2))) Then Return Respuesta_Error("6")
            Select Case Orden
                Case "@RC"
                    Array.Copy(Configuracion, Datos, 64)
                Case "@WC"
                    Array.Copy(Trama, 11, Configuracion, 0, 64)
                    Return Respuesta(Trama, Nothing)
                Case "@LM"
                Case "@RB", "@WB"
                    Return Atender_Bloque(Memoria_Lector, Trama)
                Case Else
                    Return Respuesta_Error("4")
            End Select
        End SyncLock
        Return Respuesta(Trama, Datos)
    End Function

    ' The decimal digits that Cuantos bytes of the configuration hold from byte Desde, two a byte.
    Private Function Digitos(ByVal Desde As Integer, ByVal Cuantos As Integer) As String
        Digitos = ""
        For I As Integer = Desde To Desde + Cuantos - 1
            Digitos = Digitos & Right("0" & Hex(Configuracion(I)), 2)
        Next
    End Function

End Module
