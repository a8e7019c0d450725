' Stand-in for CAB's module catalog contracts and module loader.
Imports System.IO
Imports Microsoft.Practices.CompositeUI.Configuration

Namespace Microsoft.Practices.CompositeUI.Configuration

    Public Interface IModuleInfo
        ReadOnly Property AssemblyFile() As String
    End Interface

    Public Class ModuleInfo
        Implements IModuleInfo
        Private ReadOnly _assemblyFile As String

        Public Sub New(ByVal assemblyFile As String)
            _assemblyFile = assemblyFile
        End Sub

        Public ReadOnly Property AssemblyFile() As String Implements IModuleInfo.AssemblyFile
            Get
                Return _assemblyFile
            End Get
        End Property
    End Class

End Namespace

Namespace Microsoft.Practices.CompositeUI.Services

    Public Interface IModuleEnumerator
        Function EnumerateModules() As IModuleInfo()
    End Interface

    Public Interface IModuleLoaderService
        ReadOnly Property LoadedModules() As IList(Of LoadedModuleInfo)
        Sub Load(ByVal workItem As WorkItem, ByVal ParamArray modules As IModuleInfo())
    End Interface

    Public Class LoadedModuleInfo
        Public Property Assembly() As Assembly
    End Class

    ''' <summary>
    ''' Loads each module's assembly from the application folder, builds every ModuleInit in it in
    ''' the given work item and calls its Load once.
    ''' </summary>
    Public Class ModuleLoaderService
        Implements IModuleLoaderService
        Private ReadOnly _loadedModules As New List(Of LoadedModuleInfo)

        Public ReadOnly Property LoadedModules() As IList(Of LoadedModuleInfo) Implements IModuleLoaderService.LoadedModules
            Get
                Return _loadedModules
            End Get
        End Property

        Public Sub Load(ByVal workItem As WorkItem, ByVal ParamArray modules As IModuleInfo()) Implements IModuleLoaderService.Load
            For Each info As IModuleInfo In modules
                Dim moduleAssembly As Assembly = Assembly.LoadFrom(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, info.AssemblyFile))
                _loadedModules.Add(New LoadedModuleInfo With {.Assembly = moduleAssembly})
                ' Modules are loaded in the order given, with no dependency sorting, unlike CAB,
                ' which orders modules by their declared dependencies before calling Load.
                For Each type As Type In moduleAssembly.GetTypes().Where(Function(t) t.IsSubclassOf(GetType(ModuleInit)) AndAlso Not t.IsAbstract)
                    DirectCast(workItem.BuildNew(type), ModuleInit).Load()
                Next
            Next
        End Sub
    End Class

End Namespace
