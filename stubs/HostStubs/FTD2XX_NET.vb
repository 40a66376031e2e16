' Stand-in for FTDI's D2XX driver wrapper (FTD2XX_NET), whose native driver is a Windows DLL: it
' lists the FTDI links of UsbSerialLinks as devices, and a device's COM port is its link's path.
Namespace FTD2XX_NET

    Public Class FTDI

        Public Enum FT_STATUS
            FT_OK
            FT_DEVICE_NOT_FOUND
            FT_DEVICE_NOT_OPENED
        End Enum

        ''' <summary>
        ''' Only the serial number is filled in here; FTDI's FT_DEVICE_INFO_NODE also carries flags,
        ''' type, ID, location, description and handle, and GetDeviceList fills all of them.
        ''' </summary>
        Public Class FT_DEVICE_INFO_NODE
            Public Property SerialNumber As String
        End Class

        Private OpenedLink As String

        Private Shared Function FtdiLinks() As List(Of String)
            Return UsbSerialLinks.List().Where(Function(Link) UsbSerialLinks.FtdiSerialNumber(Link) IsNot Nothing).ToList()
        End Function

        Public Function GetNumberOfDevices(ByRef devcount As UInteger) As FT_STATUS
            devcount = CUInt(FtdiLinks().Count)
            Return FT_STATUS.FT_OK
        End Function

        Public Function GetDeviceList(ByVal devicelist As FT_DEVICE_INFO_NODE()) As FT_STATUS
            Dim Links As List(Of String) = FtdiLinks()
            For Index As Integer = 0 To Math.Min(Links.Count, devicelist.Length) - 1
                devicelist(Index) = New FT_DEVICE_INFO_NODE With {.SerialNumber = UsbSerialLinks.FtdiSerialNumber(Links(Index))}
            Next
            Return FT_STATUS.FT_OK
        End Function

        Public Function OpenBySerialNumber(ByVal serialnumber As String) As FT_STATUS
            OpenedLink = FtdiLinks().FirstOrDefault(Function(Link) UsbSerialLinks.FtdiSerialNumber(Link) = serialnumber)
            If OpenedLink Is Nothing Then Return FT_STATUS.FT_DEVICE_NOT_FOUND
            Return FT_STATUS.FT_OK
        End Function

        Public Function GetCOMPort(ByRef comportname As String) As FT_STATUS
            If OpenedLink Is Nothing Then Return FT_STATUS.FT_DEVICE_NOT_OPENED
            comportname = OpenedLink
            Return FT_STATUS.FT_OK
        End Function

        Public Function Close() As FT_STATUS
            OpenedLink = Nothing
            Return FT_STATUS.FT_OK
        End Function

    End Class

End Namespace
