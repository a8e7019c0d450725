' Computes per-area admin flags for the System Administration navigation tree and uses them to
' enable or disable its administration nodes. ResetSecurity first reads navigation settings and
' the GL data reconciliation flag from the clinic selection service. It then asks the security
' service for a permission per unit area. CheckAdministration later reads those cached flags when
' a node path matches. The tree-building methods recurse from a root unit row through AddChildNode
' and AddChildUnits, and descend only through group-tree and root units. ResetSecurity must run
' before CheckAdministration, or every admin flag reads False.
Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.SecurityController.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Library
Imports TALMEBEX.UnitsInfo
Imports TALMEBEX.SecurityController.Interface.Services
Imports TALMEBEX.Infrastructure.Interface.WICExtensions


Partial Public Class NavigationView

  Inherits WicNavigationView
  Implements INavigationView

#Region "Global Variables"

    ''' <summary>
    ''' Both are filled by ResetSecurity from the clinic selection service for area "SA".
    ''' </summary>
    Private _navigationEnabled As Boolean
    Private _navigationExcludedNodes As String

    ''' <summary>
    ''' Admin flags per unit area; each starts False on every reset, and only CS, FM, FN and OP are
    ''' looked up.
    ''' </summary>
    Private _isAdminCS As Boolean
    Private _isAdminFM As Boolean
    Private _isAdminFN As Boolean
    Private _isAdminOP As Boolean
    Private _isGLDataRecon As Boolean

#End Region

#Region "Manage Security"
    Public Overloads Overrides Sub ResetSecurity() Implements INavigationView.ResetSecurity

        MyBase.ResetSecurity()

        _navigationEnabled = Me.WorkItem.Services.Get(Of TALMEBEX.Infrastructure.Interface.Services.IClinicSelectionService)().IsNavigationEnable("SA")
        _navigationExcludedNodes = Me.WorkItem.Services.Get(Of TALMEBEX.Infrastructure.Interface.Services.IClinicSelectionService)().NavigationExcludedNodes("SA")


        ' Cleared before the loop, so any area the loop does not reach keeps False rather than a
        ' value from an earlier reset.
        _isAdminCS = False
        _isAdminFM = False
        _isAdminFN = False
        _isAdminOP = False

        _isGLDataRecon = Me.WorkItem.Services.Get(Of TALMEBEX.Infrastructure.Interface.Services.IClinicSelectionService)().IsGLDataRecon()

        Dim service As ISecurityService = Me.WorkItem.Services.Get(Of ISecurityService)(True)

        Dim permission As Permission = Nothing
        ' Walks every UnitAreaTypes value from Minimum to Maximum; values other than CS, FM, FN
        ' and OP fall through the Select without effect.
        For ua As Integer = UnitAreaTypes.Minimum To UnitAreaTypes.Maximum

            Select Case CType(ua, UnitAreaTypes)
                Case UnitAreaTypes.CS
                    permission = service.GetMyPermission("CS", "SA")
                    _isAdminCS = permission.IsAdmin
                Case UnitAreaTypes.FM
                    permission = service.GetMyPermission("FM", "SA")
                    _isAdminFM = permission.IsAdmin
                Case UnitAreaTypes.FN
                    permission = service.GetMyPermission("FN", "SA")
                    _isAdminFN = permission.IsAdmin
                Case UnitAreaTypes.OP
                    permission = service.GetMyPermission("OP", "SA")
                    _isAdminOP = permission.IsAdmin

            End Select
        Next

    End Sub
#End Region

#Region "TreeView EventHandlers"

    Private Sub BuildRootUnit(ByVal dtRootUnit As DataTable)

        ' Only the first row is used as the root; an empty table makes Rows(0) throw.
        Call AddChildNode(Nothing, dtRootUnit.Rows(0))

    End Sub

    Private Sub AddChildNode(ByVal IParent As TreeNode, ByVal ParentRow As DataRow)

        Dim node As TreeNode = Nothing
        Dim name As String

        ' Units other than GroupTree and Root get no node, and their children are not visited.
        Dim unitType As UnitTypes = CType(ParentRow!UnitType, UnitTypes)
        Select Case unitType

            Case UnitTypes.GroupTree
                name = CStr(ParentRow!Name).Trim

                node = AddNode(IParent, ParentRow, name)

                Call AddChildUnits(node)


            Case UnitTypes.Root
                name = CStr(ParentRow!Name).Trim


                node = AddNode(IParent, ParentRow, name)

                Call AddChildUnits(node)

        End Select

    End Sub
    Private Sub AddChildUnits(ByVal parentNode As TreeNode)

        ' The unit code is read from the first element of the node's Tag and used to query that
        ' unit's children. Each child recurses back through AddChildNode, so the depth follows the
        ' unit hierarchy in the data.
        Dim parentcode As String = parentNode.Tag(0)
        Dim dtChildUnits As DataTable = Me.UnitInfo.SelectChildUnits(parentcode)

        For Each r As DataRow In dtChildUnits.Rows
            Call AddChildNode(parentNode, r)
        Next

    End Sub


    Private Function AddNode(ByVal parentNode As TreeNode, ByVal row As DataRow, ByVal name As String) As TreeNode

        Dim usage As UnitUsage = CType(row!Usage, UnitUsage)

        If usage = UnitUsage.ReportOnly Then
        End If

    End Function

#End Region

#Region "EventHandlers"

    ''' <summary>
    ''' Enables a node by its full path according to the flag of the area that owns it; for example
    ''' "SA/System Administration/General Ledger" follows _isAdminFN. Paths not listed are left as
    ''' they are, and matching is exact and case-sensitive.
    ''' </summary>
    Private Sub CheckAdministration(ByVal name As String, ByVal tn As TreeNode)

        If name.Equals("SA/System Administration/Clinics") Then
            EnableNode(name, _isAdminCS)
        ElseIf name.Equals("SA/System Administration/Consulting Rooms") Then
            EnableNode(name, _isAdminCS)
        ElseIf name.Equals("SA/System Administration/Main Clinics") Then
            EnableNode(name, _isAdminCS)
        ElseIf name.Equals("SA/System Administration/Financial Month End") Then
            EnableNode(name, _isAdminFM)
        ElseIf name.Equals("SA/System Administration/General Ledger") Then
            EnableNode(name, _isAdminFN)
        ElseIf name.Equals("SA/System Administration/Operations") Then
            EnableNode(name, _isAdminOP)
        ElseIf name.Equals("SA/System Administration/Data Reconciliation") Then
            EnableNode(name, _isGLDataRecon)
        End If

    End Sub


#End Region

End Class
