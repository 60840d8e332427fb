Imports Microsoft.Practices.CompositeUI
Imports Microsoft.Practices.CompositeUI.EventBroker
Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.Infrastructure.Library.EntityTranslators
Imports TALMEBEX.IntrastateDualParticipation.Interface.BusinessEntities
Imports TALMEBEX.Services.Operations.BusinessObjects

''' <summary>The shared infrastructure's rules: translator choice, the Save task, a disposed presenter.</summary>
Public Class InfrastructureTests

    ''' <summary>
    ''' A minimal presenter used to watch the base class. It counts Save calls and "Ping"
    ''' deliveries, and AddTask and Close expose the base's protected members to the tests.
    ''' </summary>
    Public Class CountingPresenter
        Inherits Presenter(Of Object)
        Public Saves As Integer
        Public Pings As Integer

        Protected Overrides Function Save() As Boolean
            Saves += 1
            ' Always succeeds, so only the number of calls matters.
            Return True
        End Function

        Public Sub AddTask()
            AddSaveTask("Save", "&Save")
        End Sub

        Public Sub Close()
            CloseView()
        End Sub

        <EventSubscription("Ping", Thread:=ThreadOption.UserInterface)>
        Public Sub OnPing(ByVal sender As Object, ByVal e As EventArgs(Of String))
            Pings += 1
        End Sub
    End Class

    Public Class Pinger
        <EventPublication("Ping", PublicationScope.Global)>
        Public Event Ping As EventHandler(Of EventArgs(Of String))

        Public Sub Send()
            RaiseEvent Ping(Me, New EventArgs(Of String)("ping"))
        End Sub
    End Class

    <Fact>
    Public Sub TranslatorServicePicksTheTranslatorForTheTypesAndThrowsWhenNoneFits()
        Dim service As New EntityTranslatorService()
        service.RegisterEntityTranslator(New TALMEBEX.IntrastateDualParticipation.EntityTranslators.DualParticipationDatasetTranslator(Guid.NewGuid()))
        service.RegisterEntityTranslator(New TALMEBEX.IntrastateDualParticipation.EntityTranslators.DualParticipationTranslator(Guid.NewGuid(), New Dictionary(Of Guid, String)))
        Dim row = service.Translate(Of cDualParticipation)(New DualParticipationEntity With {.Name1 = "SMITH, JANE"})
        Assert.Equal("SMITH, JANE", row.Name1)
        ' No registered translator turns a row entity into a dataset entity, so the service is
        ' expected to throw InvalidOperationException.
        Assert.Throws(Of InvalidOperationException)(Function() service.Translate(Of cDualParticipationDatasetEntity)(New DualParticipationEntity()))
    End Sub

    <Fact>
    Public Sub SaveTaskCallsSaveUntilTheViewIsClosed()
        Dim root As New WorkItem()
        Dim toolbar As New ToolStrip()
        ' The Save task is expected to put its button on the site named "MainToolbar". Registering
        ' a bare ToolStrip there lets the test click that button.
        root.UIExtensionSites.RegisterSite("MainToolbar", toolbar)
        Dim presenter = root.Items.AddNew(Of CountingPresenter)()
        presenter.AddTask()
        Dim button = toolbar.Items(0)
        button.PerformClick()
        Assert.Equal(1, presenter.Saves)
        ' After CloseView the same button is still clickable but must no longer reach Save.
        presenter.Close()
        button.PerformClick()
        Assert.Equal(1, presenter.Saves)
    End Sub

    <Fact>
    Public Sub DisposedPresenterGetsNoMoreEvents()
        Dim root As New WorkItem()
        ' The presenter sits in a child work item and the publisher in the root. Global scope
        ' reaches the presenter until Dispose, after which no more pings may arrive.
        Dim presenter = root.WorkItems.AddNew(Of WorkItem)().Items.AddNew(Of CountingPresenter)()
        Dim pinger = root.Items.AddNew(Of Pinger)()
        pinger.Send()
        Assert.Equal(1, presenter.Pings)
        presenter.Dispose()
        pinger.Send()
        Assert.Equal(1, presenter.Pings)
    End Sub

End Class
