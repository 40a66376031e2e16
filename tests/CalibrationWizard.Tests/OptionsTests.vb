Imports System.Reflection
Imports CalibrationWizard.My

Public Class OptionsTests

    <Fact>
    Public Sub OutputModeScaleAndDeadbandUpdateTheTransferFunctionCalculatorAndDeadband()
        Using Gauge As New StandIn("DPG4091"), Run As New Wizard()
            Run.Next(4)
            Dim Form As CalibrationWizardForm = Run.Form
            ' 4-20 mA over the gauge's scale of 0 to 100.
            Assert.Equal({"4 mA =", "PSI G = 6.25 × mA – 25.00", "mA = 0.16 × PSI G + 4.00"}, Run.Read(Function() {Form.lblSLL.Text, Form.lblVMA2Unit.Text, Form.lblUnit2VMA.Text}))
            ' With the line PSI = 6.25 × mA − 25, 12 mA gives 6.25 × 12 − 25 = 50.0 PSI.
            Run.Do(Sub() Form.txtVMA2Unit.Text = "12")
            Assert.Equal("mA =       50.0 PSI G", Run.Read(Function() Form.lblVMA2UnitResult.Text))
            ' An empty entry is put back as 0, which the line turns into 6.25 × 0 − 25 = −25.0.
            Run.Do(Sub() Form.txtVMA2Unit.Text = "")
            Assert.Equal({"0", "mA =      -25.0 PSI G"}, Run.Read(Function() {Form.txtVMA2Unit.Text, Form.lblVMA2UnitResult.Text}))
            Run.Do(AddressOf Form.rbV2.PerformClick)
            ' With rbV2 the output is in volts; a scale of 0 to 200 at 20 per volt spans 10 V.
            Run.Do(Sub() Form.SensorHighNumeric.Value = 200)
            Assert.Equal({"2", "0 V =", "PSI G = 20.00 × V + 0.00"}, Run.Read(Function() {Form.DGauge.OutputMode, Form.lblSLL.Text, Form.lblVMA2Unit.Text}))
            ' The deadband is a share of the range high, 100 PSI.
            Assert.Equal("10", Run.Read(Function() Form.lblDB.Text))
            ' The deadband stays 10 after the scale went to 200, because its share is of the range
            ' and not of the scale; a new value shows at once in both the label and DGauge.
            Run.Do(Sub() Form.updnAADBand.Value = 25)
            Assert.Equal({"25", "25"}, Run.Read(Function() {Form.lblDB.Text, Form.DGauge.AlarmDeadband}))
        End Using
    End Sub

    <Fact>
    Public Sub CustomUnitsConvertScaleAndAlarmsWhenTheUserAgreesAndFollowTheFactor()
        Using Gauge As New StandIn("DPG4091"), Run As New Wizard()
            Run.Next(4)
            Dim Form As CalibrationWizardForm = Run.Form
            Dim Values As Func(Of Decimal()) = Function() {Form.SensorLowNumeric.Value, Form.SensorHighNumeric.Value, Form.AnalogSetpointLowNumeric.Value, Form.updnAASPHigh.Value}
            ' Answer is set before the box is checked so the conversion question is answered Yes
            ' and the values are converted.
            Run.Answer = DialogResult.Yes
            Run.Do(Sub() Form.chkCustom.Checked = True)
            Assert.Equal({"Convert output scaling and alarm values from PSI to custom units?"}, Run.Messages)
            ' Custom units are the sensor's PSI times the factor the gauge holds, 6.895.
            Assert.Equal({0D, 689.5D, 137.9D, 551.6D}, Run.Read(Values))
            ' Focus comes first, as when a user edits the box; a new factor rescales from PSI, so
            ' 100 × 13.8 = 1380, 80 × 13.8 = 1104 and the 10 PSI deadband shows as 138.
            Run.Do(Sub()
                       Form.updnCustomFactor.Focus()
                       Form.updnCustomFactor.Value = 13.8D
                   End Sub)
            Assert.Equal({0D, 1380D, 276D, 1104D}, Run.Read(Values))
            Assert.Equal("138", Run.Read(Function() Form.lblDB.Text))
            ' Fewer decimal places show the factor rounded, but leave it and the values as they are.
            Run.Do(Sub() Form.updnDecPlaces.Value = 0)
            Assert.Equal({0D, 1380D, 276D, 1104D, 13.8D}, Run.Read(Function() Values().Concat({Form.updnCustomFactor.Value}).ToArray()))
            ' Back to the setting's default, which the runs after this one start from.
            Run.Do(Sub() Form.updnDecPlaces.Value = 2)
            ' Answer is still Yes, so unchecking converts back to the PSI figures the gauge held.
            Run.Do(Sub() Form.chkCustom.Checked = False)
            Assert.Equal("Convert output scaling and alarm values from custom units to PSI?", Run.Messages.Last())
            Assert.Equal({0D, 100D, 20D, 80D}, Run.Read(Values))
        End Using
    End Sub

    <Fact>
    Public Sub UnitsChosenLabelTheValuesAndReachTheCalibrationStep()
        Using Gauge As New StandIn("DTGTC1"), Run As New Wizard()
            Run.Next(4)
            Dim Form As CalibrationWizardForm = Run.Form
            Dim Labels As Func(Of String()) = Function() {Form.lblSLUnits.Text, Form.lblSHUnits.Text, Form.lblDBUnits.Text, Form.lblHAUnits.Text, Form.lblLAUnits.Text, Form.lblVMA2Unit.Text}
            ' The thermocouple gauge shows °C throughout, and the transfer line takes the same
            ' symbol with the 0 to 100 scale's 6.25 and −25.
            Assert.Equal({"°C", "°C", "°C", "°C", "°C", "°C = 6.25 × mA – 25.00"}, Run.Read(Labels))
            ' Index 1 is °F, and every unit label follows it.
            Run.Do(Sub() Form.cboUnits.SelectedIndex = 1)
            Assert.Equal({"°F", "°F", "°F", "°F", "°F", "°F = 6.25 × mA – 25.00"}, Run.Read(Labels))
            Run.Next()
            Run.Do(Sub() Form.rbOneCal.Checked = True)
            Run.Next()
            ' The one point screen after Step 6 keeps the units chosen on Step 5.
            Assert.Equal("°F", Run.Read(Function() Form.lblUnitHCPL.Text))
        End Using
    End Sub

    <Fact>
    Public Sub CustomUnitsConvertFromTheUnitsChosen()
        Using Gauge As New StandIn("DPG4091"), Run As New Wizard()
            Run.Next(4)
            ' Index 4 is bar in the pressure list, so the question names bar rather than PSI.
            Run.Do(Sub() Run.Form.cboUnits.SelectedIndex = 4)
            Run.Answer = DialogResult.No
            Run.Do(Sub() Run.Form.chkCustom.Checked = True)
            Assert.Equal({"Convert output scaling and alarm values from bar to custom units?"}, Run.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub DecimalPlacesChosenAreThereAtTheNextStart()
        ' My.Settings joins its save to the first My.Application that uses it, once a process, as the
        ' program's one start does; this run is that start here.
        GetType(MySettings).GetField("addedHandler", BindingFlags.NonPublic Or BindingFlags.Static).SetValue(Nothing, False)
        ' Three decimal place settings are changed and the run is cancelled; the second Wizard in
        ' this test reads them back.
        Using Gauge As New StandIn("DTGTC1"), Run As New Wizard()
            Run.Next(4)
            Run.Do(Sub()
                       Run.Form.updnDecPlacesAlarm.Value = 3
                       Run.Form.updnDecPlaces.Value = 1
                       Run.Form.updnDecPlacesXfer.Value = 5
                   End Sub)
            Run.Click(Run.Form.btnCancel)
            Assert.True(Run.Ended())
        End Using
        ' A new start reads the settings that the last run saved.
        MySettings.Default.Reload()
        Try
            Using Run As New Wizard()
                Assert.Equal({3D, 1D, 5D}, Run.Read(Function() {Run.Form.updnDecPlacesAlarm.Value, Run.Form.updnDecPlaces.Value, Run.Form.updnDecPlacesXfer.Value}))
            End Using
        Finally
            ' Reset puts the settings back to their defaults, inside Finally so that a failed
            ' check still lets later runs start from two places.
            MySettings.Default.Reset()
        End Try
    End Sub

End Class
