Imports System.IO
Imports System.IO.Ports
Imports System.Threading

''' <summary>
''' The gauge stand-in of stubs/ on one end of a socat pseudo-terminal pair whose other end is linked
''' as an FTDI USB serial port in the folder USB_SERIAL_LINKS names, as start.sh joins them.
''' </summary>
Friend NotInheritable Class StandIn
    Implements IDisposable

    Public Const SerialNumber As String = "A10K2QX7"
    ''' <summary>The port the program finds.</summary>
    Public ReadOnly Port As String
    ''' <summary>What the stand-in printed: each command and reply.</summary>
    Public ReadOnly Output As New List(Of String)
    Private ReadOnly Links As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    Private ReadOnly Socat As Process
    Private ReadOnly Gauge As Process

    Public Sub New(ByVal Model As String, Optional ByVal Firmware As String = "")
        Directory.CreateDirectory(Links)
        Environment.SetEnvironmentVariable("USB_SERIAL_LINKS", Links)
        Port = Path.Combine(Links, "usb-FTDI_FT232R_USB_UART_" & SerialNumber & "-if00-port0")
        Dim GaugeEnd As String = Path.Combine(Links, "gauge")
        Socat = Process.Start("socat", String.Format("pty,raw,echo=0,link={0} pty,raw,echo=0,link={1}", Port, GaugeEnd))
        Wizard.WaitFor(Function() File.Exists(Port) And File.Exists(GaugeEnd), 10)
        Dim Start As New ProcessStartInfo("mono", String.Join(" ", Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "GaugeStandIn.exe"), GaugeEnd, Model, Firmware))
        Start.UseShellExecute = False
        Start.RedirectStandardOutput = True
        Gauge = Process.Start(Start)
        AddHandler Gauge.OutputDataReceived, Sub(Sender, Line) If Line.Data IsNot Nothing Then SyncLock Output : Output.Add(Line.Data) : End SyncLock
        Gauge.BeginOutputReadLine()
        Wizard.WaitFor(Function() Printed(" on "), 10)
    End Sub

    ''' <summary>True once the stand-in printed a line holding Text.</summary>
    Public Function Printed(ByVal Text As String) As Boolean
        SyncLock Output
            Return Output.Any(Function(Line) Line.Contains(Text))
        End SyncLock
    End Function

    ''' <summary>Sends a command to the stand-in through the program's port and returns the reply.</summary>
    Public Function Ask(ByVal Command As String) As String
        Using Serial As New SerialPort(Port, 9600)
            Serial.ReadTimeout = 3000
            Serial.NewLine = vbCrLf
            Serial.Open()
            Serial.Write(Command & vbCr)
            Return Serial.ReadLine()
        End Using
    End Function

    ''' <summary>The values the stand-in holds for Settings.</summary>
    Public Function Held(ByVal ParamArray Settings() As String) As Decimal()
        ' SL and SH answer with a sentence that ends in the value.
        Return Settings.Select(Function(Setting) Decimal.Parse(Ask(Setting).Split(" "c).Last(), Globalization.CultureInfo.InvariantCulture)).ToArray()
    End Function

    ''' <summary>Stops the gauge and leaves its port in place, as a gauge switched off on its cable.</summary>
    Public Sub StopGauge()
        Gauge.Kill()
        Gauge.WaitForExit()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each Started As Process In {Gauge, Socat}
            If Not Started.HasExited Then Started.Kill()
            Started.WaitForExit()
        Next
        Environment.SetEnvironmentVariable("USB_SERIAL_LINKS", Nothing)
        Directory.Delete(Links, True)
    End Sub

End Class
