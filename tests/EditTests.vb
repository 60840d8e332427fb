Imports Microsoft.Practices.CompositeUI.EventBroker
Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.OperationProxyService.Services

''' <summary>Jobs 5 to 10 and 12: edit rights, edit and validate, Save, the unsaved-changes prompt, Print, Close, permissions.</summary>
Public Class EditTests

    ''' <summary>
    ''' Column indexes into the dual participation grid, passed to ShellDriver.Edit: the resolved
    ''' check box, the reason combo and the comment text box. They must follow the grid's column
    ''' order, or Edit writes to the wrong cell.
    ''' </summary>
    Private Const Resolved As Integer = 7
    Private Const Reason As Integer = 8
    Private Const Comment As Integer = 9
    ''' <summary>
    ''' These texts are compared exactly with the shell's message list and with the boxes that
    ''' MessageBoxAnswer catches, which it trims before keeping.
    ''' </summary>
    Private Const NoReason As String = "The dual participation of SMITH, JANE and SMITH, JANE A is marked resolved but has no reason."
    Private Const Unsaved As String = "You have unsaved changes. Do you want to save them?"

    ''' <summary>
    ''' A publisher on the global "CloseYourView" topic. Adding it to the root work item lets the
    ''' event broker connect it to the screen's subscriber, which can set Data to False to refuse
    ''' the close.
    ''' </summary>
    Public Class CloseYourViewPublisher
        <EventPublication("CloseYourView", PublicationScope.Global)>
        Public Event CloseYourView As EventHandler(Of EventArgs(Of Boolean))

        Public Function Send() As Boolean
            ' Data starts as True, so Send reports True when there is no subscriber or when every
            ' handler leaves the value alone. The result is whatever the handlers left in Data
            ' after RaiseEvent returns.
            Dim args As New EventArgs(Of Boolean)(True)
            RaiseEvent CloseYourView(Me, args)
            Return args.Data
        End Function
    End Class

    ''' <summary>
    ''' Counts what the service has stored, not what the grid shows. The tests expect 7 before any
    ''' save and 6 once one row has been resolved and saved.
    ''' </summary>
    Private Shared Function StoredUnresolved(ByVal driver As ShellDriver) As Integer
        Return driver.Service(Of IOperationProxyService)().GetDualParticipation(Now, Guid.Empty, Guid.Empty, 0).DualParticipationList.Count
    End Function

    <Fact>
    Public Sub RowsOutsideTheUsersUnitsAreReadOnlyAndPerson2CountsWhenPerson1DoesNot()
        Using driver As New ShellDriver()
            Dim view = driver.OpenScreen()
            ' Choose raises SelectionChangeCommitted, so the agency filter reacts as it would to a
            ' user's pick.
            ShellDriver.Choose(view.cboLocalAgency, 0)
            Dim grid = driver.GetData()
            Dim readOnlyRows As New List(Of String)
            ' Edit returns without writing when the entered row is read-only, so "seen" ends up
            ' only on rows the user could edit. The test expects two read-only rows and five rows
            ' that took the comment.
            For i As Integer = 0 To grid.Rows.Count - 1
                driver.Edit(i, Comment, "seen")
                If grid.Rows(i).ReadOnly Then readOnlyRows.Add(CStr(grid.Rows(i).Cells(0).Value))
            Next
            ' LEE and MARTINEZ have only person 2 in the user's agency.
            Assert.Equal({"WILLIAMS, NOAH", "CHEN, LUCAS"}, readOnlyRows)
            Assert.Equal(5, driver.Presenter.Data.cDualParticipationList.Where(Function(r) r.Comment = "seen").Count())
        End Using
    End Sub

    <Fact>
    Public Sub ResolvingWithoutAReasonShowsItsMessageUntilAnActiveReasonIsChosen()
        Using driver As New ShellDriver()
            driver.OpenScreen()
            Dim grid = driver.GetData()
            ' Checking resolved on a row without a reason is expected to post NoReason to the
            ' shell's message list at once, before any Save.
            driver.Edit(0, Resolved, True)
            Assert.Equal({NoReason}, driver.Messages)
            ' Opens the reason editor directly so the combo's items can be read. EndEdit closes it
            ' again before Edit reopens the cell to pick "01".
            grid.CurrentCell = grid.Rows(0).Cells(Reason)
            grid.BeginEdit(False)
            Dim offered = CType(grid.EditingControl, ComboBox).Items.Cast(Of TALMEBEX.CodeController.Interface.BusinessEntities.cCode)().Select(Function(c) c.AssignedCd)
            Assert.Equal({"03", "01", "02"}, offered)
            grid.EndEdit()
            driver.Edit(0, Reason, "01")
            Assert.Empty(driver.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub AnInactiveStoredReasonStillDisplays()
        ' With organization-wide levels, clinic index 3 and the resolved filter, the first row's
        ' reason cell is expected to format to a description text.
        Using driver As New ShellDriver(ShellDriver.Levels("Organization", "Organization"))
            Dim view = driver.OpenScreen()
            ShellDriver.Choose(view.cboFilterByClinic, 3)
            Dim grid = driver.GetData(resolved:=True)
            Assert.Equal("Resolved by state office review", grid.Rows(0).Cells(Reason).FormattedValue)
        End Using
    End Sub

    <Fact>
    Public Sub SaveIsRefusedWhileAResolvedRowLacksAReasonAndSendsTheChangeOnceItHasOne()
        Using driver As New ShellDriver()
            driver.OpenScreen()
            Dim grid = driver.GetData()
            driver.Edit(0, Resolved, True)
            ' OK dismisses the refusal box. Texts gathers every box shown while the answer is in
            ' use, so the assertion also proves that Save showed no other box.
            Using answer As New MessageBoxAnswer(DialogResult.OK)
                driver.Save()
                Assert.Equal({NoReason}, answer.Texts)
            End Using
            Assert.Equal(7, StoredUnresolved(driver))

            ' With a reason and a comment the row passes validation. Save then sends it, and the
            ' stored unresolved count drops from 7 to 6.
            driver.Edit(0, Reason, "01")
            driver.Edit(0, Comment, "same child")
            driver.Save()
            Assert.Equal(6, StoredUnresolved(driver))
            ' The grid comes back with the same filter, without the resolved row.
            Assert.Equal({"LEE, SOPHIA", "DAVIS, OLIVIA"}, grid.Rows.Cast(Of DataGridViewRow)().Select(Function(r) r.Cells(0).Value))
            ' Reloads with the resolved filter to find the saved row. It is expected to carry the
            ' reason and comment that were entered and the updater name the save wrote.
            driver.GetData(resolved:=True)
            Dim saved = driver.Presenter.Data.cFilteredDualParticipationList.Single(Function(r) r.Name1 = "SMITH, JANE")
            Assert.Equal({"01", "same child", "GARCIA, MARIA"}, {saved.ReasonCd, saved.Comment, saved.UpdateBy})
        End Using
    End Sub

    ''' <summary>
    ''' Yes saves before the filter changes, so 7 becomes 6. No discards the edit, so the count
    ''' stays 7. In both cases the filter change goes ahead and the grid is emptied.
    ''' </summary>
    <Theory>
    <InlineData(DialogResult.Yes, 6)>
    <InlineData(DialogResult.No, 7)>
    Public Sub ChangingTheFilterWithUnsavedChangesAsksToSave(ByVal choice As DialogResult, ByVal unresolvedAfter As Integer)
        Using driver As New ShellDriver()
            Dim view = driver.OpenScreen()
            Dim grid = driver.GetData()
            driver.Edit(0, Resolved, True)
            driver.Edit(0, Reason, "01")
            Using answer As New MessageBoxAnswer(choice)
                ' Sets SelectedIndex directly rather than through Choose; the prompt is expected
                ' from this alone. Pump lets the queued work, and the box it opens, run.
                view.cboFilterByClinic.SelectedIndex = 2
                ShellDriver.Pump()
                Assert.Equal({Unsaved}, answer.Texts)
            End Using
            Assert.Equal(unresolvedAfter, StoredUnresolved(driver))
            Assert.Equal("102 - Hillcrest Clinic", view.cboFilterByClinic.Text)
            Assert.Equal(0, grid.Rows.Count)
        End Using
    End Sub

    <Fact>
    Public Sub CancelPutsTheFiltersBack()
        Using driver As New ShellDriver(ShellDriver.Levels("Organization", "Organization"))
            Dim view = driver.OpenScreen()
            Dim grid = driver.GetData()
            driver.Edit(0, Comment, "called")
            Using New MessageBoxAnswer(DialogResult.Cancel)
                ' Cancel must undo both the agency pick and the resolved radio button. The grid
                ' keeps its three rows, along with the unsaved comment.
                ShellDriver.Choose(view.cboLocalAgency, 1)
                view.rdoResolved.Checked = True
                ShellDriver.Pump()
            End Using
            Assert.Equal({"01 - North County Agency", "101 - Riverside Clinic"}, {view.cboLocalAgency.Text, view.cboFilterByClinic.Text})
            Assert.True(view.rdoUnresolved.Checked)
            Assert.Equal(3, grid.Rows.Count)
        End Using
    End Sub

    <Fact>
    Public Sub PrintMakesPagesOf31Records()
        ' A data edit that runs before the program starts. It gives the first record a padded,
        ' overlong name and adds 32 copies, so 3 shown rows plus 32 copies makes 35. At 31 records
        ' a page, 35 rows need two pages.
        Dim copies = Sub(data As XDocument)
                         Dim records = data.Root.<DualParticipations>.Single()
                         Dim first = records.<Record>.First()
                         ' A name with spaces around it and wider than its column is cut with "...".
                         first.<Person1>.Single().@name = "    SMITH-WORTHINGTON-FAIRWEATHER, JANE ELIZABETH ALEXANDRA    "
                         For i As Integer = 1 To 32
                             Dim copy As New XElement(first)
                             ' Each copy gets a fresh id; all 35 rows are expected to appear as
                             ' separate records.
                             copy.@id = Guid.NewGuid().ToString()
                             records.Add(copy)
                         Next
                     End Sub
        Using driver As New ShellDriver(copies)
            Dim view = driver.OpenScreen()
            Assert.Equal(35, driver.GetData().Rows.Count)
            ' PreviewPrintController renders the pages in memory instead of sending them to a
            ' printer, so the page count can be read back afterwards.
            Dim preview As New Drawing.Printing.PreviewPrintController()
            view.PrintDocument1.PrintController = preview
            view.PrintDocument1.Print()
            Assert.Equal(2, preview.GetPreviewPageInfo().Length)
        End Using
    End Sub

    <Fact>
    Public Sub ClosingAsksToSaveThenTakesTheScreenAway()
        Using driver As New ShellDriver()
            Dim view = driver.OpenScreen()
            driver.GetData()
            driver.Edit(0, Comment, "called")
            Using answer As New MessageBoxAnswer(DialogResult.No)
                ' No discards the change, and the close still goes ahead and reports True.
                Assert.True(driver.Shell.CloseCurrentScreen())
                Assert.Equal({Unsaved}, answer.Texts)
            End Using
            ' After the close the Save button and the system message must be gone from the shell,
            ' the view must be disposed, and the workspace must hold no screen.
            Assert.Empty(driver.Shell.Toolbar.Items)
            Assert.Empty(driver.Shell.SystemMessageStrip.Items)
            Assert.True(view.IsDisposed)
            Assert.Null(driver.View)
            ' A second Close reaches no disposed presenter.
            Assert.True(driver.Shell.CloseCurrentScreen())
        End Using
    End Sub

    <Fact>
    Public Sub RefusedSaveCancelsTheClose()
        Using driver As New ShellDriver()
            Dim view = driver.OpenScreen()
            driver.GetData()
            driver.Edit(0, Resolved, True)
            ' AddNew on the root work item is what lets the event broker connect this publisher.
            Dim publisher = driver.Shell.RootWorkItem.Items.AddNew(Of CloseYourViewPublisher)()
            Using answer As New MessageBoxAnswer(DialogResult.Yes)
                ' Yes asks for a save. The save is refused because the resolved row has no reason,
                ' so the close is refused too: Send returns False, and both boxes appear in this
                ' order.
                Assert.False(publisher.Send())
                Assert.Equal({Unsaved, NoReason}, answer.Texts)
            End Using
            Assert.False(view.IsDisposed)
            Assert.Equal({NoReason}, driver.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub PermissionCallsAnswerFromTheSecurityService()
        Using driver As New ShellDriver()
            driver.OpenScreen()
            Assert.Equal(Level.Self, driver.Presenter.GetExecutePermissionLevel("Intrastate Dual Participation"))
            Assert.True(driver.Presenter.setAccess())
        End Using
        ' Points the execute permission at a different view, so this screen has no execute right
        ' and setAccess is expected to be False.
        Using driver As New ShellDriver(Sub(data) data.Root.<Permissions>.<Execute>.Single().@view = "Time Study Entry - Clinic Supervisor")
            driver.OpenScreen()
            Assert.False(driver.Presenter.setAccess())
        End Using
    End Sub

End Class
