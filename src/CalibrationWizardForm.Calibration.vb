' Drives a step-by-step calibration wizard for a gauge and fills the form's settings controls from
' the string fields of the shared DGauge object. ShowCalStep is called with a step index. Step 0
' offers the methods and step 1 sets up the chosen CalMode. Steps 2 to 4 walk through two-point
' calibration, each opening the serial port, sending one command and closing the port again.
' Single-point and factory-restore modes pass through steps 2 and later by clicking Next
' themselves. RefreshCalLabels fills the cached low and high values that steps 3 and 4 send. The
' Load routines map one-character codes to control states and set guard flags while they assign
' values.
Option Explicit On
Partial Public Class CalibrationWizardForm
    Inherits System.Windows.Forms.Form

#Region "private members"
    ''' <summary>
    ''' Resets panel layout and updown ranges on every call, then branches on iStep. Later steps
    ''' read state left by earlier ones: CalUnits and the static Quantity come from step 0, and the
    ''' CalLo/CalHi caches come from RefreshCalLabels. The steps must therefore be shown in order 0,
    ''' 1, 2, 3, 4.
    ''' </summary>
    Private Sub ShowCalStep(ByRef iStep As Integer)
        ' Passed to the factory-restore command in step 1 and shown to the user when that command
        ' returns False, so the user sees this text if the command leaves it unchanged.
        Dim sCalrsp As String = "End device settings were read successfully."
        ' Static locals keep their value between calls on this form. Quantity is set only in
        ' step 0 and read in step 1, so step 1 relies on step 0 having run first.
        Static Quantity As String = ""
        Static SensorName As String = ""
        ' Target unit index for the pressure conversions in steps 3 and 4, so values are sent in
        ' the units of the gauge's range rather than its display units.
        Dim RangeUnits As Integer = RangeToUnits(DGauge.Range)
        ' The panel gets a fixed position and size on each call, whatever the designer layout was.
        With pnlCalPoints
            .Left = 100
            .Top = 43
            .Width = 400
            .Height = 86
        End With
        updnHighPoint.Width = 100
        updnLowPoint.Width = 100
        lblUnitHCPL.Left = updnHighPoint.Right
        lblUnitLCPL.Left = updnLowPoint.Right
        ' The limits are widened before any Value is assigned, because a NumericUpDown throws
        ' ArgumentOutOfRangeException when Value falls outside Minimum and Maximum, and the
        ' default range is 0 to 100.
        updnHighPoint.Maximum = 999999
        updnHighPoint.Minimum = -999999
        updnLowPoint.Maximum = 999999
        updnLowPoint.Minimum = -999999
        ' Pressure gauges edit to three decimals in steps of 0.001; every other type uses one
        ' decimal in steps of 0.1, so a temperature shows as, for example, 25.0.
        Select Case DGauge.Type
            Case GaugeTypes.PROC, GaugeTypes.PROC_WIRELESS
                updnHighPoint.DecimalPlaces = 3
                updnLowPoint.DecimalPlaces = 3
                updnHighPoint.Increment = CDec(0.001)
                updnLowPoint.Increment = CDec(0.001)
            Case Else
                updnHighPoint.Increment = CDec(0.1)
                updnHighPoint.DecimalPlaces = 1
                updnLowPoint.Increment = CDec(0.1)
                updnLowPoint.DecimalPlaces = 1
        End Select
        ' SensorName only feeds the group box title in step 1. For pressure types the final
        ' assignment leaves "Pressure", so the title reads "Two Point Pressure Calibration".
        Select Case DGauge.Type
            Case GaugeTypes.MODBUS_RTD, GaugeTypes.MODBUS_RTD_WIRELESS
                SensorName = "RTD Probe"
            Case GaugeTypes.MODBUS_ADC, GaugeTypes.MODBUS_ADC_WIRELESS
                SensorName = "Thermocouple Probe"
            Case GaugeTypes.PROC, GaugeTypes.PROC_WIRELESS
                If DGauge.CustomEnable = "0" Then
                    SensorName = DPGUnits(CInt(DGauge.ProcessUnits))
                Else
                    SensorName = DGauge.CustomText
                End If
                SensorName = "Pressure"
        End Select
        Select Case iStep
            Case CalSteps.Start 'Select calibration method
                ShowStepTitle("Calibration Options")
                ShortDescription()
                lblDescription.TextAlign = System.Drawing.ContentAlignment.TopLeft
                lblDescription.Text = "Select a calibration method, or select 'Skip Calibration' if you do not want to perform a single point calibration, two point calibration, or restore factory calibration."

                btnBack.Enabled = False
                btnNext.Enabled = True
                ' Centres the group box with equal margins: a client width of 600 and a Left of 12
                ' give a width of 600 - 24 = 576.
                gbCalibrate.Width = Me.ClientSize.Width - ((gbCalibrate.Left * 2))
                pnlCalChoice.Visible = True
                gbCalibrate.Visible = True
                Select Case DGauge.Type
                    ' Temperature types show degC and degK both as °C, and every other unit as °F.
                    ' The same text goes to CalUnits, which later labels and descriptions reuse.
                    Case GaugeTypes.MODBUS_ADC, GaugeTypes.MODBUS_RTD_WIRELESS, GaugeTypes.MODBUS_RTD, GaugeTypes.MODBUS_ADC_WIRELESS
                        Select Case DGauge.ProcessUnits
                            Case DeviceProcessUnits.degC, DeviceProcessUnits.degK
                                CalUnits = "°C"
                                lblUnitHCPL.Text = "°C"
                                lblUnitLCPL.Text = "°C"
                            Case Else
                                CalUnits = "°F"
                                lblUnitHCPL.Text = "°F"
                                lblUnitLCPL.Text = "°F"
                        End Select
                        Quantity = "temperature"
                    Case GaugeTypes.PROC, GaugeTypes.PROC_WIRELESS
                        ' A custom unit text takes priority when CustomEnable is "1"; otherwise
                        ' the unit name is looked up by the numeric ProcessUnits code.
                        If DGauge.CustomEnable = "1" Then
                            CalUnits = DGauge.CustomText
                        Else
                            CalUnits = DPGUnits(CInt(DGauge.ProcessUnits))
                        End If
                        Quantity = "pressure"
                End Select
                ' Both unit labels are set from CalUnits after the type switch. For a type
                ' matching neither case, they show whatever CalUnits held from an earlier call.
                lblUnitHCPL.Text = CalUnits
                lblUnitLCPL.Text = CalUnits
            Case 1 'Single point or two point calibration
                ' CalMode is only read here. Modes 0 to 3 mean none, single point, two point and
                ' factory restore, as the case comments state.
                Select Case CalMode
                    Case 0  ' no calibration
                        gbCalibrate.Visible = False
                        lblDescription.Text = "You have chosen to not perform any calibration.  Click Next to continue."
                        InCalDialog = False
                    Case 1  ' Single point calibration
                        ShowStepTitle("Single Point (Offset) Calibration")

                        gbCalibrate.Text = "Single Point " & SensorName & " Calibration"
                        lblDescription.Text = "Choose or enter the value corresponding to the " & _
                                              Quantity & " in " & CalUnits & " by which you would like to raise or lower the " & Quantity & " reading."

                        lblCalPointHighL.Text = "Offset Value:"
                        lblCalPointLowL.Visible = False
                        updnLowPoint.Visible = False
                        lblUnitLCPL.Visible = False
                        ' The stored offset is kept with a decimal point and must lie within ±999999.
                        updnHighPoint.Value = Convert.ToDecimal(DGauge.CalOffset, Globalization.CultureInfo.InvariantCulture)
                        updnHighPoint.Enabled = True

                        pnlCalChoice.Visible = False
                        pnlCalPoints.Visible = True
                    Case 2  ' Two point calibration
                        ' Caches the low and high values from the updowns' current contents and
                        ' rewrites both unit labels, including ohm figures for temperature types.
                        ' Steps 3 and 4 send the cached values, not the updowns.
                        Call RefreshCalLabels()
                        ShowStepTitle("Two Point Calibration")

                        gbCalibrate.Text = "Two Point " & SensorName & " Calibration"
                        lblDescription.Text = "Choose or enter upper and lower calibration points in " & CalUnits & " that you would like to use for this calibration."

                        pnlCalChoice.Visible = False
                        pnlCalPoints.Visible = True
                        updnLowPoint.Enabled = True
                        updnHighPoint.Enabled = True

                        ' Two-point defaults are the sensor scale limits that LoadCommonControls
                        ' parsed from ScaleLow and ScaleHigh.
                        updnLowPoint.Value = SensorLowNumeric.Value
                        updnHighPoint.Value = SensorHighNumeric.Value
                    Case 3  ' restore factory default calibration
                        gbCalibrate.Visible = False
                        ShowStepTitle("Restore Factory Default Calibration")
                        ' The stored offset is reset to "0.0" before the command is sent, whatever
                        ' the outcome of the restore.
                        DGauge.CalOffset = "0.0"
                        ' The port is held open only around the single command, which is the same
                        ' pattern every device exchange in this method follows.
                        _serialPort.Open()
                        Dim bRestored As Boolean = PSoC_command_set("RDC", "", sCalrsp)
                        _serialPort.Close()
                        If bRestored Then
                            lblDescription.Text = "Factory default calibration has been restored." & vbCrLf & vbCrLf & "Click Next to continue."
                        Else
                            lblDescription.Text = sCalrsp & vbCrLf & vbCrLf & "Click Next to continue."
                        End If
                End Select
                ' Back stays disabled after any mode choice, so the user cannot return to the
                ' method selection from this point.
                btnBack.Enabled = False
                btnNext.Enabled = True
            Case 2 ' Two Point Calibration
                ' This is the first of two steps.  If single point calibration was chosen
                ' this step is skipped.  This step gives the user short
                ' instructions for performing the calibration at the low point.
                Select Case CalMode
                    ' Single-point and restore modes have no low-point step. Next is enabled first
                    ' because PerformClick raises Click only on an enabled, visible button, and
                    ' Exit Sub stops the rest of this method from running.
                    Case 1
                        InCalDialog = False
                        btnNext.Enabled = True
                        btnNext.PerformClick()
                        Exit Sub
                    Case 2
                        ShowStepTitle("Two Point Calibration (Low Point)")

                        Select Case DGauge.Type
                            Case GaugeTypes.MODBUS_RTD, GaugeTypes.MODBUS_RTD_WIRELESS
                                lblDescription.Text = "Expose RTD Probe to " & updnLowPoint.Value.ToString & " " & lblUnitLCPL.Text & ", allow temperature" & _
                                                  " to stabilize, then click Next to continue."
                            Case GaugeTypes.MODBUS_ADC, GaugeTypes.MODBUS_ADC_WIRELESS
                                lblDescription.Text = "Expose Thermocouple Probe to " & updnLowPoint.Value.ToString & " " & lblUnitLCPL.Text & ", allow temperature" & _
                                                  " to stabilize, then click Next to continue."
                            Case GaugeTypes.PROC, GaugeTypes.PROC_WIRELESS
                                lblDescription.Text = "Apply " & updnLowPoint.Value.ToString & " " & lblUnitLCPL.Text & " to the pressure sensor, then click" & _
                                                  " Next to continue."
                        End Select
                        ' Both points are locked once the low-point step starts, so the values
                        ' shown in the instructions match the cached values sent later.
                        updnLowPoint.Enabled = False
                        updnHighPoint.Enabled = False
                        btnBack.Enabled = False
                        btnNext.Enabled = True
                        _serialPort.Open()
                        ' Sends the text "TPC" and reads the reply until the ":" token, before the
                        ' user applies the low point.
                        Call PSoC_Cal_Command("TPC", ":")
                        _serialPort.Close()
                    Case 3
                        InCalDialog = False
                        btnNext.Enabled = True
                        btnNext.PerformClick()
                        Exit Sub
                End Select
            ' Sends the low point once the user confirms the sensor is at that value. For
            ' temperature, CalUnitNum 0 sends the Celsius cache and any other value sends the
            ' Fahrenheit cache. Pressure converts CalLoPSIG from ProcessUnits to RangeUnits.
            Case 3
                btnBack.Enabled = False
                btnNext.Enabled = False
                _serialPort.Open()
                ' The wait cursor covers the blocking reply read, so the user sees that the form
                ' is busy.
                Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
                Select Case DGauge.Type
                    Case GaugeTypes.MODBUS_ADC, GaugeTypes.MODBUS_RTD_WIRELESS, GaugeTypes.MODBUS_RTD, GaugeTypes.MODBUS_ADC_WIRELESS
                        If CalUnitNum = 0 Then
                            Call PSoC_Cal_Command(CalLoDegC.ToString(Globalization.CultureInfo.InvariantCulture), ":")
                        Else
                            Call PSoC_Cal_Command(CalLoDegF.ToString(Globalization.CultureInfo.InvariantCulture), ":")
                        End If
                    Case GaugeTypes.PROC, GaugeTypes.PROC_WIRELESS
                        ' The value passes through Single for the converter and back to Decimal,
                        ' and is formatted with the invariant culture. A low point of 10.5 in
                        ' range units is therefore sent as "10.5", with a point whatever the
                        ' locale.
                        Call PSoC_Cal_Command(CDec(DPG409UnitConvert.ConvertUnits(CSng(CalLoPSIG), CInt(DGauge.ProcessUnits), RangeUnits)).ToString(Globalization.CultureInfo.InvariantCulture), ":")
                End Select
                _serialPort.Close()
                Me.Cursor = System.Windows.Forms.Cursors.Default
                btnBack.Enabled = False
                btnNext.Enabled = True
                ' The same screen then prompts for the high point, so step 3 both finishes the low
                ' point and starts the high point.
                ShowStepTitle("Two Point Calibration (High Point)")

                Select Case DGauge.Type
                    Case GaugeTypes.MODBUS_RTD, GaugeTypes.MODBUS_RTD_WIRELESS
                        lblDescription.Text = "Expose RTD Probe to " & updnHighPoint.Value.ToString & " " & lblUnitHCPL.Text & ", allow temperature" & _
                                              " to stabilize, then click Next to continue."
                    Case GaugeTypes.MODBUS_ADC, GaugeTypes.MODBUS_ADC_WIRELESS
                        lblDescription.Text = "Expose Thermocouple Probe to " & updnHighPoint.Value.ToString & " " & lblUnitHCPL.Text & ", allow temperature" & _
                                              " to stabilize, then click Next to continue."
                    Case GaugeTypes.PROC, GaugeTypes.PROC_WIRELESS
                        lblDescription.Text = "Apply " & updnHighPoint.Value.ToString & " " & lblUnitHCPL.Text & " to the pressure sensor, then click" & _
                                              " Next to continue."
                End Select
            ' Sends the high point the same way as step 3 but waits for the "CALIBRATED" token. It
            ' then clears InCalDialog and advances by itself, so this step is never shown to the
            ' user.
            Case 4
                Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
                _serialPort.Open()
                Select Case DGauge.Type
                    Case GaugeTypes.MODBUS_RTD, GaugeTypes.MODBUS_RTD_WIRELESS, GaugeTypes.MODBUS_ADC, GaugeTypes.MODBUS_ADC_WIRELESS
                        If CalUnitNum = 0 Then
                            Call PSoC_Cal_Command(CalHiDegC.ToString(Globalization.CultureInfo.InvariantCulture), "CALIBRATED")
                        Else
                            Call PSoC_Cal_Command(CalHiDegF.ToString(Globalization.CultureInfo.InvariantCulture), "CALIBRATED")
                        End If
                    Case GaugeTypes.PROC, GaugeTypes.PROC_WIRELESS
                        Call PSoC_Cal_Command(CDec(DPG409UnitConvert.ConvertUnits(CSng(CalHiPSIG), CInt(DGauge.ProcessUnits), RangeUnits)).ToString(Globalization.CultureInfo.InvariantCulture), "CALIBRATED")
                End Select
                _serialPort.Close()
                Me.Cursor = System.Windows.Forms.Cursors.Default
                InCalDialog = False
                btnNext.Enabled = True
                btnNext.PerformClick()
                Exit Sub
        End Select
    End Sub
    ''' <summary>
    ''' Temperature types cache the points in both scales, since steps 3 and 4 pick Celsius or
    ''' Fahrenheit by CalUnitNum. Pressure types cache the raw values. The ohm figures come from the
    ''' Fahrenheit values and the table chosen by RTDType.
    ''' </summary>
    Private Sub RefreshCalLabels()
        Select Case DGauge.Type
            Case GaugeTypes.MODBUS_RTD, GaugeTypes.MODBUS_RTD_WIRELESS, GaugeTypes.MODBUS_ADC, GaugeTypes.MODBUS_ADC_WIRELESS
                Select Case DGauge.ProcessUnits
                    Case DeviceProcessUnits.degC, DeviceProcessUnits.degK
                        CalUnits = "°C"
                    Case Else
                        CalUnits = "°F"
                End Select
                If CalUnits = "°C" Then
                    CalLoDegC = updnLowPoint.Value
                    ' For example, 100 °C gives 100 * 1.8 + 32 = 212 °F.
                    CalLoDegF = (updnLowPoint.Value * CDec(1.8)) + 32
                    CalHiDegC = updnHighPoint.Value
                    CalHiDegF = (updnHighPoint.Value * CDec(1.8)) + 32
                Else
                    ' The subtraction stays Decimal, but the division by the Double 1.8 yields a
                    ' Double, which CDec converts back. For example, 212 °F gives (212 - 32) / 1.8
                    ' = 100 °C.
                    CalLoDegC = CDec(((updnLowPoint.Value) - 32) / 1.8)
                    CalLoDegF = updnLowPoint.Value
                    CalHiDegC = CDec(((updnHighPoint.Value) - 32) / 1.8)
                    CalHiDegF = updnHighPoint.Value
                End If
                ' Only "0" selects the 385 table and constants; any other code selects the 392
                ' set.
                If DGauge.RTDType = "0" Then
                    CalLoOhms = DegFToOhms(CalLoDegF, LookupTable385, EP_385, ZO_385)
                    CalHiOhms = DegFToOhms(CalHiDegF, LookupTable385, EP_385, ZO_385)
                Else
                    CalLoOhms = DegFToOhms(CalLoDegF, LookupTable392, EP_392, ZO_392)
                    CalHiOhms = DegFToOhms(CalHiDegF, LookupTable392, EP_392, ZO_392)
                End If
                ' The ohm value is appended with two decimals: 100.256 shows as "°C  (100.26
                ' Ohms)".
                lblUnitLCPL.Text = CalUnits & String.Format("  ({0:f2} Ohms)", CalLoOhms)
                lblUnitHCPL.Text = CalUnits & String.Format("  ({0:f2} Ohms)", CalHiOhms)
            Case GaugeTypes.PROC, GaugeTypes.PROC_WIRELESS
                If DGauge.CustomEnable = "0" Then
                    CalUnits = DPGUnits(CInt(DGauge.ProcessUnits))
                Else
                    CalUnits = DGauge.CustomText
                End If

                ' Pressure points are cached in display units; steps 3 and 4 do the unit
                ' conversion.
                CalLoPSIG = updnLowPoint.Value
                CalHiPSIG = updnHighPoint.Value
                lblUnitLCPL.Text = CalUnits
                lblUnitHCPL.Text = CalUnits
        End Select
    End Sub

    '
    ' PSoC_Cal_Command - Send a calibration command to the gauge's PSoC and read the response.
    '   Cmd    - Command to be sent to the gauge's PSoC.
    '   Token  - Token passed to the response reader.
    '
    Private Sub PSoC_Cal_Command(ByVal Cmd As String, ByVal Token As String)

        ' The command ends with a carriage return. The trimmed reply is not stored or returned, so
        ' callers cannot see what the device answered.
        _serialPort.Write(Cmd & vbCr)
        Call get_sp_response(5000, Token).Trim()
    End Sub

    ''' <summary>
    ''' Codes "2" and "3" check the same radio buttons as "0" and "1" but disable the group so the
    ''' choice cannot be changed. Any other code leaves the radio buttons and enabled state as they
    ''' were, yet the group is still made visible.
    ''' </summary>
    Private Sub LoadRTDControls()
        ' Check the radio button that matches the temperature sensor selected.
        Select Case DGauge.RTDType
            Case "0"
                Me.RadioButton385.Checked = True
            Case "1"
                Me.RadioButton392.Checked = True
            Case "2"
                Me.RadioButton385.Checked = True
                Me.gbAlpha.Enabled = False
            Case "3"
                Me.RadioButton392.Checked = True
                Me.gbAlpha.Enabled = False
        End Select
        Me.gbAlpha.Visible = True
    End Sub
    ''' <summary>
    ''' Each Select maps a stored one-character code to a control state. An unknown code leaves that
    ''' control unchanged. The method ends by rewriting DGauge.SampleRate, so it changes the gauge
    ''' object as well as the form.
    ''' </summary>
    Private Sub LoadCommonControls()
        ' Prevent spurious change events while loading the dialog.
        IsLoadingControls = True

        Dim dPeriod As Double

        ' Codes "1" to "4" select 25, 50, 75 and 100 percent backlight.
        Select Case DGauge.BacklightInt
            Case "1"
                Me.rb25Percent.Checked = True
            Case "2"
                Me.rb50Percent.Checked = True
            Case "3"
                Me.rb75Percent.Checked = True
            Case "4"
                Me.rb100Percent.Checked = True
        End Select

        Select Case DGauge.BackLtTimeEP
            Case "0"
                Me.rbEpOff.Checked = True
            Case "1"
                Me.rbEp60Sec.Checked = True
            Case "2"
                Me.rbEp300Sec.Checked = True
            Case "3"
                Me.rbEpOn.Checked = True
        End Select

        Select Case DGauge.BackLtTimeNoEP
            Case "0"
                Me.rbBpOff.Checked = True
            Case "1"
                Me.rbBp10Sec.Checked = True
            Case "2"
                Me.rbBp30Sec.Checked = True
        End Select

        Select Case DGauge.Type
            Case GaugeTypes.MODBUS_ADC, GaugeTypes.MODBUS_RTD, GaugeTypes.MODBUS_RTD_WIRELESS, GaugeTypes.MODBUS_ADC_WIRELESS

                Select Case DGauge.ShowDecimalPoint
                    Case "0"
                        chkShowDecimalPoint.Checked = False
                    Case "1"
                        chkShowDecimalPoint.Checked = True
                End Select
                chkShowDecimalPoint.Visible = True
                Me.lblDecPlacesLCDL.Visible = False
                updnDecPlacesLCD.Visible = False
                txtUnitCustom.Visible = False
                updnCustomFactor.Visible = False
                lblCustomConvFactorL.Visible = False
                chkCustom.Visible = False
            Case GaugeTypes.PROC, GaugeTypes.PROC_WIRELESS

                chkShowDecimalPoint.Visible = False
                lblDecPlacesLCDL.Visible = False
                updnDecPlacesLCD.Visible = False

                If DGauge.CustomEnable = "1" Then
                    txtUnitCustom.Visible = True
                    updnCustomFactor.Visible = True
                    lblCustomConvFactorL.Visible = True
                    cboUnits.Visible = False
                Else
                    txtUnitCustom.Visible = False
                    updnCustomFactor.Visible = False
                    lblCustomConvFactorL.Visible = False
                    cboUnits.Visible = True
                End If
                chkCustom.Visible = True
        End Select

        ' The checkbox shows the inverse of the stored flag: "0" checks Disable.
        Select Case DGauge.KeyPadUnLocked
            Case "0"
                chkKeypadDisable.Checked = True
            Case "1"
                chkKeypadDisable.Checked = False
        End Select

        ' The bar graph uses the same inversion: "0" checks Disable.
        Select Case DGauge.BarGraphVisible
            Case "0"
                chkBargraphDisable.Checked = True
            Case "1"
                chkBargraphDisable.Checked = False
        End Select

        Select Case DGauge.DisplayAlarmMode
            Case "0"
                rbDAlarmOff.Checked = True
            Case "1"
                rbDAlarmNormal.Checked = True
            Case "2"
                rbDAlarmLatch.Checked = True
        End Select

        Select Case DGauge.OutputMode
            Case "0"
                Me.rbMA.Checked = True
            Case "1"
                Me.rbV1.Checked = True
            Case "2"
                Me.rbV2.Checked = True
        End Select

        ' Both lists are cleared first, so loading the form again does not add the items twice.
        cboUnits.Items.Clear()
        cboAnalogAlarmMode.Items.Clear()
        Select Case DGauge.Type
            Case GaugeTypes.MODBUS_RTD, GaugeTypes.MODBUS_RTD_WIRELESS, GaugeTypes.MODBUS_ADC, GaugeTypes.MODBUS_ADC_WIRELESS
                For Units = 0 To DTGUnits.Length - 1
                    cboUnits.Items.Add(DTGUnits(Units))
                Next
                ' The stored code is used directly as the list position; a code outside the list
                ' throws ArgumentOutOfRangeException.
                cboUnits.SelectedIndex = CInt(Val(DGauge.ProcessUnits))
                cboAnalogAlarmMode.Items.Add("No Alarm(Disabled)")
                cboAnalogAlarmMode.Items.Add("Rising Temperature")
                cboAnalogAlarmMode.Items.Add("Falling Temperature")
                cboAnalogAlarmMode.Items.Add("Rising or Falling Temp")
                Me.gbSensorOptions.Visible = True
            Case GaugeTypes.PROC, GaugeTypes.PROC_WIRELESS
                For Units = 0 To DPGUnits.Length - 1
                    ' Each unit name gets the last character of Range. For example, a Range ending
                    ' in "G" makes every item read the unit name followed by " G".
                    cboUnits.Items.Add(DPGUnits(Units) & " " & DGauge.Range.Substring(DGauge.Range.Length - 1))
                Next
                If DGauge.CustomEnable = "0" Then
                    cboUnits.SelectedIndex = CInt(Val(DGauge.ProcessUnits))
                    ' FromUnits is set only when custom units are off; with custom units on, it
                    ' keeps its previous value.
                    FromUnits = CInt(Val(DGauge.ProcessUnits))
                Else
                    cboUnits.SelectedIndex = 0
                End If
                cboAnalogAlarmMode.Items.Add("No Alarm(Disabled)")
                cboAnalogAlarmMode.Items.Add("Rising Pressure")
                cboAnalogAlarmMode.Items.Add("Falling Pressure")
                cboAnalogAlarmMode.Items.Add("Rising or Falling Press")
                Me.gbSensorOptions.Visible = True
                ' Pressure Gauge, set Custom button info
                DontProcessCustom = True
                ' CBool converts the numeric strings "0" and "1" to False and True.
                chkCustom.Checked = CBool(DGauge.CustomEnable)
                txtUnitCustom.Text = DGauge.CustomText
                ' A factor that cannot be parsed, or that falls outside the control's range, falls
                ' back to 1 instead of stopping the load.
                Try
                    updnCustomFactor.Value = Convert.ToDecimal(DGauge.CustomFactor, Globalization.CultureInfo.InvariantCulture)
                Catch ex As Exception
                    updnCustomFactor.Value = 1
                End Try
                DontProcessCustom = False
        End Select
        ' Set alarm setpoints
        cboAnalogAlarmMode.SelectedIndex = CInt(Val(DGauge.AlarmMode))
        ' Val returns 0 for text that does not start with a number, so unreadable setpoints load
        ' as 0 rather than throwing.
        updnAASPHigh.Value = CDec(Val(DGauge.AlarmSPHigh))
        AnalogSetpointLowNumeric.Value = CDec(Val(DGauge.AlarmSPLow))

        ' Show the alarm deadband in display units.
        If DGauge.Type = GaugeTypes.PROC Or DGauge.Type = GaugeTypes.PROC_WIRELESS Then
            Dim dDeadband As Double
            dDeadband = Val(DGauge.AlarmDeadband)
            ' If the custom checkbox is set, convert to display units
            If CBool(DGauge.CustomEnable) Then
                ' Undoes the custom scaling: a stored deadband of 50 with a factor of 2 becomes
                ' 25.
                dDeadband = dDeadband / Val(DGauge.CustomFactor)
            End If


            dDeadband = DPG409UnitConvert.ConvertUnits(CSng(dDeadband), CInt(DGauge.ProcessUnits), RangeToUnits(DGauge.Range))
            ' The spinner is the deadband as a percentage of RangeHigh, as PerformDeadbandChange reads it.
            updnAADBand.Value = CDec(dDeadband / Val(DGauge.RangeHigh) * 100)
            DisplayDeadband(CSng(dDeadband))
        Else
            ' Temperature gauges show the stored deadband unchanged.
            updnAADBand.Value = CDec(Val(DGauge.AlarmDeadband))
        End If

        ' Determine the index for the sample rate based on the samples per second.
        cboSampleRate.SelectedIndex = SampleRateParamToComboIndex(DGauge.SampleRate)
        ' Get the acquisition sample period.
        dPeriod = Val(cboSampleRate.SelectedItem) * 8
        DGauge.SampleRate = CStr(CInt(dPeriod)) ' Converts 0.375 to 3.

        ' These limits later become the default points for two-point calibration.
        SensorLowNumeric.Value = Convert.ToDecimal(DGauge.ScaleLow, Globalization.CultureInfo.InvariantCulture)
        SensorHighNumeric.Value = Convert.ToDecimal(DGauge.ScaleHigh, Globalization.CultureInfo.InvariantCulture)
        UpdateStaticDecPlaces()
        ' Loading complete, turn back on change event processing.
        IsLoadingControls = False
    End Sub

    ''' <summary>
    ''' Each item's stored code is its value times 8, rounded by CInt. The keys in list order are 3,
    ''' 4, 8, 16, 24, 32, 40, 80, 120 and 240, so they never collide. A code that is not in the
    ''' dictionary falls back to key "4", which is index 1 ("0.5").
    ''' </summary>
    Private Function SampleRateParamToComboIndex(ByVal sampleParam As String) As Integer
        ' Based on current value of A to D sampling characteristic sampleParam, determine which item
        ' of the combobox cboSampleRate is currently selected, and returns that index.
        ' Use a dictionary to map the sample rate parameter to the combo box index.
        ' Allow the text strings of the combo box to determine the values stored in the
        ' dictionary.
        ' Since the combo box display and the dictionary mapping of the combo box are
        ' critical to the parameter setting, they should be defined in the same subroutine.

        Dim SampleRateList As New List(Of String)
        If DGauge.Type = GaugeTypes.PROC Or DGauge.Type = GaugeTypes.PROC_WIRELESS Then
            ' Pressure gauges list 0.382, and 0.382 * 8 = 3.056 rounds to 3, the same key that
            ' 0.375 gives for other types.
            SampleRateList.Add("0.382")
        Else
            SampleRateList.Add("0.375")
        End If
        SampleRateList.Add("0.5")
        SampleRateList.Add("1")
        SampleRateList.Add("2")
        SampleRateList.Add("3")
        SampleRateList.Add("4")
        SampleRateList.Add("5")
        SampleRateList.Add("10")
        SampleRateList.Add("15")
        SampleRateList.Add("30")
        cboSampleRate.Items.Clear()
        cboSampleRate.Items.AddRange(SampleRateList.ToArray)
        Dim SampleRateDict As New Dictionary(Of String, Integer)

        Dim Key As Integer
        ' IndexOf finds the right position only because every item string is different.
        For Each SampleRate In SampleRateList
            Key = CInt(Val(SampleRate) * 8)
            SampleRateDict.Add(Key.ToString, SampleRateList.IndexOf(SampleRate))
        Next

        If SampleRateDict.ContainsKey(sampleParam) Then
            SampleRateParamToComboIndex = SampleRateDict(sampleParam)
        Else
            SampleRateParamToComboIndex = SampleRateDict("4")
        End If

    End Function
    ''' <summary>
    ''' Every RF value is stored as hexadecimal text: "1A" loads as 26. Text that is not hexadecimal
    ''' makes Long.Parse throw FormatException.
    ''' </summary>
    Private Sub LoadRFControls()

        gbRFSettings.Text = "RF Network Settings"
        lblWarningL.Text = "These settings must match corresponding settings of the UWTC-REC Receiver."
        updnChannel.Value = CDec(Long.Parse(DGauge.RfXb24Channel, System.Globalization.NumberStyles.HexNumber))
        updnPanId.Value = CDec(Long.Parse(DGauge.RfXb24PanId, System.Globalization.NumberStyles.HexNumber))
        updnDestAddress.Value = CDec(Long.Parse(DGauge.RfDestAddress, System.Globalization.NumberStyles.HexNumber))
        updnSrcAddress.Value = CDec(Long.Parse(DGauge.RfSrcAddress, System.Globalization.NumberStyles.HexNumber))
        cboInterval.SelectedItem = DGauge.Interval

        ' Disable Network
        If DGauge.WirelessEnable = "0" Then
            chkDisableRF.Checked = True
        Else
            chkDisableRF.Checked = False
        End If
        gbRFSettings.Visible = True

    End Sub
#End Region


End Class
