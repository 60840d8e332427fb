' Stand-in for the host's back-end services: login, error messages, codes, local agencies, system parameters,
' security and operations. All of them answer from one data file (ShellData.xml), loaded by ShellData.
Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.LoginController.Interface.BusinessEntities
Imports TALMEBEX.LoginController.Interface.Services
Imports TALMEBEX.ErrorMessageController.Interface.BusinessEntities
Imports TALMEBEX.ErrorMessageController.Interface.Services
Imports TALMEBEX.CodeController.Interface.BusinessEntities
Imports TALMEBEX.CodeController.Interface.Services
Imports TALMEBEX.LAClinicCountiesController.Interface.BusinessEntities
Imports TALMEBEX.LAClinicCountiesController.Interface.Services
Imports TALMEBEX.SystemParameterController.Interface.BusinessEntities
Imports TALMEBEX.SystemParameterController.Interface.Services
Imports TALMEBEX.SecurityController.Interface.Services
Imports TALMEBEX.Services.Operations.BusinessObjects
Imports TALMEBEX.OperationProxyService.Services

''' <summary>The parsed data file the service stand-ins share.</summary>
Public Class ShellData

    Public Class CodeEntry
        Public AssignedCd As String
        Public LongDc As String
        Public Active As Boolean
    End Class

    Public StfpID As Guid
    Public SessionID As Guid
    Public LAID As Guid
    Public ClinicID As Guid
    Public MyClinicIDs As New List(Of Guid)
    Public UserNames As New Dictionary(Of Guid, String)
    ''' <summary>The agencies in file order, each with its clinics.</summary>
    Public Agencies As New List(Of cLocalAgency)
    Public ActiveAgencyIDs As New HashSet(Of Guid)
    Public CodeTables As New Dictionary(Of Integer, List(Of CodeEntry))
    Public ErrorMessages As New Dictionary(Of Integer, String)
    Public SystemParameters As New Dictionary(Of String, String)
    Public ViewLevels As New Dictionary(Of String, Level)
    Public UpdateLevels As New Dictionary(Of String, Level)
    ''' <summary>Execute levels keyed by (application, view).</summary>
    Public ExecuteLevels As New Dictionary(Of Tuple(Of String, String), Level)
    Public DualParticipations As New List(Of DualParticipationEntity)

    Public Sub New(ByVal path As String)
        Dim root = XDocument.Load(path).Root
        Dim agenciesByNumber As New Dictionary(Of String, cLocalAgency)
        Dim clinicsByNumber As New Dictionary(Of String, cClinicList)

        For Each a In root.<Agencies>.<Agency>
            Dim agency As New cLocalAgency With {.ID = New Guid(a.@id), .LocalAgency_FFID_Name = a.@number & " - " & a.@name}
            For Each c In a.<Clinic>
                Dim clinic As New cClinicList With {.ID = New Guid(c.@id), .LA_ID = agency.ID, .ClinicFFID_ClinicName = c.@number & " - " & c.@name}
                agency.cClinicListList.Add(clinic)
                clinicsByNumber.Add(c.@number, clinic)
            Next
            Agencies.Add(agency)
            agenciesByNumber.Add(a.@number, agency)
            If a.@active <> "false" Then ActiveAgencyIDs.Add(agency.ID)
        Next

        Dim login = root.<Login>.First()
        StfpID = New Guid(login.@staffID)
        SessionID = New Guid(login.@sessionID)
        LAID = agenciesByNumber(login.@agency).ID
        ClinicID = clinicsByNumber(login.@clinic).ID
        For Each c In login.<MyClinic>
            MyClinicIDs.Add(clinicsByNumber(c.@number).ID)
        Next

        For Each u In root.<Users>.<User>
            UserNames.Add(New Guid(u.@id), u.@name)
        Next

        For Each t In root.<CodeTables>.<CodeTable>
            CodeTables.Add(CInt(t.@type), t.<Code>.Select(Function(c) New CodeEntry With {.AssignedCd = c.@cd, .LongDc = c.Value, .Active = c.@active <> "false"}).ToList())
        Next

        For Each m In root.<ErrorMessages>.<Message>
            ErrorMessages.Add(CInt(m.@number), m.Value)
        Next

        For Each p In root.<SystemParameters>.<Parameter>
            SystemParameters.Add(p.@name, p.Value)
        Next

        For Each v In root.<Permissions>.<View>
            ViewLevels.Add(v.@name, ParseLevel(v.@view))
            UpdateLevels.Add(v.@name, ParseLevel(v.@update))
        Next
        For Each e In root.<Permissions>.<Execute>
            ExecuteLevels.Add(Tuple.Create(e.@application, e.@view), ParseLevel(e.@level))
        Next

        For Each r In root.<DualParticipations>.<Record>
            Dim p1 = r.<Person1>.First()
            Dim p2 = r.<Person2>.First()
            Dim cln1 = clinicsByNumber(p1.@clinic)
            Dim cln2 = clinicsByNumber(p2.@clinic)
            Dim modifiedBy As New Guid(r.@modifiedBy)
            If Not UserNames.ContainsKey(modifiedBy) Then Throw New InvalidOperationException("Record " & r.@id & ": modifiedBy is not a user.")
            DualParticipations.Add(New DualParticipationEntity With {
                .ID = New Guid(r.@id),
                .LA1_ID = cln1.LA_ID, .Cln1_ID = cln1.ID, .Clinic1 = p1.@clinic,
                .LA2_ID = cln2.LA_ID, .Cln2_ID = cln2.ID, .Clinic2 = p2.@clinic,
                .Name1 = p1.@name, .Person1 = p1.@person, .Family1 = p1.@family, .SexCd1 = p1.@sex, .WICStatus1 = p1.@status,
                .Name2 = p2.@name, .Person2 = p2.@person, .Family2 = p2.@family, .SexCd2 = p2.@sex, .WICStatus2 = p2.@status,
                .BirthDt = Date.ParseExact(r.@birthDt, "yyyy-MM-dd", Globalization.CultureInfo.InvariantCulture),
                .MatchDt = Date.Today.AddDays(-CInt(r.@matchDaysAgo)),
                .ResolvedIn = r.@resolved = "true",
                .ReasonCd = If(r.@reason = "", Nothing, r.@reason),
                .Comment = If(r.@comment = "", Nothing, r.@comment),
                .ModifyStfpID = modifiedBy,
                .ModifyDt = Date.Now.AddDays(-CInt(r.@modifyDaysAgo))})
        Next
    End Sub

    Private Shared Function ParseLevel(ByVal text As String) As Level
        Return CType([Enum].Parse(GetType(Level), text), Level)
    End Function
End Class

Public Class LoginServiceStandIn
    Implements ILoginService

    Private ReadOnly _data As ShellData

    Public Sub New(ByVal data As ShellData)
        _data = data
    End Sub

    Public Function GetStfpID() As Guid Implements ILoginService.GetStfpID
        Return _data.StfpID
    End Function

    Public Function GetSessionID() As Guid Implements ILoginService.GetSessionID
        Return _data.SessionID
    End Function

    Public Function GetUserNames() As Dictionary(Of Guid, String) Implements ILoginService.GetUserNames
        Return New Dictionary(Of Guid, String)(_data.UserNames)
    End Function

    Public Function GetUserApplicationSetting() As cUserApplicationSetting Implements ILoginService.GetUserApplicationSetting
        Return New cUserApplicationSetting With {.LAID = _data.LAID, .ClinicID = _data.ClinicID}
    End Function
End Class

Public Class ErrorMessageServiceStandIn
    Implements IErrorMessageService

    Private ReadOnly _data As ShellData

    Public Sub New(ByVal data As ShellData)
        _data = data
    End Sub

    ''' <summary>A new object on every call; an unknown number gives a message saying so.</summary>
    Public Function GetErrorMessage(ByVal errorNumber As Integer) As cErrorMessage Implements IErrorMessageService.GetErrorMessage
        Dim text As String = Nothing
        If Not _data.ErrorMessages.TryGetValue(errorNumber, text) Then text = "Error message " & errorNumber & " is unknown."
        Return New cErrorMessage With {.ErrorNumber = errorNumber, .PublicErrorDc = text}
    End Function
End Class

Public Class CodeServiceStandIn
    Implements ICodeService

    Private ReadOnly _data As ShellData

    Public Sub New(ByVal data As ShellData)
        _data = data
    End Sub

    Private Function Entries(ByVal codeType As Integer) As List(Of ShellData.CodeEntry)
        Dim list As List(Of ShellData.CodeEntry) = Nothing
        If _data.CodeTables.TryGetValue(codeType, list) Then Return list
        Return New List(Of ShellData.CodeEntry)
    End Function

    Public Function GetCodeList(ByVal codeType As Integer, ByVal sorted As Boolean, Optional ByVal activeOnly As Boolean = False) As cCodeType Implements ICodeService.GetCodeList
        Dim codes As IEnumerable(Of ShellData.CodeEntry) = Entries(codeType)
        If activeOnly Then codes = codes.Where(Function(c) c.Active)
        If sorted Then codes = codes.OrderBy(Function(c) c.LongDc)
        Dim result As New cCodeType With {.CodeType = codeType}
        result.cCodeList.AddRange(codes.Select(Function(c) New cCode With {.AssignedCd = c.AssignedCd, .LongDc = c.LongDc}))
        Return result
    End Function

    ''' <summary>AssignedCd to LongDc of every code of the type, inactive ones too.</summary>
    Public Function GetCodeDescriptions(ByVal codeType As Integer) As Dictionary(Of String, String) Implements ICodeService.GetCodeDescriptions
        Return Entries(codeType).ToDictionary(Function(c) c.AssignedCd, Function(c) c.LongDc)
    End Function
End Class

Public Class LocalAgencyServiceStandIn
    Implements ILocalAgencyService

    Private ReadOnly _data As ShellData

    Public Sub New(ByVal data As ShellData)
        _data = data
    End Sub

    Private Shared Function CopyClinic(ByVal c As cClinicList) As cClinicList
        Return New cClinicList With {.ID = c.ID, .LA_ID = c.LA_ID, .ClinicFFID_ClinicName = c.ClinicFFID_ClinicName}
    End Function

    Private Shared Function CopyAgency(ByVal a As cLocalAgency) As cLocalAgency
        Dim copy As New cLocalAgency With {.ID = a.ID, .LocalAgency_FFID_Name = a.LocalAgency_FFID_Name}
        copy.cClinicListList.AddRange(a.cClinicListList.Select(AddressOf CopyClinic))
        Return copy
    End Function

    Private Function AllClinics() As IEnumerable(Of cClinicList)
        Return _data.Agencies.SelectMany(Function(a) a.cClinicListList)
    End Function

    Private Function ToList(ByVal agencies As IEnumerable(Of cLocalAgency), ByVal activeOnly As Boolean, ByVal includeBlank As Boolean) As ClientList(Of cLocalAgency)
        Dim result As New ClientList(Of cLocalAgency)
        If includeBlank Then result.Add(New cLocalAgency With {.ID = Guid.Empty, .LocalAgency_FFID_Name = ""})
        For Each a In agencies
            If Not activeOnly OrElse _data.ActiveAgencyIDs.Contains(a.ID) Then result.Add(CopyAgency(a))
        Next
        Return result
    End Function

    Public Function GetClinic(ByVal clinicID As Guid) As cClinicList Implements ILocalAgencyService.GetClinic
        Dim clinic = AllClinics().FirstOrDefault(Function(c) c.ID = clinicID)
        Return If(clinic Is Nothing, Nothing, CopyClinic(clinic))
    End Function

    Public Function GetLocalAgency(ByVal LAID As Guid) As cLocalAgency Implements ILocalAgencyService.GetLocalAgency
        Dim agency = _data.Agencies.FirstOrDefault(Function(a) a.ID = LAID)
        Return If(agency Is Nothing, Nothing, CopyAgency(agency))
    End Function

    Public Function GetLocalAgencies(ByVal activeOnly As Boolean, ByVal includeBlank As Boolean) As ClientList(Of cLocalAgency) Implements ILocalAgencyService.GetLocalAgencies
        Return ToList(_data.Agencies, activeOnly, includeBlank)
    End Function

    Public Function GetMyLocalAgencies(ByVal activeOnly As Boolean, ByVal includeBlank As Boolean, ByVal includeAll As Boolean) As ClientList(Of cLocalAgency) Implements ILocalAgencyService.GetMyLocalAgencies
        Return ToList(_data.Agencies.Where(Function(a) includeAll OrElse a.ID = _data.LAID), activeOnly, includeBlank)
    End Function

    Public Function GetMyClinics() As ClientList(Of cClinicList) Implements ILocalAgencyService.GetMyClinics
        Dim result As New ClientList(Of cClinicList)
        For Each id In _data.MyClinicIDs
            Dim clinic = GetClinic(id)
            If clinic IsNot Nothing Then result.Add(clinic)
        Next
        Return result
    End Function
End Class

Public Class SystemParameterServiceStandIn
    Implements ISystemParameterService

    Private ReadOnly _data As ShellData

    Public Sub New(ByVal data As ShellData)
        _data = data
    End Sub

    ''' <summary>Nothing when unknown; a text that is a whole number also gives IntegerValue.</summary>
    Public Function GetSystemParameter(ByVal name As String) As cSystemParameter Implements ISystemParameterService.GetSystemParameter
        Dim text As String = Nothing
        If Not _data.SystemParameters.TryGetValue(name, text) Then Return Nothing
        Dim number As Integer
        Return New cSystemParameter With {.Name = name, .StringValue = text,
                                          .IntegerValue = If(Integer.TryParse(text, number), number, CType(Nothing, Integer?))}
    End Function
End Class

Public Class SecurityServiceStandIn
    Implements ISecurityService

    Private ReadOnly _data As ShellData

    Public Sub New(ByVal data As ShellData)
        _data = data
    End Sub

    Private Shared Function Find(Of TKey)(ByVal levels As Dictionary(Of TKey, Level), ByVal key As TKey) As Level
        Dim found As Level
        If levels.TryGetValue(key, found) Then Return found
        Return Level.None
    End Function

    Public Function GetViewPermissionLevel(ByVal viewName As String) As Level Implements ISecurityService.GetViewPermissionLevel
        Return Find(_data.ViewLevels, viewName)
    End Function

    Public Function GetUpdatePermissionLevel(ByVal viewName As String) As Level Implements ISecurityService.GetUpdatePermissionLevel
        Return Find(_data.UpdateLevels, viewName)
    End Function

    Public Function GetExecutePermissionLevel(ByVal application As String, ByVal viewName As String) As Level Implements ISecurityService.GetExecutePermissionLevel
        Return Find(_data.ExecuteLevels, Tuple.Create(application, viewName))
    End Function

    ''' <summary>Edit right on a unit by the view's update level; Nothing when that level is None.</summary>
    Public Function GetUnitPermission(ByVal viewName As String, ByVal LAID As Guid?, ByVal clinicID As Guid?) As IUnitAccess Implements ISecurityService.GetUnitPermission
        Select Case GetUpdatePermissionLevel(viewName)
            Case Level.Self
                Return New UnitAccess(clinicID.HasValue AndAlso clinicID.Value = _data.ClinicID)
            Case Level.Subordinate
                Return New UnitAccess(LAID.HasValue AndAlso LAID.Value = _data.LAID)
            Case Level.Organization
                Return New UnitAccess(True)
            Case Else
                Return Nothing
        End Select
    End Function

    Private Class UnitAccess
        Implements IUnitAccess

        Private ReadOnly _canEdit As Boolean

        Public Sub New(ByVal canEdit As Boolean)
            _canEdit = canEdit
        End Sub

        Public ReadOnly Property CanEdit() As Boolean Implements IUnitAccess.CanEdit
            Get
                Return _canEdit
            End Get
        End Property
    End Class
End Class

Public Class OperationProxyStandIn
    Implements IOperationProxyService

    Private ReadOnly _data As ShellData
    Private ReadOnly _records As List(Of DualParticipationEntity)

    Public Sub New(ByVal data As ShellData)
        _data = data
        _records = data.DualParticipations.Select(AddressOf Copy).ToList()
    End Sub

    Private Shared Function Copy(ByVal r As DualParticipationEntity) As DualParticipationEntity
        Return New DualParticipationEntity With {
            .ID = r.ID, .LA1_ID = r.LA1_ID, .Cln1_ID = r.Cln1_ID, .LA2_ID = r.LA2_ID, .Cln2_ID = r.Cln2_ID,
            .Name1 = r.Name1, .Name2 = r.Name2, .Clinic1 = r.Clinic1, .Clinic2 = r.Clinic2,
            .Person1 = r.Person1, .Person2 = r.Person2, .Family1 = r.Family1, .Family2 = r.Family2,
            .SexCd1 = r.SexCd1, .SexCd2 = r.SexCd2, .WICStatus1 = r.WICStatus1, .WICStatus2 = r.WICStatus2,
            .BirthDt = r.BirthDt, .MatchDt = r.MatchDt, .ResolvedIn = r.ResolvedIn, .ReasonCd = r.ReasonCd,
            .Comment = r.Comment, .ModifyStfpID = r.ModifyStfpID, .ModifyDt = r.ModifyDt, .IsChanged = False}
    End Function

    ''' <summary>resolved 0: unresolved rows; -1: rows resolved on or after the cutoff. A non-empty agency or clinic keeps rows where either person is in it.</summary>
    Public Function GetDualParticipation(ByVal cutoff As Date, ByVal LAID As Guid, ByVal clinicID As Guid, ByVal resolved As Integer) As DualParticipationDatasetEntity Implements IOperationProxyService.GetDualParticipation
        Dim rows As IEnumerable(Of DualParticipationEntity)
        Select Case resolved
            Case 0
                rows = _records.Where(Function(r) Not r.ResolvedIn)
            Case -1
                rows = _records.Where(Function(r) r.ResolvedIn AndAlso r.ModifyDt >= cutoff)
            Case Else
                rows = Enumerable.Empty(Of DualParticipationEntity)()
        End Select
        If LAID <> Guid.Empty Then rows = rows.Where(Function(r) r.LA1_ID.GetValueOrDefault() = LAID OrElse r.LA2_ID.GetValueOrDefault() = LAID)
        If clinicID <> Guid.Empty Then rows = rows.Where(Function(r) r.Cln1_ID.GetValueOrDefault() = clinicID OrElse r.Cln2_ID.GetValueOrDefault() = clinicID)

        Dim result As New DualParticipationDatasetEntity With {.SessionID = _data.SessionID}
        result.DualParticipationList.AddRange(rows.Select(AddressOf Copy))
        Return result
    End Function

    ''' <summary>Applies the changed rows to the stored records, then answers the same query.</summary>
    Public Function SaveDualParticipation(ByVal dataset As DualParticipationDatasetEntity, ByVal cutoff As Date, ByVal LAID As Guid, ByVal clinicID As Guid, ByVal resolved As Integer) As DualParticipationDatasetEntity Implements IOperationProxyService.SaveDualParticipation
        For Each row In dataset.DualParticipationList.Where(Function(r) r.IsChanged)
            Dim stored = _records.FirstOrDefault(Function(r) r.ID = row.ID)
            If stored Is Nothing Then Continue For
            stored.ResolvedIn = row.ResolvedIn
            stored.ReasonCd = row.ReasonCd
            stored.Comment = row.Comment
            stored.ModifyStfpID = row.ModifyStfpID
            stored.ModifyDt = Date.Now
        Next
        Return GetDualParticipation(cutoff, LAID, clinicID, resolved)
    End Function
End Class
