' Stand-in for WinUsbDemo (DeviceManagement, WinUsbDevice: a WinUSB device reached through
' setupapi.dll and winusb.dll), which this machine lacks. It holds the members that PelsaTo and
' the USB connection call; no device is plugged in here, so FindDeviceFromGuid finds none and the
' pipes carry nothing.
Namespace Global.WinUsbDemo

    Public Class DeviceManagement

        ''' <summary>Looks for a device of that interface GUID: none is plugged in here.</summary>
        Public Function FindDeviceFromGuid(ByVal myGuid As Guid, ByRef devicePathName As String) As Boolean
            Return False
        End Function

        Public Function RegisterForDeviceNotifications(ByVal devicePathName As String, ByVal formHandle As IntPtr, ByVal classGuid As Guid, ByRef deviceNotificationHandle As IntPtr) As Boolean
            Return False
        End Function

        ''' <summary>Whether a WM_DEVICECHANGE notice names that device; no device sends one here.</summary>
        Public Function DeviceNameMatch(ByVal m As Message, ByVal mydevicePathName As String) As Boolean
            Return False
        End Function

    End Class

    Public Class WinUsbDevice

        Public Structure devInfo
            Public winUsbHandle As IntPtr
            Public bulkInPipe As Byte
            Public bulkOutPipe As Byte
        End Structure

        Public myDevInfo As New devInfo

        Public Function GetDeviceHandle(ByVal devicePathName As String) As Boolean
            Return False
        End Function

        Public Sub CloseDeviceHandle()
            myDevInfo.winUsbHandle = IntPtr.Zero
        End Sub

        Public Function InitializeDevice() As Boolean
            Return False
        End Function

        ''' <summary>Writes to a bulk pipe: with no open device nothing is written.</summary>
        Public Shared Function WinUsb_WritePipe(ByVal InterfaceHandle As IntPtr, ByVal PipeID As Byte, ByVal Buffer() As Byte, ByVal BufferLength As UInteger, ByRef LengthTransferred As UInteger, ByVal Overlapped As IntPtr) As Boolean
            LengthTransferred = 0
            Return False
        End Function

        ''' <summary>Reads from a bulk pipe: with no open device nothing is read.</summary>
        Public Shared Function WinUsb_ReadPipe(ByVal InterfaceHandle As IntPtr, ByVal PipeID As Byte, ByVal Buffer() As Byte, ByVal BufferLength As UInteger, ByRef LengthTransferred As UInteger, ByVal Overlapped As IntPtr) As Boolean
            LengthTransferred = 0
            Return False
        End Function

    End Class

End Namespace
