' Drives a step-by-step wizard that links to a digital gauge over a USB serial port, reads its
' settings, lets the user pick options and calibrate, then sends the settings back. Load sets the
' compact layout, numeric bounds and serial parameters, lists FTDI COM ports and shows the Welcome
' page. Next and Back change MainStep and call ShowMainStep, which sets each page's text and
' buttons and, on the link, read and finish pages, calls EstablishLink, GetSettings and
' SendSettings. ForwardStep, InCalDialog, CalStep and DisplayStep are shared between the button
' handlers and the page logic. ShrinkMe and ExpandMe switch between the compact page and the large
' options layout.
Option Strict Off
Option Explicit On

Imports FTD2XX_NET
Imports System.Management
Imports System.IO.Ports
Partial Public Class CalibrationWizardForm
    Inherits System.Windows.Forms.Form

#Region "Form Control and Layout"

#End Region

#Region "Common Declarations"

    ''' <summary>
    ''' Upper bound given to updnCustomFactor at load.
    ''' </summary>
    Private Const CUSTOM_FACTOR_MAX As Integer = 500

#End Region

#Region "Support for Common Functions"

    ' Summary:
    '     Convert temperature to resistance, basically just a look-up table with interpolation.
    '     All LUT data for each table is stored in a single array, each entry point is 
    '     offset into the array by Zo.
    Private Function DegFToOhms(ByVal DegF As Decimal, ByRef lut() As Decimal, ByVal EntryPoint As Integer, ByVal Zo As Integer) As Decimal
        Dim LUTent As Integer
        Dim res As Decimal
        Dim slope As Decimal
        Dim intercept As Decimal
        ' Int rounds DegF / 10 down, so lut(LUTent) is the point at the top of the 10-degree
        ' segment that holds DegF. With EntryPoint -330 and Zo 34, DegF 22 and DegF 27 both give
        ' index 36, the point for 30.
        LUTent = Int(DegF / 10) + Zo
        ' Entry i of a table stands for i*10+EntryPoint degrees, so for this index to be the top
        ' of DegF's segment, Zo*10+EntryPoint must equal 10, as 34*10-330 does. Int rounds toward
        ' negative infinity, so DegF -5 gives -1 and index Zo-1, the 0-degree point at the top of
        ' the -10 to 0 segment. LUTent must be at least 1 and inside the array, or the reads raise
        ' IndexOutOfRangeException.
        res = lut(LUTent)
        ' Ohms per degree across the 10-degree segment between the two neighbouring points.
        slope = (lut(LUTent) - lut(LUTent - 1)) / 10
        ' The intercept makes the line pass through lut(LUTent) at its own temperature. For DegF
        ' 22 with lut(35)=100 and lut(36)=110, slope is 1, intercept is 110-30 = 80 and the result
        ' is 102. An exact multiple such as 30 lands on index 37's segment and still returns
        ' lut(36).
        intercept = res - (slope * ((LUTent * 10) + EntryPoint))
        Return ((slope * DegF) + intercept)
    End Function

#End Region

#Region "Form Load"

    ''' <summary>
    ''' Order matters: compact layout first, then labels and bounds, Show so the form is on screen,
    ''' serial setup, the Welcome page, the port scan, and FormLoaded only after all of that.
    ''' </summary>
    Private Sub CalibrationWizardForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ShrinkMe()

        lblVersion.Text = System.String.Format("Version {0}.{1:00}.{2:00}.{3:0000}", _
            My.Application.Info.Version.Major, My.Application.Info.Version.Minor, _
            My.Application.Info.Version.Build, My.Application.Info.Version.Revision)
        lblVersion.Text = lblVersion.Text & vbCrLf & My.Application.Info.Copyright
        lblVersion.Width = 124
        lblVersion.Height = 55
        lblVersion.Left = 12
        lblVersion.Top = 368

        lblCustomDescription.Top = 378

        ' The four numeric entries share the PSOC_FLOAT_MIN to PSOC_FLOAT_MAX range.
        SensorLowNumeric.Minimum = PSOC_FLOAT_MIN
        SensorLowNumeric.Maximum = PSOC_FLOAT_MAX
        SensorHighNumeric.Minimum = PSOC_FLOAT_MIN
        SensorHighNumeric.Maximum = PSOC_FLOAT_MAX
        AnalogSetpointLowNumeric.Minimum = PSOC_FLOAT_MIN
        AnalogSetpointLowNumeric.Maximum = PSOC_FLOAT_MAX
        updnAASPHigh.Minimum = PSOC_FLOAT_MIN
        updnAASPHigh.Maximum = PSOC_FLOAT_MAX
        ' The custom factor is held between CUSTOM_FACTOR_MIN and CUSTOM_FACTOR_MAX, -500 and 500.
        updnCustomFactor.Minimum = CUSTOM_FACTOR_MIN
        updnCustomFactor.Maximum = CUSTOM_FACTOR_MAX

        Me.Show()

        ' Initialize serial port to configure DC Gauge:
        _serialPort.DataBits = 8
        ' 8 data bits, one stop bit, no parity, no handshake at 9600 baud, with RTS and DTR left
        ' unasserted. ISO-8859-1 maps each byte 0 to 255 to one character and back, so byte values
        ' above 127 survive string reads and writes. The port name is not set here.
        _serialPort.StopBits = StopBits.One
        _serialPort.Parity = Parity.None
        _serialPort.ReadBufferSize = 4096
        _serialPort.RtsEnable = False
        _serialPort.DtrEnable = False
        _serialPort.Handshake = Handshake.None
        _serialPort.BaudRate = 9600
        _serialPort.Encoding = System.Text.Encoding.GetEncoding("ISO-8859-1")

        Me.Refresh()

        ' The Welcome page is shown before the port scan, so the scan runs while that page is
        ' already up.
        MainStep = MainSteps.Welcome
        Call ShowMainStep(MainStep)
        Me.Show()

        Call GetUSBSerialPorts()

        FormLoaded = True

    End Sub

    ''' <summary>
    ''' Compact 600x469 layout for pages without the options panel. It hides the panel, the serial
    ''' number and the custom description, and is used at load and by the EstablishLink, Calibration
    ''' and Finish pages.
    ''' </summary>
    Private Sub ShrinkMe()
        Me.Width = 600
        Me.Height = 469
        CenterToScreen()
        lblTitle.Width = 324
        lblTitle.Height = 60
        pnlOptions.Visible = False
        lblSerialNumber.Visible = False
        lblCustomDescription.Visible = False
    End Sub

    ''' <summary>
    ''' Enlarges the form to 944x695, places the group boxes inside pnlOptions at fixed pixel spots
    ''' and shows the panel. It reads DGauge.Type and DGauge.USBSerialNumber, so GetSettings must
    ''' have filled DGauge first, as the ReadAndDisplay page does.
    ''' </summary>
    Private Sub ExpandMe()

        Me.Width = 944
        Me.Height = 695
        CenterToScreen()
        With pnlOptions
            .Top = 126
            .Left = 4
            .Width = 930
            .Height = 471
        End With

        With gbBacklight
            .Left = 9
            .Top = 3
            .Width = 334
            .Height = 171
        End With

        With gbAnalogOutputOptions
            .Left = 9
            .Top = 180
            .Width = 911
            .Height = 144
        End With

        With gbCalibrate
            .Left = 12
            .Top = 131
            .Width = 622
            .Height = 210
        End With

        With gbSensorOptions
            .Left = 349
            .Top = 3
            .Width = 118
            .Height = 171
        End With

        ' MODBUS types get 0.375 and PROC types get 0.382. Any other type leaves the sentence with
        ' no number.
        Dim lblInterval As New Label
        lblInterval.AutoSize = False
        lblInterval.Text = "With external power, interval is always "
        Select Case DGauge.Type
            Case GaugeTypes.MODBUS_ADC
                lblInterval.Text = lblInterval.Text & "0.375"
            Case GaugeTypes.MODBUS_RTD
                lblInterval.Text = lblInterval.Text & "0.375"
            Case GaugeTypes.MODBUS_ADC_WIRELESS
                lblInterval.Text = lblInterval.Text & "0.375"
            Case GaugeTypes.MODBUS_RTD_WIRELESS
                lblInterval.Text = lblInterval.Text & "0.375"
            Case GaugeTypes.PROC
                lblInterval.Text = lblInterval.Text & "0.382"
            Case GaugeTypes.PROC_WIRELESS
                lblInterval.Text = lblInterval.Text & "0.382"
        End Select
        lblInterval.Width = 115
        lblInterval.Height = 40
        ' The label of an earlier call is let go, so one stays however often this runs.
        lblInterval.Name = "lblInterval"
        If Me.gbSensorOptions.Controls.ContainsKey(lblInterval.Name) Then Me.gbSensorOptions.Controls(lblInterval.Name).Dispose()
        Me.gbSensorOptions.Controls.Add(lblInterval)
        lblInterval.Top = 59

        ' Position alpha options next to data interval label:
        gbAlpha.Top = 100
        gbAlpha.Height = 68
        RadioButton385.Top = 18
        RadioButton392.Top = 41

        With gbRFSettings
            .Left = 473
            .Top = 3
            .Width = 447
            .Height = 171
        End With

        With lblSerialNumber
            .Text = "Serial Number: " & DGauge.USBSerialNumber
            .Left = 4
            .Top = 110
        End With

        gbDisplayOptions.Top = 330
        GroupBox9.Top = 330
        GroupBox8.Top = 330

        pnlOptions.Visible = True

        ' Only PROC and PROC_WIRELESS gauges show the serial number and the DB labels.
        If (DGauge.Type = GaugeTypes.PROC) Or (DGauge.Type = GaugeTypes.PROC_WIRELESS) Then
            lblSerialNumber.Visible = True
            lblDBExplanationText.Visible = True
            lblDBEqualText.Visible = True
            lblDB.Visible = True
        Else
            lblSerialNumber.Visible = False
            lblDBExplanationText.Visible = False
            lblDBEqualText.Visible = False
            lblDB.Visible = False
        End If

        Return

    End Sub

    ''' <summary>
    ''' A 60-pixel band under the title, used for wait messages and above the options panel. Width
    ''' is the client width minus 4-pixel margins on both sides, so a client width of 584 gives 576.
    ''' </summary>
    Private Sub ShortDescription()

        lblDescription.Height = 60
        lblDescription.Top = 68
        lblDescription.Left = 4
        lblDescription.Width = Me.ClientSize.Width - (lblDescription.Left * 2)

    End Sub
    ''' <summary>
    ''' Same band at 260 pixels high, for pages that show only text.
    ''' </summary>
    Private Sub TallDescription()

        lblDescription.Height = 260
        lblDescription.Top = 68
        lblDescription.Left = 4
        lblDescription.Width = Me.ClientSize.Width - (lblDescription.Left * 2)

    End Sub

#End Region

#Region "Functions and Subs for Moving Through the Wizard"

    ''' <summary>
    ''' Rebuilds USBSerialPorts from scratch through WMI, so it reflects the devices present at the
    ''' time of the call.
    ''' </summary>
    Private Sub GetUSBSerialPorts()
        Dim DeviceID As String
        Dim PnPQuery As String
        USBSerialPorts.Clear()
        Dim searcher As New ManagementObjectSearcher( _
            "Select * from Win32_USBControllerDevice")
        Dim collection As ManagementObjectCollection = searcher.Get()
        For Each device As ManagementObject In collection
            Dim Dependent As String
            ' Dependent is an object path ending in DeviceID="...". The quotes are removed and
            ' everything after the first "=" is kept as the ID.
            Dependent = device("Dependent").ToString.Replace("""", "")
            DeviceID = Dependent.Substring(Dependent.IndexOf("=") + 1)
            ' Single quotes are escaped so the ID stays inside the WQL string literal.
            PnPQuery = "Select * From Win32_PnPEntity Where DeviceID = '" & DeviceID.Replace("'", "\'") & "'"
            ' Only devices on the FTDI bus are looked up.
            If DeviceID.Contains("FTDIBUS") Then
                Dim searcher2 As New ManagementObjectSearcher(PnPQuery)

                Dim collection2 As ManagementObjectCollection = searcher2.Get
                For Each device2 As ManagementObject In collection2

                    Dim name As String = device2("Name")
                    ' A name like "USB Serial Port (COM5)" becomes "COM5)" and then "COM5". With
                    ' no "(" present, IndexOf gives -1, so the whole name is kept, minus any
                    ' trailing ")".
                    name = name.ToString.Substring(name.IndexOf("(") + 1)
                    name = name.TrimEnd(")"c)
                    USBSerialPorts.Add(name)
                Next
            End If
        Next
    End Sub

    ''' <summary>
    ''' Sets ForwardStep so that ShowMainStep runs the link and send actions on arrival.
    ''' </summary>
    Private Sub btnNext_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnNext.Click
        ForwardStep = True
        ' While InCalDialog is set, Next moves only through the calibration sub-steps and leaves
        ' MainStep alone.
        If InCalDialog Then
            Select Case CalStep
                Case CalSteps.Start
                    ' Skip, one-point, two-point and restore map to 0 to 3. If more than one is
                    ' checked, the last If wins.
                    If rbSkipCal.Checked Then CalMode = 0
                    If rbOneCal.Checked Then CalMode = 1
                    If rbTwoCal.Checked Then CalMode = 2
                    If rbRestoreCal.Checked Then CalMode = 3
                Case 1
                    ' Invariant culture keeps the point as the decimal separator, so 12.5 is
                    ' stored as "12.5" under any locale.
                    If CalMode = 1 Then DGauge.CalOffset = updnHighPoint.Value.ToString(Globalization.CultureInfo.InvariantCulture)
                    If CalMode = 2 Then RefreshCalLabels()
            End Select
            CalStep = CalStep + 1
            Call ShowCalStep(CalStep)
        ElseIf MainStep = MainSteps.Finish Then
            ' On the last page Next is labelled Finish and closes the form.
            Close()
        Else
            MainStep = MainStep + 1
            Call ShowMainStep(MainStep)
        End If
    End Sub

    ''' <summary>
    ''' Clearing ForwardStep stops EstablishLink from re-running on the way back. StatusOK then
    ''' stays False, so that page shows the failure text with Next disabled.
    ''' </summary>
    Private Sub btnBack_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnBack.Click
        ForwardStep = False
        MainStep = MainStep - 1
        Call ShowMainStep(MainStep)
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
        Close()
    End Sub

    ''' <summary>
    ''' DisplayStep only grows, so the number counts titles shown. ReadAndDisplay calls this twice,
    ''' and a page revisited through Back gets a higher number.
    ''' </summary>
    Private Sub ShowStepTitle(ByVal Title As String)
        DisplayStep = DisplayStep + 1
        lblTitle.Text = "Step " & DisplayStep.ToString & ".  " & Title
    End Sub

    ''' <summary>
    ''' Sets the title, description and buttons for each page. Welcome, Connect and Verify leave
    ''' early, while EstablishLink, ReadAndDisplay and Finish talk to the gauge and show the
    ''' outcome.
    ''' </summary>
    Private Sub ShowMainStep(ByRef iStep As MainSteps)

        Dim StatusOK As Boolean

        Select Case (iStep)

            Case MainSteps.Welcome

                Call TallDescription()
                lblDescription.TextAlign = ContentAlignment.TopCenter
                lblTitle.Text = "Welcome to the Contoso Digital Gauge Configuration Wizard"
                lblDescription.Text = "This configuration wizard allows you to setup and configure your digital gauge."
                ' First page, so Back is disabled.
                btnBack.Enabled = False
                btnNext.Enabled = True

                Exit Sub

            Case MainSteps.Connect

                ShowStepTitle("Connect the Digital Gauge")
                Call TallDescription()
                lblDescription.TextAlign = ContentAlignment.TopLeft
                lblDescription.Text = "Place the ON/OFF swith to the ON position, and connect the USB cable to the digital gauge and the PC."
                btnBack.Enabled = True
                btnNext.Enabled = True

                Exit Sub

            Case MainSteps.Verify

                ' The port list is rebuilt only when this page is reached through Back. Going
                ' forward, the list from load is kept.
                If Not ForwardStep Then
                    Call GetUSBSerialPorts()
                End If
                ShowStepTitle("Verify Connections")
                Call TallDescription()
                lblDescription.TextAlign = ContentAlignment.TopLeft
                lblDescription.Text = "The display on the Digital Gauge should show" & vbCrLf & "'- - - -'" & vbCrLf & "'CONF'" & vbCrLf & vbCrLf & _
                    "If the gauge does not show that it has entered the configuration mode, check connections and the power ON/OFF switch."
                btnBack.Enabled = True
                btnNext.Enabled = True

                Exit Sub

            Case MainSteps.EstablishLink

                ' Move on to next page:
                ShrinkMe()
                ' Ports are rescanned just before linking.
                Call GetUSBSerialPorts()
                pnlOptions.Visible = False

                ' Disable movement buttons during this step:
                btnBack.Enabled = False
                btnNext.Enabled = False

                ' Set up display and refresh:
                ShowStepTitle("Establish a link")
                Call ShortDescription()
                lblDescription.TextAlign = ContentAlignment.TopCenter
                lblDescription.Text = "Please wait while the Configuration Wizard establishes a link to the gauge."
                ' Refresh paints the wait message before EstablishLink blocks the UI thread.
                Me.Refresh()
                If ForwardStep Then
                    StatusOK = EstablishLink()
                End If

                ' Enable back button after connection has been established:
                btnBack.Enabled = True

                ' Show result of link:
                Call TallDescription()
                lblDescription.TextAlign = ContentAlignment.TopLeft
                If StatusOK Then
                    btnNext.Enabled = True
                    lblDescription.Text = "Link to gauge successfully established." & vbCrLf & vbCrLf & "Found:  "
                    lblDescription.Text = lblDescription.Text & DGauge.Name & ", " & DGauge.Usage
                    If (DGauge.Type = GaugeTypes.PROC) Or (DGauge.Type = GaugeTypes.PROC_WIRELESS) Then
                        lblDescription.Text = lblDescription.Text & vbCrLf & vbCrLf & "Serial Number:  " & DGauge.USBSerialNumber
                    End If
                    lblDescription.Text = lblDescription.Text & vbCrLf & vbCrLf & "Firmware Version:  " & DGauge.Firmware
                    lblDescription.Text = lblDescription.Text & vbCrLf & vbCrLf & "Click Next to continue."
                    ' Blocks the UI thread for half a second after the success text is set.
                    System.Threading.Thread.Sleep(500)
                Else
                    btnNext.Enabled = False
                    lblDescription.Text = "Unable to establish a link with the gauge.  Check cable connections, then click the Back, or Cancel button."
                    Exit Sub
                End If

            Case MainSteps.ReadAndDisplay

                'Move on to next step
                ShowStepTitle("Read Settings")
                Call ShortDescription()
                lblDescription.TextAlign = ContentAlignment.TopCenter
                lblDescription.Text = "Please wait while the Configuration Wizard reads settings from the gauge."
                If GetSettings() Then
                    ' Mod 2 gives 0 or 1 for non-negative ProcessUnits, so 3 gives 1 and 4 gives
                    ' 0.
                    CalUnitNum = DGauge.ProcessUnits Mod 2
                    Call ExpandMe()
                    Call ShortDescription()
                    lblDescription.TextAlign = ContentAlignment.TopLeft
                    btnNext.Enabled = True
                    lblSerialNumber.Visible = False
                    ' Common controls load for every type, RTD controls only for RTD types, and RF
                    ' controls only for wireless types. ADC and PROC add nothing in the first
                    ' Select.
                    LoadCommonControls()
                    Select Case DGauge.Type
                        Case GaugeTypes.MODBUS_ADC, GaugeTypes.MODBUS_ADC_WIRELESS
                        Case GaugeTypes.MODBUS_RTD, GaugeTypes.MODBUS_RTD_WIRELESS
                            LoadRTDControls()
                        Case GaugeTypes.PROC, GaugeTypes.PROC_WIRELESS
                    End Select
                    Select Case DGauge.Type
                        Case GaugeTypes.MODBUS_ADC_WIRELESS, GaugeTypes.MODBUS_RTD_WIRELESS, GaugeTypes.PROC_WIRELESS
                            LoadRFControls()
                    End Select

                    btnNext.Text = "Next >"
                    btnBack.Enabled = True
                    btnNext.Enabled = True
                    btnCancel.Enabled = True

                    ShowStepTitle("Choose Options")
                    ' The wording follows the type: sensor options are left out for PROC gauges,
                    ' and only wireless types get the address note.
                    Select Case DGauge.Type
                        Case GaugeTypes.MODBUS_ADC_WIRELESS, GaugeTypes.MODBUS_RTD_WIRELESS
                            lblDescription.Text = "Choose backlight, sensor, wireless, analog output, and front panel options for this " & DGauge.Usage & ".  NOTE: Each end device must have a unique address or the system will malfunction.  Addresses can be any number between 1 and 65533."
                        Case GaugeTypes.PROC_WIRELESS
                            lblDescription.Text = "Choose backlight, wireless, analog output, and front panel options for this " & DGauge.Usage & ".  NOTE: Each end device must have a unique address or the system will malfunction.  Addresses can be any number between 1 and 65533."
                        Case GaugeTypes.MODBUS_ADC, GaugeTypes.MODBUS_RTD
                            lblDescription.Text = "Choose backlight, sensor, analog output, and front panel options for this " & DGauge.Usage & "."
                        Case GaugeTypes.PROC
                            lblDescription.Text = "Choose backlight, analog output, and front panel options for this " & DGauge.Usage & "."
                    End Select
                    lblContinue.Text = "Click Next to continue."

                Else
                    btnNext.Enabled = False
                    lblDescription.Text = "Unable to read settings from the gauge.  Check cable connections, then press the Back button."
                    Exit Sub
                End If

            Case MainSteps.Calibration

                ShrinkMe()

                'Start calibration process.
                CalMode = CalModes.Undefined
                ' Resets the calibration mode and sub-step and sets InCalDialog, so btnNext_Click
                ' now routes to the calibration branch.
                CalStep = CalSteps.Start
                InCalDialog = True
                Call ShowCalStep(CalSteps.Start)

            Case MainSteps.Finish

                ' The Finish page hides the calibration and RF boxes that earlier pages left
                ' visible.
                gbCalibrate.Visible = False

                ShrinkMe()
                lblDescription.Visible = True
                gbRFSettings.Visible = False
                btnBack.Enabled = False
                ShowStepTitle("Send settings to Digital Gauge")

                'show new height
                Call ShortDescription()
                lblDescription.TextAlign = ContentAlignment.TopCenter
                lblDescription.Text = "Please wait while the " & DGauge.Name & " is updated."
                ' SendSettings runs only on forward arrival. Otherwise StatusOK stays False and
                ' the failure text shows.
                If ForwardStep Then
                    StatusOK = SendSettings()
                End If

                btnBack.Enabled = True
                btnNext.Text = "Finish"
                Call TallDescription()
                lblDescription.TextAlign = ContentAlignment.TopLeft
                ' On success Back and Cancel are disabled, so the only way out is Finish, which
                ' closes the form through btnNext_Click.
                If StatusOK Then
                    btnBack.Enabled = False
                    btnNext.Enabled = True
                    btnCancel.Enabled = False
                    lblContinue.Text = "Click Finish to end."
                    lblDescription.Text = "The " & DGauge.Name & " was successfully configured.  Disconnect the USB Cable from the " & DGauge.Usage & ", then click Finish to end."
                Else
                    btnNext.Enabled = False
                    lblDescription.Text = "Unable configure end device.  Check cable connections, then press the Back button."
                    Exit Sub
                End If

        End Select

    End Sub

#End Region

End Class
