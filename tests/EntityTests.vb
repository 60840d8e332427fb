Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Library.EntityTranslators
Imports TALMEBEX.IntrastateDualParticipation.Interface.BusinessEntities
Imports TALMEBEX.Services.Operations.BusinessObjects
Imports Microsoft.Practices.EnterpriseLibrary.Validation

''' <summary>The module's entities and translators.</summary>
Public Class EntityTests

    <Fact>
    Public Sub DatasetGoesToTheScreenAndBackThroughBothTranslators()
        ' staff is the ID expected on rows that change on the screen. other is an updater that the
        ' name map knows. session is the ID expected on the dataset when it goes back.
        Dim staff = Guid.NewGuid(), session = Guid.NewGuid(), other = Guid.NewGuid()
        Dim service As New EntityTranslatorService()
        ' Registered as ModuleController registers them.
        service.RegisterEntityTranslator(New TALMEBEX.IntrastateDualParticipation.EntityTranslators.DualParticipationDatasetTranslator(session))
        service.RegisterEntityTranslator(New TALMEBEX.IntrastateDualParticipation.EntityTranslators.DualParticipationTranslator(staff, New Dictionary(Of Guid, String) From {{other, "Ann Lee"}}))
        Dim source As New DualParticipationDatasetEntity()
        source.DualParticipationList.Add(New DualParticipationEntity With {.ID = Guid.NewGuid(), .ModifyStfpID = other, .ReasonCd = "01"})
        source.DualParticipationList.Add(New DualParticipationEntity With {.ID = Guid.NewGuid(), .ModifyStfpID = other})

        ' A fresh translation is expected to need no save, to start with an empty filtered list,
        ' and to look up the updater's name from the map.
        Dim screen = service.Translate(Of cDualParticipationDatasetEntity)(source)
        Assert.Equal("Ann Lee", screen.cDualParticipationList(0).UpdateBy)
        Assert.False(screen.CheckIfSaveNeeded())
        Assert.Empty(screen.cFilteredDualParticipationList)
        ' Only the second row changes. On the way back it alone is expected to be stamped with
        ' staff and flagged IsChanged. The first row keeps its stored updater and reason.
        screen.cDualParticipationList(1).Comment = "called both clinics"

        Dim back = service.Translate(Of DualParticipationDatasetEntity)(screen)
        Assert.Equal(session, back.SessionID)
        Assert.Equal(other, back.DualParticipationList(0).ModifyStfpID)
        Assert.Equal("01", back.DualParticipationList(0).ReasonCd)
        Assert.Equal(staff, back.DualParticipationList(1).ModifyStfpID)
        Assert.True(back.DualParticipationList(1).IsChanged)
    End Sub

    <Fact>
    Public Sub SaveIsNeededOnlyForChangedRowsAndOnlyThoseStay()
        Dim data As New cDualParticipationDatasetEntity()
        Dim kept As New cDualParticipation(), dropped As New cDualParticipation()
        data.cDualParticipationList.AddRange({kept, dropped})
        Assert.False(data.CheckIfSaveNeeded())
        Dim raised As New List(Of String)
        AddHandler kept.PropertyChanged, Sub(s, e) raised.Add(e.PropertyName)
        ' Setting one property is expected to make CheckIfSaveNeeded True and to raise exactly one
        ' PropertyChanged naming that property.
        kept.ResolvedIn = True
        Assert.True(data.CheckIfSaveNeeded())
        Assert.Equal({"ResolvedIn"}, raised)
        ' RemoveUnchanged is expected to drop the untouched row and keep only the changed one.
        data.RemoveUnchanged()
        Assert.Equal({kept}, data.cDualParticipationList)
    End Sub

    <Fact>
    Public Sub ResolvedRowNeedsAReason()
        Dim row As New cDualParticipation With {.Name1 = "SMITH, JANE", .Name2 = "SMITH, JANET", .ResolvedIn = True}
        ' The single result is cast to WICValidationResult so both the message and its parameters,
        ' the two names, can be checked.
        Dim result = Validation.Validate(row).Cast(Of WICValidationResult)().Single()
        Assert.Equal(CStr(cDualParticipation.ResolvedNeedsReasonMessage), result.Message)
        Assert.Equal({"SMITH, JANE", "SMITH, JANET"}, result.Parameters)
        row.ReasonCd = "01"
        Assert.Empty(Validation.Validate(row))
        ' A default row that is not resolved and has no reason passes validation.
        Assert.Empty(Validation.Validate(New cDualParticipation()))
    End Sub

End Class
