Module PelsaTo

#Region "Atributos Clase"
    ''' <summary>
    ''' Passed to RegisterForDeviceNotifications together with the device path and GUID.
    ''' </summary>
    Public deviceNotificationHandle As IntPtr

    Private Declare Auto Function UnregisterDeviceNotification Lib "user32.dll" _
        (ByVal Handle As IntPtr) As Boolean

    Public Structure SP_DEVINFO_DATA
        Public cbSize As Integer
        Public ClassGuid As Guid
        Public DevInst As Integer
        Public Reserved As IntPtr
    End Structure

    ' This GUID MUST MATCH the device driver's GUID
    ' in the driver's .inf file. Visual Studio copies the .inf fle 
    ' to the project's Debug folder. If you look at the WinUsbDemo.inf
    ' file located there, you'll see the following line near the end of the file:

    ' %DeviceInterfaceGUID% = {58D07210-27C1-11DD-BD0B-0800200C9A66}

    ' GUID are NOT case sensitive. Visual Basic displays GUIDs in uppercase,
    ' but the driver's .inf file might use lower case. To ensure that
    ' GUID comparisons succeed, use String.Compare when comparing GUIDs.

    Public WINUSB_DEMO_GUID_STRING As String = _
        "{58D07210-27C1-11DD-BD0B-0800200C9a66}"

    ' Set to true when the application is communicating with the device.
    Public myDeviceDetected As Boolean = False

    ' Set to the device's pathname if a device is plugged in and the
    ' system has enumerated the device.
    Public myDeviceManagement As New WinUsbDemo.DeviceManagement
    Public myDevicePathName As String = ""
    Public myWinUsbDevice As New WinUsbDemo.WinUsbDevice
#End Region
#Region "Funciones Clase"

    ''***************************************************
    '' Buscar dispositivo, una vez que se detecta se registra las notificaciones 
    '' creadas para ese dispositivo
    ''
    ''***************************************************/
    Public Function BuscarDispositivo() As Boolean
        Dim deviceFound As Boolean
        Dim success As Boolean
        Dim devicePathName As String = ""
        Dim myGuid As Guid
        Dim CtrlLc As Ctrl001

        CtrlLc = New Ctrl001
        ' Returns True while a device handle is held. Once myDeviceDetected is True, later calls
        ' skip the search and only set SW_CONECTADO. Only a failed handle open or the removal
        ' branch of OnDeviceChange clears it.
        Try
            ' Buscar el dispositivo sólo una vez
            If (myDeviceDetected = False) Then

                ' A malformed GUID string throws here, and the exception reaches the caller.
                myGuid = New Guid(WINUSB_DEMO_GUID_STRING)

                'Buscar dispositivo 
                deviceFound = myDeviceManagement.FindDeviceFromGuid(myGuid, devicePathName)

                ' si lo detecta,create file maneja el dispositivo detectado 
                If (deviceFound = True) Then
                    ' The path is stored only after the handle opens, so OnDeviceChange matches
                    ' notices against the opened device.
                    success = myWinUsbDevice.GetDeviceHandle(devicePathName)

                    'Marcar DispositvoDectetado si el handle file valido 
                    If (success = True) Then
                        myDeviceDetected = True
                        SW_CONECTADO = True
                        'Se guarda el path del dispositvo si se detecta
                        myDevicePathName = devicePathName
                    Else
                        myDeviceDetected = False
                        'Si Create maneja un error, cierra handle
                        myWinUsbDevice.CloseDeviceHandle()

                    End If

                End If

                ' si el dispositivo es detectado registra 
                If (myDeviceDetected = True) Then
                    ' Initialisation runs only if registration succeeds, but the function still
                    ' returns True when registration fails.
                    success = myDeviceManagement.RegisterForDeviceNotifications _
                        (myDevicePathName, CtrlLc.Handle, myGuid, deviceNotificationHandle)

                    'Inicilizar dispositivo 
                    If (success = True) Then
                        myWinUsbDevice.InitializeDevice()
                    End If
                Else
                    ' Covers both no device found and a handle that failed to open.
                    SW_CONECTADO = False
                End If
            Else
                ' Relies on the earlier result without checking the device again.
                SW_CONECTADO = True
            End If
            Return myDeviceDetected
        Catch ex As Exception
            Throw
        End Try
    End Function 'BuscarDispositivo

    ''' <summary>
    ''' wParam carries the event code. Only 32768 and 32772 are acted on, each only when the notice
    ''' matches myDevicePathName.
    ''' </summary>
    Friend Sub OnDeviceChange(ByVal m As Message)

        Dim NotificaDispositivoConectado As Boolean
        Dim nEventType As Int32
        Dim pHdr As IntPtr
        'verifica si el dispositivo buscado ya esta conectado o sino lo busca
        If (SW_CONECTADO = False) Then
            ' Runs for every message while disconnected, whatever its event code.
            BuscarDispositivo()
        End If
        'Busca si hubo algun tipo de conexion o envetto en el USB 
        'entrega en form del evento
        Try
            pHdr = m.WParam
            ' On a 64-bit process ToInt32 throws OverflowException if wParam is outside the Int32
            ' range.
            nEventType = pHdr.ToInt32

            '32768= 0x8000
            If nEventType = 32768 Then

                NotificaDispositivoConectado = myDeviceManagement.DeviceNameMatch(m, myDevicePathName)

                'Pone la bandera de coneccion
                'Si el valor es TRUE, el dispositivo está conectado.
                If (NotificaDispositivoConectado = True) Then
                    SW_CONECTADO = True
                End If

            Else
                pHdr = m.WParam
                nEventType = pHdr.ToInt32
                ' 32772
                If nEventType = 32772 Then
                    NotificaDispositivoConectado = myDeviceManagement.DeviceNameMatch(m, myDevicePathName)

                    ' If the names match, the device has been removed.
                    If (NotificaDispositivoConectado = True) Then
                        ' Clearing myDeviceDetected makes the next BuscarDispositivo search for
                        ' the device and open it again.
                        SW_CONECTADO = False
                        myDeviceDetected = False
                        myWinUsbDevice.CloseDeviceHandle()
                        If Not deviceNotificationHandle.Equals(IntPtr.Zero) Then
                            UnregisterDeviceNotification(deviceNotificationHandle)
                            deviceNotificationHandle = IntPtr.Zero
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub ' OnDeviceChange

#End Region
End Module
