''' <summary>
''' Moves through the first screens with no gauge attached, checking each title on Next and Back,
''' that Back is enabled from Step 1 but not on the welcome screen, and that Cancel ends the run.
''' </summary>
Public Class NavigationTests

    <Fact>
    Public Sub NextAndBackMoveThroughWelcomeConnectAndVerifyAndCancelCloses()
        Using Run As New Wizard()
            Run.Next()
            Assert.Equal("Step 1.  Connect the Digital Gauge", Run.Title)
            Assert.True(Run.Read(Function() Run.Form.btnBack.Enabled))
            Run.Next()
            Assert.Equal("Step 2.  Verify Connections", Run.Title)
            Assert.Contains("'CONF'", Run.Description)
            Run.Click(Run.Form.btnBack)
            Assert.Equal("Step 3.  Connect the Digital Gauge", Run.Title)
            Run.Click(Run.Form.btnBack)
            Assert.Equal("Welcome to the Contoso Digital Gauge Configuration Wizard", Run.Title)
            Assert.False(Run.Read(Function() Run.Form.btnBack.Enabled))
            Run.Click(Run.Form.btnCancel)
            Assert.True(Run.Ended())
        End Using
    End Sub

End Class
