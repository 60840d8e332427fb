' Loads, shows, edits and prints records that match one person under two local agency and clinic
' pairs, with the presenter supplying the agency, clinic and reason lists and the fetched records.
' Records reach the grid through bsDualParticipation; edit rights are worked out per row when a
' row is entered, and each added or edited item sends the whole bound list back to the presenter
' for validation. Before agency, clinic or the resolved filter changes, the presenter is asked to
' check and save pending edits, and _CheckChangeIndex lets the form's own reverts and saves pass
' without asking again. Printing walks the grid rows across pages using position fields that
' BeginPrint resets. StartSave and EndSave bracket a presenter save by detaching and reattaching
' the grid, and refetch the data when rows were shown.
Option Strict On
Imports System.Collections.Generic
Imports System.Drawing.Printing
Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.Infrastructure.Control

<Microsoft.Practices.CompositeUI.SmartParts.SmartPart()> _
Public Class OPIntrastateDualParticipation
    Implements IIntrastateDualParticipation
    ''' <summary>
    ''' Set once through the Presenter property; the handlers below use it without checking for
    ''' Nothing, except ListChanged.
    ''' </summary>
    Private _presenter As IntrastateDualParticipationPresenter
    ''' <summary>
    ''' Re-entrancy counter: a nonzero value means the current control change comes from the form
    ''' itself, so CanChangeDataset lets it through without another save check. Each increment is
    ''' paired with a decrement around that change.
    ''' </summary>
    Private _CheckChangeIndex As Integer
    ''' <summary>
    ''' Set by StartSave and read by EndSave. It is True only when the save did not start inside a
    ''' dataset-change check and the grid held rows, which makes EndSave fetch the data again.
    ''' </summary>
    Private _RestoreDataset As Boolean

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        MyBase.TopLevel = False
    End Sub

    ''' <summary>
    ''' Injected when the view is built; it links the presenter back to this view and clears the
    ''' counter so the next user change triggers the save check.
    ''' </summary>
    <Microsoft.Practices.ObjectBuilder.CreateNew()> _
    Public WriteOnly Property Presenter() As IntrastateDualParticipationPresenter
        Set(ByVal Value As IntrastateDualParticipationPresenter)
            Me._presenter = Value
            Me._presenter.View = Me
            Me._CheckChangeIndex = 0
        End Set
    End Property

    ''' <summary>
    ''' The grid style is applied before the presenter is told the view is ready, and button state
    ''' is computed after the base load so it reflects whatever has been bound by then.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        Me.grdIntrastateDualParticipation.SetGridStyle()
        Me._presenter.OnViewReady()

        MyBase.OnLoad(e)
        Me.SetButtonState()
        Me.txtFocus.Focus()
    End Sub
    Protected Overrides Sub OnShown(ByVal e As System.EventArgs)
        MyBase.OnShown(e)

    End Sub

    ''' <summary>
    ''' Stops both binding sources from raising list-change events and drops them, so handlers such
    ''' as ListChanged are no longer driven while the form closes.
    ''' </summary>
    Public Sub PrepareToClose() Implements IIntrastateDualParticipation.PrepareToClose


        If Not Me.bsDualParticipation Is Nothing Then
            Me.bsDualParticipation.RaiseListChangedEvents = False
            Me.bsDualParticipation = Nothing
        End If
        If Not Me.bsReason Is Nothing Then
            Me.bsReason.RaiseListChangedEvents = False
            Me.bsReason = Nothing
        End If

    End Sub

    ''' <summary>
    ''' The presenter's agency is selected before LoadClinicNames runs because that method reads the
    ''' agency combo's SelectedIndex; the clinic selection is restored last because LoadClinicNames
    ''' replaces the clinic list.
    ''' </summary>
    Public Sub BindData() Implements IIntrastateDualParticipation.BindData
        'Bind Local Agencies to combobox

        Me.cboLocalAgency.DisplayMember = "LocalAgency_FFID_Name"
        Me.cboLocalAgency.ValueMember = "ID"
        Me.cboLocalAgency.DataSource = Me._presenter.LocalAgencies
        bsReason.DataSource = Me._presenter.Reasons
        ' Mono's BindingSource drops its DataMember when the DataSource changes.
        bsReason.DataMember = "cCodeList"
        Me.cboLocalAgency.SelectedValue = Me._presenter.Agency
        Call LoadClinicNames()
        Me.cboFilterByClinic.SelectedValue = Me._presenter.Clinic
    End Sub

    Public Sub SetFocus() Implements IIntrastateDualParticipation.SetFocus
        Me.txtFocus.Focus()
    End Sub

    ''' <summary>
    ''' Binds the presenter's Data object itself, whereas btnGetData binds its filtered list.
    ''' </summary>
    Public Sub refreshBindData() Implements IIntrastateDualParticipation.refreshBindData
        Me.bsDualParticipation.DataSource = Me._presenter.Data
    End Sub

    Public Sub SetCursor(ByVal theCursor As System.Windows.Forms.Cursor) Implements IIntrastateDualParticipation.SetCursor
        Me.Cursor = theCursor
    End Sub
    ''' <summary>
    ''' Nothing is locked here; rows are made read-only one at a time in RowEnter.
    ''' </summary>
    Protected Overrides Sub MakeReadOnly(ByVal status As Boolean) Implements IIntrastateDualParticipation.MakeReadOnly
        'Do nothing
    End Sub

    ''' <summary>
    ''' Returns Nothing when the binding source has no current item; otherwise the current item cast
    ''' to the record type.
    ''' </summary>
    Public ReadOnly Property CurrentDualParticipation() As TALMEBEX.IntrastateDualParticipation.Interface.BusinessEntities.cDualParticipation
        Get
            Dim aDualParticipation As TALMEBEX.IntrastateDualParticipation.Interface.BusinessEntities.cDualParticipation = Nothing

            If Not Me.bsDualParticipation.Current Is Nothing Then
                aDualParticipation = CType(Me.bsDualParticipation.Current, TALMEBEX.IntrastateDualParticipation.Interface.BusinessEntities.cDualParticipation)
            End If

            Return aDualParticipation
        End Get
    End Property

#Region "Private Methods "

    ''' <summary>
    ''' Clinics are looked up by the agency combo's position, not its ID value. With no agency
    ''' selected the clinic list is cleared and redrawn.
    ''' </summary>
    Private Sub LoadClinicNames()
        If Me.cboLocalAgency.SelectedIndex > -1 Then
            Me.cboFilterByClinic.DisplayMember = "ClinicFFID_ClinicName"
            Me.cboFilterByClinic.ValueMember = "ID"
            Me.cboFilterByClinic.DataSource = Me._presenter.ClinicsInLA(Me.cboLocalAgency.SelectedIndex)
        Else
            Me.cboFilterByClinic.DataSource = Nothing
            Me.cboFilterByClinic.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Skipped when no record is current. The bound list must be the client list type for the cast,
    ''' and the presenter's verdict on the whole list sets the grid's row-valid flag.
    ''' </summary>
    Private Sub ValidateUI()

        Me.SetFocus()
        If Not Me.CurrentDualParticipation Is Nothing Then

            Dim isRowValid As Boolean = Me._presenter.Validate(CType(Me.bsDualParticipation.List, TALMEBEX.Infrastructure.Interface.BusinessEntities.ClientList(Of TALMEBEX.IntrastateDualParticipation.Interface.BusinessEntities.cDualParticipation)))
            Me.grdIntrastateDualParticipation.RowValid = isRowValid

        End If

    End Sub
    ''' <summary>
    ''' On refusal both combos are put back to the presenter's agency and clinic while the counter
    ''' is raised, so the clinic handler accepts the revert without asking to save again.
    ''' </summary>
    Private Sub cboLocalAgency_SelectionChangeCommitted(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboLocalAgency.SelectionChangeCommitted
        If CanChangeDataset() Then
            Call LoadClinicNames()
            Call SetButtonState()

        Else
            Me._CheckChangeIndex += 1
            Me.cboLocalAgency.SelectedValue = Me._presenter.Agency
            Me.cboFilterByClinic.SelectedValue = Me._presenter.Clinic
            Me._CheckChangeIndex -= 1

        End If
    End Sub

    ''' <summary>
    ''' Applies only to a combo editor in the column at index 8. DataSource is cleared first so the
    ''' display and value members can be changed before the active reasons are bound.
    ''' </summary>
    Private Sub grdIntrastateDualParticipation_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles grdIntrastateDualParticipation.EditingControlShowing

        If TypeOf Me.grdIntrastateDualParticipation.EditingControl Is ComboBox AndAlso Me.grdIntrastateDualParticipation.CurrentCell.ColumnIndex = 8 Then
            Dim combo As ComboBox = DirectCast(Me.grdIntrastateDualParticipation.EditingControl, ComboBox)
            combo.DataSource = Nothing
            combo.DisplayMember = "LongDc"
            combo.ValueMember = "AssignedCd"
            combo.DataSource = Me._presenter.ReasonsActive.cCodeList
        End If
    End Sub

    Private Sub rdoUnresolved_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdoUnresolved.Click
        Call SetButtonState()
    End Sub

    Private Sub rdoResolved_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdoResolved.Click
        Call SetButtonState()

    End Sub
    ''' <summary>
    ''' The wait cursor and status text wrap the print call. Any exception is reported as an
    ''' unreachable default printer, and the status is reset either way.
    ''' </summary>
    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        Me._presenter.showStatusBarMessage("Printing Dual Participation .....", Cursors.WaitCursor)
        Try
            Me.PrintDocument1.Print()
        Catch ex As Exception
            MessageBox.Show("Unable to print. Please check if default printer is accessible ", "UIOutput")
        End Try
        Me._presenter.showStatusBarMessage("Ready", Cursors.Default)

    End Sub

    ''' <summary>
    ''' Edit rights are computed once per record and cached through AccessChecked. The record is
    ''' editable when the user can edit under the first agency and clinic pair, or failing that
    ''' under the second; if the first lookup returns Nothing the second is not tried and CanEdit
    ''' stays False. The row index is used directly against the filtered list, the same list
    ''' btnGetData binds.
    ''' </summary>
    Private Sub grdIntrastateDualParticipation_RowEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdIntrastateDualParticipation.RowEnter
        If Not Me._presenter.Data Is Nothing Then
            If Me._presenter.Data.cFilteredDualParticipationList.Count > 0 Then
                Dim aDualParticipation As TALMEBEX.IntrastateDualParticipation.Interface.BusinessEntities.cDualParticipation
                aDualParticipation = Me._presenter.Data.cFilteredDualParticipationList(e.RowIndex)

                If (Not aDualParticipation.AccessChecked) Then
                    Dim unitAccess As Infrastructure.Interface.IUnitAccess = Nothing

                    aDualParticipation.CanEdit = False
                    unitAccess = Me._presenter.setSecurity("Intrastate Dual Participation", aDualParticipation.LA1_ID, aDualParticipation.Cln1_ID)


                    If unitAccess IsNot Nothing AndAlso Not unitAccess.CanEdit Then
                        unitAccess = Me._presenter.setSecurity("Intrastate Dual Participation", aDualParticipation.LA2_ID, aDualParticipation.Cln2_ID)
                    End If
                    If Not unitAccess Is Nothing Then
                        aDualParticipation.CanEdit = unitAccess.CanEdit
                    End If
                    aDualParticipation.AccessChecked = True
                End If

                Me.grdIntrastateDualParticipation.Rows(e.RowIndex).ReadOnly = Not aDualParticipation.CanEdit
            End If
        End If
    End Sub

    Private Sub bsDualParticipation_DataSourceChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles bsDualParticipation.DataSourceChanged
        ' Shows the record count after each rebinding; after the source is set to Nothing it shows
        ' 0.
        Me.lblOrderedItems.Text = "Intrastate Dual Participation " & Me.bsDualParticipation.Count.ToString() & " Record(s)"
    End Sub

    ''' <summary>
    ''' Only additions and item edits trigger validation; resets, moves and deletions do not.
    ''' Nothing happens while no presenter is set.
    ''' </summary>
    Private Sub bsDualParticipation_ListChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ListChangedEventArgs) Handles bsDualParticipation.ListChanged
        If Not Me._presenter Is Nothing Then
            If (e.ListChangedType = System.ComponentModel.ListChangedType.ItemAdded OrElse e.ListChangedType = System.ComponentModel.ListChangedType.ItemChanged) Then
                Call SetFocus()
                ValidateUI()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Resets the print position shared with PrintPage at the start of each job. For example, 70
    ''' rows at 31 per page gives 70 / 31 = 2.26, so the ceiling is 3 pages; an empty grid still
    ''' counts as one page.
    ''' </summary>
    Private Sub PrintDocument1_BeginPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles PrintDocument1.BeginPrint
        _nRowPos = 0
        _iCurrentPage = 1
        _TotalNoOfPages = Convert.ToInt32(Math.Ceiling(Convert.ToDouble(Me.grdIntrastateDualParticipation.Rows.Count) / _nRowsPerPage))
        If _TotalNoOfPages = 0 Then
            _TotalNoOfPages = 1
        End If
        ' Mono lays every page out in the orientation the document starts with, and the pages are
        ' portrait (see QueryPageSettings).
        PrintDocument1.DefaultPageSettings.Landscape = False

    End Sub
    ''' <summary>
    ''' Runs once per page: it draws the title, footer and column headings, then up to _nRowsPerPage
    ''' records starting at _nRowPos. Each record takes two lines, one per person, and HasMorePages
    ''' stays True while rows remain.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Dim reasonDict As Dictionary(Of String, String) = Me._presenter.ReasonDesc
        ' Mono's printer graphics measure in points while they report hundredths of an inch.
        If Type.GetType("Mono.Runtime") IsNot Nothing AndAlso Not PrintDocument1.PrintController.IsPreview Then e.Graphics.ScaleTransform(0.72F, 0.72F)

        Dim myPen2 As New Pen(System.Drawing.Color.White, 1)

        e.Graphics.DrawLine(myPen2, 117, 50, 117, 759)
        myPen2.Dispose()

        ' Initialize local variables
        Dim sMsg As String
        Dim sMsgFont As Font
        Dim rectF As SizeF
        Dim yPos As Short
        Dim iPageNum As Long
        iPageNum = 1

        sMsg = "Grid"
        sMsgFont = New Font("Arial", 10, System.Drawing.FontStyle.Bold)
        rectF = e.Graphics.MeasureString(sMsg, sMsgFont)
        sMsgFont.Dispose()
        yPos = CShort(e.MarginBounds.Top + rectF.Height + 15)

        'Draw Report Header Information  
        DrawHeader(e)

        ' Draw Footer
        DrawFooter(e, Me._iCurrentPage)

        ' Column widths in page units. Each start is the previous start plus a width, giving name
        ' 40, clinic 190, family 245, person 300, sex 355, DOB 385, status 440, match date 500,
        ' resolved 560 and reason 610, so the reason column ends at 790.
        Dim nameColumnWidth As Short = 150
        Dim clinicColumnWidth As Short = 55
        Dim familyColumnWidth As Short = 55
        Dim personColumnWidth As Short = 55
        Dim sexColumnWidth As Short = 30
        Dim DOBColumnWidth As Short = 55
        Dim statusColumnWidth As Short = 60
        Dim matchDateColumnWidth As Short = 60
        Dim resolvedColumnWidth As Short = 50
        Dim reasonColumnWidth As Short = 180

        Dim namestart As Short = 40
        Dim clinicStart As Short = CShort(namestart + nameColumnWidth)
        Dim familyStart As Short = CShort(clinicStart + clinicColumnWidth)
        Dim personStart As Short = CShort(familyStart + personColumnWidth)
        Dim sexStart As Short = CShort(personStart + personColumnWidth)
        Dim dobStart As Short = CShort(sexStart + sexColumnWidth)
        Dim statusStart As Short = CShort(dobStart + DOBColumnWidth)
        Dim matchDateStart As Short = CShort(statusStart + statusColumnWidth)
        Dim resolvedStart As Short = CShort(matchDateStart + matchDateColumnWidth)
        Dim reasonStart As Short = CShort(resolvedStart + resolvedColumnWidth)
        ' Body lines begin 125 units below the top margin, just under the headings, which are
        ' drawn at margin top plus 100 with a height of 20.
        yPos = CShort(e.MarginBounds.Top + 125)
        DrawHeaderText(namestart, 100, "Name #1/Name #2", e)
        DrawHeaderText(clinicStart, clinicColumnWidth, "Clinic", e)
        DrawHeaderText(familyStart, familyColumnWidth, "Family ID", e)
        DrawHeaderText(personStart, personColumnWidth, "Person ID", e)
        DrawHeaderText(dobStart, DOBColumnWidth, "DOB", e)
        DrawHeaderText(sexStart, sexColumnWidth, "Sex", e)
        DrawHeaderText(statusStart, statusColumnWidth, "Status", e)
        DrawHeaderText(matchDateStart, matchDateColumnWidth, "Match Date", e)
        DrawHeaderText(resolvedStart, resolvedColumnWidth, "Resolved", e)
        DrawHeaderText(reasonStart, reasonColumnWidth, "Reason", e)

        ' iPageNum counts the records drawn on this page, not pages; the loop stops after 31
        ' records or at the end of the grid.
        While iPageNum <= _nRowsPerPage AndAlso _nRowPos < Me.grdIntrastateDualParticipation.Rows.Count
            Dim dgRow As DataGridViewRow = Me.grdIntrastateDualParticipation.Rows(_nRowPos)

            ' Cells are matched by their bound property name, so the grid's column order does not
            ' affect the layout. This first pass draws the first person's fields plus the shared
            ' DOB, match date, resolved flag and reason.
            For Each cell As DataGridViewCell In dgRow.Cells
                Dim dgColumn As DataGridViewColumn = cell.OwningColumn

                If dgColumn.DataPropertyName = "Name1" Then
                    DrawBodyText(namestart, nameColumnWidth, yPos, CType(cell.Value, String), e, 0)
                End If
                If dgColumn.DataPropertyName = "Clinic1" Then
                    DrawBodyText(clinicStart, clinicColumnWidth, yPos, CStr(cell.Value), e, 1)
                End If
                If dgColumn.DataPropertyName = "Family1" Then
                    DrawBodyText(familyStart, familyColumnWidth, yPos, CStr(cell.Value), e, 1)
                End If

                If dgColumn.DataPropertyName = "Person1" Then
                    DrawBodyText(personStart, personColumnWidth, yPos, CStr(cell.Value), e, 1)
                End If
                If dgColumn.DataPropertyName = "BirthDtDate" Then
                    DrawBodyText(dobStart, DOBColumnWidth, yPos, GetDatePart(CType(cell.Value, String)), e, 1)
                End If

                If dgColumn.DataPropertyName = "SexCd1" Then
                    DrawBodyText(sexStart, sexColumnWidth, yPos, CStr(cell.Value), e, 1)
                End If
                If dgColumn.DataPropertyName = "ParticipantStatus1" Then

                    DrawBodyText(statusStart, statusColumnWidth, yPos, CStr(cell.Value), e, 1)
                End If
                If dgColumn.DataPropertyName = "MatchDate" Then

                    DrawBodyText(matchDateStart, matchDateColumnWidth, yPos, CStr(cell.Value), e, 1)
                End If
                If dgColumn.DataPropertyName = "Resolved" Then

                    DrawBodyText(resolvedStart, resolvedColumnWidth, yPos, CStr(cell.Value), e, 1)
                End If

                ' The trimmed code is looked up in the presenter's description dictionary, so a
                ' code missing from it raises KeyNotFoundException; an empty code prints nothing.
                If dgColumn.DataPropertyName = "ReasonCd" Then
                    Dim mReason As String = CStr(cell.Value)
                    Dim sFont As Font
                    If Not String.IsNullOrEmpty(mReason) Then
                        mReason = reasonDict(mReason.Trim)
                    Else
                        mReason = String.Empty
                    End If

                    sFont = New Font("Arial", 7)

                    Dim arrWords As String() = mReason.Split(New Char() {" "c})

                    Dim aLines As New List(Of String)
                    Dim sWrapLine As String = String.Empty
                    Dim lPos As Integer = yPos

                    ' Greedy wrap: a word joins the current line while the measured line stays
                    ' narrower than the 180-unit column, otherwise the line is closed and the word
                    ' starts a new one. Measuring with a layout width of 280 lets widths above 180
                    ' be reported so the comparison can fail.
                    For Each myWord As String In arrWords
                        rectF = e.Graphics.MeasureString(sWrapLine + myWord + " ", sFont, reasonColumnWidth + 100)
                        If rectF.Width < reasonColumnWidth Then
                            sWrapLine += myWord + " "
                        Else
                            aLines.Add(sWrapLine.Trim)
                            sWrapLine = myWord + " "
                        End If

                    Next

                    ' Adds the last, still-open line unless an identical string is already in the
                    ' list.
                    If Not aLines.Contains(sWrapLine) Then
                        aLines.Add(sWrapLine)
                    End If

                    ' Wrapped lines step down 10 units from the record's first line. lPos is
                    ' local, so yPos advances the same amount however many reason lines there are.
                    For Each mLine As String In aLines
                        DrawBodyText(reasonStart, reasonColumnWidth, CShort(lPos), mLine.Trim(), e, 1)
                        lPos = lPos + 10

                    Next
                    sFont.Dispose()


                End If


            Next

            ' The second person's line sits 10 units below the first.
            yPos = CShort(yPos + 10)
            ' The second pass draws the second person's fields; DOB is drawn again on this line
            ' from the same BirthDtDate column.
            For Each cell As DataGridViewCell In dgRow.Cells
                Dim dgColumn As DataGridViewColumn = cell.OwningColumn

                If dgColumn.DataPropertyName = "Name2" Then
                    DrawBodyText(namestart, nameColumnWidth, yPos, CType(cell.Value, String), e, 0)
                End If
                If dgColumn.DataPropertyName = "Clinic2" Then
                    DrawBodyText(clinicStart, clinicColumnWidth, yPos, CStr(cell.Value), e, 1)
                End If
                If dgColumn.DataPropertyName = "Family2" Then
                    DrawBodyText(familyStart, familyColumnWidth, yPos, CStr(cell.Value), e, 1)
                End If

                If dgColumn.DataPropertyName = "Person2" Then
                    DrawBodyText(personStart, personColumnWidth, yPos, CStr(cell.Value), e, 1)
                End If
                If dgColumn.DataPropertyName = "BirthDtDate" Then
                    DrawBodyText(dobStart, DOBColumnWidth, yPos, GetDatePart(CType(cell.Value, String)), e, 1)
                End If


                If dgColumn.DataPropertyName = "SexCd2" Then

                    DrawBodyText(sexStart, sexColumnWidth, yPos, CStr(cell.Value), e, 1)
                End If
                If dgColumn.DataPropertyName = "ParticipantStatus2" Then

                    DrawBodyText(statusStart, statusColumnWidth, yPos, CStr(cell.Value), e, 1)
                End If

            Next

            ' Each record uses 10 + 20 = 30 units, so a full page of 31 records spans 930 units
            ' below the first body line.
            yPos = CShort(yPos + 20)

            _nRowPos += 1S
            iPageNum += 1

        End While
        ' Tell the PrintDocument object whether there are more pages or not
        _iCurrentPage += 1
        e.HasMorePages = _nRowPos < Me.grdIntrastateDualParticipation.Rows.Count

    End Sub


    ''' <summary>
    ''' Every heading is drawn at margin top plus 100, centred across the given start and width with
    ''' a fresh bold font, brush and format that are disposed after drawing.
    ''' </summary>
    Private Sub DrawHeaderText(ByVal nStart As Integer, ByVal nWidth As Short, ByVal HeaderName As String, ByVal e As PrintPageEventArgs)
        Dim headerFont As Font = New Font("Arial", 7, System.Drawing.FontStyle.Bold)
        Dim Headerheight As Short = 20
        Dim headerBrush As Brush = New SolidBrush(Color.Black)

        Dim headertop As Short = CShort(e.MarginBounds.Top + 100)
        ''Draw the text into the header cell
        Dim RowRectangle As RectangleF = New RectangleF(nStart, headertop, nWidth, Headerheight)
        Dim strFormat As StringFormat = New StringFormat()
        strFormat.Alignment = StringAlignment.Center
        ' Mono's printer graphics keep the clip of a layout rectangle, which would hide all text drawn after it.
        strFormat.FormatFlags = StringFormatFlags.NoClip

        e.Graphics.DrawString(HeaderName.Trim(), headerFont, headerBrush, RowRectangle, strFormat)
        headerFont.Dispose()
        headerBrush.Dispose()
        strFormat.Dispose()
    End Sub
    ''' <summary>
    ''' nAlign 0 aligns left, 1 centres and 2 aligns right; any other value keeps the default. Text
    ''' at least nWidth wide is shortened by dropping characters from the end, starting with two,
    ''' and appending "..." until it measures narrower. For example, a 10-character value that is
    ''' too wide first tries its first 8 characters plus "...".
    ''' </summary>
    Private Sub DrawBodyText(ByVal nStart As Integer, ByVal nWidth As Short, ByVal nTop As Short, ByVal CellValue As String, ByVal e As PrintPageEventArgs, ByVal nAlign As Short)
        Dim rowsBodyHeight As Short = 20
        Dim bodyFont As Font = New Font("Arial", 7)
        Dim rowsBodyBrush As Brush = New SolidBrush(Color.Black)
        'Create a rectangle for the cell
        Dim mOffset As Integer = 2
        Dim bodyRowRectangle As RectangleF = New RectangleF(nStart, nTop, nWidth, rowsBodyHeight)
        Dim bodyStrFormat As StringFormat = New StringFormat()
        ' Mono's printer graphics keep the clip of a layout rectangle, which would hide all text drawn after it.
        bodyStrFormat.FormatFlags = StringFormatFlags.NoClip
        Dim mText As String
        Dim rectF As SizeF

        If nAlign = 0 Then bodyStrFormat.Alignment = StringAlignment.Near
        If nAlign = 1 Then bodyStrFormat.Alignment = StringAlignment.Center
        If nAlign = 2 Then bodyStrFormat.Alignment = StringAlignment.Far
        If CellValue Is Nothing Then CellValue = String.Empty

        mText = CellValue.Trim

        rectF = e.Graphics.MeasureString(mText, bodyFont, nWidth + 100)


        Do Until rectF.Width < nWidth

            mText = CellValue.Trim.Substring(0, CellValue.Trim.Length - mOffset) & "..."
            rectF = e.Graphics.MeasureString(mText, bodyFont, nWidth + 100)
            mOffset += 1
        Loop


        e.Graphics.DrawString(mText, bodyFont, rowsBodyBrush, bodyRowRectangle, bodyStrFormat)
        bodyFont.Dispose()
        rowsBodyBrush.Dispose()
        bodyStrFormat.Dispose()

    End Sub
    ''' <summary>
    ''' The footer position is fixed at 650 across and 1050 down regardless of margins. The total is
    ''' the page count computed in BeginPrint.
    ''' </summary>
    Private Sub DrawFooter(ByVal e As PrintPageEventArgs, ByVal iCurrentPage As Integer)
        Dim rowsHeaderHeight As Short = 20
        Dim footerTop As Short = CShort(e.MarginBounds.Top + 100)
        Dim headerFont As Font = New Font("Arial", 7, System.Drawing.FontStyle.Bold)
        Dim headerBrush As Brush = New SolidBrush(Color.Black)

        Dim printRow As RectangleF = New RectangleF(650, 1050, 200, rowsHeaderHeight)
        Dim strFormat As StringFormat = New StringFormat()
        Dim strPage As String
        strPage = String.Format("Page {0} of {1}", iCurrentPage.ToString(), Me._TotalNoOfPages.ToString())
        strFormat.Alignment = StringAlignment.Center
        ' Mono's printer graphics keep the clip of a layout rectangle, which would hide all text drawn after it.
        strFormat.FormatFlags = StringFormatFlags.NoClip
        e.Graphics.DrawString(strPage, headerFont, headerBrush, printRow, strFormat)
        headerFont.Dispose()
        headerBrush.Dispose()
        strFormat.Dispose()
    End Sub
    ''' <summary>
    ''' The title and the current UTC date are centred across a 750-unit band at fixed tops of 40
    ''' and 55.
    ''' </summary>
    Private Sub DrawHeader(ByVal e As PrintPageEventArgs)
        Dim rowsHeaderHeight As Short = 20
        Dim headerFont As Font = New Font("Arial", 8, System.Drawing.FontStyle.Bold)
        Dim headerBrush As Brush = New SolidBrush(Color.Black)
        Dim strFormat As StringFormat = New StringFormat()
        strFormat.Alignment = StringAlignment.Center
        ' Mono's printer graphics keep the clip of a layout rectangle, which would hide all text drawn after it.
        strFormat.FormatFlags = StringFormatFlags.NoClip
        Dim printRow As RectangleF = New RectangleF(50, 40, 750, rowsHeaderHeight)

        e.Graphics.DrawString("Intrastate Dual Participation Listing", headerFont, headerBrush, printRow, strFormat)
        printRow = New RectangleF(50, 55, 750, rowsHeaderHeight)

        ' ToString on a date without a format includes the midnight time in the current culture's
        ' format.
        e.Graphics.DrawString(DateTime.UtcNow.Date.ToString(), headerFont, headerBrush, printRow, strFormat)
        headerFont.Dispose()
        headerBrush.Dispose()
        strFormat.Dispose()
    End Sub

    ''' <summary>
    ''' Applied before every page: top and left margins are 0, right and bottom 40, and portrait
    ''' orientation matches what BeginPrint sets.
    ''' </summary>
    Private Sub PrintDocument1_QueryPageSettings(ByVal sender As Object, ByVal e As QueryPageSettingsEventArgs) Handles PrintDocument1.QueryPageSettings
        e.PageSettings.Margins.Top = 0
        e.PageSettings.Margins.Bottom = 40
        e.PageSettings.Margins.Right = 40
        e.PageSettings.Margins.Left = 0
        e.PageSettings.Landscape = False
    End Sub
    ''' <summary>
    ''' Parses with CDate under the current culture and reformats as month/day/year; text that CDate
    ''' cannot parse raises InvalidCastException.
    ''' </summary>
    Private Function GetDatePart(ByVal value As String) As String
        Dim mDate As Date = CDate(value)

        Return mDate.ToString("MM/dd/yyyy")

    End Function
    ''' <summary>
    ''' Print state shared between BeginPrint and each PrintPage call. The page total is a Double,
    ''' so the footer shows it through Double.ToString.
    ''' </summary>
    Dim _TotalNoOfPages As Double = 1
    ''' <summary>
    ''' Records per page, not lines: each record prints two lines.
    ''' </summary>
    Dim _nRowsPerPage As Short = 31
    Dim _nRowPos As Short
    Dim _iCurrentPage As Integer = 1

#End Region

    ''' <summary>
    ''' The resolved flag is passed as CType of a Boolean to Integer, which in Visual Basic gives -1
    ''' for True and 0 for False. The filtered list is then bound and the grid's row-valid flag
    ''' cleared for the fresh data.
    ''' </summary>
    Private Sub btnGetData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGetData.Click
        Me._presenter.showStatusBarMessage("Loading dual participant data ....", Cursors.WaitCursor)
        Me._presenter.FetchDualParticipantData(CType(cboLocalAgency.SelectedValue, Guid), CType(Me.cboFilterByClinic.SelectedValue, Guid), CType(Me.rdoResolved.Checked, Integer))

        Me.bsDualParticipation.DataSource = Me._presenter.Data.cFilteredDualParticipationList
        Me.grdIntrastateDualParticipation.RowValid = True
        Me._presenter.showStatusBarMessage("Ready", Cursors.Default)
        ' Stays disabled until the grid is emptied again. SetButtonState enables Get Data only
        ' when there are no rows, and Print when there are.
        Call SetButtonState()
        btnGetData.Enabled = False

    End Sub

    ''' <summary>
    ''' Get Data is enabled for the unresolved view, or for the resolved view only when both agency
    ''' and clinic text are present, and in either case only while the grid is empty. For example,
    ''' resolved checked with an empty clinic leaves it disabled.
    ''' </summary>
    Private Sub SetButtonState()
        btnGetData.Enabled = ((Me.rdoUnresolved.Checked) OrElse ((Me.rdoResolved.Checked AndAlso Me.cboFilterByClinic.Text.Length > 0 AndAlso Me.cboLocalAgency.Text.Length > 0))) AndAlso grdIntrastateDualParticipation.RowCount = 0
        btnPrint.Enabled = Me.grdIntrastateDualParticipation.RowCount > 0
    End Sub

    ''' <summary>
    ''' SelectedIndexChanged also fires for changes made in code, such as in BindData and
    ''' LoadClinicNames, so those go through CanChangeDataset too unless the counter is raised. On
    ''' refusal the presenter's clinic is restored with the counter raised.
    ''' </summary>
    Private Sub cboFilterByClinic_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboFilterByClinic.SelectedIndexChanged
        If CanChangeDataset() Then
            Call SetButtonState()
        Else
            Me._CheckChangeIndex += 1
            Me.cboFilterByClinic.SelectedValue = Me._presenter.Clinic

            Me._CheckChangeIndex -= 1

        End If
    End Sub


    ''' <summary>
    ''' On refusal the radio pair is flipped back. That flip raises CheckedChanged again, and the
    ''' raised counter lets it pass without another save check.
    ''' </summary>
    Private Sub rdoResolved_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdoResolved.CheckedChanged
        If CanChangeDataset() Then
            Call SetButtonState()
        Else
            Me._CheckChangeIndex += 1
            If Me.rdoResolved.Checked Then
                Me.rdoUnresolved.Checked = True
            Else
                Me.rdoResolved.Checked = True
            End If
            Me._CheckChangeIndex -= 1

        End If

    End Sub
    ''' <summary>
    ''' When the counter is nonzero the change came from the form itself and is allowed at once.
    ''' Otherwise the counter is raised while the presenter checks and saves, so control changes
    ''' made during that save pass through. On success the grid is emptied, which lets
    ''' SetButtonState enable Get Data for the new filter.
    ''' </summary>
    Private Function CanChangeDataset() As Boolean
        Dim canChange As Boolean
        If Me._CheckChangeIndex = 0 Then
            Me._CheckChangeIndex += 1
            If Me._presenter.CheckAndSave() = True Then
                Me.bsDualParticipation.DataSource = Nothing
                canChange = True
            Else
                canChange = False
            End If
            Me._CheckChangeIndex -= 1
        Else
            canChange = True
        End If
        Return canChange
    End Function

    ''' <summary>
    ''' CanChangeDataset raises the counter before it calls CheckAndSave, so a save started by a
    ''' filter change leaves _RestoreDataset False and the grid stays empty. A save started
    ''' elsewhere with rows shown sets it True. The grid is detached from its binding source while
    ''' the save runs.
    ''' </summary>
    Public Sub StartSave() Implements IIntrastateDualParticipation.StartSave
        Me._RestoreDataset = (Me._CheckChangeIndex = 0 AndAlso Me.grdIntrastateDualParticipation.RowCount > 0)
        Me.grdIntrastateDualParticipation.DataSource = Nothing
    End Sub

    ''' <summary>
    ''' Reattaches the grid to its binding source. When _RestoreDataset is set, the data is fetched
    ''' again through the Get Data click handler, which also disables that button again.
    ''' </summary>
    Public Sub EndSave() Implements IIntrastateDualParticipation.EndSave
        Me.grdIntrastateDualParticipation.DataSource = Me.bsDualParticipation

        If Me._RestoreDataset = True Then
            Me.btnGetData_Click(Me, New System.EventArgs)
        End If

    End Sub
End Class
