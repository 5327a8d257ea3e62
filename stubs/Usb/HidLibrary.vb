' Stand-in for the HIDLibrary assembly (USB HID devices), a device library this machine lacks.
' It holds the members that the USBHID connection calls; no device is plugged in here, so
' Enumerate finds none and the callers take their own "no device" path.
Namespace Global.HIDLibrary

    Public Class HidDevices

        ''' <summary>The devices of that vendor and product ids that are plugged in: none here.</summary>
        Public Shared Function Enumerate(ByVal vendorId As Integer, ByVal ParamArray productIds() As Integer) As HidDevice()
            Return New HidDevice() {}
        End Function

    End Class

    Public Class HidDevice

        Public Enum DeviceMode
            NonOverlapped = 0
            Overlapped = 1
        End Enum

        Private Abierto As Boolean

        ' Only Enumerate would make one, for a device that is plugged in.
        Friend Sub New()
        End Sub

        Public Property MonitorDeviceEvents As Boolean

        Public ReadOnly Property IsOpen As Boolean
            Get
                Return Abierto
            End Get
        End Property

        Public Sub OpenDevice(ByVal readMode As DeviceMode, ByVal writeMode As DeviceMode)
            Abierto = True
        End Sub

        Public Sub CloseDevice()
            Abierto = False
        End Sub

        ''' <summary>Sends one report; False, as nothing is there to take it.</summary>
        Public Function Write(ByVal data() As Byte) As Boolean
            Return False
        End Function

        ''' <summary>Waits for one report; nothing arrives, so the data comes back empty.</summary>
        Public Function Read(ByVal timeout As Integer) As HidDeviceData
            Return New HidDeviceData(New Byte() {})
        End Function

    End Class

    Public Class HidDeviceData

        Public Sub New(ByVal data() As Byte)
            Me.Data = data
        End Sub

        Public ReadOnly Property Data As Byte()

    End Class

End Namespace
