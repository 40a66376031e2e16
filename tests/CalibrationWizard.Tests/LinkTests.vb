Public Class LinkTests

    <Theory>
    <InlineData("DPG4091", "DPG-409, Digital Pressure Gauge")>
    <InlineData("DTGTC1W", "DTG-TC-K-W, Wireless Digital Temperature Gauge")>
    Public Sub EstablishLinkFindsTheGaugeAndIdentifiesItsModel(ByVal Model As String, ByVal Found As String)
        Using Gauge As New StandIn(Model), Run As New Wizard()
            Run.Next(3)
            Dim Text As String = Run.Description
            Assert.StartsWith("Link to gauge successfully established.", Text)
            Assert.Contains("Found:  " & Found, Text)
            Assert.Contains("Firmware Version:  120101", Text)
            ' Only pressure gauges name the serial number of the USB link.
            Assert.Equal(Model.StartsWith("DPG"), Text.Contains("Serial Number:  " & StandIn.SerialNumber))
            Assert.True(Run.Read(Function() Run.Form.btnNext.Enabled))
            ' Back from a found gauge returns to the verify screen.
            Run.Click(Run.Form.btnBack)
            Assert.Equal("Step 4.  Verify Connections", Run.Title)
        End Using
    End Sub

    <Fact>
    Public Sub EstablishLinkFailsWithNoGaugeAndSkipsPortsNamedOnTheCommandLine()
        Using Run As New Wizard()
            Run.Next(3)
            Assert.StartsWith("Unable to establish a link with the gauge.", Run.Description)
            Assert.False(Run.Read(Function() Run.Form.btnNext.Enabled))
            ' Messages holds the single message the failed search showed.
            Assert.Equal({"Unable to establish a link with the end device."}, Run.Messages)
        End Using
        Using Gauge As New StandIn("DPG4091"), Run As New Wizard(Gauge.Port)
            Run.Next(3)
            Assert.StartsWith("Unable to establish a link with the gauge.", Run.Description)
            Assert.False(Gauge.Printed("enq"))
        End Using
    End Sub

End Class
