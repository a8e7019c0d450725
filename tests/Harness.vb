Imports Microsoft.Practices.CompositeUI
Imports Microsoft.Practices.CompositeUI.Commands
Imports Microsoft.Practices.CompositeUI.Configuration
Imports Microsoft.Practices.CompositeUI.EventBroker
Imports Microsoft.Practices.CompositeUI.Services
Imports SCSFContrib.CompositeUI.WinForms.Workspaces
Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.Infrastructure.Interface.Services
Imports TALMEBEX.Infrastructure.Library
Imports TALMEBEX.Infrastructure.Library.Services
Imports TALMEBEX.SecurityController.Interface.BusinessEntities
Imports TALMEBEX.SecurityController.Interface.Services
Imports TALMEBEX.SystemParameterController.Interface.BusinessEntities
Imports TALMEBEX.SystemParameterController.Interface.Services
Imports TALMEBEX.CacheConfigController.Interface.Services

''' <summary>
''' Test double of the back end: the answers each test sets.
''' </summary>
Public Class BackEnd
    Implements ISecurityService, ISystemParameterService, IClinicSelectionService, ICacheConfigService
    Public ReadOnly Areas As New HashSet(Of String) From {"SA"}
    Public ReadOnly Permissions As New Dictionary(Of String, Permission)
    Public ReadOnly Parameters As New Dictionary(Of String, String) From {
        {"System.UseEmergencyPreparedness", "YES"}, {"ClinicServices.UseFarmersMarket", "YES"},
        {"System.FoodBenefitDeliveryMethod", "EBT"}, {"EBT.EBTDeliveryMethod", "Online"}, {"SA.BusinessAreaMessage", "Area note"}}
    Public Resets, CacheRefreshes As Integer

    Public Sub New()
        For Each area As String In New String() {"CS", "FM", "FN", "OP"}
            Permissions(area & "|SA") = New Permission With {.IsAdmin = True}
        Next
    End Sub

    ''' <summary>
    ''' Rights letters: E CanEnable, V CanView, U CanUpdate.
    ''' </summary>
    Public Sub Grant(ByVal unit As String, ByVal rights As String)
        Permissions("SA|" & unit) = New Permission With {.CanEnable = rights.Contains("E"), .CanView = rights.Contains("V"), .CanUpdate = rights.Contains("U")}
    End Sub

    Public Function GetMyPermission(ByVal area As String, ByVal unitName As String) As Permission Implements ISecurityService.GetMyPermission
        Return If(Permissions.ContainsKey(area & "|" & unitName), Permissions(area & "|" & unitName), Nothing)
    End Function

    Public Function CanIAccessSystemAreas(ByVal area As String) As Boolean Implements ISecurityService.CanIAccessSystemAreas
        Return Areas.Contains(area)
    End Function

    Public Sub ResetSecurity() Implements ISecurityService.ResetSecurity
        Resets += 1
    End Sub

    Public Function GetSystemParameter(ByVal name As String) As SystemParameter Implements ISystemParameterService.GetSystemParameter
        Return New SystemParameter With {.CharacterValue = If(Parameters.ContainsKey(name), Parameters(name), Nothing)}
    End Function

    Public Function IsNavigationEnable(ByVal area As String) As Boolean Implements IClinicSelectionService.IsNavigationEnable
        Return True
    End Function

    Public Function NavigationExcludedNodes(ByVal area As String) As String Implements IClinicSelectionService.NavigationExcludedNodes
        Return ""
    End Function

    Public Function IsGLDataRecon() As Boolean Implements IClinicSelectionService.IsGLDataRecon
        Return False
    End Function

    Public Sub GetFMCache() Implements ICacheConfigService.GetFMCache
        CacheRefreshes += 1
    End Sub
End Class

''' <summary>
''' Test double of the module store: the catalog path last set, and the modules each test lists.
''' </summary>
Public Class Catalog
    Implements IModuleInfoStore, IModuleEnumerator
    Public CatalogPath As String
    Public ReadOnly Modules As New List(Of IModuleInfo)

    Public Sub SetCatalogPath(ByVal catalogPath As String) Implements IModuleInfoStore.SetCatalogPath
        Me.CatalogPath = catalogPath
    End Sub

    Public Function EnumerateModules() As IModuleInfo() Implements IModuleEnumerator.EnumerateModules
        Return Modules.ToArray()
    End Function
End Class

''' <summary>
''' Subscribes as the shell and the area's screens do: keeps the menu items, and vetoes leaving
''' a screen when Veto is set.
''' </summary>
Public Class Screens
    Public ReadOnly MenuItems As New List(Of ToolStripMenuItem)
    Public Veto As Boolean

    <EventSubscription("FileMenuUpdate", Thread:=ThreadOption.UserInterface)> _
    Public Sub OnFileMenuUpdate(ByVal sender As Object, ByVal e As EventArgs(Of ToolStripMenuItem))
        MenuItems.Add(e.Data)
    End Sub

    <EventSubscription("CloseYourView")> _
    Public Sub OnCloseYourView(ByVal sender As Object, ByVal e As EventArgs(Of Boolean))
        If Veto Then e.Data = False
    End Sub
End Class

''' <summary>
''' The module joined as the shell joins it: a root work item with the back end, a module store
''' double, the loader, an outlook bar "LeftWorkspace" on a shown form, and the module started through its
''' ModuleInit. Published topics are read from the broker's output.
''' </summary>
Public Class Harness
    Implements IDisposable
    Public ReadOnly WorkItem As New WorkItem()
    Public ReadOnly BackEnd As New BackEnd()
    Public ReadOnly Catalog As New Catalog()
    Public ReadOnly Screens As New Screens()
    Public ReadOnly Loader As New ModuleLoaderService()
    Public ReadOnly Workspace As New OutlookBarWorkspace With {.Dock = DockStyle.Fill}
    Private ReadOnly _form As New Form()
    Private ReadOnly _output As New StringWriter()
    Private ReadOnly _console As TextWriter = Console.Out

    Public Sub New(Optional ByVal setUp As Action(Of Harness) = Nothing)
        If setUp IsNot Nothing Then setUp(Me)
        WorkItem.Services.Add(Of IModuleInfoStore)(Catalog)
        WorkItem.Services.Add(Of IModuleEnumerator)(Catalog)
        WorkItem.Services.Add(Of IModuleLoaderService)(Loader)
        WorkItem.Services.Add(Of ISecurityService)(BackEnd)
        WorkItem.Services.Add(Of ISystemParameterService)(BackEnd)
        WorkItem.Services.Add(Of IClinicSelectionService)(BackEnd)
        WorkItem.Services.Add(Of ICacheConfigService)(BackEnd)
        WorkItem.Commands("Change Clinic").Status = CommandStatus.Disabled
        WorkItem.BuildUp(Screens)
        _form.Controls.Add(Workspace)
        _form.Show()
        WorkItem.Workspaces.Add(Workspace, "LeftWorkspace")
        Console.SetOut(_output)
        Loader.Load(WorkItem, New ModuleInfo("TALMEBEXSAViewModule.dll"))
    End Sub

    Public Sub Fire(ByVal topic As String, Optional ByVal e As System.EventArgs = Nothing)
        WorkItem.EventTopics(topic).Fire(Me, If(e, System.EventArgs.Empty))
    End Sub

    ''' <summary>
    ''' The topics published since the last call, one "Topic: name Data: value" line each.
    ''' </summary>
    Public Function Published() As String()
        Dim lines As String() = _output.ToString().Split(New String() {Environment.NewLine}, StringSplitOptions.RemoveEmptyEntries)
        _output.GetStringBuilder().Clear()
        Return lines
    End Function

    Public ReadOnly Property BarButton() As Button
        Get
            Return Workspace.Controls.OfType(Of Button)().Single()
        End Get
    End Property

    ''' <summary>
    ''' The navigation tree shown in LeftWorkspace, or Nothing.
    ''' </summary>
    Public ReadOnly Property Tree() As TreeView
        Get
            Dim view As UserControl = Workspace.Controls.OfType(Of Panel)().Single().Controls.OfType(Of UserControl)().SingleOrDefault()
            Return If(view Is Nothing, Nothing, view.Controls.OfType(Of TreeView)().Single())
        End Get
    End Property

    Public Function Node(ByVal text As String) As TreeNode
        Return AllNodes(Tree.Nodes).FirstOrDefault(Function(n) n.Text = text)
    End Function

    Private Function AllNodes(ByVal nodes As TreeNodeCollection) As IEnumerable(Of TreeNode)
        Return nodes.Cast(Of TreeNode)().SelectMany(Function(n) {n}.Concat(AllNodes(n.Nodes)))
    End Function

    ''' <summary>
    ''' A locked or disabled node shows grey.
    ''' </summary>
    Public Function Locked(ByVal text As String) As Boolean
        Return Node(text).ForeColor = SystemColors.GrayText
    End Function

    ''' <summary>
    ''' Picks a node as a click does; returns the topics it published.
    ''' </summary>
    Public Function Pick(ByVal text As String) As String()
        Published()
        Tree.SelectedNode = Node(text)
        Return Published()
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Console.SetOut(_console)
        _form.Dispose()
    End Sub
End Class
