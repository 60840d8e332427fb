' Stand-in for the host program: builds the root work item with the back-end service stand-ins and the
' real EntityTranslatorService, the main window with its sites and workspace, and loads the module.
Imports Microsoft.Practices.CompositeUI
Imports TALMEBEX.Infrastructure.Interface.Services
Imports TALMEBEX.Infrastructure.Library.EntityTranslators

Public Module Program

    ''' <summary>The first argument names the data file; ShellData.xml beside the program is the default.</summary>
    <STAThread()> _
    Public Sub Main(ByVal args As String())
        Application.EnableVisualStyles()
        Application.Run(Start(If(args.Length > 0, args(0), IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ShellData.xml"))))
    End Sub

    ''' <summary>The start code the program and the tests share.</summary>
    Public Function Start(ByVal dataFile As String) As ShellForm
        Dim data As New ShellData(dataFile)
        Dim root As New WorkItem()
        root.Services.Add(Of TALMEBEX.LoginController.Interface.Services.ILoginService)(New LoginServiceStandIn(data))
        root.Services.Add(Of TALMEBEX.ErrorMessageController.Interface.Services.IErrorMessageService)(New ErrorMessageServiceStandIn(data))
        root.Services.Add(Of TALMEBEX.CodeController.Interface.Services.ICodeService)(New CodeServiceStandIn(data))
        root.Services.Add(Of TALMEBEX.LAClinicCountiesController.Interface.Services.ILocalAgencyService)(New LocalAgencyServiceStandIn(data))
        root.Services.Add(Of TALMEBEX.SystemParameterController.Interface.Services.ISystemParameterService)(New SystemParameterServiceStandIn(data))
        root.Services.Add(Of TALMEBEX.SecurityController.Interface.Services.ISecurityService)(New SecurityServiceStandIn(data))
        root.Services.Add(Of TALMEBEX.OperationProxyService.Services.IOperationProxyService)(New OperationProxyStandIn(data))
        root.Services.Add(Of IEntityTranslatorService)(New EntityTranslatorService())

        Dim shell As New ShellForm(root)
        root.Items.Add(shell)
        root.UIExtensionSites.RegisterSite("MainToolbar", shell.Toolbar)
        root.UIExtensionSites.RegisterSite("SystemMessage", shell.SystemMessageStrip)
        root.Workspaces.Add(shell.MainWorkspace, "MainWorkspace")

        root.Items.AddNew(Of TALMEBEX.IntrastateDualParticipation.ModuleInitializer)().Load()
        Return shell
    End Function

End Module
