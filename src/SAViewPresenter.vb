' Presenter for the System Administration area: it builds and shows the navigation tree, loads the
' area's modules, and manages the Print Authorization Keys menu item. On the first LoadSA event it
' creates the navigation view and loads modules from the SA catalog; later loads only refresh
' navigation. Status messages, menu updates and the print request go out as global event
' publications. Clinic changes and other areas' BeforeLoad events come in as subscriptions on the
' UI thread. The navigation view is kept in _navigationView across loads and is discarded when a
' clinic change removes access.
Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.Infrastructure.Interface.WICExtensions
Imports TALMEBEX.Infrastructure.Library
Imports SCSFContrib.CompositeUI.WinForms.Workspaces
Imports Microsoft.Practices.CompositeUI.EventBroker
Imports Microsoft.Practices.CompositeUI.Commands
Imports TALMEBEX.SecurityController.Interface.Services
Imports TALMEBEX.SecurityController.Interface.BusinessEntities
Imports TALMEBEX.SystemParameterController.Interface.Services
Imports TALMEBEX.CacheConfigController.Interface.Services

Public Class SAViewPresenter
    Inherits Infrastructure.Interface.Presenter(Of ISAView)

#Region "Events"

    'Status Bar Event Publication
    <EventPublication("StatusUpdate", PublicationScope.Global)> _
    Public Event ShowStatusMessage As EventHandler(Of EventArgs(Of String))


    '  Event Publication for main file menu 
    <EventPublication("FileMenuUpdate", PublicationScope.Global)> _
    Public Event UpdateMenu As EventHandler(Of EventArgs(Of ToolStripMenuItem))

    <EventPublication("FileMenuDelete", PublicationScope.Global)> _
    Public Event DeleteAuthKeysMenu As EventHandler(Of EventArgs(Of String))

#End Region

#Region "Declarations"
    ''' <summary>
    ''' Stays Nothing until the first LoadSA, and is set back to Nothing when access is lost, so the
    ''' next load rebuilds it.
    ''' </summary>
    Private _navigationView As INavigationView
#End Region

    ' Commands
    <EventPublication("Print Authorization Keys", PublicationScope.Global)> _
    Public Event RequestPrintAuthorizationKeys As EventHandler

#Region "Fields"

    ''' <summary>
    ''' Read from the system parameter service on every access; no value is cached.
    ''' </summary>
    Friend ReadOnly Property StateEmergencyPreparedness() As String
        Get
            Return WorkItem.Services.Get(Of ISystemParameterService)().GetSystemParameter("System.UseEmergencyPreparedness").CharacterValue
        End Get
    End Property
#End Region

#Region "Initialization"

    Public Overrides Sub OnViewReady()
        MyBase.OnViewReady()
    End Sub

#End Region

#Region "Authorization Keys"

    ''' <summary>
    ''' Bound to the "Authorization Keys" command and to the menu item's Click handler added in
    ''' OnLoadSA; it only republishes the request to whichever subscriber does the printing.
    ''' </summary>
    <CommandHandler("Authorization Keys")> _
    Private Sub PrintAuthorizationKeys()
        RaiseEvent RequestPrintAuthorizationKeys(Me, New EventArgs())
    End Sub

#End Region

#Region "Closeview"
    Public Sub OnCloseView()
        CloseView()
    End Sub
#End Region

#Region "Security"

    Public Function GetAccess() As Boolean
        Return WorkItem.Services.Get(Of ISecurityService).CanIAccessSystemAreas("SA")
    End Function
    ''' <summary>
    ''' When no permission record exists the function returns Nothing, which as a Boolean becomes
    ''' False, so a missing record means no access.
    ''' </summary>
    Public Function GetAccessToUnit(ByVal name As String) As Boolean

        Dim permission As Permission = WorkItem.Services.Get(Of ISecurityService).GetMyPermission("SA", name)
        If Not permission Is Nothing Then
            Return permission.CanEnable
        End If
        Return Nothing

    End Function


    ''' <summary>
    ''' When any other area is about to load, the SA print menu item is removed, but only for users
    ''' who could have had it added.
    ''' </summary>
    <EventSubscription("BeforeLoadCS", Thread:=ThreadOption.UserInterface), _
     EventSubscription("BeforeLoadOP", Thread:=ThreadOption.UserInterface), _
     EventSubscription("BeforeLoadFN", Thread:=ThreadOption.UserInterface), _
     EventSubscription("BeforeLoadFM", Thread:=ThreadOption.UserInterface), _
     EventSubscription("BeforeLoadVM", Thread:=ThreadOption.UserInterface), _
     EventSubscription("BeforeLoadScheduler", Thread:=ThreadOption.UserInterface), _
     EventSubscription("BeforeLoadReports", Thread:=ThreadOption.UserInterface)> _
    Public Sub RemoveAuthorizationKeysMenu(ByVal sender As Object, ByVal e As System.EventArgs)
        If GetAccessToUnit("Authorization Keys Output") Then
            RaiseEvent DeleteAuthKeysMenu(Me, New EventArgs(Of String)("Print Authorization Keys"))
        End If
    End Sub

     
#End Region

#Region "Publish Methods"

    <EventSubscription("LoadSA", Thread:=ThreadOption.UserInterface)> _
    Public Sub OnLoadSA(ByVal sender As Object, ByVal e As System.EventArgs)

        ' On the first load only, the view is created and modules are loaded under a wait cursor;
        ' DoEvents lets the status text paint before the slow work.
        If _navigationView Is Nothing Then
            _navigationView = WorkItem.SmartParts.AddNew(Of NavigationView)()
            _navigationView.SetCursor(Cursors.WaitCursor)
            RaiseEvent ShowStatusMessage(Me, New EventArgs(Of String)("Preparing System Administration..."))
            Application.DoEvents()
            LoadModules()
        Else
            _navigationView.SetNavigation()
        End If

        '******BEGIN Refresh FM Cache 
        Dim emergencyPreparedness As String = StateEmergencyPreparedness

        ' The FM cache refresh runs only when the parameter is non-blank and matches "YES" through
        ' EqualsMe.
        If Not String.IsNullOrWhiteSpace(emergencyPreparedness) AndAlso emergencyPreparedness.EqualsMe("YES") Then
            _navigationView.SetCursor(Cursors.WaitCursor)
            RaiseEvent ShowStatusMessage(Me, New EventArgs(Of String)("Checking and Refreshing Local Data..."))
            Application.DoEvents()
            WorkItem.Services.Get(Of ICacheConfigService)(True).GetFMCache()
        End If
        '******END Refresh FM Cache 

        _navigationView.SetCursor(Cursors.Default)
        RaiseEvent ShowStatusMessage(Me, New EventArgs(Of String)("Ready"))
        Application.DoEvents()

        ' The view is shown in the left workspace and then dropped from the SmartParts collection;
        ' the presenter still holds it through _navigationView.
        WorkItem.Workspaces("LeftWorkspace").Show(_navigationView)
        WorkItem.SmartParts.Remove(_navigationView)

        If GetAccessToUnit("Authorization Keys Output") Then
            Dim newMenuItem As String = "Print Authorization Keys"

            Dim menuItem As New System.Windows.Forms.ToolStripMenuItem(newMenuItem)
            menuItem.Tag = "Authorization Keys"
            menuItem.ShowShortcutKeys = True
            menuItem.ShortcutKeys = System.Windows.Forms.Keys.P Or System.Windows.Forms.Keys.Control
            AddHandler menuItem.Click, AddressOf PrintAuthorizationKeys

            ' Removing any existing item with the same text before adding keeps repeated loads
            ' from stacking duplicate menu items.
            RaiseEvent DeleteAuthKeysMenu(Me, New EventArgs(Of String)(newMenuItem))
            RaiseEvent UpdateMenu(Me, New EventArgs(Of ToolStripMenuItem)(menuItem))

        End If

        ShowBusinessAreaMessage("SA")
    End Sub

    <EventSubscription("ClinicChanged", Thread:=ThreadOption.UserInterface)> _
    Public Sub OnClinicChanged(ByVal sender As Object, ByVal e As EventArgs(Of String))

        ' The outlook bar button follows access on every clinic change, whichever area the event
        ' names.
        Dim ws = CType(WorkItem.Workspaces("LeftWorkspace"), OutlookBarWorkspace)
        Dim enable As Boolean = GetAccess()

        ws.EnableSmartPart(View, enable)

        ' Only an "SA" change touches the tree. With access it re-reads security and navigation;
        ' without access the view is closed and disposed.
        If Not e.Data Is Nothing AndAlso e.Data.Equals("SA") Then
            If Not _navigationView Is Nothing Then
                If enable Then
                    _navigationView.ResetSecurity()
                    _navigationView.SetNavigation()
                Else
                    ' Clears the data on the event arguments, so any handler receiving the same
                    ' arguments afterwards sees Nothing.
                    e.Data = Nothing
                    ws.Close(_navigationView)
                    DirectCast(_navigationView, NavigationView).Dispose()
                    _navigationView = Nothing
                End If
            End If
        End If

    End Sub

#End Region

#Region "Private Methods"

    Private Sub LoadModules()

        Dim moduleInfoStore As Infrastructure.Library.Services.IModuleInfoStore = WorkItem.Services.Get(Of Infrastructure.Library.Services.IModuleInfoStore)(True)

        ' The catalog path is relative, so the working directory is set to the application folder
        ' first.
        System.Environment.CurrentDirectory = Application.StartupPath

        moduleInfoStore.SetCatalogPath("SACatalog.xml")
        Dim modules As Microsoft.Practices.CompositeUI.Configuration.IModuleInfo() = WorkItem.Services.Get(Of Microsoft.Practices.CompositeUI.Services.IModuleEnumerator)(True).EnumerateModules()
        Dim loader As Microsoft.Practices.CompositeUI.Services.IModuleLoaderService = WorkItem.Services.Get(Of Microsoft.Practices.CompositeUI.Services.IModuleLoaderService)()
        ' Each module not already loaded is loaded into the root work item one at a time; loaded
        ' ones are skipped, so repeated calls do not reload them.
        For Each info As Microsoft.Practices.CompositeUI.Configuration.IModuleInfo In modules
            If Not CheckModuleLoaded(info) Then
                loader.Load(WorkItem.RootWorkItem, New Microsoft.Practices.CompositeUI.Configuration.IModuleInfo() {info})
            End If
        Next

    End Sub

    Private Function CheckModuleLoaded(ByVal [module] As Microsoft.Practices.CompositeUI.Configuration.IModuleInfo)

        Dim found As Boolean
        For Each m As Microsoft.Practices.CompositeUI.Services.LoadedModuleInfo In WorkItem.Services.Get(Of Microsoft.Practices.CompositeUI.Services.IModuleLoaderService).LoadedModules
            ' Compares the loaded assembly's manifest module file name with the catalog's
            ' AssemblyFile, trimmed and ignoring case; for example "SA.Module.dll" matches "
            ' sa.module.dll". With nothing loaded it returns False.
            found = (m.Assembly.ManifestModule.Name.Trim.Equals([module].AssemblyFile.Trim, StringComparison.CurrentCultureIgnoreCase))
            If found Then Exit For
        Next

        Return found

    End Function

#End Region

End Class
