' Declares per-unit permission checks for add, delete, edit, execute and read, each taking a unit
' name and returning a Boolean.
Namespace Services
Public Interface ISecurityHandlerService

#Region "Methods"

    Function CanAdd(ByVal unitName As String) As Boolean

    Function CanDelete(ByVal unitName As String) As Boolean

    Function CanEdit(ByVal unitName As String) As Boolean

    Function CanExecute(ByVal unitName As String) As Boolean

    Function CanRead(ByVal unitName As String) As Boolean


#End Region

End Interface


End Namespace
