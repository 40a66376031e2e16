' Stand-in support for the FTDI driver and WMI stand-ins: the USB serial ports of this machine are
' the links in the folder that the environment variable USB_SERIAL_LINKS names, each named like
' Linux's /dev/serial/by-id entries (usb-FTDI_<product>_<serial>-if00-port0 for an FTDI adapter).
' With the variable unset, there are no ports.
Imports System.IO
Imports System.Text.RegularExpressions

Friend Module UsbSerialLinks

    Friend Function List() As String()
        Dim Folder As String = Environment.GetEnvironmentVariable("USB_SERIAL_LINKS")
        If String.IsNullOrEmpty(Folder) OrElse Not Directory.Exists(Folder) Then Return New String() {}
        Dim Links() As String = Directory.GetFileSystemEntries(Path.GetFullPath(Folder), "usb-*")
        Array.Sort(Links, StringComparer.Ordinal)
        Return Links
    End Function

    ''' <summary>The adapter's serial number for an FTDI link, Nothing for any other.</summary>
    Friend Function FtdiSerialNumber(ByVal Link As String) As String
        Dim Found As Match = Regex.Match(Path.GetFileName(Link), "^usb-FTDI_.*_([^_]+)-if\d+-port\d+$")
        If Found.Success Then Return Found.Groups(1).Value
        Return Nothing
    End Function

End Module
