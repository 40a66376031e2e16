Imports System.Globalization

Public Class CalibrationTests

    ''' <summary>On to the calibration choice, Steps from where the run is, choosing Method there.</summary>
    Private Shared Sub Choose(ByVal Run As Wizard, ByVal Method As RadioButton, Optional ByVal Steps As Integer = 5)
        ' Five Next clicks lead from the welcome screen to Step 6; the alpha test passes 1 because
        ' its own four clicks already reached Step 5.
        Run.Next(Steps)
        Assert.Equal("Step 6.  Calibration Options", Run.Title)
        ' The choice is made before the second Next, which opens the step that choice leads to:
        ' skip, one point, two point or restore.
        Run.Do(Sub() Method.Checked = True)
        Run.Next()
    End Sub

    <Fact>
    Public Sub SkipSendsNoCalibrationAndGoesOnToFinish()
        Using Gauge As New StandIn("DTGRTD100"), Run As New Wizard()
            Choose(Run, Run.Form.rbSkipCal)
            Assert.StartsWith("You have chosen to not perform any calibration.", Run.Description)
            Run.Next()
            Assert.Contains("was successfully configured", Run.Description)
            Assert.False(Gauge.Printed("<- TPC") Or Gauge.Printed("<- RDC"))
        End Using
    End Sub

    <Theory>
    <InlineData("DTGRTD100", "UP 0", "1.5")>
    <InlineData("DPG4091", "UP 4,ADB 0.5", "21.756")>
    Public Sub SinglePointOffsetReachesTheGaugeInItsRangeUnits(ByVal Model As String, ByVal Settings As String, ByVal Sent As String)
        Using Gauge As New StandIn(Model)
            ' In bar, the pressure gauge's deadband is 0.5 bar, within its range of 6.9 bar.
            For Each Setting As String In Settings.Split(","c)
                Gauge.Ask(Setting)
            Next
            Using Run As New Wizard()
                Choose(Run, Run.Form.rbOneCal)
                ' The one point screen uses the high point control and its label for the single
                ' offset.
                Assert.Equal("Offset Value:", Run.Read(Function() Run.Form.lblCalPointHighL.Text))
                Run.Do(Sub() Run.Form.updnHighPoint.Value = 1.5D)
                Run.Next()
                Assert.Contains("was successfully configured", Run.Description)
                Run.Click(Run.Form.btnNext)
                ' After success Next reads Finish, and clicking it ends the run.
                Assert.True(Run.Ended())
            End Using
            ' 1.5 bar is 21.756 PSI, the range's units.
            Assert.Equal(Decimal.Parse(Sent, CultureInfo.InvariantCulture), Gauge.Held("SPC")(0))
        End Using
    End Sub

    ''' <summary>
    ''' RTDT selects the probe's ohms table, so the same 100 °C is labelled differently for types 0
    ''' and 1, and 13 °C falls between table rows.
    ''' </summary>
    <Theory>
    <InlineData("0", 100, "°C  (138.50 Ohms)")>
    <InlineData("1", 100, "°C  (139.20 Ohms)")>
    <InlineData("0", 13, "°C  (105.07 Ohms)")>
    Public Sub TwoPointOnAnRtdShowsTheProbeResistanceAndCalibrates(ByVal RtdType As String, ByVal High As Decimal, ByVal HighLabel As String)
        Using Gauge As New StandIn("DTGRTD100")
            Gauge.Ask("RTDT " & RtdType)
            Using Run As New Wizard()
                Choose(Run, Run.Form.rbTwoCal)
                Assert.Equal("Step 7.  Two Point Calibration", Run.Title)
                ' 13 °C is 55.4 °F, between the table's points for 50 and 60 °F.
                Run.Do(Sub() Run.Form.updnHighPoint.Value = High)
                Run.Next()
                ' The low point stays at 0 and reads 100.00 Ohms in either table; only the high
                ' label follows the type and the value.
                Assert.Equal({"°C  (100.00 Ohms)", HighLabel}, Run.Read(Function() {Run.Form.lblUnitLCPL.Text, Run.Form.lblUnitHCPL.Text}))
                Assert.StartsWith("Expose RTD Probe to 0", Run.Description)
                ' Two more Next clicks pass the low and high exposure screens, each sending its
                ' point.
                Run.Next(2)
                Assert.Contains("was successfully configured", Run.Description)
            End Using
            Dim Exchange As String = String.Join("|", Gauge.Output.SkipWhile(Function(Line) Line <> "<- TPC").Take(6))
            Assert.Matches("^<- TPC\|-> [^|]*:\|<- 0[.0]*\|-> [^|]*:\|<- " & High & "[.0]*\|-> CALIBRATED$", Exchange)
        End Using
    End Sub

    <Fact>
    Public Sub AlphaChosenOnTheOptionsScreenPicksTheOhmsTableAndReachesTheGauge()
        Using Gauge As New StandIn("DTGRTD100")
            Using Run As New Wizard()
                Run.Next(4)
                Run.Do(Sub() Run.Form.RadioButton392.Checked = True)
                Choose(Run, Run.Form.rbTwoCal, 1)
                Run.Next()
                Assert.Equal({"°C  (100.00 Ohms)", "°C  (139.20 Ohms)"}, Run.Read(Function() {Run.Form.lblUnitLCPL.Text, Run.Form.lblUnitHCPL.Text}))
                Run.Next(2)
                Assert.Contains("was successfully configured", Run.Description)
            End Using
            Assert.Equal(1D, Gauge.Held("RTDT")(0))
        End Using
    End Sub

    <Fact>
    Public Sub TwoPointOnAPressureGaugeSendsThePointsInRangeUnits()
        Using Gauge As New StandIn("DPG4091")
            Gauge.Ask("UP 4")
            Gauge.Ask("ADB 0.5")
            Using Run As New Wizard()
                Choose(Run, Run.Form.rbTwoCal)
                Run.Next()
                ' The low point of 0 is asked for in bar, the units set by UP 4.
                Assert.StartsWith("Apply 0", Run.Description)
                Run.Next(2)
                Assert.Contains("was successfully configured", Run.Description)
            End Using
            ' 100 bar is 1450.4 PSI.
            Assert.True(Gauge.Printed("<- 1450.4"))
            Assert.True(Gauge.Printed("-> CALIBRATED"))
        End Using
    End Sub

    <Fact>
    Public Sub RestoreAsksTheGaugeToRestoreItsFactoryCalibration()
        Using Gauge As New StandIn("DTGRTD100")
            Gauge.Ask("SPC 2.5")
            Using Run As New Wizard()
                Choose(Run, Run.Form.rbRestoreCal)
                Assert.StartsWith("Factory default calibration has been restored.", Run.Description)
                ' RDC is sent as soon as restore is chosen, before any further Next.
                Assert.True(Gauge.Printed("<- RDC"))
                Run.Next()
                Assert.Contains("was successfully configured", Run.Description)
            End Using
            Assert.Equal(0D, Gauge.Held("SPC")(0))
        End Using
    End Sub

End Class
