Imports TALMEBEX.Infrastructure.Interface.Services
Imports TALMEBEX.Infrastructure.Library.EntityTranslators
Imports TALMEBEX.IntrastateDualParticipation.Interface.BusinessEntities
Imports TALMEBEX.Services.Operations.BusinessObjects

Namespace EntityTranslators

    ''' <summary>The screen's dataset to and from the service's; the session ID goes with the dataset to the service.</summary>
    Public Class DualParticipationDatasetTranslator
        Inherits EntityMapperTranslator(Of cDualParticipationDatasetEntity, DualParticipationDatasetEntity)

        ''' <summary>
        ''' This session ID is stamped on every dataset sent. It is fixed at construction, so a
        ''' different session needs a new translator.
        ''' </summary>
        Private ReadOnly _sessionID As Guid

        Public Sub New(ByVal sessionID As Guid)
            _sessionID = sessionID
        End Sub

        Protected Overrides Function BusinessToService(ByVal service As IEntityTranslatorService, ByVal value As cDualParticipationDatasetEntity) As DualParticipationDatasetEntity
            Dim result As New DualParticipationDatasetEntity()
            result.SessionID = _sessionID
            ' Each row goes through the service, so a DualParticipationTranslator must be
            ' registered on the same service; otherwise Translate throws
            ' InvalidOperationException.
            For Each row As cDualParticipation In value.cDualParticipationList
                result.DualParticipationList.Add(service.Translate(Of DualParticipationEntity)(row))
            Next
            Return result
        End Function

        ''' <summary>
        ''' SessionID is not read on the way in. Rows land in cDualParticipationList only, and
        ''' cFilteredDualParticipationList stays empty in the result.
        ''' </summary>
        Protected Overrides Function ServiceToBusiness(ByVal service As IEntityTranslatorService, ByVal value As DualParticipationDatasetEntity) As cDualParticipationDatasetEntity
            Dim result As New cDualParticipationDatasetEntity()
            For Each row As DualParticipationEntity In value.DualParticipationList
                result.cDualParticipationList.Add(service.Translate(Of cDualParticipation)(row))
            Next
            Return result
        End Function
    End Class

    ''' <summary>
    ''' One row to and from the service's. Changed rows going out carry the login staff ID as
    ''' ModifyStfpID; rows coming back get the name of their ModifyStfpID as UpdateBy.
    ''' </summary>
    Public Class DualParticipationTranslator
        Inherits EntityMapperTranslator(Of cDualParticipation, DualParticipationEntity)

        Private ReadOnly _stfpID As Guid
        ''' <summary>
        ''' The dictionary passed in is held, not copied, so later additions to that same dictionary
        ''' are seen by later translations.
        ''' </summary>
        Private ReadOnly _userNames As Dictionary(Of Guid, String)

        Public Sub New(ByVal stfpID As Guid, ByVal userNames As Dictionary(Of Guid, String))
            _stfpID = stfpID
            _userNames = userNames
        End Sub

        Protected Overrides Function BusinessToService(ByVal service As IEntityTranslatorService, ByVal value As cDualParticipation) As DualParticipationEntity
            ' UpdateBy, CanEdit, AccessChecked and the two ParticipantStatus fields are not sent.
            ' Example: a row with IsChanged True and stored ModifyStfpID A, translated with login
            ' staff ID B, goes out with B; with IsChanged False it keeps A.
            Return New DualParticipationEntity With { _
                .ID = value.ID, .LA1_ID = value.LA1_ID, .Cln1_ID = value.Cln1_ID, .LA2_ID = value.LA2_ID, .Cln2_ID = value.Cln2_ID, _
                .Name1 = value.Name1, .Name2 = value.Name2, .Clinic1 = value.Clinic1, .Clinic2 = value.Clinic2, _
                .Person1 = value.Person1, .Person2 = value.Person2, .Family1 = value.Family1, .Family2 = value.Family2, _
                .SexCd1 = value.SexCd1, .SexCd2 = value.SexCd2, .WICStatus1 = value.WICStatus1, .WICStatus2 = value.WICStatus2, _
                .BirthDt = value.BirthDtDate, .MatchDt = value.MatchDate, .ResolvedIn = value.ResolvedIn, _
                .ReasonCd = value.ReasonCd, .Comment = value.Comment, .IsChanged = value.IsChanged, _
                .ModifyStfpID = If(value.IsChanged, _stfpID, value.ModifyStfpID)}
        End Function

        Protected Overrides Function ServiceToBusiness(ByVal service As IEntityTranslatorService, ByVal value As DualParticipationEntity) As cDualParticipation
            ' Assigning ResolvedIn, ReasonCd and Comment in the initializer goes through their
            ' setters. Any value that differs from the field's default (False or Nothing), such as
            ' a resolved row with reason "X", sets IsChanged, which is why IsChanged is reset
            ' below.
            Dim result As New cDualParticipation With { _
                .ID = value.ID, .LA1_ID = value.LA1_ID, .Cln1_ID = value.Cln1_ID, .LA2_ID = value.LA2_ID, .Cln2_ID = value.Cln2_ID, _
                .Name1 = value.Name1, .Name2 = value.Name2, .Clinic1 = value.Clinic1, .Clinic2 = value.Clinic2, _
                .Person1 = value.Person1, .Person2 = value.Person2, .Family1 = value.Family1, .Family2 = value.Family2, _
                .SexCd1 = value.SexCd1, .SexCd2 = value.SexCd2, .WICStatus1 = value.WICStatus1, .WICStatus2 = value.WICStatus2, _
                .BirthDtDate = value.BirthDt, .MatchDate = value.MatchDt, .ResolvedIn = value.ResolvedIn, _
                .ReasonCd = value.ReasonCd, .Comment = value.Comment, .ModifyStfpID = value.ModifyStfpID}
            ' A staff ID missing from the map leaves UpdateBy as Nothing instead of failing.
            If _userNames.ContainsKey(value.ModifyStfpID) Then result.UpdateBy = _userNames(value.ModifyStfpID)
            ' Filling the row is no change.
            result.IsChanged = False
            Return result
        End Function
    End Class

End Namespace
