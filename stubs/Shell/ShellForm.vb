' Stand-in for the host program's main window: menu, toolbar site, system-message site, the
' "MainWorkspace" workspace, the message list and the status line.
Imports Microsoft.Practices.CompositeUI
Imports Microsoft.Practices.CompositeUI.EventBroker
Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.ErrorMessageController.Interface.BusinessEntities

Public Class ShellForm
    Inherits Form

    Public ReadOnly RootWorkItem As WorkItem
    Public ReadOnly MenuBar As New MenuStrip()
    Public ReadOnly Toolbar As New ToolStrip()
    Public ReadOnly SystemMessageStrip As New ToolStrip()
    Public ReadOnly MainWorkspace As New WinForms.PanelWorkspace() With {.Dock = DockStyle.Fill}
    Public ReadOnly Messages As New ListBox() With {.Dock = DockStyle.Bottom, .Height = 60}
    Public ReadOnly Status As New ToolStripStatusLabel()

    <EventPublication("Intrastate Dual Participation", PublicationScope.Global)> _
    Public Event OpenDualParticipation As EventHandler

    <EventPublication("Close", PublicationScope.Global)> _
    Public Event CloseScreen As EventHandler(Of EventArgs(Of Boolean))

    Public Sub New(ByVal rootWorkItem As WorkItem)
        Me.RootWorkItem = rootWorkItem
        Text = "Shell"
        Size = New Drawing.Size(1000, 720)
        MenuBar.Items.Add("Intrastate Dual Participation", Nothing, Sub() RaiseEvent OpenDualParticipation(Me, EventArgs.Empty))
        MenuBar.Items.Add("Close", Nothing, Sub() CloseCurrentScreen())
        Dim statusStrip As New StatusStrip()
        statusStrip.Items.Add(Status)
        Controls.AddRange(New Control() {MainWorkspace, Messages, SystemMessageStrip, Toolbar, MenuBar, statusStrip})
        MainMenuStrip = MenuBar
    End Sub

    ''' <summary>Publishes "Close"; True comes back when the screen let itself be closed (or none was open).</summary>
    Public Function CloseCurrentScreen() As Boolean
        Dim args As New EventArgs(Of Boolean)(True)
        RaiseEvent CloseScreen(Me, args)
        Return args.Data
    End Function

    Protected Overrides Sub OnFormClosing(ByVal e As FormClosingEventArgs)
        e.Cancel = Not CloseCurrentScreen()
        MyBase.OnFormClosing(e)
    End Sub

    <EventSubscription("StatusUpdate", Thread:=ThreadOption.UserInterface)> _
    Public Sub OnStatusUpdate(ByVal sender As Object, ByVal e As EventArgs(Of String))
        Status.Text = e.Data
    End Sub

    <EventSubscription("ShowMessages", Thread:=ThreadOption.UserInterface)> _
    Public Sub OnShowMessages(ByVal sender As Object, ByVal e As EventArgs(Of ClientList(Of cErrorMessage)))
        Messages.Items.Clear()
        For Each message As cErrorMessage In e.Data
            Messages.Items.Add(message.PublicErrorDc)
        Next
    End Sub

End Class
