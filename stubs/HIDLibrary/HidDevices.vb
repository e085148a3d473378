' STAND-IN for the HIDLibrary package, which no registry here serves. It holds only the members that
' cls_USB_Cassiopei and cls_USB_CPIO call, and hands every report to the stand-in device
' (StandInDevice.vb) instead of a USB HID device.
Namespace HIDLibrary

    Public Class HidDevices
        ''' <summary>
        ''' Finds the one stand-in device when asked for its vendor and product id.
        ''' </summary>
        Public Shared Function Enumerate(vendorId As Integer, productId As Integer) As HidDevice()
            If vendorId = StandInDevice.VendorId AndAlso productId = StandInDevice.ProductId Then
                Return New HidDevice() {New HidDevice()}
            End If
            Return New HidDevice() {}
        End Function
    End Class

    Public Class HidDevice
        Private reply As Byte()

        Public Property IsOpen As Boolean

        Public Sub Open()
            IsOpen = True
        End Sub

        ''' <summary>
        ''' Hands the report to the device; its reply, if any, waits for the next Read.
        ''' </summary>
        Public Function Write(data As Byte()) As Boolean
            reply = StandInDevice.Instance.Answer(data)
            Return True
        End Function

        ''' <summary>
        ''' The waiting reply, or a report of zeros when none waits.
        ''' </summary>
        Public Function Read(timeout As Integer) As HidDeviceData
            Dim result As New HidDeviceData With {.Data = If(reply, New Byte(65) {})}
            reply = Nothing
            Return result
        End Function
    End Class

    Public Class HidDeviceData
        Public Property Data As Byte()
    End Class

End Namespace
