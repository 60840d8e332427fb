' The contracts of the other controllers and services the module calls: interfaces and entities only.
' The host hands in their implementations.
Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities

Namespace TALMEBEX.LoginController.Interface.BusinessEntities
    ''' <summary>
    ''' Pairs an agency (LAID) with a clinic. Both are Guid, not Guid?, so a value never set reads
    ''' as Guid.Empty rather than Nothing.
    ''' </summary>
    Public Class cUserApplicationSetting
        Public Property LAID() As Guid
        Public Property ClinicID() As Guid
    End Class
End Namespace

Namespace TALMEBEX.LoginController.Interface.Services
    Public Interface ILoginService
        ''' <summary>
        ''' The login staff ID. DualParticipationTranslator takes a staff ID like this in its
        ''' constructor and stamps it as ModifyStfpID on each changed row it sends.
        ''' </summary>
        Function GetStfpID() As Guid
        ''' <summary>
        ''' A session ID. DualParticipationDatasetTranslator copies the session ID it was built with
        ''' into every dataset it sends to the service.
        ''' </summary>
        Function GetSessionID() As Guid
        ''' <summary>
        ''' Maps staff IDs to display names. DualParticipationTranslator looks up each returned
        ''' row's ModifyStfpID in such a map and leaves UpdateBy unset when the ID is absent, so the
        ''' map need not hold every staff member.
        ''' </summary>
        Function GetUserNames() As Dictionary(Of Guid, String)
        Function GetUserApplicationSetting() As BusinessEntities.cUserApplicationSetting
    End Interface
End Namespace

Namespace TALMEBEX.ErrorMessageController
    ''' <summary>Numbers of the error messages shared by the screens.</summary>
    Public NotInheritable Class EMSC
        ''' <summary>
        ''' This is a Const, so its value is compiled into the code that uses it; changing it means
        ''' rebuilding those callers as well.
        ''' </summary>
        Public Const CloseSaveConfirmation As Integer = 1010
    End Class
End Namespace

Namespace TALMEBEX.ErrorMessageController.Interface.BusinessEntities
    Public Class cErrorMessage
        ''' <summary>
        ''' ErrorNumber is the key that GetErrorMessage is asked for. PublicErrorDc is its text,
        ''' which for a WICValidationResult holds {0}-style placeholders that the result's
        ''' Parameters fill.
        ''' </summary>
        Public Property ErrorNumber() As Integer
        Public Property PublicErrorDc() As String
    End Class
End Namespace

Namespace TALMEBEX.ErrorMessageController.Interface.Services
    Public Interface IErrorMessageService
        ''' <summary>
        ''' Lookup is by number. WICValidationResult carries that number in Message as a string
        ''' (messageNumber.ToString()), so a caller converts it back to Integer before calling this.
        ''' </summary>
        Function GetErrorMessage(ByVal errorNumber As Integer) As BusinessEntities.cErrorMessage
    End Interface
End Namespace

Namespace TALMEBEX.CodeController.Interface.BusinessEntities
    Public Class cCode
        Public Property AssignedCd() As String
        Public Property LongDc() As String
    End Class

    Public Class cCodeType
        Public Property CodeType() As Integer
        ''' <summary>
        ''' Starts as an empty list, so a new cCodeType never hands back Nothing here unless a
        ''' caller assigns it.
        ''' </summary>
        Public Property cCodeList() As New ClientList(Of cCode)
    End Class
End Namespace

Namespace TALMEBEX.CodeController.Interface.Services
    Public Interface ICodeService
        ''' <summary>
        ''' activeOnly is Optional with a default of False, so callers that leave it out pass False;
        ''' sorted must always be given.
        ''' </summary>
        Function GetCodeList(ByVal codeType As Integer, ByVal sorted As Boolean, Optional ByVal activeOnly As Boolean = False) As BusinessEntities.cCodeType
        ''' <summary>
        ''' Looking up an absent key in a Dictionary throws KeyNotFoundException, so callers check
        ''' with ContainsKey or TryGetValue, as DualParticipationTranslator does for user names.
        ''' </summary>
        Function GetCodeDescriptions(ByVal codeType As Integer) As Dictionary(Of String, String)
    End Interface
End Namespace

Namespace TALMEBEX.LAClinicCountiesController.Interface.BusinessEntities
    Public Class cClinicList
        Public Property ID() As Guid
        Public Property LA_ID() As Guid
        ''' <summary>
        ''' Starts as String.Empty, unlike the other strings in these entities, so a new instance
        ''' shows or binds empty text instead of Nothing.
        ''' </summary>
        Public Property ClinicFFID_ClinicName() As String = String.Empty
    End Class

    Public Class cLocalAgency
        Public Property ID() As Guid
        Public Property LocalAgency_FFID_Name() As String
        ''' <summary>
        ''' Starts as an empty list, never Nothing on a new instance.
        ''' </summary>
        Public Property cClinicListList() As New ClientList(Of cClinicList)
    End Class
End Namespace

Namespace TALMEBEX.LAClinicCountiesController.Interface.Services
    Public Interface ILocalAgencyService
        Function GetClinic(ByVal clinicID As Guid) As BusinessEntities.cClinicList
        Function GetLocalAgency(ByVal LAID As Guid) As BusinessEntities.cLocalAgency
        Function GetLocalAgencies(ByVal activeOnly As Boolean, ByVal includeBlank As Boolean) As ClientList(Of BusinessEntities.cLocalAgency)
        ''' <summary>The login user's agency, or every agency when includeAll.</summary>
        Function GetMyLocalAgencies(ByVal activeOnly As Boolean, ByVal includeBlank As Boolean, ByVal includeAll As Boolean) As ClientList(Of BusinessEntities.cLocalAgency)
        ''' <summary>The clinics the login user works in.</summary>
        Function GetMyClinics() As ClientList(Of BusinessEntities.cClinicList)
    End Interface
End Namespace

Namespace TALMEBEX.SystemParameterController.Interface.BusinessEntities
    Public Class cSystemParameter
        Public Property Name() As String
        ''' <summary>
        ''' Nullable: HasValue tells whether the parameter has an integer at all.
        ''' Presenter.ShowSystemMessage reads only StringValue.
        ''' </summary>
        Public Property IntegerValue() As Integer?
        ''' <summary>
        ''' Presenter.ShowSystemMessage shows nothing when this is Nothing or empty.
        ''' </summary>
        Public Property StringValue() As String
    End Class
End Namespace

Namespace TALMEBEX.SystemParameterController.Interface.Services
    Public Interface ISystemParameterService
        ''' <summary>
        ''' Presenter.ShowSystemMessage treats a Nothing result as "no message", so Nothing is a
        ''' handled answer for a name that has no parameter.
        ''' </summary>
        Function GetSystemParameter(ByVal name As String) As BusinessEntities.cSystemParameter
    End Interface
End Namespace

Namespace TALMEBEX.SecurityController.Interface.Services
    Public Interface ISecurityService
        ''' <summary>
        ''' Level's members are numbered in the order None, Self, Subordinate, Organization (0 to
        ''' 3), so comparisons such as &gt;= Level.Subordinate follow that order.
        ''' </summary>
        Function GetViewPermissionLevel(ByVal viewName As String) As Level
        Function GetUpdatePermissionLevel(ByVal viewName As String) As Level
        Function GetExecutePermissionLevel(ByVal application As String, ByVal viewName As String) As Level
        ''' <summary>
        ''' Unlike the other lookups in these contracts, the agency and clinic here are Guid?, so
        ''' Nothing can be passed for either.
        ''' </summary>
        Function GetUnitPermission(ByVal viewName As String, ByVal LAID As Guid?, ByVal clinicID As Guid?) As IUnitAccess
    End Interface
End Namespace

Namespace TALMEBEX.Services.Operations.BusinessObjects
    ''' <summary>One match of two participants in two clinics, as the operations service hands it.</summary>
    Public Class DualParticipationEntity
        Public Property ID() As Guid
        Public Property LA1_ID() As Guid?
        Public Property Cln1_ID() As Guid?
        Public Property LA2_ID() As Guid?
        Public Property Cln2_ID() As Guid?
        Public Property Name1() As String
        Public Property Name2() As String
        Public Property Clinic1() As String
        Public Property Clinic2() As String
        Public Property Person1() As String
        Public Property Person2() As String
        Public Property Family1() As String
        Public Property Family2() As String
        Public Property SexCd1() As String
        Public Property SexCd2() As String
        Public Property WICStatus1() As String
        Public Property WICStatus2() As String
        ''' <summary>
        ''' BirthDt and MatchDt map to cDualParticipation's BirthDtDate and MatchDate; every other
        ''' field keeps its name across the two entities.
        ''' </summary>
        Public Property BirthDt() As Date
        Public Property MatchDt() As Date
        Public Property ResolvedIn() As Boolean
        Public Property ReasonCd() As String
        Public Property Comment() As String
        ''' <summary>
        ''' On the way out, DualParticipationTranslator sets this to its login staff ID for a
        ''' changed row and keeps the stored ID otherwise.
        ''' </summary>
        Public Property ModifyStfpID() As Guid
        Public Property ModifyDt() As Date
        ''' <summary>
        ''' IsChanged is sent to the service. On the way back it is not kept, because
        ''' ServiceToBusiness resets it to False.
        ''' </summary>
        Public Property IsChanged() As Boolean
    End Class

    Public Class DualParticipationDatasetEntity
        Public Property SessionID() As Guid
        ''' <summary>
        ''' Starts empty. DualParticipationDatasetTranslator appends one translated row here for
        ''' each cDualParticipation.
        ''' </summary>
        Public Property DualParticipationList() As New List(Of DualParticipationEntity)
    End Class
End Namespace

Namespace TALMEBEX.OperationProxyService.Services
    ''' <summary>
    ''' Both calls take the same cutoff, agency, clinic and resolved arguments, so a screen saves
    ''' and gets back the list it was showing in one call.
    ''' </summary>
    Public Interface IOperationProxyService
        ''' <summary>resolved 0: the unresolved rows; -1: the rows resolved on or after the cutoff. An agency or clinic other than Guid.Empty keeps the rows where either person is in it.</summary>
        Function GetDualParticipation(ByVal cutoff As Date, ByVal LAID As Guid, ByVal clinicID As Guid, ByVal resolved As Integer) As TALMEBEX.Services.Operations.BusinessObjects.DualParticipationDatasetEntity
        ''' <summary>Applies the changed rows, then answers the same query as GetDualParticipation.</summary>
        Function SaveDualParticipation(ByVal dataset As TALMEBEX.Services.Operations.BusinessObjects.DualParticipationDatasetEntity, ByVal cutoff As Date, ByVal LAID As Guid, ByVal clinicID As Guid, ByVal resolved As Integer) As TALMEBEX.Services.Operations.BusinessObjects.DualParticipationDatasetEntity
    End Interface
End Namespace
