' Stand-in for Windows Management Instrumentation (System.Management), a Windows host service that
' Mono does not implement. It answers the two WQL queries the form makes, from UsbSerialLinks:
' Win32_USBControllerDevice gives one device per link, whose Dependent path names its DeviceID
' (FTDIBUS\... for an FTDI link), and Win32_PnPEntity gives that DeviceID's
' Name "USB Serial Port (<full path of the link>)".
Imports System.Collections
Imports System.Text.RegularExpressions

Namespace System.Management

    Public Class ManagementObject
        Private ReadOnly Properties As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)

        Default Public ReadOnly Property Item(ByVal propertyName As String) As Object
            Get
                Return Properties(propertyName)
            End Get
        End Property

        Friend Sub New(ByVal ParamArray NamesAndValues() As String)
            For Index As Integer = 0 To NamesAndValues.Length - 1 Step 2
                Properties(NamesAndValues(Index)) = NamesAndValues(Index + 1)
            Next
        End Sub

        Friend Function Matches(ByVal Name As String, ByVal Value As String) As Boolean
            Return Name Is Nothing OrElse String.Equals(CStr(Properties(Name)), Value, StringComparison.OrdinalIgnoreCase)
        End Function
    End Class

    Public Class ManagementObjectCollection
        Implements IEnumerable

        Friend ReadOnly Objects As New List(Of ManagementObject)

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Objects.GetEnumerator()
        End Function
    End Class

    Public Class ManagementObjectSearcher
        Private ReadOnly QueryString As String

        Public Sub New(ByVal queryString As String)
            Me.QueryString = queryString
        End Sub

        Private Shared Function DeviceID(ByVal Link As String) As String
            Dim Serial As String = UsbSerialLinks.FtdiSerialNumber(Link)
            If Serial Is Nothing Then Return "USB\" & IO.Path.GetFileName(Link)
            Return "FTDIBUS\VID_0403+PID_6001+" & Serial & "A\0000"
        End Function

        Public Function [Get]() As ManagementObjectCollection
            ' "Select * from <class> [Where <property> = '<value>']", the value escaped with \ as in WQL.
            Dim Query As Match = Regex.Match(QueryString, "^\s*select \* from (\w+)(?: where (\w+) = '((?:[^'\\]|\\.)*)')?\s*$", RegexOptions.IgnoreCase)
            If Not Query.Success Then Throw New NotSupportedException("Query not supported: " & QueryString)
            Dim Found As New ManagementObjectCollection
            Dim WhereName As String = If(Query.Groups(2).Success, Query.Groups(2).Value, Nothing)
            Dim WhereValue As String = Regex.Replace(Query.Groups(3).Value, "\\(.)", "$1")
            For Each Link As String In UsbSerialLinks.List()
                Dim Device As ManagementObject
                Select Case Query.Groups(1).Value.ToLowerInvariant()
                    Case "win32_usbcontrollerdevice"
                        Device = New ManagementObject("Dependent", "\\localhost\root\cimv2:Win32_PnPEntity.DeviceID=""" & DeviceID(Link).Replace("\", "\\") & """")
                    Case "win32_pnpentity"
                        Device = New ManagementObject("DeviceID", DeviceID(Link), "Name", "USB Serial Port (" & Link & ")")
                    Case Else
                        Throw New NotSupportedException("Class not supported: " & Query.Groups(1).Value)
                End Select
                If Device.Matches(WhereName, WhereValue) Then Found.Objects.Add(Device)
            Next
            Return Found
        End Function
    End Class

End Namespace
