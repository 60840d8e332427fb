Imports Microsoft.Practices.ObjectBuilder
Imports Microsoft.Practices.CompositeUI
Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.Infrastructure.Layout

''' <summary>
''' Takes the root work item by injection and, on Load, adds a ModuleController-driven child work
''' item beneath it and runs it.
''' </summary>
Public Class ModuleInitializer
    Inherits ModuleInit


    ''' <summary>
    ''' Set only by the constructor; Load needs it non-null.
    ''' </summary>
    Private _rootWorkItem As WorkItem

    ''' <summary>
    ''' ObjectBuilder injects the root work item through this constructor.
    ''' </summary>
    <InjectionConstructor()> _
    Public Sub New(<ServiceDependency()> ByVal rootWorkItem As WorkItem)
        _rootWorkItem = rootWorkItem
    End Sub


    Public Overrides Sub Load()
        MyBase.Load()

        ' Add Module Controller
        Dim moduleController As ControlledWorkItem(Of ModuleController) = _rootWorkItem.WorkItems.AddNew(Of ControlledWorkItem(Of ModuleController))()
        ' Run comes only after AddNew has attached the child to the root.
        moduleController.Controller.Run()
    End Sub

End Class
