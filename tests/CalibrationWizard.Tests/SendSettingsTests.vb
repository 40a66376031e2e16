Imports System.Globalization
Imports System.Reflection

Public Class SendSettingsTests

    <Fact>
    Public Sub FinishSendsEachChangedOptionAndTheGaugeHoldsItInItsOwnUnits()
        Using Gauge As New StandIn("DTGRTD100W")
            Using Run As New Wizard()
                Run.Next(4)
                Dim Form As CalibrationWizardForm = Run.Form
                Run.Do(Sub()
                           Form.rb100Percent.Checked = True
                           Form.rbEpOn.Checked = True
                           Form.rbBp30Sec.Checked = True
                           Form.chkKeypadDisable.Checked = True
                           Form.chkBargraphDisable.Checked = True
                           Form.chkShowDecimalPoint.Checked = False
                           Form.rbDAlarmLatch.Checked = True
                           Form.cboAnalogAlarmMode.SelectedIndex = 2
                           Form.updnAASPHigh.Value = 50
                           Form.AnalogSetpointLowNumeric.Value = 10
                           Form.updnAADBand.Value = 5
                           Form.rbV1.Checked = True
                           Form.SensorLowNumeric.Value = 10
                           Form.SensorHighNumeric.Value = 200
                           Form.cboUnits.SelectedIndex = 1
                           Form.RadioButton392.Checked = True
                           Form.cboInterval.SelectedItem = "30"
                           Form.updnChannel.Value = 20
                           Form.updnPanId.Value = 300
                           Form.updnSrcAddress.Value = 7
                           Form.updnDestAddress.Value = 9
                           Form.chkDisableRF.Checked = True
                           ' As a user's choice in the list does.
                           Form.cboSampleRate.SelectedIndex = 3
                           ' A SelectedIndex set in code does not raise SelectionChangeCommitted,
                           ' so the protected OnSelectionChangeCommitted is called by reflection.
                           GetType(ComboBox).GetMethod("OnSelectionChangeCommitted", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Form.cboSampleRate, {EventArgs.Empty})
                       End Sub)
                Run.Next(3)
                Assert.Equal("The DTG-RTD-100-W was successfully configured.  Disconnect the USB Cable from the Wireless Digital Temperature Gauge, then click Finish to end.", Run.Description)
                ' On the last screen Next reads Finish and Back is off.
                Assert.Equal({"Finish", "True", "False"}, Run.Read(Function() {Form.btnNext.Text, CStr(Form.btnNext.Enabled), CStr(Form.btnBack.Enabled)}))
                Run.Click(Form.btnNext)
                Assert.True(Run.Ended())
            End Using
            ' Ask with a name alone returns the held value: KP 0 and BG 0 match the disable boxes
            ' checked, UP 1 is the °F chosen, sample rate index 3 arrives as 16, and RF 0 matches
            ' the disable box.
            Assert.Equal({"4", "3", "2", "0", "0", "0", "2", "2", "1", "1", "16", "1", "30", "0"},
                         {"BLI", "BLE", "BLM", "KP", "BG", "DR", "ADM", "AMOD", "OM", "UP", "SR", "RTDT", "INT", "RF"}.Select(AddressOf Gauge.Ask).ToArray())
            ' The values are taken in the °F chosen, the gauge's own units.
            Assert.Equal({50D, 10D, 5D, 10D, 200D}, Gauge.Held("ASH", "ASL", "ADB", "SL", "SH"))
            ' The modem values go out in hex, as 20 → 14 and 300 → 12C, and ATCN follows them;
            ' they are checked in the printed log.
            For Each Sent As String In {"<- ATMY 7", "<- ATCH 14", "<- ATID 12C", "<- ATDL 9", "<- ATCN"}
                Assert.True(Gauge.Printed(Sent), Sent)
            Next
        End Using
    End Sub

    ''' <summary>
    ''' Units 0, 2 and 3 show the held 212 °F as 100, 373.15 and 671.67, the Celsius, kelvin and
    ''' Rankine values; the deadband of 1.8 °F is 1 in a Celsius or kelvin degree but stays 1.8 in
    ''' Rankine, whose degree is the same size.
    ''' </summary>
    <Theory>
    <InlineData("0", 100, 0, 1, "")>
    <InlineData("2", 373.15, 273.15, 1, "")>
    <InlineData("3", 671.67, 491.67, 1.8, "de-DE")>
    Public Sub TemperatureAlarmsAreShownInTheGaugesUnitsAndSentBackInFahrenheit(ByVal Units As String, ByVal High As Decimal, ByVal Low As Decimal, ByVal Deadband As Decimal, ByVal Culture As String)
        Using Gauge As New StandIn("DTGTC1")
            Gauge.Ask("UP " & Units)
            ' SPC 0.5 is set so the end can show the offset sent back unchanged.
            Gauge.Ask("SPC 0.5")
            ' The program runs with the PC's regional settings; de-DE uses a decimal comma.
            CultureInfo.DefaultThreadCurrentCulture = New CultureInfo(Culture)
            Try
                Using Run As New Wizard()
                    Run.Next(4)
                    Assert.Equal({High, Low, Deadband}, Run.Read(Function() {Run.Form.updnAASPHigh.Value, Run.Form.AnalogSetpointLowNumeric.Value, Run.Form.updnAADBand.Value}))
                    Run.Next(3)
                    Assert.Contains("was successfully configured", Run.Description)
                End Using
            Finally
                ' Nothing returns new threads to the system culture, so later tests do not run
                ' under de-DE.
                CultureInfo.DefaultThreadCurrentCulture = Nothing
            End Try
            ' Whatever the units shown, the alarms reach the gauge in °F again.
            Assert.Equal({212D, 32D, 1.8D, 0.5D}, Gauge.Held("ASH", "ASL", "ADB", "SPC"))
        End Using
    End Sub

    <Fact>
    Public Sub OldPressureFirmwareGetsSetpointsAndScaleBackInRangeUnits()
        ' Firmware 110407 has the setpoints and scale held in the range's units, PSI, and the
        ' wizard shows them in the bar chosen by UP 4.
        Using Gauge As New StandIn("DPG4091", "110407")
            Gauge.Ask("UP 4")
            Using Run As New Wizard()
                Run.Next(4)
                ' The gauge holds 80, 20 and 100 PSI; shown in bar to two places.
                Assert.Equal({5.52D, 1.38D, 6.89D}, Run.Read(Function() {Run.Form.updnAASPHigh.Value, Run.Form.AnalogSetpointLowNumeric.Value, Run.Form.SensorHighNumeric.Value}))
                Run.Next(3)
                Assert.Contains("was successfully configured", Run.Description)
            End Using
            ' Bar to two places loses precision, for example 5.52 bar × 14.504 ≈ 80.06 PSI, so the
            ' values sent are compared rounded to whole PSI; the deadband of 10 comes back too.
            Dim Sent() As Decimal = Gauge.Held("ASH", "ASL", "SH", "ADB")
            Assert.Equal({80D, 20D, 100D, 10D}, Sent.Select(Function(Value) Math.Round(Value)).ToArray())
        End Using
    End Sub

    <Fact>
    Public Sub ACommaDecimalPcReadsAndSendsTheGaugesFractionsAsTheyAre()
        Using Gauge As New StandIn("DPG4091", "110407")
            For Each Setting As String In {"ASH 80.5", "ADB 0.5", "CU 1", "CF 2.5"}
                Gauge.Ask(Setting)
            Next
            CultureInfo.DefaultThreadCurrentCulture = New CultureInfo("de-DE")
            Try
                Using Run As New Wizard()
                    Run.Next(4)
                    ' The deadband of 0.5 custom units is 0.2 PSI, 0.2 % of the range.
                    Assert.Equal({80.5D, 0.2D}, Run.Read(Function() {Run.Form.updnAASPHigh.Value, Run.Form.updnAADBand.Value}))
                    Run.Do(Sub()
                               Run.Form.updnCustomFactor.Focus()
                               Run.Form.updnCustomFactor.Value = 5.5D
                           End Sub)
                    Assert.Equal("1.1", Run.Read(Function() Run.Form.lblDB.Text))
                    Run.Next(3)
                    Assert.Contains("was successfully configured", Run.Description)
                End Using
            Finally
                CultureInfo.DefaultThreadCurrentCulture = Nothing
            End Try
            Assert.Equal({177.1D, 1.1D, 5.5D}, Gauge.Held("ASH", "ADB", "CF"))
        End Using
    End Sub

    <Fact>
    Public Sub APressureDeadbandSentIsReadBackAsItsShareOfTheRange()
        Using Gauge As New StandIn("DPG4091")
            Using Run As New Wizard()
                Run.Next(4)
                ' On a 100 PSI range 0.5 PSI is also 0.5 %, so the value sent and the share read
                ' back agree.
                Run.Do(Sub() Run.Form.updnAADBand.Value = 0.5D)
                Run.Next(3)
                Assert.Contains("was successfully configured", Run.Description)
            End Using
            Assert.Equal({0.5D}, Gauge.Held("ADB"))
            ' Read again: 0.5 PSI of the 100 PSI range is 0.5 %.
            Using Run As New Wizard()
                Run.Next(4)
                Assert.Equal({"0.5", "0.5"}, Run.Read(Function() {CStr(Run.Form.updnAADBand.Value), Run.Form.lblDB.Text}))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub AGaugeThatStoppedAnsweringLeavesTheFinishStepWithBackEnabled()
        Using Gauge As New StandIn("DTGTC1"), Run As New Wizard()
            Run.Next(6)
            Gauge.StopGauge()
            Run.Next()
            Assert.StartsWith("Unable configure end device.", Run.Description)
            ' Back stays enabled and Next stays off, so the run can only go back.
            Assert.Equal({True, False}, Run.Read(Function() {Run.Form.btnBack.Enabled, Run.Form.btnNext.Enabled}))
            Assert.StartsWith("End device failed to respond to", Run.Messages.Single())
        End Using
    End Sub

End Class
