Imports TALMEBEX.IntrastateDualParticipation

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>Starts the program through the shell's own start code and drives the real screen.</summary>
Public Class ShellDriver
    Implements IDisposable

    ''' <summary>
    ''' The form that Program.Start returns. Every test reaches the screen, the toolbar and the
    ''' messages through it.
    ''' </summary>
    Public ReadOnly Shell As ShellForm

    ''' <summary>Starts on the shipped data file, or on a copy that edit changes (the program's first argument names another file).</summary>
    Public Sub New(Optional ByVal edit As Action(Of XDocument) = Nothing)
        ' The shipped file is read from the test output folder. An edit works on a copy in a
        ' temporary file, so the shipped file stays the same for the other tests.
        Dim dataFile = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ShellData.xml")
        If edit IsNot Nothing Then
            Dim data = XDocument.Load(dataFile)
            edit(data)
            dataFile = IO.Path.GetTempFileName()
            data.Save(dataFile)
        End If
        ' Show and Pump let the shell finish its start-up messages before a test acts.
        Shell = Program.Start(dataFile)
        Shell.Show()
        Pump()
    End Sub

    ''' <summary>A data edit that sets the view and update levels of the screen.</summary>
    Public Shared Function Levels(ByVal view As String, ByVal update As String) As Action(Of XDocument)
        Return Sub(data)
                   ' Single throws unless the file holds exactly one View permission element.
                   Dim permission = data.Root.<Permissions>.<View>.Single()
                   permission.@view = view
                   permission.@update = update
               End Sub
    End Function

    Public Shared Sub Pump()
        ' Five rounds of DoEvents let queued messages run, including work posted by earlier
        ' messages, before a test checks the result.
        For i As Integer = 1 To 5
            Application.DoEvents()
        Next
    End Sub

    Public Function Menu(ByVal text As String) As ToolStripItem
        ' First throws when no menu item has that text.
        Return Shell.MenuBar.Items.Cast(Of ToolStripItem)().First(Function(i) i.Text = text)
    End Function

    Public Function OpenScreen() As OPIntrastateDualParticipation
        ' The click raises the shell's OpenDualParticipation publication. After pumping, the
        ' screen should be in the main workspace.
        Menu("Intrastate Dual Participation").PerformClick()
        Pump()
        Return View
    End Function

    Public ReadOnly Property View() As OPIntrastateDualParticipation
        Get
            ' Returns Nothing when no screen is open, for example after a close.
            Return Shell.MainWorkspace.Controls.OfType(Of OPIntrastateDualParticipation)().FirstOrDefault()
        End Get
    End Property

    Public ReadOnly Property Grid() As TALMEBEX.Infrastructure.Control.WICDataGridView
        Get
            Return View.grdIntrastateDualParticipation
        End Get
    End Property

    Public ReadOnly Property Presenter() As IntrastateDualParticipationPresenter
        Get
            ' Reads the view's private _presenter field by reflection. GetField gives Nothing if
            ' the field is renamed, and the call then fails, as it also does when no view is open.
            Return CType(GetType(OPIntrastateDualParticipation).GetField("_presenter", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(View), IntrastateDualParticipationPresenter)
        End Get
    End Property

    Public Function Service(Of T)() As T
        ' The True argument makes a missing service an error instead of returning Nothing.
        Return Shell.RootWorkItem.Services.Get(Of T)(True)
    End Function

    Public Function GetData(Optional ByVal resolved As Boolean = False) As TALMEBEX.Infrastructure.Control.WICDataGridView
        ' The resolved radio button is only ever set here, never cleared. A later call without
        ' resolved keeps whichever filter is already selected.
        If resolved Then View.rdoResolved.Checked = True
        View.btnGetData.PerformClick()
        Pump()
        Return Grid
    End Function

    ''' <summary>Picks an item as a user does, so SelectionChangeCommitted is raised.</summary>
    Public Shared Sub Choose(ByVal combo As ComboBox, ByVal index As Integer)
        ' Setting SelectedIndex raises SelectedIndexChanged, but WinForms raises
        ' SelectionChangeCommitted only for user actions. The protected OnSelectionChangeCommitted
        ' is therefore invoked by reflection.
        combo.SelectedIndex = index
        GetType(ComboBox).GetMethod("OnSelectionChangeCommitted", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(combo, {EventArgs.Empty})
        Pump()
    End Sub

    Public Shared Function Texts(ByVal combo As ComboBox) As String()
        ' GetItemText returns the text the combo displays for each item, so a blank item shows up
        ' as an empty string.
        Return Enumerable.Range(0, combo.Items.Count).Select(Function(i) combo.GetItemText(combo.Items(i))).ToArray()
    End Function

    ''' <summary>Enters a row as a user does (RowEnter sets its edit rights), then edits one cell if the row lets it.</summary>
    Public Sub Edit(ByVal row As Integer, ByVal column As Integer, ByVal value As Object)
        ' Setting CurrentCell raises RowEnter. Pump lets its handler set the row's edit rights
        ' before the read-only check.
        Grid.CurrentCell = Grid.Rows(row).Cells(column)
        Pump()
        If Grid.CurrentCell.ReadOnly Then Return
        Grid.BeginEdit(False)
        ' Three kinds of cell are handled. A combo takes the value through SelectedValue, so the
        ' caller passes a value member such as a reason code. A text box takes the text. A check
        ' box cell has no editing control, so its formatted value is set on the cell and the cell
        ' is marked dirty.
        Dim combo = TryCast(Grid.EditingControl, ComboBox)
        If combo IsNot Nothing Then
            combo.SelectedValue = value
        ElseIf Grid.EditingControl IsNot Nothing Then
            Grid.EditingControl.Text = CStr(value)
        Else
            CType(Grid.CurrentCell, IDataGridViewEditingCell).EditingCellFormattedValue = value
            Grid.NotifyCurrentCellDirty(True)
        End If
        ' EndEdit commits the value. Clearing CurrentCell leaves the row, so the next call enters
        ' its row afresh and RowEnter runs again.
        Grid.EndEdit()
        Grid.CurrentCell = Nothing
        Pump()
    End Sub

    Public Sub Save()
        ' Clicks the toolbar item keyed "Save", which the screen's Save task adds. Items returns
        ' Nothing when no such item exists, so this fails unless the screen is open.
        Shell.Toolbar.Items("Save").PerformClick()
        Pump()
    End Sub

    Public ReadOnly Property Messages() As String()
        Get
            ' The Cast assumes every list item is a string.
            Return Shell.Messages.Items.Cast(Of String)().ToArray()
        End Get
    End Property

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Pumping after Dispose lets the messages the shell posted run before the next test
        ' starts.
        Shell.Dispose()
        Pump()
    End Sub
End Class

''' <summary>Answers the message boxes the code under test shows while it is in use, and keeps their texts.</summary>
Public Class MessageBoxAnswer
    Implements IDisposable

    Public ReadOnly Texts As New List(Of String)
    ''' <summary>
    ''' A WinForms timer that ticks on the UI thread every 50 ms. Its ticks keep coming inside a
    ''' modal box's message loop, which is how it reaches a box the code under test is waiting on.
    ''' </summary>
    Private ReadOnly _timer As New Timer() With {.Interval = 50}

    Public Sub New(ByVal answer As DialogResult)
        AddHandler _timer.Tick, Sub()
                                    For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                        ' Boxes are recognized by the form's type name and read
                                        ' from its private msgbox_text field. The window title is
                                        ' used when that field is absent, and the text is trimmed.
                                        If f.GetType().Name = "MessageBoxForm" AndAlso f.Visible Then
                                            Dim field = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                                            Texts.Add(If(field Is Nothing, f.Text, CStr(field.GetValue(f))).Trim())
                                            ' Setting DialogResult closes the modal box and makes
                                            ' its Show call return the chosen answer.
                                            f.DialogResult = answer
                                        End If
                                    Next
                                End Sub
        _timer.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Stops the timer, so boxes shown after the Using block are no longer answered.
        _timer.Dispose()
    End Sub
End Class
