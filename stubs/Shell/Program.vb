' Stand-in for the shell program (the host): it builds the root work item, registers the
' services, loads the modules of ProfileCatalog.xml and shows the main form.
Imports Microsoft.Practices.CompositeUI
Imports Microsoft.Practices.CompositeUI.Services
Imports TALMEBEX.Infrastructure.Library
Imports TALMEBEX.Infrastructure.Library.Services
Imports TALMEBEX.Infrastructure.Interface.Services
Imports TALMEBEX.SecurityController.Interface.Services
Imports TALMEBEX.SystemParameterController.Interface.Services
Imports TALMEBEX.CacheConfigController.Interface.Services

Public Module Program

    ''' <summary>
    ''' The data file is ShellData.xml beside the program, or the path given on the command line.
    ''' </summary>
    <STAThread()> _
    Public Sub Main(ByVal args As String())
        Application.EnableVisualStyles()
        Dim data As New ShellData(If(args.Length > 0, args(0), Path.Combine(Application.StartupPath, "ShellData.xml")))

        Dim workItem As New WorkItem()
        Dim store As New CatalogModuleInfoStore()
        workItem.Services.Add(Of IModuleInfoStore)(store)
        workItem.Services.Add(Of IModuleEnumerator)(store)
        workItem.Services.Add(Of IModuleLoaderService)(New ModuleLoaderService())
        workItem.Services.Add(Of ISecurityService)(New SecurityService(data))
        workItem.Services.Add(Of ISystemParameterService)(data)
        workItem.Services.Add(Of IClinicSelectionService)(data)
        workItem.Services.Add(Of ICacheConfigService)(data)
        If data.Connected IsNot Nothing Then workItem.Items.Add(Boolean.Parse(data.Connected), "Connected")

        Dim form As New ShellForm(workItem, data)
        store.SetCatalogPath(Path.Combine(Application.StartupPath, "ProfileCatalog.xml"))
        workItem.Services.Get(Of IModuleLoaderService)().Load(workItem, store.EnumerateModules())
        form.AddAreaEntries()
        Application.Run(form)
    End Sub

End Module
