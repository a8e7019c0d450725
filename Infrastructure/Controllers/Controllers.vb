Namespace SecurityController.[Interface].Services
    ''' <summary>
    ''' The user's rights in the current clinic; the host hands it in.
    ''' </summary>
    Public Interface ISecurityService
        ''' <summary>
        ''' Nothing where the user has no record for the unit.
        ''' </summary>
        Function GetMyPermission(ByVal area As String, ByVal unitName As String) As BusinessEntities.Permission
        Function CanIAccessSystemAreas(ByVal area As String) As Boolean
        Sub ResetSecurity()
    End Interface
End Namespace

Namespace SecurityController.[Interface].BusinessEntities
    Public Class Permission
        Public Property CanEnable() As Boolean
        Public Property CanView() As Boolean
        Public Property CanUpdate() As Boolean
        Public Property IsAdmin() As Boolean
    End Class
End Namespace

Namespace SystemParameterController.[Interface].Services
    Public Interface ISystemParameterService
        Function GetSystemParameter(ByVal name As String) As BusinessEntities.SystemParameter
    End Interface
End Namespace

Namespace SystemParameterController.[Interface].BusinessEntities
    Public Class SystemParameter
        Public Property CharacterValue() As String
    End Class
End Namespace

Namespace CacheConfigController.[Interface].Services
    Public Interface ICacheConfigService
        Sub GetFMCache()
    End Interface
End Namespace

Namespace UnitsInfo

    ''' <summary>
    ''' Minimum and Maximum reuse the values of CS and VM, so a loop from Minimum to Maximum visits
    ''' each of the six areas once. Turning 1 or 6 back into text may give either name.
    ''' </summary>
    Public Enum UnitAreaTypes
        Minimum = 1
        CS = 1
        FM = 2
        FN = 3
        OP = 4
        SA = 5
        VM = 6
        Maximum = 6
    End Enum

    Public Enum UnitTypes
        ''' <summary>
        ''' The values are implicit: Root 0, GroupTree 1 and Unit 2. The UnitType column of the unit
        ''' table is cast to this enum, so stored numbers must follow this order.
        ''' </summary>
        Root
        GroupTree
        Unit
    End Enum

    Public Enum UnitUsage
        Normal
        ReportOnly
    End Enum

    ''' <summary>
    ''' The unit table; each row's ParentCode names its parent unit.
    ''' </summary>
    Public Class UnitInfo
        Public ReadOnly Units As New DataTable("Units")

        Public Function SelectChildUnits(ByVal parentCode As String) As DataTable
            ' Clone copies only the schema, and ImportRow copies each matching row, so the result
            ' is a separate table and edits to it leave Units unchanged.
            Dim children As DataTable = Units.Clone()
            For Each row As DataRow In Units.Rows
                ' The cell is compared with Object.Equals, which is exact and case-sensitive for
                ' strings. Parent "SA" matches "SA" but not "sa" or "SA ", and a DBNull or
                ' non-string cell never matches.
                If row!ParentCode.Equals(parentCode) Then children.ImportRow(row)
            Next
            Return children
        End Function
    End Class

End Namespace
