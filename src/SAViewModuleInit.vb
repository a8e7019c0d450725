Imports Microsoft.Practices.CompositeUI

''' <summary>
''' The module's start: the shell builds it when it loads the module and calls Load, which shows
''' the area's outlook bar item.
''' </summary>
Public Class SAViewModuleInit
    Inherits ModuleInit

    <ServiceDependency()> _
    Public Property WorkItem() As WorkItem

    Public Overrides Sub Load()
        WorkItem.Workspaces("LeftWorkspace").Show(WorkItem.SmartParts.AddNew(Of SAView)())
    End Sub

End Class
