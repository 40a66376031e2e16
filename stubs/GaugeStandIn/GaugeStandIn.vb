' Stand-in for the digital gauge, a device that is not rebuilt: it plays one gauge model on a
' serial port with the protocol the form speaks (waitfor_enq, PSoC_command_get/set,
' modem_command_get/set, PSoC_Cal_Command), starts from one plain set of settings for the model's
' family, keeps each setting it is sent, answers with what it holds, and prints each command and
' reply. Usage: GaugeStandIn <port> <DevID> [firmware]
Imports System.IO.Ports
Imports System.Text

Module GaugeStandIn

    Private ReadOnly Models() As String = {"DTGRTD100", "DTGRTD100W", "DTGRTD100BT", "DTGRTD100BTW", "DTGTC1", "DTGTC1W", "DPG4091", "DPG4091W"}
    Private ReadOnly Settings As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
    Private Port As SerialPort
    Private DevID As String
    Private Firmware As String = "120101"
    Private Range As String
    Private Wireless As Boolean
    ' The two point calibration: 0 idle, 1 waiting for the low point, 2 for the high point.
    Private CalPoint As Integer

    Function Main(ByVal Args() As String) As Integer
        If Args.Length < 2 OrElse Not Models.Contains(Args(1)) Then
            Console.Error.WriteLine("usage: GaugeStandIn <port> <" & String.Join("|", Models) & "> [firmware]")
            Return 2
        End If
        DevID = Args(1)
        If Args.Length > 2 Then Firmware = Args(2)
        Wireless = DevID.EndsWith("W")
        Load("KP 1 BG 1 BLE 1 BLM 1 BLI 2 AMOD 1 ADM 1 SPC 0 OM 0 RF 1 SR 8")
        If DevID.StartsWith("DPG") Then
            Range = "0 to 100 PSIG"
            Load("ASH 80 ASL 20 ADB 10 SL 0 SH 100 UP 0 CU 0 CT kPa CF 6.895")
        Else
            Range = "-200 to 850 C"
            Load("DR 1 ASH 212 ASL 32 ADB 1.8 SL 0 SH 100 UP 0")
            Load(If(DevID.StartsWith("DTGTC"), "TCTYPE K", "RTDT 0"))
        End If
        If Wireless Then Load("INT 10 ATMY 2 ATCH F ATID 1A2B ATDL 5")

        Port = New SerialPort(Args(0), 9600, Parity.None, 8, StopBits.One)
        Port.Encoding = Encoding.GetEncoding("ISO-8859-1")
        Port.Open()
        Console.WriteLine(DevID & " firmware " & Firmware & " on " & Args(0))
        Dim Line As New StringBuilder
        Do
            Dim Character As Integer = Port.ReadChar()
            If Character = 13 Then
                Answer(Line.ToString().Trim())
                Line.Clear()
            ElseIf Character <> 10 Then
                Line.Append(ChrW(Character))
                ' The modem's escape sequence comes with no carriage return.
                If Wireless AndAlso Line.ToString() = "+++" Then
                    Reply("+++", "OK" & vbCr)
                    Line.Clear()
                End If
            End If
        Loop
    End Function

    Private Sub Load(ByVal Pairs As String)
        Dim Words() As String = Pairs.Split(" "c)
        For Index As Integer = 0 To Words.Length - 1 Step 2
            Settings(Words(Index)) = Words(Index + 1)
        Next
    End Sub

    Private Sub Reply(ByVal Command As String, ByVal Text As String)
        Console.WriteLine("<- " & Command)
        Console.WriteLine("-> " & Text.TrimEnd())
        Port.Write(Text)
    End Sub

    Private Sub Answer(ByVal Command As String)
        If Command = "" Then Return
        Dim Name As String = Command.Split(" "c)(0)
        Dim Value As String = Command.Substring(Name.Length).Trim()
        If CalPoint = 1 Then
            CalPoint = 2
            Reply(Command, "Low point set, enter high point:" & vbCrLf)
        ElseIf CalPoint = 2 Then
            CalPoint = 0
            Reply(Command, "CALIBRATED" & vbCrLf)
        ElseIf Command = "enq" Then
            Reply(Command, DevID & vbCrLf & Firmware & vbCrLf & "4-20mA" & vbCrLf & Range & vbCrLf)
        ElseIf Command = "TPC" Then
            CalPoint = 1
            Reply(Command, "Two point calibration, enter low point:" & vbCrLf)
        ElseIf Command = "RDC" Then
            Settings("SPC") = "0"
            Reply(Command, "OK" & vbCrLf)
        ElseIf Name.StartsWith("AT") AndAlso Wireless Then
            ' The modem answers with CR alone.
            If Value <> "" Then Settings(Name) = Value
            Reply(Command, If(Value <> "" Or Name = "ATCN", "OK", If(Settings.ContainsKey(Name), Settings(Name), "ERROR")) & vbCr)
        ElseIf Settings.ContainsKey(Name) And Not Name.StartsWith("AT") Then
            If Value <> "" Then
                Settings(Name) = Value
                Reply(Command, "OK" & vbCrLf)
            ElseIf Name = "SL" Or Name = "SH" Then
                Reply(Command, Name & " value = " & Settings(Name) & vbCrLf)
            Else
                Reply(Command, Settings(Name) & vbCrLf)
            End If
        Else
            Console.WriteLine("<- " & Command & " (no answer)")
        End If
    End Sub

End Module
