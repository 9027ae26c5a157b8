''' <summary>
''' Video capture devices, shared by RecordVideo (device combo) and Options (video device list).
''' </summary>
Public Module VideoDevices
    ''' <summary>
    ''' The names of the video input devices, in DirectShow's order. Empty when there are none.
    ''' </summary>
    Public Function GetVideoDeviceCollection() As Collection
        Dim names As New Collection
        Try
            For Each device As DirectShowLib.DsDevice In DirectShowLib.DsDevice.GetDevicesOfCat(DirectShowLib.FilterCategory.VideoInputDevice)
                names.Add(device.Name)
            Next
        Catch ex As Exception
        End Try
        Return names
    End Function
End Module
