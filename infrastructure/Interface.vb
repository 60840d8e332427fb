Imports Microsoft.Practices.CompositeUI
Imports TALMEBEX.SystemParameterController.Interface.Services

Namespace TALMEBEX.Infrastructure.Interface

    Public Enum Level
        None
        Self
        Subordinate
        Organization
    End Enum

    Public Interface IUnitAccess
        ReadOnly Property CanEdit() As Boolean
    End Interface

    Public Class EventArgs(Of T)
        Inherits System.EventArgs

        Public Sub New(ByVal data As T)
            Me.Data = data
        End Sub

        Public Property Data() As T
    End Class

    ''' <summary>
    ''' Base of the screens' presenters: the view, the work item, the shell's Save task and system message.
    ''' </summary>
    Public Class Presenter(Of TView)
        Implements IDisposable

        Private Const ToolbarSite As String = "MainToolbar"
        Private Const SystemMessageSite As String = "SystemMessage"
        Private _saveTask As ToolStripButton
        Private _systemMessage As ToolStripLabel

        Public Property View() As TView

        <ServiceDependency()> _
        Public Property WorkItem() As WorkItem

        Public Overridable Sub OnViewReady()
        End Sub

        ''' <summary>Puts a button with this text on the shell's toolbar; its Click calls Save.</summary>
        Protected Sub AddSaveTask(ByVal name As String, ByVal text As String)
            _saveTask = New ToolStripButton(text)
            _saveTask.Name = name
            AddHandler _saveTask.Click, AddressOf OnSaveTask
            WorkItem.UIExtensionSites(ToolbarSite).Add(_saveTask)
        End Sub

        Protected Sub RemoveSaveTask()
            If _saveTask IsNot Nothing Then WorkItem.UIExtensionSites(ToolbarSite).Remove(_saveTask)
        End Sub

        Private Sub OnSaveTask(ByVal sender As Object, ByVal e As System.EventArgs)
            Save()
        End Sub

        Protected Overridable Function Save() As Boolean
            Return True
        End Function

        Protected Overridable Sub PrepareToClose()
        End Sub

        ''' <summary>Prepares the view to close, then unhooks the Save task from Save.</summary>
        Protected Sub CloseView()
            PrepareToClose()
            If _saveTask IsNot Nothing Then RemoveHandler _saveTask.Click, AddressOf OnSaveTask
        End Sub

        ''' <summary>Shows the text of system parameter "SystemMessage" on the shell's message site.</summary>
        Protected Sub ShowSystemMessage()
            Dim parameter = WorkItem.Services.Get(Of ISystemParameterService)(True).GetSystemParameter("SystemMessage")
            If parameter Is Nothing OrElse String.IsNullOrEmpty(parameter.StringValue) Then Return
            _systemMessage = WorkItem.UIExtensionSites(SystemMessageSite).Add(New ToolStripLabel(parameter.StringValue))
        End Sub

        Protected Sub RemoveSystemMessage()
            If _systemMessage IsNot Nothing Then WorkItem.UIExtensionSites(SystemMessageSite).Remove(_systemMessage)
        End Sub

        ''' <summary>Takes the presenter off the event broker, so a closed screen gets no more events.</summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            If WorkItem IsNot Nothing Then WorkItem.Items.Remove(Me)
        End Sub
    End Class

    Public Class WorkItemController
        <ServiceDependency()> _
        Public Property WorkItem() As WorkItem

        Public Overridable Sub Run()
        End Sub

        ''' <summary>Builds the view through SmartParts (so its presenter is created and joined) and shows it in the named workspace.</summary>
        Protected Function ShowViewInWorkspace(Of TView)(ByVal workspaceName As String) As TView
            Dim view As TView = WorkItem.SmartParts.AddNew(Of TView)()
            WorkItem.Workspaces(workspaceName).Show(view)
            Return view
        End Function
    End Class

    ''' <summary>A work item whose controller is built up in it.</summary>
    Public Class ControlledWorkItem(Of TController)
        Inherits WorkItem

        <Microsoft.Practices.ObjectBuilder.CreateNew()> _
        Public Property Controller() As TController
    End Class

End Namespace

Namespace TALMEBEX.Infrastructure.Interface.BusinessEntities

    Public Class ClientList(Of T)
        Inherits List(Of T)
    End Class

    ''' <summary>A validation result whose Message is an error-message number; Parameters fill that message's placeholders.</summary>
    Public Class WICValidationResult
        Inherits Microsoft.Practices.EnterpriseLibrary.Validation.ValidationResult

        Private ReadOnly _parameters As Object()

        Public Sub New(ByVal messageNumber As Integer, ByVal ParamArray parameters As Object())
            MyBase.New(messageNumber.ToString())
            _parameters = parameters
        End Sub

        Public ReadOnly Property Parameters() As Object()
            Get
                Return _parameters
            End Get
        End Property
    End Class

End Namespace

Namespace TALMEBEX.Infrastructure.Interface.Services

    Public Interface IEntityTranslator
        Function CanTranslate(ByVal targetType As Type, ByVal sourceType As Type) As Boolean
        Function Translate(ByVal service As IEntityTranslatorService, ByVal targetType As Type, ByVal source As Object) As Object
    End Interface

    Public Interface IEntityTranslatorService
        Sub RegisterEntityTranslator(ByVal translator As IEntityTranslator)
        Function Translate(Of T)(ByVal source As Object) As T
    End Interface

End Namespace
