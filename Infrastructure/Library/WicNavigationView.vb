Imports System.IO
Imports Microsoft.Practices.CompositeUI
Imports Microsoft.Practices.CompositeUI.Configuration
Imports Microsoft.Practices.CompositeUI.Services
Imports TALMEBEX.SecurityController.Interface.Services

Namespace Infrastructure.Library

    ''' <summary>
    ''' Base of the areas' navigation trees.
    ''' </summary>
    Public Class WicNavigationView
        Inherits UserControl

        <ServiceDependency()> _
        Public Property WorkItem() As WorkItem

        Public ReadOnly Property UnitInfo() As UnitsInfo.UnitInfo
            Get
                Return WorkItem.Services.Get(Of UnitsInfo.UnitInfo)()
            End Get
        End Property

        Public Overridable Sub ResetSecurity()
            WorkItem.Services.Get(Of ISecurityService)(True).ResetSecurity()
        End Sub
    End Class

    ''' <summary>
    ''' Reads the module list from the catalog file last set (a path relative to the current
    ''' folder): the AssemblyFile of each Module element, as in
    ''' &lt;Modules&gt;&lt;Module AssemblyFile="Name.dll" /&gt;&lt;/Modules&gt;.
    ''' </summary>
    Public Class CatalogModuleInfoStore
        Implements Services.IModuleInfoStore, IModuleEnumerator
        Private _catalogPath As String

        Public Sub SetCatalogPath(ByVal catalogPath As String) Implements Services.IModuleInfoStore.SetCatalogPath
            _catalogPath = catalogPath
        End Sub

        Public Function EnumerateModules() As IModuleInfo() Implements IModuleEnumerator.EnumerateModules
            Return XDocument.Load(Path.GetFullPath(_catalogPath)).Descendants("Module").Select(Function(m) New ModuleInfo(m.Attribute("AssemblyFile").Value)).ToArray()
        End Function
    End Class

End Namespace

Namespace Infrastructure.Library.Services
    Public Interface IModuleInfoStore
        Sub SetCatalogPath(ByVal catalogPath As String)
    End Interface
End Namespace
