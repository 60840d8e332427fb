Imports TALMEBEX.Infrastructure.Interface.Services
Imports TALMEBEX.IntrastateDualParticipation.Interface.BusinessEntities
Imports TALMEBEX.LoginController.Interface.Services
Imports TALMEBEX.Services.Operations.BusinessObjects

''' <summary>Jobs 1 to 4 and 11: load, open, the lists, Get Data, status and messages in the shell.</summary>
Public Class ScreenTests

    <Fact>
    Public Sub LoadingTheModuleRegistersBothTranslatorsWithTheLoginsSession()
        Using driver As New ShellDriver()
            Dim translator = driver.Service(Of IEntityTranslatorService)()
            ' Translates an empty dataset to the screen type and back. The returned SessionID must
            ' match the login service's session, which shows the module registered both
            ' translators with that session.
            Dim screen = translator.Translate(Of cDualParticipationDatasetEntity)(New DualParticipationDatasetEntity())
            Assert.Equal(driver.Service(Of ILoginService)().GetSessionID(), translator.Translate(Of DualParticipationDatasetEntity)(screen).SessionID)
        End Using
    End Sub

    <Fact>
    Public Sub OpeningTheScreenShowsItInTheWorkspaceWithSaveAndTheSystemMessage()
        Using driver As New ShellDriver()
            Dim view = driver.OpenScreen()
            Assert.True(view.Visible)
            ' Opening the screen is expected to show the view, add the Save button with its access
            ' key, add the system message, set the status to "Ready", and preselect the user's
            ' agency and clinic.
            Assert.Equal("&Save", driver.Shell.Toolbar.Items("Save").Text)
            Assert.Equal("System maintenance is planned for Saturday 8 PM.", driver.Shell.SystemMessageStrip.Items(0).Text)
            Assert.Equal("Ready", driver.Shell.Status.Text)
            Dim login = driver.Service(Of ILoginService)().GetUserApplicationSetting()
            Assert.Equal(login.LAID, view.cboLocalAgency.SelectedValue)
            Assert.Equal(login.ClinicID, view.cboFilterByClinic.SelectedValue)
        End Using
    End Sub

    <Fact>
    Public Sub ChoosingAnotherAgencyReloadsItsClinics()
        Using driver As New ShellDriver(ShellDriver.Levels("Organization", "Organization"))
            Dim view = driver.OpenScreen()
            Assert.Equal({"01 - North County Agency", "02 - South Bay Agency"}, ShellDriver.Texts(view.cboLocalAgency))
            ' Committing the second agency is expected to reload the clinic list, which then
            ' starts with a blank item.
            ShellDriver.Choose(view.cboLocalAgency, 1)
            Assert.Equal({"", "201 - Harbor Clinic", "202 - Mesa Verde Clinic"}, ShellDriver.Texts(view.cboFilterByClinic))
        End Using
    End Sub

    <Theory>
    <InlineData("Self", "Subordinate", "01 - North County Agency", "101 - Riverside Clinic|102 - Hillcrest Clinic|103 - Oak Valley Clinic")>
    <InlineData("Subordinate", "Subordinate", "|01 - North County Agency", "|101 - Riverside Clinic|102 - Hillcrest Clinic|103 - Oak Valley Clinic")>
    <InlineData("Organization", "Self", "01 - North County Agency|02 - South Bay Agency", "101 - Riverside Clinic|102 - Hillcrest Clinic|103 - Oak Valley Clinic")>
    <InlineData("None", "Self", "01 - North County Agency", "101 - Riverside Clinic")>
    <InlineData("None", "Subordinate", "01 - North County Agency", "|101 - Riverside Clinic|102 - Hillcrest Clinic")>
    <InlineData("None", "Organization", "01 - North County Agency", "|101 - Riverside Clinic|102 - Hillcrest Clinic|103 - Oak Valley Clinic")>
    <InlineData("None", "None", "", "")>
    Public Sub AgenciesAndClinicsFollowTheViewAndUpdateLevels(ByVal view As String, ByVal update As String, ByVal agencies As String, ByVal clinics As String)
        Using driver As New ShellDriver(ShellDriver.Levels(view, update))
            Dim screen = driver.OpenScreen()
            ' String.Join over an empty array gives an empty string, which is how the None/None
            ' row matches.
            Assert.Equal(agencies, String.Join("|", ShellDriver.Texts(screen.cboLocalAgency)))
            Assert.Equal(clinics, String.Join("|", ShellDriver.Texts(screen.cboFilterByClinic)))
        End Using
    End Sub

    <Fact>
    Public Sub GetDataShowsTheUnresolvedOrRecentlyResolvedRowsOfTheFilter()
        Using driver As New ShellDriver()
            driver.OpenScreen()
            Dim grid = driver.GetData()
            ' The default unresolved filter for the user's agency and clinic is expected to give
            ' three rows in this order.
            Assert.Equal({"SMITH, JANE", "LEE, SOPHIA", "DAVIS, OLIVIA"}, grid.Rows.Cast(Of DataGridViewRow)().Select(Function(r) r.Cells(0).Value))
            Dim row = driver.Presenter.Data.cFilteredDualParticipationList(0)
            Assert.Equal({"101", "Active", "Active", "NGUYEN, THOMAS"}, {row.Clinic1, row.ParticipantStatus1, row.ParticipantStatus2, row.UpdateBy})
            Assert.Empty(driver.Messages)

            ' Resolved for agency 01 and clinic 101: the one resolved within the 30-day window, not the one of 45 days ago.
            driver.GetData(resolved:=True)
            Assert.Equal({"ROBINSON, AVA"}, grid.Rows.Cast(Of DataGridViewRow)().Select(Function(r) r.Cells(0).Value))
        End Using
    End Sub

    <Fact>
    Public Sub StatusTextAndMessagesReachTheShell()
        ' Removes every record, so Get Data finds nothing.
        Using driver As New ShellDriver(Sub(data) data.Root.<DualParticipations>.Single().RemoveNodes())
            driver.OpenScreen()
            Dim statuses As New List(Of String)
            ' Records each status text as it is set. Distinct then drops repeats, so only the
            ' order of first appearance is checked.
            AddHandler driver.Shell.Status.TextChanged, Sub() statuses.Add(driver.Shell.Status.Text)
            driver.GetData()
            Assert.Equal({"Loading dual participant data ....", "Getting Unresolved Dual Participation...", "Ready"}, statuses.Distinct())
            ' An empty result is expected in the shell's message list rather than in a box.
            Assert.Equal({"No dual participation records were found."}, driver.Messages)
        End Using
    End Sub

End Class
