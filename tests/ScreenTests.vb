Imports TALMEBEX.LoginController.Interface.Services

''' <summary>Jobs 1 to 4 and 11: load, open, the lists, Get Data, status and messages in the shell.</summary>
Public Class ScreenTests

    <Fact>
    Public Sub OpeningTheScreenShowsItInTheWorkspaceWithSaveAndTheSystemMessage()
        Using driver As New ShellDriver()
            Dim view = driver.OpenScreen()
            Assert.NotNull(view)
            Assert.True(view.Visible)
            Assert.Contains(driver.Shell.Toolbar.Items.Cast(Of ToolStripItem)(), Function(i) i.Text = "&Save")
            Assert.Equal(1, driver.Shell.SystemMessageStrip.Items.Count)
            Assert.Equal("Ready", driver.Shell.Status.Text)
            Dim login = driver.Service(Of ILoginService)().GetUserApplicationSetting()
            Assert.Equal(login.LAID, view.cboLocalAgency.SelectedValue)
            Assert.Equal(login.ClinicID, view.cboFilterByClinic.SelectedValue)
        End Using
    End Sub

End Class
