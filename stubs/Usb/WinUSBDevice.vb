' Stand-in for the WinUSBDevice component (a WinUSB device placed on a form), which this machine
' lacks: it holds the settings that Ctrl990's designer gives it. No device is plugged in here.
Namespace Global.WinUSBDevice

    Public Class WinUSBDevice
        Inherits System.ComponentModel.Component

        Public Sub New(ByVal container As System.ComponentModel.IContainer)
            container.Add(Me)
        End Sub

        Public Property DeviceGuid As Guid
        Public Property PipeReadIndex As Integer
        Public Property PipeWriteIndex As Integer
        Public Property ReadTimeout As UInteger
        Public Property WriteTimeout As UInteger
        Public Property SharedDevice As Object

    End Class

End Namespace
