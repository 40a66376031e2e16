Public Class ReadSettingsTests

    <Fact>
    Public Sub RtdGaugeShowsTheSettingsItHoldsWithAlarmsInCelsius()
        Using Gauge As New StandIn("DTGRTD100")
            For Each Setting As String In {"RTDT 1", "BLI 4", "BLE 3", "BLM 2", "KP 0", "BG 0", "DR 0", "ADM 2", "AMOD 3", "OM 1", "SR 16", "SL -50", "SH 150"}
                Assert.Equal("OK", Gauge.Ask(Setting))
            Next
            Using Run As New Wizard()
                Run.Next(4)
                Assert.Equal("Step 5.  Choose Options", Run.Title)
                Dim Form As CalibrationWizardForm = Run.Form
                Assert.Equal({True, True, True, True, True, True, True, False, True, True, True},
                             Run.Read(Function() {Form.gbAlpha.Visible, Form.RadioButton392.Checked, Form.rb100Percent.Checked, Form.rbEpOn.Checked,
                                                  Form.rbBp30Sec.Checked, Form.chkKeypadDisable.Checked, Form.chkBargraphDisable.Checked,
                                                  Form.chkShowDecimalPoint.Checked, Form.rbDAlarmLatch.Checked, Form.rbV1.Checked, Form.pnlOptions.Visible}))
                Assert.False(Run.Read(Function() Form.gbRFSettings.Visible))
                ' SR 16 from the gauge appears as 2 in the sample rate list.
                Assert.Equal({"°C", "Rising or Falling Temp", "2"}, Run.Read(Function() {CStr(Form.cboUnits.SelectedItem), CStr(Form.cboAnalogAlarmMode.SelectedItem), CStr(Form.cboSampleRate.SelectedItem)}))
                ' The gauge holds its alarms in °F: 212, 32 and a deadband of 1.8.
                Assert.Equal({100D, 0D, 1D, -50D, 150D}, Run.Read(Function() {Form.updnAASPHigh.Value, Form.AnalogSetpointLowNumeric.Value, Form.updnAADBand.Value, Form.SensorLowNumeric.Value, Form.SensorHighNumeric.Value}))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub WirelessThermocoupleGaugeShowsItsRfSettingsAndNoAlphaAndDefaultsRestoreTheDesignersValues()
        Using Gauge As New StandIn("DTGTC1W")
            Assert.Equal("OK", Gauge.Ask("RF 0"))
            Using Run As New Wizard()
                Run.Next(4)
                Dim Form As CalibrationWizardForm = Run.Form
                Assert.Equal({False, True, True}, Run.Read(Function() {Form.gbAlpha.Visible, Form.gbRFSettings.Visible, Form.chkDisableRF.Checked}))
                Assert.Equal("10", Run.Read(Function() CStr(Form.cboInterval.SelectedItem)))
                ' The modem holds channel F, PAN ID 1A2B, address 2 and destination 5, in hex.
                Assert.Equal({15D, 6699D, 2D, 5D}, Run.Read(Function() {Form.updnChannel.Value, Form.updnPanId.Value, Form.updnSrcAddress.Value, Form.updnDestAddress.Value}))
                ' The defaults button sets fixed values, not the modem's, and turns RF back on.
                Run.Click(Form.btnDefaultRF)
                Assert.Equal({12D, 16D, 1D, 0D}, Run.Read(Function() {Form.updnChannel.Value, Form.updnPanId.Value, Form.updnSrcAddress.Value, Form.updnDestAddress.Value}))
                Assert.False(Run.Read(Function() Form.chkDisableRF.Checked))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub PressureGaugeListsUnitsWithItsRangeSuffixAndShowsCustomUnits()
        Using Gauge As New StandIn("DPG4091")
            Assert.Equal("OK", Gauge.Ask("CU 1"))
            Using Run As New Wizard()
                Run.Next(4)
                Dim Form As CalibrationWizardForm = Run.Form
                ' Each unit takes the G of the range 0 to 100 PSIG.
                Assert.Equal({"PSI G", "in-H2O G", "in-Hg G", "hPa G", "bar G", "mb G"}, Run.Read(Function() Form.cboUnits.Items.Cast(Of String)().ToArray()))
                Assert.Equal({False, True, True, False}, Run.Read(Function() {Form.gbAlpha.Visible, Form.chkCustom.Checked, Form.txtUnitCustom.Visible, Form.cboUnits.Visible}))
                Assert.Equal({"kPa", "kPa"}, Run.Read(Function() {Form.txtUnitCustom.Text, Form.lblSHUnits.Text}))
                Assert.Equal(6.895D, Run.Read(Function() Form.updnCustomFactor.Value))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub ReadingFromAGaugeThatStoppedAnsweringShowsTheFailure()
        Using Gauge As New StandIn("DTGTC1"), Run As New Wizard()
            Run.Next(3)
            Gauge.StopGauge()
            Run.Next()
            Assert.StartsWith("Unable to read settings from the gauge.", Run.Description)
            Assert.False(Run.Read(Function() Run.Form.btnNext.Enabled))
            Assert.Equal({"End device failed to respond to TCTYPE."}, Run.Messages)
        End Using
    End Sub

End Class
