<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class StartTests

    <Fact>
    Public Sub TheWindowOpensOnTheWelcomeStepWithVersionAndCopyright()
        ' With no command line the program starts as a plain launch would, on its own thread, and
        ' Dispose closes the window when the block ends.
        Using Run As New Wizard()
            ' Read reads the control on the program's thread.
            Assert.True(Run.Read(Function() Run.Form.Visible))
            Assert.Equal("Welcome to the Contoso Digital Gauge Configuration Wizard", Run.Title)
            Assert.Equal("This configuration wizard allows you to setup and configure your digital gauge.", Run.Description)
            Assert.True(Run.Read(Function() Run.Form.btnNext.Enabled))
            Assert.False(Run.Read(Function() Run.Form.btnBack.Enabled))
            Assert.Equal("Version 1.00.00.0000" & vbCrLf & "Copyright © Contoso 2026", Run.Read(Function() Run.Form.lblVersion.Text))
        End Using
    End Sub

End Class
