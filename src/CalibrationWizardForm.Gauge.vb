#Region " Imports "
Imports System.Globalization
Imports System.Threading
Imports System.IO.Ports
Imports FTD2XX_NET
Imports System.Collections.Specialized
#End Region
Partial Public Class CalibrationWizardForm
    Inherits System.Windows.Forms.Form

#Region " Module wide declarations "
#End Region

    Private Function EstablishLink() As Boolean
        Dim Port_Count As Single
        Dim Port_Num As Single
        Dim Result As Boolean
        Dim SerialPort As String

        'Set port finder position and visibility
        Port_Count = USBSerialPorts.Count
        Me.lblTestPort.Top = 150
        Me.ProgressBar1.Top = Me.lblTestPort.Top + 30
        Me.ProgressBar1.Left = 156
        Me.ProgressBar1.Width = 292
        Me.ProgressBar1.Height = 19
        Me.ProgressBar1.Visible = True
        Me.ProgressBar1.Enabled = True
        Me.tmrRsp.Enabled = True
        Me.lblTestPort.Visible = True

        'Loop through available ports and try to establish a connection
        For Each SerialPort In USBSerialPorts
            Port_Num = Port_Num + 1
            ' Progress is the share of ports tried so far, e.g. the second of four ports shows 50.
            ' With no ports the loop body never runs.
            Me.ProgressBar1.Value = CInt((Port_Num / Port_Count) * 100)
            Me.ProgressBar1.Refresh()
            Me.lblTestPort.Text = "Testing " + SerialPort
            ' Ports named on the command line are skipped. Result then keeps its False value from
            ' the previous port.
            If Not My.Application.CommandLineArgs.Contains(SerialPort) Then Result = FindPSoC(SerialPort)
            If Result Then Exit For
        Next

        'Reset port finder position and visibility
        Me.ProgressBar1.Visible = False
        Me.lblTestPort.Text = ""
        Me.lblTestPort.Visible = False
        If Result Then
            EstablishLink = True
        Else
            MsgBox("Unable to establish a link with the end device.")
            EstablishLink = False
        End If

    End Function

    Private Function FindPSoC(ByVal com As String) As Boolean
        Dim serialNumber As String = ""
        FindPSoC = False
        If _serialPort.IsOpen Then _serialPort.Close()
        _serialPort.PortName = com
        If Not _serialPort.IsOpen Then
            Try
                _serialPort.Open()
            Catch ex As Exception
                ' Only access-denied errors are reported; any other open failure skips the port
                ' silently.
                If ex.ToString.Contains("UnauthorizedAccessException") Then
                    MsgBox("Access denied to " + com + "." + ControlChars.NewLine + "Another program may be using it.")
                End If
                Exit Function
            End Try
            'establish sync on the serial bus
            _serialPort.Write(ControlChars.Cr)
            ' Gives the device 500 ms after the sync carriage return before the enquiry is sent.
            System.Threading.Thread.Sleep(500)
            'send an enquire command
            _serialPort.Write("enq" + ControlChars.Cr)
            DGauge.Type = waitfor_enq()
            ' The port is closed before the FTDI lookup. GetSettings later reopens it with the
            ' PortName left here.
            _serialPort.Close()
            If DGauge.Type > 0 Then
                'get the USB serial number if we have a USB device
                If DGauge.Type = DPG4091 Or DGauge.Type = DPG4091W Then
                    If ReadUSBSerialNumber(serialNumber, _serialPort.PortName) = True Then
                        DGauge.USBSerialNumber = serialNumber
                        FindPSoC = True
                    End If
                Else
                    FindPSoC = True
                End If
            End If
        End If
    End Function

    Private Function ReadUSBSerialNumber(ByRef serialNumber As String, ByVal port As String) As Boolean
        Dim ftdiDevice As FTDI = New FTDI
        Dim ftStatus As FTDI.FT_STATUS = FTDI.FT_STATUS.FT_OK
        Dim ftdNumDevices As UInteger = 0
        Dim ftdDevices As FTDI.FT_DEVICE_INFO_NODE()

        ReadUSBSerialNumber = False
        Try
            'get the number of devices connected to the USB bus
            ftStatus = ftdiDevice.GetNumberOfDevices(ftdNumDevices)
            'if more than zero devices, read each serial number
            If ftStatus = FTDI.FT_STATUS.FT_OK Then
                'Allocate storage for device info list
                ReDim ftdDevices(ftdNumDevices - 1)
                ftStatus = ftdiDevice.GetDeviceList(ftdDevices)
            Else
                Exit Function
            End If
            If ftStatus = FTDI.FT_STATUS.FT_OK Then
                'Populate our device list
                For Each ftdDevice As FTDI.FT_DEVICE_INFO_NODE In ftdDevices
                    ' Each device is opened by serial number only to read its COM port name, and
                    ' it is closed before the name is compared.
                    ftdiDevice.OpenBySerialNumber(ftdDevice.SerialNumber)
                    Dim COMPort As String = ""
                    ftStatus = ftdiDevice.GetCOMPort(COMPort)
                    ftdiDevice.Close()
                    ' The port name must match exactly, including case.
                    If ftStatus = FTDI.FT_STATUS.FT_OK And COMPort = port Then
                        serialNumber = ftdDevice.SerialNumber
                        ReadUSBSerialNumber = True
                        Exit For
                    End If
                Next
            Else
                Exit Function
            End If
        Catch ex As Exception
            ReadUSBSerialNumber = False
        Finally
            'close the handle
            ftdiDevice.Close()
        End Try


        Return ReadUSBSerialNumber
    End Function

    Private Function modem_command_get(ByVal Cmd As String, ByRef Response As String, ByRef RecError As String) As Boolean
        Dim buf As String = ""
        modem_command_get = True
        _serialPort.DiscardInBuffer()
        ' "+++" is sent without a trailing carriage return; every other command gets one.
        If (Cmd = "+++") Then
            _serialPort.Write(Cmd)
        Else
            _serialPort.Write(Cmd + ControlChars.Cr)
        End If

        ' The reply ends at the first carriage return. An empty or whitespace-only reply within
        ' 5000 ms counts as a failure.
        buf = get_sp_response(5000, ControlChars.Cr).Trim

        If buf = "" Then
            RecError = ("End device failed to respond to " + Cmd + ".")
            modem_command_get = False
        End If
        Response = buf
    End Function

    Private Function modem_command_set(ByVal Cmd As String, ByVal SetVal As String, ByRef RecError As String) As Boolean
        modem_command_set = True
        _serialPort.DiscardInBuffer()
        If SetVal <> "" Then Cmd = Cmd + " "
        If (Cmd = "+++") Then
            _serialPort.Write(Cmd)
        Else
            _serialPort.Write(Cmd + SetVal + ControlChars.Cr)
        End If
        ' Success only needs "OK" somewhere in the trimmed reply, which is read until "OK" plus a
        ' carriage return or until 5000 ms pass.
        If Not get_sp_response(5000, "OK" + ControlChars.Cr).Trim.Contains("OK") Then
            RecError = ("End device failed to respond to " + Cmd + SetVal + ".")
            modem_command_set = False
        End If
    End Function

    Private Function PSoC_command_get(ByVal Cmd As String, ByRef Response As String, ByRef RecError As String) As Boolean
        Dim buf As String = ""
        PSoC_command_get = True
        _serialPort.DiscardInBuffer()
        _serialPort.Write(Cmd + ControlChars.Cr)
        ' Gauge replies end in CR LF, while modem replies end in CR only.
        buf = get_sp_response(5000, ControlChars.Cr + ControlChars.Lf).Trim
        Response = buf
        ' RecError is set even on success, so callers must check the return value before using it.
        RecError = "End device failed to respond to " + Cmd + "."
        If buf.Length = 0 Then PSoC_command_get = False
    End Function

    Private Function PSoC_command_set(ByVal Cmd As String, ByVal SetVal As String, ByRef RecError As String) As Boolean
        PSoC_command_set = True
        _serialPort.DiscardInBuffer()
        If SetVal <> "" Then Cmd = Cmd + " "
        _serialPort.Write(Cmd + SetVal + ControlChars.Cr)
        If Not get_sp_response(5000, "OK" + ControlChars.Cr).Trim.Contains("OK") Then
            ' The error text names the command without its value.
            RecError = "End device failed to respond to " + Cmd + "."
            PSoC_command_set = False
        End If
    End Function

    Private Function get_sp_response(ByVal wait As Integer, ByVal Token As String) As String
        Dim character As Integer = 0
        get_sp_response = ""
        tmrRsp.Stop()
        tmrRsp.Interval = wait
        tmrRsp.Start()
        TimeOut = False
        Application.DoEvents()
        ' The loop ends only when the token arrives or TimeOut turns True. DoEvents lets timer
        ' ticks and UI messages run in the meantime. On timeout, whatever text has been collected
        ' is returned.
        Do While Not TimeOut
            Application.DoEvents()
            If _serialPort.BytesToRead > 0 Then
                character = _serialPort.ReadChar()
                'keep line feeds, carriage returns and printable characters up to "z"
                Select Case character
                    ' Bytes outside 10, 13 and 32 to 122 are dropped, so braces, tilde and
                    ' anything above "z" never reach the caller.
                    Case 10, 13, 32 To 122
                        get_sp_response = get_sp_response & Chr(character)
                End Select
            End If
            ' With the single carriage-return token, a lone CR does not count as a reply; at least
            ' one more character is needed.
            If get_sp_response.Contains(Token) And get_sp_response.Length > 1 Then Exit Do
        Loop
    End Function

    Private Sub tmrRsp_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmrRsp.Tick
        tmrRsp.Stop()
        TimeOut = True
    End Sub

    ''' <summary>
    ''' The index into DPGUnits of the unit word of a range as CleanRange leaves it, so "0 to 100
    ''' PSIG" gives 0 and "0 to 2 BARG" gives 4. A range with no pressure unit gives 0.
    ''' </summary>
    Private Function RangeToUnits(ByVal Range As String) As Integer
        Dim Words As String() = Split(Range, " ")
        If Words.Length > 3 Then
            For Units As Integer = 0 To DPGUnits.Length - 1
                If Words(3).StartsWith(DPGUnits(Units), StringComparison.OrdinalIgnoreCase) Then Return Units
            Next
        End If
        Return 0
    End Function

    Private Sub CleanRange(ByRef Range As String, ByRef Low As String, ByRef High As String)
        Dim InputRange As String = ""
        Dim LowVal As Decimal = 0
        Dim HighVal As Decimal = 0
        Low = ""
        High = ""
        ' Example: "0 to 100 psi" gives Low "0", High "100" and Range "0 to 100 psi". Val reads
        ' only the leading number of each word, words past the fourth are dropped, and fewer than
        ' three words clear all three values.
        Dim Words As String() = Split(Range, " ")
        If Words.Length > 2 Then
            LowVal = Val(Words(0))
            HighVal = Val(Words(2))
            If Words.Length > 3 Then
                InputRange = Words(3)
            End If
            Low = String.Format("{0:g}", LowVal)
            High = String.Format("{0:g}", HighVal)
            Range = Low + " to " + High + " " + InputRange
        Else
            Range = ""
            Low = ""
            High = ""
        End If
    End Sub

    Private Function waitfor_enq() As Integer
        Dim DevID As String = ""
        Dim FWVersion As String = ""
        Dim OutputString As String = ""
        Dim Range As String = ""
        waitfor_enq = 0
        Dim buf As String = ""
        Application.DoEvents()
        ' The first byte must arrive within 500 ms. After that the timer restarts at 100 ms with
        ' each chunk, so reading ends 100 ms after the last data. ReadExisting keeps every byte,
        ' with no filtering.
        tmrRsp.Interval = 500
        tmrRsp.Start()
        TimeOut = False
        'read bytes from the serial until time is up
        Do While Not TimeOut
            Application.DoEvents()
            If _serialPort.BytesToRead > 0 Then
                tmrRsp.Stop()
                tmrRsp.Interval = 100
                buf = buf + _serialPort.ReadExisting()
                tmrRsp.Start()
            End If
        Loop
        'did we read valid data?
        parse_enq_resp(buf, DevID, FWVersion, OutputString, Range)
        ' A reply needs both a device ID line and a firmware line; without them the result is 0.
        If buf = "" Then
            waitfor_enq = 0
        ElseIf DevID = "" Then
            waitfor_enq = 0
        ElseIf FWVersion = "" Then
            waitfor_enq = 0
        Else
            '*** we have a valid device ***
            DGauge.Firmware = FWVersion
            DGauge.Range = Range
            CleanRange(DGauge.Range, DGauge.RangeLow, DGauge.RangeHigh)
            DGauge.Input = ""
            'Select whether the end device is a Dgauge or Dmeter
            'and determine whether wireless or wired
            Select Case DevID
                Case "DTGRTD100"
                    DGauge.Name = "DTG-RTD-100"
                    DGauge.Usage = "Digital Temperature Gauge"
                    waitfor_enq = DTGRTD1
                Case "DTGRTD100W"
                    DGauge.Name = "DTG-RTD-100-W"
                    DGauge.Usage = "Wireless Digital Temperature Gauge"
                    waitfor_enq = DTGRTD1W
                Case "DTGRTD100BT"
                    DGauge.Name = "MDS-DTM-RTD"
                    DGauge.Usage = "Digital Temperature Meter"
                    waitfor_enq = DTGRTD1
                Case "DTGRTD100BTW"
                    DGauge.Name = "MDS-DTM-RTD-W"
                    DGauge.Usage = "Wireless Digital Temperature Meter"
                    waitfor_enq = DTGRTD1W
                Case "DTGTC1"
                    DGauge.Name = "DTG-TC-K"
                    DGauge.Usage = "Digital Temperature Gauge"
                    waitfor_enq = DTGTC1
                Case "DTGTC1W"
                    DGauge.Name = "DTG-TC-K-W"
                    DGauge.Usage = "Wireless Digital Temperature Gauge"
                    waitfor_enq = DTGTC1W
                Case "DPG4091"
                    DGauge.Name = "DPG-409"
                    DGauge.Usage = "Digital Pressure Gauge"
                    waitfor_enq = DPG4091
                Case "DPG4091W"
                    DGauge.Name = "DPG-409-W"
                    DGauge.Usage = "Wireless Digital Pressure Gauge"
                    waitfor_enq = DPG4091W
            End Select
        End If
    End Function

    Private Sub parse_enq_resp(ByVal buf As String, ByRef DevID As String, ByRef FWVersion As String, _
    ByRef Output As String, ByRef Range As String)
        Dim Lines() As String
        ' The reply is split into at most four pieces. The fourth keeps any later CR LF lines, and
        ' Trim strips line breaks at its ends.
        Lines = Split(buf, ControlChars.CrLf, 4)
        DevID = ""
        FWVersion = ""
        Output = ""
        Range = ""
        If Lines.Length > 0 Then DevID = Lines(0).Trim
        If Lines.Length > 1 Then FWVersion = Lines(1).Trim
        If Lines.Length > 2 Then Output = Lines(2).Trim
        If Lines.Length > 3 Then Range = Lines(3).Trim
    End Sub

    Private Function GetSettings()
        Dim ok As Boolean = True
        Dim ResMsg As String = "End device settings were read successfully." 'if there is a problem, will be replaced
        Dim Scale As String = ""
        Dim ScaleArray() As String
        Dim rangeUnits As Integer = RangeToUnits(DGauge.Range)
        'reset the port finder
        _serialPort.Open()
        'set the progress bar to read all parameters
        Select Case DGauge.Type
            Case DTGRTD1, DTGTC1
                ' Step sizes are set so the wired RTD and thermocouple reads total exactly 100,
                ' which is 20 steps of 5. Wireless types add six modem steps and pressure types
                ' add three custom-unit steps, so they pass 100 and PerformStep stops at Maximum.
                Me.ProgressBar1.Step = 5
            Case DTGRTD1W, DTGTC1W
                Me.ProgressBar1.Step = 4
            Case DPG4091
                Me.ProgressBar1.Step = 5
            Case DPG4091W
                Me.ProgressBar1.Step = 4
        End Select
        Me.ProgressBar1.Maximum = 100
        Me.ProgressBar1.Minimum = 0
        Me.ProgressBar1.Value = 0
        Me.ProgressBar1.Visible = True
        Me.Refresh()

        'reset the test port progress meter
        Me.lblTestPort.Text = "Reading gauge settings"
        Me.lblTestPort.Visible = True

        'get wireless settings (DTG-RTD-100-W, DTG-TC-K-W, DPG-409-W)
        'NOTE: If the end device is not on network 0, it must be forced
        'to network 0. Otherwise, we run the risk of losing connection.
        'IE, when this application exits, the network number recovers
        'to the network number from permanent memory
        Select Case DGauge.Type
            ' Only wireless models enter the modem command mode. A failure here leaves ok False
            ' and skips every gauge read below.
            Case DTGRTD1W, DTGTC1W, DPG4091W
                'enter CLI mode
                Me.ProgressBar1.PerformStep()
                ok = modem_command_set("+++", "", ResMsg)
                If ok Then
                    'get the SRC ADDRESS
                    Me.ProgressBar1.PerformStep()
                    ok = modem_command_get("ATMY", Me.DGauge.RfSrcAddress, ResMsg)
                    'if network 0, default to 1
                    If ok Then
                        If DGauge.RfSrcAddress = "0" Then DGauge.RfSrcAddress = "1"
                    End If
                End If
                If ok Then
                    'get the xbee 2.4ghz channel
                    Me.ProgressBar1.PerformStep()
                    ok = modem_command_get("ATCH", Me.DGauge.RfXb24Channel, ResMsg)
                End If
                If ok Then
                    'get the xbee 2.4Ghz PAN ID
                    Me.ProgressBar1.PerformStep()
                    ok = modem_command_get("ATID", Me.DGauge.RfXb24PanId, ResMsg)
                End If
                If ok Then
                    'get the DEST ADDRESS
                    Me.ProgressBar1.PerformStep()
                    ok = modem_command_get("ATDL", Me.DGauge.RfDestAddress, ResMsg)
                End If
                If ok Then
                    'exit CLI mode
                    Me.ProgressBar1.PerformStep()
                    ok = modem_command_set("ATCN", "", ResMsg)
                End If
        End Select
        ' These pauses and the carriage return run for every type, and whether or not the modem
        ' steps succeeded.
        Thread.Sleep(100)
        'force end device into RUN mode
        _serialPort.Write(ControlChars.Cr)
        Thread.Sleep(100)

        'get gauge parameters
        'get gauge type
        If ok Then
            Me.ProgressBar1.PerformStep()
            Select Case DGauge.Type
                Case DTGRTD1, DTGRTD1W
                    ok = PSoC_command_get("RTDT", Me.DGauge.RTDType, ResMsg)
                Case DTGTC1, DTGTC1W
                    ok = PSoC_command_get("TCTYPE", Me.DGauge.TcType, ResMsg)
            End Select
        End If
        'get exception interval
        If ok Then
            Me.ProgressBar1.PerformStep()
            Select Case DGauge.Type
                Case DTGRTD1W, DTGTC1W, DPG4091W
                    ok = PSoC_command_get("INT", Me.DGauge.Interval, ResMsg)
            End Select
        End If
        'get show decimal point state
        If ok Then
            Me.ProgressBar1.PerformStep()
            Select Case DGauge.Type
                Case DTGRTD1, DTGRTD1W, DTGTC1, DTGTC1W
                    ok = PSoC_command_get("DR", Me.DGauge.ShowDecimalPoint, ResMsg)
                ' Pressure gauges have no decimal-point read but still take the progress step.
                Case DPG4091, DPG4091W
            End Select
        End If
        'get keypad prompt
        If ok Then
            Me.ProgressBar1.PerformStep()
            ok = PSoC_command_get("KP", Me.DGauge.KeyPadUnLocked, ResMsg)
        End If
        'get bar graph visibility
        If ok Then
            Me.ProgressBar1.PerformStep()
            ok = PSoC_command_get("BG", Me.DGauge.BarGraphVisible, ResMsg)
        End If
        'get backlight time key pressed
        If ok Then
            Me.ProgressBar1.PerformStep()
            ok = PSoC_command_get("BLE", Me.DGauge.BackLtTimeEP, ResMsg)
        End If
        'get backlight time default (readings greater than backlight threshold)
        If ok Then
            Me.ProgressBar1.PerformStep()
            ok = PSoC_command_get("BLM", Me.DGauge.BackLtTimeNoEP, ResMsg)
        End If
        'get backlight intensity
        If ok Then
            Me.ProgressBar1.PerformStep()
            ok = PSoC_command_get("BLI", Me.DGauge.BacklightInt, ResMsg)
        End If
        'get alarm mode
        If ok Then
            Me.ProgressBar1.PerformStep()
            ok = PSoC_command_get("AMOD", Me.DGauge.AlarmMode, ResMsg)
        End If
        'get alarm display mode
        If ok Then
            Me.ProgressBar1.PerformStep()
            ok = PSoC_command_get("ADM", Me.DGauge.DisplayAlarmMode, ResMsg)
        End If
        'get the high alarm setpoint
        If ok Then
            Me.ProgressBar1.PerformStep()
            ok = PSoC_command_get("ASH", Me.DGauge.AlarmSPHigh, ResMsg)
            DebugPrintHexString(Me.DGauge.AlarmSPHigh)
        End If
        'get the low alarm setpoint
        If ok Then
            Me.ProgressBar1.PerformStep()
            ok = PSoC_command_get("ASL", Me.DGauge.AlarmSPLow, ResMsg)
            DebugPrintHexString(Me.DGauge.AlarmSPLow)
        End If
        'get the alarm deadband
        If ok Then
            Me.ProgressBar1.PerformStep()
            ok = PSoC_command_get("ADB", Me.DGauge.AlarmDeadband, ResMsg)
            DebugPrintHexString(Me.DGauge.AlarmDeadband)
        End If
        'get the 4-20mA low calibration point
        If ok Then
            Me.ProgressBar1.PerformStep()
            ok = PSoC_command_get("SL", Scale, ResMsg)
            ' The reply must hold at least four space-separated words; the fourth becomes the
            ' scale value, and a shorter reply counts as no reply.
            ScaleArray = Split(Scale, " ")
            ok = ok And ScaleArray.Length > 3
            If ok Then
                Me.DGauge.ScaleLow = ScaleArray(3)
                DebugPrintHexString(Me.DGauge.ScaleLow)
            End If
        End If
        'get the 4-20mA high calibration point
        If ok Then
            Me.ProgressBar1.PerformStep()
            ok = PSoC_command_get("SH", Scale, ResMsg)
            ScaleArray = Split(Scale, " ")
            ok = ok And ScaleArray.Length > 3
            If ok Then
                Me.DGauge.ScaleHigh = ScaleArray(3)
                DebugPrintHexString(Me.DGauge.ScaleHigh)
            End If
        End If
        'get the process units
        If ok Then
            Me.ProgressBar1.PerformStep()
            ok = PSoC_command_get("UP", Me.DGauge.ProcessUnits, ResMsg)
        End If
        'get the calibration offset
        If ok Then
            Me.ProgressBar1.PerformStep()
            ok = PSoC_command_get("SPC", Me.DGauge.CalOffset, ResMsg)
            DebugPrintHexString(Me.DGauge.CalOffset)
        End If
        'now check for DPG-409 and DPG-409-W custom units
        Select Case DGauge.Type
            Case DPG4091, DPG4091W
                'get the custom unit enable
                If ok Then
                    Me.ProgressBar1.PerformStep()
                    ok = PSoC_command_get("CU", Me.DGauge.CustomEnable, ResMsg)
                End If
                'get the custom text
                If ok Then
                    Me.ProgressBar1.PerformStep()
                    ok = PSoC_command_get("CT", Me.DGauge.CustomText, ResMsg)
                End If
                'get the custom factor
                If ok Then
                    Me.ProgressBar1.PerformStep()
                    ok = PSoC_command_get("CF", Me.DGauge.CustomFactor, ResMsg)
                    DebugPrintHexString(Me.DGauge.CustomFactor)
                End If
        End Select
        'adjust any real values of alarm setpoints if conversions are involved, if the reads succeeded
        If ok Then
            Select Case Me.DGauge.Type
                Case DTGRTD1, DTGTC1, DTGRTD1W, DTGTC1W
                    Select Case DGauge.ProcessUnits
                        Case "0"
                            'convert from F to C
                            Dim AlarmSPLowValF As Decimal = Convert.ToDecimal(Me.DGauge.AlarmSPLow, CultureInfo.InvariantCulture)
                            ' Fahrenheit to Celsius, e.g. 212 becomes (212 - 32) / 1.8 = 100.
                            Dim AlarmSPLowValC As Decimal = (((AlarmSPLowValF - 32) / 1.8))
                            Me.DGauge.AlarmSPLow = Convert.ToString(AlarmSPLowValC, CultureInfo.InvariantCulture)
                            'convert from F to C
                            Dim AlarmSPHighValF As Decimal = Convert.ToDecimal(Me.DGauge.AlarmSPHigh, CultureInfo.InvariantCulture)
                            Dim AlarmSPHighValC As Decimal = (((AlarmSPHighValF - 32) / 1.8))
                            Me.DGauge.AlarmSPHigh = Convert.ToString(AlarmSPHighValC, CultureInfo.InvariantCulture)
                            'convert from F to C
                            Dim AlarmDeadbandValF As Decimal = Convert.ToDecimal(Me.DGauge.AlarmDeadband, CultureInfo.InvariantCulture)
                            ' A deadband is a difference, so only the 1.8 scale applies, with no 32
                            ' offset: 18 becomes 10.
                            Dim AlarmDeadbandValC As Decimal = ((AlarmDeadbandValF / 1.8))
                            Me.DGauge.AlarmDeadband = Convert.ToString(AlarmDeadbandValC, CultureInfo.InvariantCulture)
                        Case "1"
                            'no conversion necessary
                        Case "2"
                            'convert from F to kelvin
                            Dim AlarmSPLowValF As Decimal = Convert.ToDecimal(Me.DGauge.AlarmSPLow, CultureInfo.InvariantCulture)
                            ' For a Fahrenheit input this gives kelvin, e.g. 32 becomes (32 + 459.67)
                            ' / 1.8 = 273.15.
                            Dim AlarmSPLowValK As Decimal = (((AlarmSPLowValF + 459.67) / 1.8))
                            Me.DGauge.AlarmSPLow = Convert.ToString(AlarmSPLowValK, CultureInfo.InvariantCulture)
                            'convert from F to kelvin
                            Dim AlarmSPHighValF As Decimal = Convert.ToDecimal(Me.DGauge.AlarmSPHigh, CultureInfo.InvariantCulture)
                            Dim AlarmSPHighValK As Decimal = (((AlarmSPHighValF + 459.67) / 1.8))
                            Me.DGauge.AlarmSPHigh = Convert.ToString(AlarmSPHighValK, CultureInfo.InvariantCulture)
                            'convert the deadband from F degrees to kelvin degrees
                            Dim AlarmDeadbandValF As Decimal = Convert.ToDecimal(Me.DGauge.AlarmDeadband, CultureInfo.InvariantCulture)
                            Dim AlarmDeadbandValK As Decimal = ((AlarmDeadbandValF / 1.8))
                            Me.DGauge.AlarmDeadband = Convert.ToString(AlarmDeadbandValK, CultureInfo.InvariantCulture)
                        Case "3"
                            'convert from F to rankine
                            Dim AlarmSPLowValF As Decimal = Convert.ToDecimal(Me.DGauge.AlarmSPLow, CultureInfo.InvariantCulture)
                            ' Adding 459.67 turns Fahrenheit into Rankine, e.g. 32 becomes 491.67. The
                            ' deadband is left as is because both scales use degrees of the same size.
                            Dim AlarmSPLowValR As Decimal = (AlarmSPLowValF + 459.67)
                            Me.DGauge.AlarmSPLow = Convert.ToString(AlarmSPLowValR, CultureInfo.InvariantCulture)
                            'convert from F to rankine
                            Dim AlarmSPHighValF As Decimal = Convert.ToDecimal(Me.DGauge.AlarmSPHigh, CultureInfo.InvariantCulture)
                            Dim AlarmSPHighValR As Decimal = (AlarmSPHighValF + 459.67)
                            Me.DGauge.AlarmSPHigh = Convert.ToString(AlarmSPHighValR, CultureInfo.InvariantCulture)
                    End Select
                Case DPG4091, DPG4091W
                    'Complicated process of compensating for past mistakes:
                    '- If the end device firmware is 110407 or older and the
                    'alarm setpoints are not in psi...
                    'The library functions already check for this
                    'Force the setpoints to psi, temporarily
                    If Me.DGauge.Firmware.CompareTo("110407") <= 0 Then
                        ' The gauge's numbers have a decimal point whatever the PC's regional settings,
                        ' and are kept so, as LoadCommonControls reads them.
                        Dim AlarmSPLowPSI As Decimal = Convert.ToDecimal(Me.DGauge.AlarmSPLow, CultureInfo.InvariantCulture)
                        Dim AlarmSPLowUnits As Decimal = DPG409UnitConvert.ConvertUnits(CSng(AlarmSPLowPSI), rangeUnits, CInt(Me.DGauge.ProcessUnits))
                        Me.DGauge.AlarmSPLow = Convert.ToString(AlarmSPLowUnits, CultureInfo.InvariantCulture)
                        'convert from low range units to desired units
                        Dim AlarmSPHighPSI As Decimal = Convert.ToDecimal(Me.DGauge.AlarmSPHigh, CultureInfo.InvariantCulture)
                        Dim AlarmSPHighUnits As Decimal = DPG409UnitConvert.ConvertUnits(CSng(AlarmSPHighPSI), rangeUnits, CInt(Me.DGauge.ProcessUnits))
                        Me.DGauge.AlarmSPHigh = Convert.ToString(AlarmSPHighUnits, CultureInfo.InvariantCulture)
                        'convert from psi to desired units
                        Dim AlarmDeadbandPSI As Decimal = Convert.ToDecimal(Me.DGauge.AlarmDeadband, CultureInfo.InvariantCulture)
                        Dim AlarmDeadbandUnits As Decimal = DPG409UnitConvert.ConvertUnits(CSng(AlarmDeadbandPSI), rangeUnits, CInt(Me.DGauge.ProcessUnits))
                        Me.DGauge.AlarmDeadband = Convert.ToString(AlarmDeadbandUnits, CultureInfo.InvariantCulture)
                        'convert scale low from psi to desired units
                        Dim ScaleLowPSI As Decimal = Convert.ToDecimal(Me.DGauge.ScaleLow, CultureInfo.InvariantCulture)
                        Dim ScaleLowUnits As Decimal = DPG409UnitConvert.ConvertUnits(CSng(ScaleLowPSI), rangeUnits, CInt(Me.DGauge.ProcessUnits))
                        Me.DGauge.ScaleLow = Convert.ToString(ScaleLowUnits, CultureInfo.InvariantCulture)
                        'convert scale high from psi to desired units
                        Dim ScaleHighPSI As Decimal = Convert.ToDecimal(Me.DGauge.ScaleHigh, CultureInfo.InvariantCulture)
                        Dim ScaleHighUnits As Decimal = DPG409UnitConvert.ConvertUnits(CSng(ScaleHighPSI), rangeUnits, CInt(Me.DGauge.ProcessUnits))
                        Me.DGauge.ScaleHigh = Convert.ToString(ScaleHighUnits, CultureInfo.InvariantCulture)
                    End If
                    'Now the setpoints are converted from desired units based on
                    'target end device firmware revision. Convert the cal offset
                    'NOTE: CalOffset stored as PSI with no reference
                    'Stored in Reg_System_Config as "User_Offset"
                    'NOTE: CalOffset written to UPLOAD.csv as PSI with no reference
                    '"Ptg_Offset", eg, Without conversion (on download) the value
                    'will be normalized to Low_Range_Unit
                    Dim CalOffsetPSI As Decimal = Convert.ToDecimal(Me.DGauge.CalOffset, CultureInfo.InvariantCulture)
                    Dim CalOffsetUnits As Decimal = DPG409UnitConvert.ConvertUnits(CSng(CalOffsetPSI), rangeUnits, CInt(Me.DGauge.ProcessUnits))
                    Me.DGauge.CalOffset = Convert.ToString(CalOffsetUnits, CultureInfo.InvariantCulture)
            End Select
        End If

        'get output mode
        If ok Then
            Me.ProgressBar1.PerformStep()
            ok = PSoC_command_get("OM", Me.DGauge.OutputMode, ResMsg)
        End If
        'get wireless enable
        If ok Then
            Me.ProgressBar1.PerformStep()
            ok = PSoC_command_get("RF", Me.DGauge.WirelessEnable, ResMsg)
        End If
        'get sample rate
        If ok Then
            Me.ProgressBar1.PerformStep()
            ok = PSoC_command_get("SR", Me.DGauge.SampleRate, ResMsg)
        End If
        ' Any unread reply bytes are dropped before the port is closed.
        _serialPort.DiscardInBuffer()
        'close the handle to the com port to avoid user confusion in connection procedures
        'when the serial port is opened by the last command, the handshaking is disabled
        _serialPort.Close()
        'last step of parameterizaion.
        If ok Then
            Me.ProgressBar1.Value = 100
            Me.ProgressBar1.Refresh()
            Application.DoEvents()
        End If
        Me.WaitForProgressBar()
        ' PSoC_command_get sets ResMsg even on success, so its text only means something when ok
        ' is False.
        If Not ok Then
            MsgBox(ResMsg, MsgBoxStyle.Critical, "DTG Configuration Wizard")
        End If

        'reset the end device interface
        Me.ProgressBar1.Visible = False
        Me.lblTestPort.Visible = False
        GetSettings = ok
    End Function

    ''' <summary>
    ''' Pumps messages briefly so the progress bar shows its last value before it is hidden.
    ''' </summary>
    Private Sub WaitForProgressBar()
        Dim Until As Date = Date.Now.AddMilliseconds(300)
        Do While Date.Now < Until
            Application.DoEvents()
            Thread.Sleep(10)
        Loop
    End Sub

    ''' <summary>
    ''' The index of the checked button, which is the setting's code less Offset.
    ''' </summary>
    Private Function CheckedCode(ByVal Offset As Integer, ByVal ParamArray Buttons() As RadioButton) As String
        Return CStr(Array.FindIndex(Buttons, Function(Button) Button.Checked) + Offset)
    End Function

    ''' <summary>
    ''' Writes the settings back to the gauge, the inverse of GetSettings: the RF settings of a
    ''' wireless gauge through the modem, then each option, with the values GetSettings converted
    ''' for display converted back into the units the gauge keeps.
    ''' </summary>
    Private Function SendSettings() As Boolean
        Dim ok As Boolean = True
        Dim ResMsg As String = "End device settings were sent successfully." 'if there is a problem, will be replaced
        Dim rangeUnits As Integer = RangeToUnits(DGauge.Range)
        Dim Units As Integer = CInt(Val(DGauge.ProcessUnits))
        Dim AlarmSPHigh As Decimal = updnAASPHigh.Value
        Dim AlarmSPLow As Decimal = AnalogSetpointLowNumeric.Value
        Dim AlarmDeadband As Decimal = Convert.ToDecimal(DGauge.AlarmDeadband, CultureInfo.InvariantCulture)
        Dim ScaleLow As Decimal = SensorLowNumeric.Value
        Dim ScaleHigh As Decimal = SensorHighNumeric.Value
        Dim CalOffset As Decimal = Convert.ToDecimal(DGauge.CalOffset, CultureInfo.InvariantCulture)
        Dim Modem As New List(Of String())
        Dim Settings As New List(Of String())
        _serialPort.Open()
        Me.ProgressBar1.Step = 4
        Me.ProgressBar1.Maximum = 100
        Me.ProgressBar1.Minimum = 0
        Me.ProgressBar1.Value = 0
        Me.ProgressBar1.Visible = True
        Me.lblTestPort.Text = "Sending gauge settings"
        Me.lblTestPort.Visible = True
        Me.Refresh()

        'set wireless settings (DTG-RTD-100-W, DTG-TC-K-W, DPG-409-W) in CLI mode, as hex text
        Select Case DGauge.Type
            Case DTGRTD1W, DTGTC1W, DPG4091W
                Modem.Add({"+++", ""})
                Modem.Add({"ATMY", Hex(CLng(updnSrcAddress.Value))})
                Modem.Add({"ATCH", Hex(CLng(updnChannel.Value))})
                Modem.Add({"ATID", Hex(CLng(updnPanId.Value))})
                Modem.Add({"ATDL", Hex(CLng(updnDestAddress.Value))})
                Modem.Add({"ATCN", ""})
        End Select
        For Each Setting As String() In Modem
            If ok Then
                Me.ProgressBar1.PerformStep()
                ok = modem_command_set(Setting(0), Setting(1), ResMsg)
            End If
        Next
        Thread.Sleep(100)
        'force end device into RUN mode
        _serialPort.Write(ControlChars.Cr)
        Thread.Sleep(100)

        'convert alarm setpoints back to the units the gauge keeps them in
        Select Case Me.DGauge.Type
            Case DTGRTD1, DTGTC1, DTGRTD1W, DTGTC1W
                Select Case DGauge.ProcessUnits
                    Case "0"
                        'convert from C to F
                        AlarmSPHigh = AlarmSPHigh * 1.8D + 32
                        AlarmSPLow = AlarmSPLow * 1.8D + 32
                        AlarmDeadband = AlarmDeadband * 1.8D
                    Case "2"
                        'convert from kelvin to F
                        AlarmSPHigh = AlarmSPHigh * 1.8D - 459.67D
                        AlarmSPLow = AlarmSPLow * 1.8D - 459.67D
                        AlarmDeadband = AlarmDeadband * 1.8D
                    Case "3"
                        'convert from rankine to F
                        AlarmSPHigh = AlarmSPHigh - 459.67D
                        AlarmSPLow = AlarmSPLow - 459.67D
                End Select
            Case DPG4091, DPG4091W
                'firmware 110407 and older keeps setpoints and scale in range units
                If Me.DGauge.Firmware.CompareTo("110407") <= 0 Then
                    AlarmSPHigh = CDec(DPG409UnitConvert.ConvertUnits(CSng(AlarmSPHigh), Units, rangeUnits))
                    AlarmSPLow = CDec(DPG409UnitConvert.ConvertUnits(CSng(AlarmSPLow), Units, rangeUnits))
                    AlarmDeadband = CDec(DPG409UnitConvert.ConvertUnits(CSng(AlarmDeadband), Units, rangeUnits))
                    ScaleLow = CDec(DPG409UnitConvert.ConvertUnits(CSng(ScaleLow), Units, rangeUnits))
                    ScaleHigh = CDec(DPG409UnitConvert.ConvertUnits(CSng(ScaleHigh), Units, rangeUnits))
                End If
                CalOffset = CDec(DPG409UnitConvert.ConvertUnits(CSng(CalOffset), Units, rangeUnits))
        End Select

        Select Case DGauge.Type
            Case DTGRTD1, DTGRTD1W
                Settings.Add({"RTDT", DGauge.RTDType})
        End Select
        Select Case DGauge.Type
            Case DTGRTD1W, DTGTC1W, DPG4091W
                Settings.Add({"INT", CStr(cboInterval.SelectedItem)})
        End Select
        Select Case DGauge.Type
            Case DTGRTD1, DTGRTD1W, DTGTC1, DTGTC1W
                Settings.Add({"DR", DGauge.ShowDecimalPoint})
        End Select
        Settings.Add({"KP", DGauge.KeyPadUnLocked})
        Settings.Add({"BG", DGauge.BarGraphVisible})
        Settings.Add({"BLE", CheckedCode(0, rbEpOff, rbEp60Sec, rbEp300Sec, rbEpOn)})
        Settings.Add({"BLM", CheckedCode(0, rbBpOff, rbBp10Sec, rbBp30Sec)})
        Settings.Add({"BLI", CheckedCode(1, rb25Percent, rb50Percent, rb75Percent, rb100Percent)})
        Settings.Add({"AMOD", CStr(cboAnalogAlarmMode.SelectedIndex)})
        Settings.Add({"ADM", DGauge.DisplayAlarmMode})
        Settings.Add({"ASH", AlarmSPHigh.ToString(CultureInfo.InvariantCulture)})
        Settings.Add({"ASL", AlarmSPLow.ToString(CultureInfo.InvariantCulture)})
        Settings.Add({"ADB", AlarmDeadband.ToString(CultureInfo.InvariantCulture)})
        Settings.Add({"SL", ScaleLow.ToString(CultureInfo.InvariantCulture)})
        Settings.Add({"SH", ScaleHigh.ToString(CultureInfo.InvariantCulture)})
        Settings.Add({"UP", CStr(cboUnits.SelectedIndex)})
        Settings.Add({"SPC", CalOffset.ToString(CultureInfo.InvariantCulture)})
        Select Case DGauge.Type
            Case DPG4091, DPG4091W
                Settings.Add({"CU", DGauge.CustomEnable})
                Settings.Add({"CT", DGauge.CustomText})
                Settings.Add({"CF", DGauge.CustomFactor})
        End Select
        Settings.Add({"OM", DGauge.OutputMode})
        Select Case DGauge.Type
            Case DTGRTD1W, DTGTC1W, DPG4091W
                Settings.Add({"RF", If(chkDisableRF.Checked, "0", "1")})
        End Select
        Settings.Add({"SR", DGauge.SampleRate})
        For Each Setting As String() In Settings
            If ok Then
                Me.ProgressBar1.PerformStep()
                ok = PSoC_command_set(Setting(0), Setting(1), ResMsg)
            End If
        Next

        _serialPort.DiscardInBuffer()
        _serialPort.Close()
        If ok Then
            Me.ProgressBar1.Value = 100
            Me.ProgressBar1.Refresh()
            Application.DoEvents()
        End If
        Me.WaitForProgressBar()
        If Not ok Then
            MsgBox(ResMsg, MsgBoxStyle.Critical, "DTG Configuration Wizard")
        End If

        Me.ProgressBar1.Visible = False
        Me.lblTestPort.Visible = False
        SendSettings = ok
    End Function

End Class
