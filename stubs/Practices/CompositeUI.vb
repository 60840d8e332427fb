' Stand-in for Microsoft patterns & practices' Composite UI Application Block (no registry serves it):
' the work item with its services, items, smart parts, child work items, workspaces and UI extension
' sites, and the small builder that injects what the module's classes ask for.

Namespace Microsoft.Practices.CompositeUI

    Public Class WorkItem
        Private _parent As WorkItem
        Private _broker As EventBroker.EventBroker
        Private ReadOnly _services As New ServiceCollection(Me)
        Private ReadOnly _items As New ManagedObjectCollection(Me)
        Private ReadOnly _smartParts As New ManagedObjectCollection(Me)
        Private ReadOnly _workItems As New WorkItemCollection(Me)
        Private ReadOnly _workspaces As New WorkspaceCollection(Me)
        Private ReadOnly _sites As New UIExtensionSiteCollection(Me)

        Public ReadOnly Property Parent() As WorkItem
            Get
                Return _parent
            End Get
        End Property

        Public ReadOnly Property Services() As ServiceCollection
            Get
                Return _services
            End Get
        End Property

        Public ReadOnly Property Items() As ManagedObjectCollection
            Get
                Return _items
            End Get
        End Property

        Public ReadOnly Property SmartParts() As ManagedObjectCollection
            Get
                Return _smartParts
            End Get
        End Property

        Public ReadOnly Property WorkItems() As WorkItemCollection
            Get
                Return _workItems
            End Get
        End Property

        Public ReadOnly Property Workspaces() As WorkspaceCollection
            Get
                Return _workspaces
            End Get
        End Property

        Public ReadOnly Property UIExtensionSites() As UIExtensionSiteCollection
            Get
                Return _sites
            End Get
        End Property

        ''' <summary>The one broker of the root work item, shared by all its children.</summary>
        Friend ReadOnly Property Broker() As EventBroker.EventBroker
            Get
                If _parent IsNot Nothing Then Return _parent.Broker
                If _broker Is Nothing Then _broker = New EventBroker.EventBroker()
                Return _broker
            End Get
        End Property

        ''' <summary>This work item or the nearest parent for which has is true; Nothing when none is.</summary>
        Friend Function Holder(ByVal has As Func(Of WorkItem, Boolean)) As WorkItem
            Dim w As WorkItem = Me
            While w IsNot Nothing AndAlso Not has(w)
                w = w.Parent
            End While
            Return w
        End Function

        Friend Sub SetParent(ByVal parent As WorkItem)
            _parent = parent
        End Sub

        ''' <summary>Creates an object through its injection constructor (else the parameterless one, else its only one), then builds it up.</summary>
        Friend Function Build(ByVal type As Type) As Object
            Dim ctor As ConstructorInfo = Nothing
            For Each c As ConstructorInfo In type.GetConstructors()
                If c.IsDefined(GetType(ObjectBuilder.InjectionConstructorAttribute), True) Then ctor = c
            Next
            If ctor Is Nothing Then ctor = type.GetConstructor(Type.EmptyTypes)
            If ctor Is Nothing AndAlso type.GetConstructors().Length = 1 Then ctor = type.GetConstructors()(0)
            If ctor Is Nothing Then Throw New InvalidOperationException("No constructor to build " & type.FullName)
            Dim args As New List(Of Object)
            For Each p As ParameterInfo In ctor.GetParameters()
                args.Add(Dependency(p.ParameterType))
            Next
            Return BuildUp(ctor.Invoke(args.ToArray()))
        End Function

        ''' <summary>Injects ServiceDependency and CreateNew properties and joins the object's events to the broker.</summary>
        Friend Function BuildUp(ByVal obj As Object) As Object
            For Each prop As PropertyInfo In obj.GetType().GetProperties(BindingFlags.Public Or BindingFlags.Instance)
                Dim setter As MethodInfo = prop.GetSetMethod(True)
                If setter Is Nothing Then Continue For
                If prop.IsDefined(GetType(ServiceDependencyAttribute), True) Then
                    setter.Invoke(obj, New Object() {Dependency(prop.PropertyType)})
                ElseIf prop.IsDefined(GetType(ObjectBuilder.CreateNewAttribute), True) Then
                    setter.Invoke(obj, New Object() {Build(prop.PropertyType)})
                End If
            Next
            Broker.Register(obj)
            Return obj
        End Function

        Private Function Dependency(ByVal type As Type) As Object
            If type Is GetType(WorkItem) Then Return Me
            Return _services.Get(type, True)
        End Function
    End Class

    ''' <summary>Services by type, looked up through the parent work items.</summary>
    Public Class ServiceCollection
        Private ReadOnly _owner As WorkItem
        Private ReadOnly _services As New Dictionary(Of Type, Object)

        Friend Sub New(ByVal owner As WorkItem)
            _owner = owner
        End Sub

        Public Sub Add(Of T)(ByVal service As T)
            ' Adding a second service of the same type replaces the first here. The Composite UI
            ' Application Block's ServiceCollection instead throws when a service of that type is
            ' already added.
            _services(GetType(T)) = service
        End Sub

        Public Function [Get](Of T)(Optional ByVal ensureExists As Boolean = False) As T
            Return CType([Get](GetType(T), ensureExists), T)
        End Function

        Public Function [Get](ByVal type As Type, ByVal ensureExists As Boolean) As Object
            Dim holder As WorkItem = _owner.Holder(Function(w) w.Services._services.ContainsKey(type))
            If holder IsNot Nothing Then Return holder.Services._services(type)
            ' A missing required service throws InvalidOperationException here. The Composite UI
            ' Application Block throws its ServiceMissingException instead.
            If ensureExists Then Throw New InvalidOperationException("Service not found: " & type.FullName)
            Return Nothing
        End Function
    End Class

    ''' <summary>Objects a work item holds; adding builds them up, removing takes them off the event broker.</summary>
    Public Class ManagedObjectCollection
        Private ReadOnly _owner As WorkItem
        Private ReadOnly _list As New List(Of Object)

        Friend Sub New(ByVal owner As WorkItem)
            _owner = owner
        End Sub

        Public Function Add(ByVal obj As Object) As Object
            _list.Add(_owner.BuildUp(obj))
            Return obj
        End Function

        Public Function AddNew(Of T)() As T
            Dim obj As Object = _owner.Build(GetType(T))
            _list.Add(obj)
            Return CType(obj, T)
        End Function

        Public Sub Remove(ByVal obj As Object)
            _list.Remove(obj)
            _owner.Broker.Unregister(obj)
        End Sub
    End Class

    Public Class WorkItemCollection
        Private ReadOnly _owner As WorkItem
        Private ReadOnly _list As New List(Of WorkItem)

        Friend Sub New(ByVal owner As WorkItem)
            _owner = owner
        End Sub

        ''' <summary>A child work item: its parent is set first, then it is built up in itself.</summary>
        Public Function AddNew(Of T As {WorkItem, New})() As T
            Dim child As New T()
            child.SetParent(_owner)
            child.BuildUp(child)
            _list.Add(child)
            Return child
        End Function
    End Class

    Public Class WorkspaceCollection
        Private ReadOnly _owner As WorkItem
        Private ReadOnly _workspaces As New Dictionary(Of String, IWorkspace)

        Friend Sub New(ByVal owner As WorkItem)
            _owner = owner
        End Sub

        Public Sub Add(ByVal workspace As IWorkspace, ByVal name As String)
            _workspaces(name) = workspace
        End Sub

        Default Public ReadOnly Property Item(ByVal name As String) As IWorkspace
            Get
                Dim holder As WorkItem = _owner.Holder(Function(w) w.Workspaces._workspaces.ContainsKey(name))
                If holder IsNot Nothing Then Return holder.Workspaces._workspaces(name)
                Throw New KeyNotFoundException("Workspace not found: " & name)
            End Get
        End Property
    End Class

    Public Class UIExtensionSiteCollection
        Private ReadOnly _owner As WorkItem
        Private ReadOnly _sites As New Dictionary(Of String, UIExtensionSite)

        Friend Sub New(ByVal owner As WorkItem)
            _owner = owner
        End Sub

        Public Sub RegisterSite(ByVal name As String, ByVal strip As ToolStrip)
            _sites(name) = New UIExtensionSite(strip)
        End Sub

        Default Public ReadOnly Property Item(ByVal name As String) As UIExtensionSite
            Get
                Dim holder As WorkItem = _owner.Holder(Function(w) w.UIExtensionSites._sites.ContainsKey(name))
                If holder IsNot Nothing Then Return holder.UIExtensionSites._sites(name)
                Throw New KeyNotFoundException("UI extension site not found: " & name)
            End Get
        End Property
    End Class

    ''' <summary>A tool strip that modules put their items on.</summary>
    Public Class UIExtensionSite
        Private ReadOnly _strip As ToolStrip

        Friend Sub New(ByVal strip As ToolStrip)
            _strip = strip
        End Sub

        Public Function Add(Of T As ToolStripItem)(ByVal item As T) As T
            _strip.Items.Add(item)
            Return item
        End Function

        Public Sub Remove(ByVal item As ToolStripItem)
            _strip.Items.Remove(item)
        End Sub
    End Class

    Public Class ModuleInit
        Public Overridable Sub Load()
        End Sub
    End Class

    <AttributeUsage(AttributeTargets.Property Or AttributeTargets.Parameter)> _
    Public Class ServiceDependencyAttribute
        Inherits Attribute
    End Class

    Public Interface IWorkspace
        Sub Show(ByVal smartPart As Object)
    End Interface

    Namespace SmartParts
        <AttributeUsage(AttributeTargets.Class)> _
        Public Class SmartPartAttribute
            Inherits Attribute
        End Class
    End Namespace

    Namespace WinForms
        ''' <summary>A panel that docks the smart part it is given (a form with TopLevel False too) and shows it.</summary>
        Public Class PanelWorkspace
            Inherits Panel
            Implements IWorkspace

            Public Sub Show(ByVal smartPart As Object) Implements IWorkspace.Show
                Dim control As Control = CType(smartPart, Control)
                control.Dock = DockStyle.Fill
                Controls.Add(control)
                control.BringToFront()
                control.Show()
            End Sub
        End Class
    End Namespace

End Namespace

Namespace Microsoft.Practices.ObjectBuilder
    ' Stand-in for ObjectBuilder's injection attributes.

    <AttributeUsage(AttributeTargets.Constructor)> _
    Public Class InjectionConstructorAttribute
        Inherits Attribute
    End Class

    <AttributeUsage(AttributeTargets.Property)> _
    Public Class CreateNewAttribute
        Inherits Attribute
    End Class
End Namespace
