' Drives a screen that lists intrastate dual participation records for a chosen local agency and
' clinic, lets the user edit and save them, and decides which agencies and clinics the user may
' pick. FetchDualParticipantData pulls records newer than a cutoff taken from a system parameter,
' translates them into client entities, fills display fields in FilterDataSets and remembers the
' agency, clinic and resolved filter. Validate collects error text into _strErrorMsg, which Save
' checks before it sends only changed rows back and reloads the reply. CheckAndSave and the close
' handlers ask about unsaved changes before the view and presenter are disposed. Messages and
' status text go out as globally published events.
#Region "Imports"
Imports TALMEBEX.ErrorMessageController.Interface.Services
Imports TALMEBEX.IntrastateDualParticipation.Interface.BusinessEntities
Imports TALMEBEX.OperationProxyService.Services
Imports TALMEBEX.Infrastructure.Interface.Services
Imports System.Linq
Imports TALMEBEX.CodeController.Interface.Services
Imports TALMEBEX.LAClinicCountiesController.Interface.Services
Imports TALMEBEX.SystemParameterController.Interface.Services
Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.SecurityController.Interface.Services
Imports Microsoft.Practices.CompositeUI
Imports Microsoft.Practices.CompositeUI.EventBroker
Imports System.Text
Imports System.Windows.Forms
#End Region

Public Class IntrastateDualParticipationPresenter

    Inherits TALMEBEX.Infrastructure.Interface.Presenter(Of IIntrastateDualParticipation)

#Region "Declaration"

    ''' <summary>
    ''' Backend proxy used both to fetch dual participation records and to save them; it is set once
    ''' in the constructor.
    ''' </summary>
    Private _operationService As IOperationProxyService

    ''' <summary>
    ''' Converts between the service's dataset entity and the client cDualParticipationDatasetEntity
    ''' in both directions, on fetch and on save.
    ''' </summary>
    Private _translator As IEntityTranslatorService
    Private _codeService As TALMEBEX.CodeController.Interface.Services.ICodeService
    Private _loginService As TALMEBEX.LoginController.Interface.Services.ILoginService

    ''' <summary>
    ''' Current client-side dataset. It is Nothing until the first fetch, and CheckAndSave sets it
    ''' back to Nothing once the user has dealt with unsaved changes.
    ''' </summary>
    Private _DualParticipationDataSetEntity As cDualParticipationDatasetEntity

    ''' <summary>
    ''' Error text built by Validate. A non-empty value makes Save refuse to run, and ClearMessages
    ''' resets it to empty.
    ''' </summary>
    Private _strErrorMsg As StringBuilder
    Private _laService As TALMEBEX.LAClinicCountiesController.Interface.Services.ILocalAgencyService
    Private _systemParmService As TALMEBEX.SystemParameterController.Interface.Services.ISystemParameterService
    ''' <summary>
    ''' View permission level for this screen. It is read in OnViewReady and again on every fetch,
    ''' and LocalAgencies and ClinicsInLA branch on it.
    ''' </summary>
    Private _level As TALMEBEX.Infrastructure.Interface.Level
    Private _securityService As TALMEBEX.SecurityController.Interface.Services.ISecurityService

    ''' <summary>
    ''' Filter of the most recent fetch, replayed by Save so the reload after saving shows the same
    ''' selection. Agency and clinic start as the login user's own values in OnViewReady, and the
    ''' resolved indicator stays 0 until a fetch.
    ''' </summary>
    Private _Agency As System.Guid
    Private _Clinic As System.Guid
    Private _ResolvedIndicator As Integer
    Public ReadOnly Property Agency() As System.Guid
        Get
            Return _Agency
        End Get

    End Property
    Public ReadOnly Property Clinic() As System.Guid
        Get
            Return _Clinic
        End Get

    End Property
    Public ReadOnly Property ResolvedIndicator() As Integer
        Get
            Return _ResolvedIndicator
        End Get

    End Property
    ''' <summary>
    ''' Number of days back that records are shown, read from a system parameter on every access. A
    ''' missing parameter, or one with no integer value, gives 0, so the cutoff becomes the current
    ''' moment; a value of 30 gives a cutoff 30 days before now.
    ''' </summary>
    Private ReadOnly Property DualLimitDate() As Integer
        Get
            Dim Ret As Integer = 0

            Dim SysParm As TALMEBEX.SystemParameterController.Interface.BusinessEntities.cSystemParameter
            SysParm = _systemParmService.GetSystemParameter("Operations.IntrastateDualPartViewLimit")
            If SysParm IsNot Nothing Then
                If SysParm.IntegerValue.HasValue Then
                    Ret = SysParm.IntegerValue.Value
                End If
            End If
            Return Ret
        End Get
    End Property

    ''' <summary>
    ''' Builds the agency list for the agency selector from the view level. Self gives only the
    ''' agency of the user's clinic, Subordinate and Organization ask the service for matching
    ''' lists, and any other level falls back to the update level. The list is rebuilt on every
    ''' read.
    ''' </summary>
    Public ReadOnly Property LocalAgencies() As ClientList(Of TALMEBEX.LAClinicCountiesController.Interface.BusinessEntities.cLocalAgency)
        Get
            Dim Ret As ClientList(Of TALMEBEX.LAClinicCountiesController.Interface.BusinessEntities.cLocalAgency) = Nothing

            Select Case _level
                Case Level.Self

                    ' User Application setting for the login user
                    Dim UserAppSetting As TALMEBEX.LoginController.Interface.BusinessEntities.cUserApplicationSetting = Nothing
                    Dim LAID As Guid
                    Dim clinicID As Guid
                    UserAppSetting = _loginService.GetUserApplicationSetting()
                    ' The agency is found through the clinic rather than read from the setting's
                    ' LAID, so the single entry is the agency that owns the user's clinic.
                    clinicID = UserAppSetting.ClinicID

                    'Find the lA for that clinic
                    '' Call LAClinicCountiesService
                    Dim CL As TALMEBEX.LAClinicCountiesController.Interface.BusinessEntities.cClinicList = _laService.GetClinic(clinicID)
                    LAID = CL.LA_ID
                    Dim LA As TALMEBEX.LAClinicCountiesController.Interface.BusinessEntities.cLocalAgency = _laService.GetLocalAgency(LAID)

                    ' Add the LA to the LocalAgency ClientList for the ComboBox populate
                    Ret = New ClientList(Of TALMEBEX.LAClinicCountiesController.Interface.BusinessEntities.cLocalAgency)
                    Ret.Add(LA)

                Case Level.Subordinate
                    Ret = _laService.GetMyLocalAgencies(False, True, False)
                Case Level.Organization
                    Ret = _laService.GetLocalAgencies(True, False)
                Case Else

                    ' When the view level matched none of the cases above, update rights decide
                    ' the list; an update level outside Self, Subordinate and Organization gives
                    ' an empty list.
                    Dim updateLevel As Level = GetUpdateAccess()
                    Select Case updateLevel
                        Case Level.Self, Level.Subordinate
                            Dim LA As TALMEBEX.LAClinicCountiesController.Interface.BusinessEntities.cLocalAgency = _laService.GetLocalAgency(_loginService.GetUserApplicationSetting().LAID)
                            ' When no agency is found, Ret stays Nothing and callers get Nothing
                            ' rather than an empty list.
                            If LA IsNot Nothing Then
                                Ret = New ClientList(Of TALMEBEX.LAClinicCountiesController.Interface.BusinessEntities.cLocalAgency)
                                Ret.Add(LA)
                            End If
                        Case Level.Organization
                            Ret = _laService.GetMyLocalAgencies(True, False, False)
                        Case Else
                            Ret = New ClientList(Of TALMEBEX.LAClinicCountiesController.Interface.BusinessEntities.cLocalAgency)
                    End Select

            End Select

            Return Ret
        End Get

    End Property
    ''' <summary>
    ''' Returns the clinics for the agency at selectedIndex in LocalAgencies. Because that list is
    ''' queried again on each call, the index must fit its current order.
    ''' </summary>
    Public ReadOnly Property ClinicsInLA(ByVal selectedIndex As Integer) As ClientList(Of TALMEBEX.LAClinicCountiesController.Interface.BusinessEntities.cClinicList)
        Get
            Dim Ret As ClientList(Of TALMEBEX.LAClinicCountiesController.Interface.BusinessEntities.cClinicList) = Nothing

            ' User Application setting for the login user
            Dim LAID As Guid
            Dim clinicID As Guid
            clinicID = _loginService.GetUserApplicationSetting().ClinicID
            LAID = _loginService.GetUserApplicationSetting().LAID

            'Find the clinic for that loginuser
            ' Call LAClinicCountiesService
            Dim CL As TALMEBEX.LAClinicCountiesController.Interface.BusinessEntities.cClinicList = _laService.GetClinic(clinicID)

            ' The update level decides the clinic choice when the view level is None, and it also
            ' decides below whether a blank first entry is added.
            Dim updateLevel As Level = GetUpdateAccess()

            If _level = Level.None Then

                Ret = New ClientList(Of TALMEBEX.LAClinicCountiesController.Interface.BusinessEntities.cClinicList)
                ' Any update level not listed here leaves the list empty, and an empty list gets
                ' no blank entry below.
                Select Case updateLevel
                    Case Level.Self
                        ' If the user can update in his own clinic then add that to the cliniclist for populating the combo box
                        If CL IsNot Nothing Then
                            Ret.Add(CL)
                        End If
                    ' Keeps only the clinics of the selected agency that also appear in the user's
                    ' own clinics, matched by ID. GetMyClinics is queried once for each clinic of
                    ' the agency.
                    Case Level.Subordinate
                        ' If the update level is that of Subordinate for LA level then add all of them
                        Dim existingClients As List(Of TALMEBEX.LAClinicCountiesController.Interface.BusinessEntities.cClinicList) = LocalAgencies(selectedIndex).cClinicListList

                        For Each existing As TALMEBEX.LAClinicCountiesController.Interface.BusinessEntities.cClinicList In existingClients

                            For Each client As TALMEBEX.LAClinicCountiesController.Interface.BusinessEntities.cClinicList In _laService.GetMyClinics
                                If existing.ID = client.ID Then
                                    Ret.Add(existing)
                                End If
                            Next
                        Next

                    ' Organization update rights offer every clinic of the selected agency.
                    Case Level.Organization
                        Ret = LocalAgencies(selectedIndex).cClinicListList
                End Select
            Else
                ' With any view level other than None, every clinic of the selected agency is
                ' offered.
                Ret = LocalAgencies(selectedIndex).cClinicListList

            End If
            ' Prepends a new empty cClinicList as a first choice when four things hold: the update
            ' level is not Self, the list is not empty, its first entry has a non-empty ID, and
            ' the view level is not Self. For example, Organization access over clinics A and B
            ' gives blank, A, B. A list that already starts with an empty-ID entry is left as it
            ' is.
            If updateLevel <> Level.Self Then
                If Ret.Count > 0 Then
                    If Ret(0).ID <> Guid.Empty Then
                        If _level <> Level.Self Then
                            Dim c As TALMEBEX.LAClinicCountiesController.Interface.BusinessEntities.cClinicList = New TALMEBEX.LAClinicCountiesController.Interface.BusinessEntities.cClinicList()
                            Ret.Insert(0, c)

                        End If
                    End If
                End If
            End If
            Return Ret
        End Get

    End Property


    ''' <summary>
    ''' Gets the dual participation data.
    ''' </summary>
    Public ReadOnly Property Data() As cDualParticipationDatasetEntity
        Get
            Return _DualParticipationDataSetEntity
        End Get

    End Property
    ''' <summary>
    ''' Code list 52 is read from the code service on every access. ReasonsActive passes an extra
    ''' flag, and ReasonDesc returns the same code type as a code-to-description map.
    ''' </summary>
    Public ReadOnly Property Reasons() As TALMEBEX.CodeController.Interface.BusinessEntities.cCodeType
        Get
            Return Me._codeService.GetCodeList(52, True)
        End Get
    End Property

    Public ReadOnly Property ReasonsActive() As TALMEBEX.CodeController.Interface.BusinessEntities.cCodeType
        Get
            Return Me._codeService.GetCodeList(52, True, True)
        End Get
    End Property

    Public ReadOnly Property ReasonDesc() As Dictionary(Of String, String)
        Get
            Return Me._codeService.GetCodeDescriptions(52)
        End Get
    End Property

#End Region

#Region "Events"


    ''' <summary>
    ''' Published globally under the topic StatusUpdate, so any subscriber to that topic receives
    ''' the status text.
    ''' </summary>
    <EventPublication("StatusUpdate", PublicationScope.Global)> _
    Public Event ShowStatusMessage As EventHandler(Of TALMEBEX.Infrastructure.Interface.EventArgs(Of String))

    ''' <summary>
    ''' Published globally under ShowMessages. An empty list is sent to clear the messages currently
    ''' shown.
    ''' </summary>
    <EventPublication("ShowMessages", PublicationScope.Global)> _
    Public Event SendMessages As EventHandler(Of TALMEBEX.Infrastructure.Interface.EventArgs(Of ClientList(Of TALMEBEX.ErrorMessageController.Interface.BusinessEntities.cErrorMessage)))


    ''' <summary>
    ''' Setter injection by the composite UI container. These services must be in place before
    ''' OnViewReady, which uses the login and system parameter services.
    ''' </summary>
    <ServiceDependency()> _
    Public WriteOnly Property SystemParmService() As TALMEBEX.SystemParameterController.Interface.Services.ISystemParameterService

        Set(ByVal value As TALMEBEX.SystemParameterController.Interface.Services.ISystemParameterService)
            _systemParmService = value
        End Set
    End Property

    <ServiceDependency()> _
    Public WriteOnly Property LocalAgencyService() As TALMEBEX.LAClinicCountiesController.Interface.Services.ILocalAgencyService

        Set(ByVal value As TALMEBEX.LAClinicCountiesController.Interface.Services.ILocalAgencyService)
            _laService = value
        End Set
    End Property

    <ServiceDependency()> _
    Public WriteOnly Property loginService() As TALMEBEX.LoginController.Interface.Services.ILoginService

        Set(ByVal value As TALMEBEX.LoginController.Interface.Services.ILoginService)
            _loginService = value
        End Set
    End Property

#Region "Constructor(s)"
    ''' <summary>
    ''' Initializes the presenter with required services
    ''' </summary>
    ''' <param name="operationService">Required to get data for the view currently bound</param>
    Public Sub New(<ServiceDependency()> ByVal operationService As IOperationProxyService, _
                   <ServiceDependency()> ByVal translator As IEntityTranslatorService)

        ' Store in member variables
        _translator = translator
        _operationService = operationService


    End Sub
#End Region

    <ServiceDependency()> _
    Public WriteOnly Property CodeService() As TALMEBEX.CodeController.Interface.Services.ICodeService

        Set(ByVal value As TALMEBEX.CodeController.Interface.Services.ICodeService)
            _codeService = value
        End Set
    End Property

    <ServiceDependency()> _
    Public Property SecurityService() As TALMEBEX.SecurityController.Interface.Services.ISecurityService
        Get
            Return _securityService
        End Get
        Set(ByVal value As TALMEBEX.SecurityController.Interface.Services.ISecurityService)
            _securityService = value
        End Set
    End Property

    ''' <summary>
    ''' Execute permission is looked up under the OP prefix and the given view name. The security
    ''' service is fetched from the work item on each call rather than taken from the injected
    ''' field.
    ''' </summary>
    Public Function GetExecutePermissionLevel(ByVal viewName As String) As TALMEBEX.Infrastructure.Interface.Level
        Return Me.WorkItem.Services.Get(Of TALMEBEX.SecurityController.Interface.Services.ISecurityService)(True).GetExecutePermissionLevel("OP", viewName)

    End Function

    Public Function setSecurity(ByVal viewName As String, ByVal LAID As Nullable(Of System.Guid), _
                                ByVal clinicId As Nullable(Of System.Guid)) As TALMEBEX.Infrastructure.Interface.IUnitAccess

        ' Unlike the other permission lookups, this uses the injected _securityService, so it
        ' depends on setter injection having run.
        Return _securityService.GetUnitPermission(viewName, LAID, clinicId)

    End Function

    ''' <summary>
    ''' The update and view levels are both keyed by the screen's display name passed to the
    ''' security service.
    ''' </summary>
    Public Function GetUpdateAccess() As TALMEBEX.Infrastructure.Interface.Level
        Return Me.WorkItem.Services.Get(Of TALMEBEX.SecurityController.Interface.Services.ISecurityService)(True).GetUpdatePermissionLevel("Intrastate Dual Participation")
    End Function

    Public Function GetAccessLevel() As TALMEBEX.Infrastructure.Interface.Level
        Return Me.WorkItem.Services.Get(Of TALMEBEX.SecurityController.Interface.Services.ISecurityService)(True).GetViewPermissionLevel("Intrastate Dual Participation")
    End Function

#End Region

#Region "Overrides"
    ''' <summary>
    ''' Registers the Save task, sets the access level and the default filter, then binds the view.
    ''' _level is set before BindData so that LocalAgencies and ClinicsInLA, which branch on it,
    ''' return the right lists if they are read during binding.
    ''' </summary>
    Public Overrides Sub OnViewReady()

        MyBase.OnViewReady()

        AddSaveTask("Save", "&Save")

        'Get the access level for this user.
        _level = GetAccessLevel()

        ' User Application setting for the login user
        _Agency = _loginService.GetUserApplicationSetting().LAID
        ' These defaults become the filter that Save replays if the user saves before any fetch.
        _Clinic = _loginService.GetUserApplicationSetting().ClinicID

        View.BindData()

        ShowSystemMessage()
        RaiseEvent ShowStatusMessage(Me, New TALMEBEX.Infrastructure.Interface.EventArgs(Of String)("Ready"))

        'to allow screen refresh
        Application.DoEvents()

        'Set the cursor Normal. 
        View.SetCursor(Cursors.Default)

    End Sub

    ''' <summary>
    ''' Publishes an empty message list to clear the displayed messages, and resets _strErrorMsg,
    ''' which also lifts the block that an earlier failed validation placed on Save.
    ''' </summary>
    Public Sub ClearMessages()
        Dim clMessages As New ClientList(Of TALMEBEX.ErrorMessageController.Interface.BusinessEntities.cErrorMessage)
        clMessages.Clear()
        _strErrorMsg = New StringBuilder
        RaiseEvent SendMessages(Me, New TALMEBEX.Infrastructure.Interface.EventArgs(Of ClientList(Of TALMEBEX.ErrorMessageController.Interface.BusinessEntities.cErrorMessage))(clMessages))
    End Sub

    ''' <summary>
    '''This function checks whether the application user role has the execute permission or not
    ''' </summary>
    ''' <returns>True if the user can edit, False if no permission.</returns>
    ''' <remarks></remarks>
    ''' 
    Function setAccess() As Boolean
        setAccess = False
        ' Any level other than None returns True.
        If (Me.GetExecutePermissionLevel("Intrastate Dual Participation") <> TALMEBEX.Infrastructure.Interface.Level.None) Then
            setAccess = True
        End If
    End Function

    ''' <summary>
    ''' DoEvents runs between the status event and the cursor change so the status bar can repaint
    ''' before control returns to the view.
    ''' </summary>
    Public Sub showStatusBarMessage(ByVal message As String, ByVal setCursor As Cursor)
        RaiseEvent ShowStatusMessage(Me, New TALMEBEX.Infrastructure.Interface.EventArgs(Of String)(message))
        Application.DoEvents()
        View.SetCursor(setCursor)
    End Sub

    ''' <summary>
    ''' Order matters here. The fetched rows are translated, an empty result adds message 9032, and
    ''' the message list is always published so stale messages are replaced. Then the access level
    ''' is refreshed and display fields are filled, and only then is the filter stored for Save to
    ''' replay.
    ''' </summary>
    Public Sub FetchDualParticipantData(ByVal Agency As Guid, ByVal Clinic As Guid, ByVal ResolvedIndicator As Integer)
        'set wait cursor
        RaiseEvent ShowStatusMessage(Me, New TALMEBEX.Infrastructure.Interface.EventArgs(Of String)("Getting Unresolved Dual Participation..."))
        View.SetCursor(Cursors.WaitCursor)

        ' Cutoff for visible records. With a parameter of 14 and a current time of noon, records
        ' are requested from noon fourteen days earlier.
        Dim DualLimitViewDate As Date = Now.AddDays(-DualLimitDate)


        ' Get the service and get dual participant data using the service
        Dim ErrorMessageS As IErrorMessageService = WorkItem.Services.Get(Of IErrorMessageService)(True)
        Dim CL As New ClientList(Of TALMEBEX.ErrorMessageController.Interface.BusinessEntities.cErrorMessage)

        Dim DualDataSet As TALMEBEX.Services.Operations.BusinessObjects.DualParticipationDatasetEntity = _
            _operationService.GetDualParticipation(DualLimitViewDate, Agency, Clinic, ResolvedIndicator)
        ' Translate the data to the view required data
        _DualParticipationDataSetEntity = _translator.Translate(Of cDualParticipationDatasetEntity)(DualDataSet)

        'get a message when no unresolved dual participation is returned
        If _DualParticipationDataSetEntity.cDualParticipationList.Count = 0 Then
            Dim ErrorM As TALMEBEX.ErrorMessageController.Interface.BusinessEntities.cErrorMessage = ErrorMessageS.GetErrorMessage(9032)
            CL.Add(ErrorM)
        End If
        RaiseEvent SendMessages(Me, New TALMEBEX.Infrastructure.Interface.EventArgs(Of ClientList(Of TALMEBEX.ErrorMessageController.Interface.BusinessEntities.cErrorMessage))(CL))
        _level = GetAccessLevel()
        FilterDataSets()
        _Clinic = Clinic
        _Agency = Agency
        _ResolvedIndicator = ResolvedIndicator
        ' Raise event showing ready status

        RaiseEvent ShowStatusMessage(Me, New TALMEBEX.Infrastructure.Interface.EventArgs(Of String)("Ready"))

        View.SetCursor(Cursors.Default)

    End Sub

    ''' <summary>
    ''' Fills display-only fields on each fetched row and appends the row to the filtered list: the
    ''' modifier's name from the login service, and the two participant status descriptions from
    ''' code type 155. Every ModifyStfpID must be a key of the user name map, because the dictionary
    ''' indexer throws otherwise.
    ''' </summary>
    Private Sub FilterDataSets()
        Dim lUserNames As Dictionary(Of Guid, String) = _loginService.GetUserNames()
        Dim lParticipantStatusCodes As Dictionary(Of String, String) = _codeService.GetCodeDescriptions(155)
        For Each item As cDualParticipation In _DualParticipationDataSetEntity.cDualParticipationList
            item.UpdateBy = lUserNames(item.ModifyStfpID)
            'Participant status codes
            If Not String.IsNullOrEmpty(item.WICStatus1) AndAlso lParticipantStatusCodes.ContainsKey(item.WICStatus1.Trim) Then
                item.ParticipantStatus1 = lParticipantStatusCodes(item.WICStatus1.Trim())
            End If
            If Not String.IsNullOrEmpty(item.WICStatus2) AndAlso lParticipantStatusCodes.ContainsKey(item.WICStatus2.Trim) Then
                item.ParticipantStatus2 = lParticipantStatusCodes(item.WICStatus2.Trim())
            End If
            Data.cFilteredDualParticipationList.Add(item)
        Next

    End Sub

    ''' <summary>
    ''' Runs attribute-based Enterprise Library validation on each row and turns each result's
    ''' message into an error code whose stored text is looked up and formatted. Every failure goes
    ''' into both the published message list and _strErrorMsg. The result is True only when no row
    ''' produced a failure.
    ''' </summary>
    Public Function Validate(ByVal dualParticipation As ClientList(Of cDualParticipation)) As Boolean
        Dim ErrorMessageS As IErrorMessageService = WorkItem.Services.Get(Of IErrorMessageService)(True)
        Dim CL As New ClientList(Of TALMEBEX.ErrorMessageController.Interface.BusinessEntities.cErrorMessage)

        _strErrorMsg = New StringBuilder()
        Dim result As Microsoft.Practices.EnterpriseLibrary.Validation.ValidationResults

        ' Validate this particular record
        For Each activity As cDualParticipation In dualParticipation
            result = Microsoft.Practices.EnterpriseLibrary.Validation.Validation.Validate(Of cDualParticipation)(activity)
            For Each v As TALMEBEX.Infrastructure.Interface.BusinessEntities.WICValidationResult In result
                ' The validation message must be a numeric error code, because Convert.ToInt32
                ' throws on any other text.
                Dim m As TALMEBEX.ErrorMessageController.Interface.BusinessEntities.cErrorMessage = ErrorMessageS.GetErrorMessage(Convert.ToInt32(v.Message))
                ' The stored text is used as a format string, so placeholders such as {0} are
                ' filled from the result's parameters.
                m.PublicErrorDc = String.Format(m.PublicErrorDc, v.Parameters)
                _strErrorMsg.Append(m.PublicErrorDc + ControlChars.NewLine)
                CL.Add(m)
            Next
        Next

        RaiseEvent SendMessages(Me, New TALMEBEX.Infrastructure.Interface.EventArgs(Of ClientList(Of TALMEBEX.ErrorMessageController.Interface.BusinessEntities.cErrorMessage))(CL))
        Return CL.Count = 0

    End Function

    ''' <summary>
    ''' Save the Dual Participation data.
    ''' </summary>
    Protected Overrides Function Save() As Boolean
        ' Refuses with the stored validation text when the last Validate found errors. Returns
        ' True without calling the service when there is no data or nothing has changed. Otherwise
        ' it strips unchanged rows, sends the rest with the remembered filter and a fresh cutoff,
        ' and replaces the local dataset with the server's reply.
        View.SetFocus()
        ' Success is the default, so the no-data and no-changes paths report True.
        Save = True
        If _strErrorMsg IsNot Nothing Then
            If _strErrorMsg.Length > 0 Then
                MessageBox.Show(_strErrorMsg.ToString(), "Save Information", MessageBoxButtons.OK, _
                  MessageBoxIcon.Information)
                Return False
            End If
        End If

        If _DualParticipationDataSetEntity IsNot Nothing Then
            If _DualParticipationDataSetEntity.CheckIfSaveNeeded Then
                View.StartSave()

                RaiseEvent ShowStatusMessage(Me, New TALMEBEX.Infrastructure.Interface.EventArgs(Of String)("Saving Dual Participation..."))

                View.SetCursor(Cursors.WaitCursor)
                'to allow screen refresh
                Application.DoEvents()

                'remove the unchanged entities from the entity to minimize the data transfer.
                _DualParticipationDataSetEntity.RemoveUnchanged()

                ' The cutoff is recomputed from the system parameter at save time, so a changed
                ' parameter affects the reloaded list.
                Dim DualLimitViewDate As Date = Microsoft.VisualBasic.Now.AddDays(-DualLimitDate)

                Dim DualParticipantDatasetEntity As TALMEBEX.Services.Operations.BusinessObjects.DualParticipationDatasetEntity = _operationService.SaveDualParticipation(_translator.Translate(Of TALMEBEX.Services.Operations.BusinessObjects.DualParticipationDatasetEntity)(_DualParticipationDataSetEntity), DualLimitViewDate, _Agency, _Clinic, _ResolvedIndicator)
                ' The reply replaces the local entity, which is why FilterDataSets must run again
                ' before the view rebinds.
                _DualParticipationDataSetEntity = _translator.Translate(Of cDualParticipationDatasetEntity)(DualParticipantDatasetEntity)

                FilterDataSets()
                View.refreshBindData()

                Save = True

                RaiseEvent ShowStatusMessage(Me, New TALMEBEX.Infrastructure.Interface.EventArgs(Of String)("Ready"))
                'to allow screen refresh
                Application.DoEvents()

                'Set the cursor Normal. 
                View.SetCursor(Cursors.Default)

                View.EndSave()

            End If
        End If

    End Function

    ''' <summary>
    ''' Method compares the unsaved changes in the UI to the biz entity to see if any changes have been made..
    ''' Asks the user if he wants to save or not if there are unsaved changes.
    ''' </summary>
    Protected Friend Function CheckAndSave() As Boolean
        ' Returns True when the caller may proceed: there is nothing to save, the user chose No,
        ' or the save succeeded. Cancel or a failed save returns False.
        View.SetFocus()
        CheckAndSave = True

        ' If user did make changes then ask if he wants to save them

        Dim Ok As Boolean = False

        ' With no loaded data there is nothing to save, and the prompt is skipped.
        If Data Is Nothing Then
            Ok = False
        Else
            Ok = Data.CheckIfSaveNeeded
        End If
        If Ok Then

            Select Case MessageBox.Show(Me.WorkItem.Services.Get(Of IErrorMessageService)(True).GetErrorMessage(ErrorMessageController.EMSC.CloseSaveConfirmation).PublicErrorDc(), _
                "Save Confirmation", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
                Case Windows.Forms.DialogResult.Yes
                    CheckAndSave = Save()
                Case Windows.Forms.DialogResult.No
                    CheckAndSave = True
                Case Windows.Forms.DialogResult.Cancel
                    CheckAndSave = False
            End Select
            ' Dropping the dataset after Yes or No stops a later check from prompting again for
            ' the same changes.
            If CheckAndSave Then
                _DualParticipationDataSetEntity = Nothing
            End If
        Else
            CheckAndSave = True
        End If
        ' Messages are cleared only when the caller proceeds, so a cancelled close keeps the
        ' validation errors and the block on Save in place.
        If CheckAndSave Then
            ClearMessages()
        End If


    End Function

#Region "Overrides Of Activity Data View"

#Region "Prepare To Close not used "
    ''' <summary>
    ''' Lets the base class and then the view each do their own close preparation.
    ''' </summary>
    Protected Overrides Sub PrepareToClose()
        MyBase.PrepareToClose()
        View.PrepareToClose()
    End Sub

#End Region

    ''' <summary>
    '''     Close the View when Save has been processed
    ''' </summary>
    Public Sub OnCloseView()

        ' UnSubscribe from Save Activity
        MyBase.CloseView()

        'Remove Save Button
        RemoveSaveTask()

        ' Teardown runs in this order: unsubscribe through the base close, remove the Save task
        ' and the system message, dispose the view if it supports disposal, and finally dispose
        ' the presenter, which must not be used afterwards.
        RemoveSystemMessage()

        'Dispose the View
        If TypeOf View Is IDisposable Then
            CType(View, IDisposable).Dispose()
        End If

        'Dispose presenter
        Me.Dispose()

    End Sub
#End Region

    ''' <summary>
    ''' Handles the common close views task.
    ''' </summary>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub CloseMyView(ByVal e As TALMEBEX.Infrastructure.Interface.EventArgs(Of Boolean))
        ' e.Data carries the decision back to whoever raised the close event, and the view is torn
        ' down only when CheckAndSave allowed it.
        e.Data = CheckAndSave()
        If e.Data Then
            Me.OnCloseView()
        End If
    End Sub

    ''' <summary>
    ''' Handles the close view task initiated by the explorer bar when it is collapsed.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    <EventSubscription("CloseYourView", Thread:=ThreadOption.UserInterface)> _
    Public Sub OnCloseMyView(ByVal sender As Object, ByVal e As TALMEBEX.Infrastructure.Interface.EventArgs(Of Boolean))
        ' Explorer-bar close requests share CloseMyView with program-tree ones, so both ask about
        ' unsaved changes in the same way.
        Me.CloseMyView(e)
    End Sub

    ''' <summary>
    ''' Handles the close view task initiated by the program tree when one of its node is selected.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    <EventSubscription("Close", Thread:=ThreadOption.UserInterface)> _
    Public Sub OnClose(ByVal sender As Object, ByVal e As TALMEBEX.Infrastructure.Interface.EventArgs(Of Boolean))
        Me.CloseMyView(e)
    End Sub
#End Region
End Class
