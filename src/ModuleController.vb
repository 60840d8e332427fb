' Prepares this module when its work item runs: it registers two entity translators built from
' login-service data, then answers a published event by showing the intrastate dual participation
' view in the main workspace. Run fixes the setup order, with translator registration coming
' before the service, menu, tool strip and view steps.
Imports Microsoft.Practices.CompositeUI
Imports Microsoft.Practices.CompositeUI.Commands
Imports Microsoft.Practices.CompositeUI.EventBroker
Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.Infrastructure.Layout
Imports TALMEBEX.Infrastructure.Interface.Services
Imports TALMEBEX.LoginController.Interface.Services
Imports TALMEBEX.Infrastructure.Library.EntityTranslators
Imports System

Public Class ModuleController
    Inherits WorkItemController

    Public Overrides Sub Run()
        RegisterEntityTranslators()
        AddServices()
        ExtendMenu()
        ExtendToolStrip()
        AddViews()
    End Sub

    Private Sub RegisterEntityTranslators()
        ' Passing True makes the lookup raise an exception, rather than return Nothing, when no
        ' login service is registered.
        Dim service As ILoginService = WorkItem.Services.Get(Of ILoginService)(True)
        Dim stfpID As Guid = service.GetStfpID
        Dim sessionID As Guid = service.GetSessionID
        Dim userNames As Generic.Dictionary(Of Guid, String) = service.GetUserNames

        'register translators
        Dim translatorService As IEntityTranslatorService = WorkItem.Services.Get(Of IEntityTranslatorService)(True)
        ' The dataset translator takes only the session ID, while the participation translator
        ' takes the stfp ID and the user-name map read above.
        translatorService.RegisterEntityTranslator(New EntityTranslators.DualParticipationDatasetTranslator(sessionID))
        translatorService.RegisterEntityTranslator(New EntityTranslators.DualParticipationTranslator(stfpID, userNames))
    End Sub



    ''' <summary>
    ''' Handled on the user-interface thread because it creates and shows a view.
    ''' </summary>
    <EventSubscription("Intrastate Dual Participation", Thread:=ThreadOption.UserInterface)> _
    Public Sub OnShowIntrastateDualParticipation(ByVal sender As Object, ByVal e As EventArgs)
        Dim view As OPIntrastateDualParticipation = ShowViewInWorkspace(Of OPIntrastateDualParticipation)("MainWorkspace")
        WorkItem.SmartParts.Remove(view)
    End Sub

    Private Sub AddServices()
    End Sub


    Private Sub ExtendMenu()
    End Sub

    Private Sub ExtendToolStrip()
    End Sub

    Private Sub AddViews()
    End Sub

End Class
