' Runs a tree-menu navigation panel. It decides which menu nodes the current user may reach,
' removes nodes for features the state settings turn off, and passes every selection change
' through the presenter. On load, and again whenever SetNavigation is called, access flags are
' computed first (InitializeSecurity) and configuration-based removal runs second (DisableNodes).
' Per-node "no access" and "disabled" flags are held by the extender object, and
' OnBeforeSelectNode reads them to cancel selections. A leaf selection is accepted only when no
' other leaf selection is pending and the process counter is zero; AfterSelect then asks the
' presenter to load the module and clears the pending node.
Imports System.Runtime.InteropServices.Expando
Imports System.Drawing
Imports System.Windows.Forms
Imports Microsoft.Practices.CompositeUI.EventBroker
Imports TALMEBEX.Infrastructure.Library
Imports TALMEBEX.Infrastructure.Control
Imports Microsoft.Practices.CompositeUI
Imports Microsoft.Practices.ObjectBuilder
Imports SecurityController.Interface
Imports Microsoft.Practices.CompositeUI.SmartParts
Imports Microsoft.Practices.CompositeUI.Collections

<SmartPart()> _
Partial Public Class NavigationView
    Inherits WicNavigationView
    Implements INavigationView


    ''' <summary>
    ''' Injected through the Presenter setter; OnLoad and most handlers dereference it, so it must
    ''' be set before the form loads.
    ''' </summary>
    Private _presenter As NavigationViewPresenter = Nothing
    ''' <summary>
    ''' Holds the per-node NoAccess and Disabled flags that are set throughout this class and
    ''' checked in OnBeforeSelectNode to block selection.
    ''' </summary>
    Private extMine As New WICExtender()
    ''' <summary>
    ''' Leaf accepted by BeforeSelect and still awaiting AfterSelect; while it is non-Nothing, any
    ''' further leaf selection is cancelled.
    ''' </summary>
    Private _selectingNode As TreeNode
    ''' <summary>
    ''' Derived from _processOnCount in ProcessIsOn; True blocks leaf selection in
    ''' OnBeforeSelectNode.
    ''' </summary>
    Private _processIsOn As Boolean
    Private _processOnCount As Integer = 0

#Region " Constructor "

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

#End Region

    ''' <summary>
    ''' CreateNew makes the ObjectBuilder container build a new presenter and inject it here; the
    ''' back-reference lets the presenter call the INavigationView members below.
    ''' </summary>
    <CreateNew()> _
    Public WriteOnly Property Presenter() As NavigationViewPresenter
        Set(ByVal value As NavigationViewPresenter)
            _presenter = value
            _presenter.View = Me
        End Set
    End Property

#Region " Event Handlers "

    ''' <summary>
    ''' The presenter is readied before the base load. Access is then computed on the full tree, and
    ''' only after that are unwanted nodes removed, so removal always wins over any access granted.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        _presenter.OnViewReady()

        MyBase.OnLoad(e)

        InitializeSecurity()

        DisableNodes()

    End Sub


#End Region

#Region " Functions and Event Handlers "
    ''' <summary>
    ''' The first loop sets every node's access recursively from its Tag. The later blocks let
    ''' "New"/"Search" items open their parent groups. Each group check only changes a node from no
    ''' access to access, never the reverse, so a group granted in the first pass stays granted.
    ''' Example: a user lacks "Users" access by tag but has update rights on "User Properties" while
    ''' connected; "New User" gets access and then "Users" switches to access.
    ''' </summary>
    Private Sub InitializeSecurity()

        For Each menuNode As TreeNode In tvwSAMenu.Nodes
            SetAccessToNode(menuNode)
        Next

        ' set initial access for new survey new clinic
        ' Disable this if the user is not connected
        Dim connected As Boolean = True

        If _
            _presenter.WorkItem.RootWorkItem.Items. _
                Contains("Connected") Then

            connected = _
                 DirectCast(_presenter.WorkItem.RootWorkItem.Items. _
                    Get("Connected"),  _
                       Boolean)

        End If

        Dim uINode As TreeNode = Nothing
        Dim enabled As Boolean = False

        ' new clinic
        uINode = GetNode(tvwSAMenu.Nodes, "New Clinic")
        If uINode IsNot Nothing Then
            ' Creating a clinic needs both a connection and update rights on the clinic unit.
            enabled = If(connected, _
               _presenter.GetUpdateAccessToUnit("Clinic Details"), _
               False)
            extMine.SetNoAccess(uINode, Not enabled)

            ' system-wide maintenance
            uINode = GetNode(tvwSAMenu.Nodes, "System-Wide Administration")
            If uINode IsNot Nothing Then
                If enabled AndAlso extMine.GetNoAccess(uINode) = True Then
                    extMine.SetNoAccess(uINode, Not enabled)
                End If
            End If
        End If

        ' new local agency
        uINode = GetNode(tvwSAMenu.Nodes, "New Local Agency")
        If uINode IsNot Nothing Then
            ' Unlike the other "New" items, this one does not depend on the connection state.
            enabled = _
                  _presenter.GetUpdateAccessToUnit("Local Agency Details")
            extMine.SetNoAccess(uINode, Not enabled)

            ' local agencies
            uINode = GetNode(tvwSAMenu.Nodes, "Local Agencies")
            If uINode IsNot Nothing Then
                If enabled AndAlso extMine.GetNoAccess(uINode) = True Then
                    extMine.SetNoAccess(uINode, Not enabled)
                End If
            End If

            ' system-wide maintenance
            uINode = GetNode(tvwSAMenu.Nodes, "System-Wide Administration")
            If uINode IsNot Nothing Then
                If enabled AndAlso extMine.GetNoAccess(uINode) = True Then
                    extMine.SetNoAccess(uINode, Not enabled)
                End If
            End If
        End If

        ' new user
        uINode = GetNode(tvwSAMenu.Nodes, "New User")
        If uINode IsNot Nothing Then
            enabled = If(connected, _
               _presenter.GetUpdateAccessToUnit("User Properties"), _
               False)
            extMine.SetNoAccess(uINode, Not enabled)

            ' users
            uINode = GetNode(tvwSAMenu.Nodes, "Users")
            If uINode IsNot Nothing Then
                If enabled AndAlso extMine.GetNoAccess(uINode) = True Then
                    extMine.SetNoAccess(uINode, Not enabled)
                End If
            End If

            ' system-wide maintenance
            uINode = GetNode(tvwSAMenu.Nodes, "System-Wide Administration")
            If uINode IsNot Nothing Then
                If enabled AndAlso extMine.GetNoAccess(uINode) = True Then
                    extMine.SetNoAccess(uINode, Not enabled)
                End If
            End If
        End If

        ' new survey
        uINode = GetNode(tvwSAMenu.Nodes, "New Survey")
        If uINode IsNot Nothing Then
            enabled = If(connected, _
               _presenter.GetUpdateAccessToUnit("Survey Detail"), _
               False)
            extMine.SetNoAccess(uINode, Not enabled)

            'surveys 
            uINode = GetNode(tvwSAMenu.Nodes, "Surveys")
            If uINode IsNot Nothing Then
                If enabled AndAlso extMine.GetNoAccess(uINode) = True Then
                    extMine.SetNoAccess(uINode, Not enabled)
                End If
            End If

            ' clinic services admin
            uINode = GetNode(tvwSAMenu.Nodes, "Clinic Services Administration")
            If uINode IsNot Nothing Then
                If enabled AndAlso extMine.GetNoAccess(uINode) = True Then
                    extMine.SetNoAccess(uINode, Not enabled)
                End If
            End If
        End If

        ' "Clinics" is always given access; enabled stays True unless the "Search Clinics" check
        ' below recomputes it.
        uINode = GetNode(tvwSAMenu.Nodes, "Clinics")
        If uINode IsNot Nothing Then
            enabled = True
            extMine.SetNoAccess(uINode, Not enabled)


            uINode = GetNode(tvwSAMenu.Nodes, "Search Clinics")
            ' Only recomputed when the first pass denied access. If the node is missing or already
            ' has access, enabled stays True, and "System-Wide Administration" is then opened
            ' whenever it was denied.
            If uINode IsNot Nothing AndAlso extMine.GetNoAccess(uINode) = True Then
                enabled = _
                   _presenter.GetAccessToUnit("Clinic Details") OrElse _presenter.GetUpdateAccessToUnit("Clinic Details")
                extMine.SetNoAccess(uINode, Not enabled)
            End If

            ' system-wide maintenance
            uINode = GetNode(tvwSAMenu.Nodes, "System-Wide Administration")
            If uINode IsNot Nothing Then
                If extMine.GetNoAccess(uINode) = True Then
                    extMine.SetNoAccess(uINode, Not enabled)
                End If
            End If
        End If

        ' As with "Clinics", enabled is forced True here, so the two group checks below always
        ' grant access to any group node that was denied.
        uINode = GetNode(tvwSAMenu.Nodes, "Search Local Agencies")
        If uINode IsNot Nothing Then
            enabled = True
            extMine.SetNoAccess(uINode, Not enabled)


            uINode = GetNode(tvwSAMenu.Nodes, "Local Agencies")
            If uINode IsNot Nothing AndAlso extMine.GetNoAccess(uINode) = True Then
                extMine.SetNoAccess(uINode, Not enabled)
            End If

            ' system-wide maintenance
            uINode = GetNode(tvwSAMenu.Nodes, "System-Wide Administration")
            If uINode IsNot Nothing AndAlso extMine.GetNoAccess(uINode) = True Then
                extMine.SetNoAccess(uINode, Not enabled)
            End If
        End If

        uINode = GetNode(tvwSAMenu.Nodes, "Search Users")
        If uINode IsNot Nothing Then
            enabled = True
            extMine.SetNoAccess(uINode, Not enabled)


            uINode = GetNode(tvwSAMenu.Nodes, "Users")
            If uINode IsNot Nothing AndAlso extMine.GetNoAccess(uINode) = True Then
                extMine.SetNoAccess(uINode, Not enabled)
            End If

            ' system-wide maintenance
            uINode = GetNode(tvwSAMenu.Nodes, "System-Wide Administration")
            If uINode IsNot Nothing AndAlso extMine.GetNoAccess(uINode) = True Then
                extMine.SetNoAccess(uINode, Not enabled)
            End If
        End If

        uINode = GetNode(tvwSAMenu.Nodes, "Search Surveys")
        If uINode IsNot Nothing Then
            ' Viewing or updating survey details is enough to search surveys.
            enabled = _
               _presenter.GetViewAccessToUnit("Survey Detail") OrElse _presenter.GetUpdateAccessToUnit("Survey Detail")
            extMine.SetNoAccess(uINode, Not enabled)


            ' surveys
            uINode = GetNode(tvwSAMenu.Nodes, "Surveys")
            If uINode IsNot Nothing AndAlso extMine.GetNoAccess(uINode) = True Then
                extMine.SetNoAccess(uINode, Not enabled)
            End If

            ' clinic services admin
            uINode = GetNode(tvwSAMenu.Nodes, "Clinic Services Administration")
            If uINode IsNot Nothing AndAlso extMine.GetNoAccess(uINode) = True Then
                extMine.SetNoAccess(uINode, Not enabled)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Depth-first, pre-order search that compares trimmed text exactly and case-sensitively. It
    ''' returns the first match, so with duplicate texts only the earliest one in tree order is
    ''' found. It returns Nothing when no node matches or the collection is empty.
    ''' </summary>
    Private Function GetNode(ByVal nodes As TreeNodeCollection, _
                             ByVal nodeText As String) As TreeNode

        Dim childNode As TreeNode = Nothing

        For Each uiNode As TreeNode In nodes
            If uiNode.Text.Trim().Equals(nodeText.Trim()) Then
                childNode = uiNode
                Exit For
            Else
                If uiNode.Nodes.Count > 0 Then
                    childNode = GetNode(uiNode.Nodes, nodeText)
                    If childNode IsNot Nothing Then
                        Exit For
                    End If
                End If
            End If
        Next

        Return childNode

    End Function

    ''' <summary>
    ''' A leaf gets access when its Tag names a unit the presenter allows; a leaf with no Tag is
    ''' denied. A parent's access is the OR of its children's. VB's Or does not short-circuit, so
    ''' every child is still visited and flagged. Example: children A (denied) and B (allowed) give
    ''' the parent access.
    ''' </summary>
    Private Function SetAccessToNode(ByVal node As TreeNode) As Boolean
        Dim enabled As Boolean

        If node.GetNodeCount(True) > 0 Then
            For Each uiNode As TreeNode In node.Nodes
                enabled = enabled Or SetAccessToNode(uiNode)
            Next
        Else
            If node.Tag IsNot Nothing Then
                enabled = _
                   _presenter.GetAccessToUnit(node.Tag.ToString())
            End If
        End If

        extMine.SetNoAccess(node, Not enabled)

        Return enabled
    End Function

    ''' <summary>
    ''' Highlights the chosen node, hands its text and Tag to the presenter, and then releases the
    ''' pending-selection lock.
    ''' </summary>
    Private Sub OnAfterSelectNode(ByVal sender As Object, _
                                  ByVal e As TreeViewEventArgs) _
            Handles tvwSAMenu.AfterSelect

        Dim view As String = String.Empty
        If e.Node.Tag IsNot Nothing Then
            view = e.Node.Tag.ToString()
        End If

        ClearBackColor()
        e.Node.BackColor = Color.LightGray

        _presenter.LoadModules(e.Node.Text, view)
        ' Cleared only after LoadModules returns, so selections attempted during module loading
        ' are cancelled by OnBeforeSelectNode.
        _selectingNode = Nothing

        ' After a "New" item is used, its NoAccess flag is reset from current update rights;
        ' EnableNode's second argument is the no-access value, hence the Not.
        If (e.Node.Text = "New Survey") Then
            Dim enabled As Boolean
            enabled = _
                  _presenter.GetUpdateAccessToUnit("Survey Detail")
            EnableNode(e.Node.Text, Not enabled)

        End If
        If (e.Node.Text = "New Local Agency") Then
            Dim enabled As Boolean
            enabled = _
           _presenter.GetUpdateAccessToUnit("Local Agency Details")
            EnableNode(e.Node.Text, Not enabled)
        End If
        If (e.Node.Text = "New Clinic") Then
            Dim enabled As Boolean
            enabled = _
            _presenter.GetUpdateAccessToUnit("Clinic Details")
            EnableNode(e.Node.Text, Not enabled)
        End If
    End Sub
    ''' <summary>
    ''' Raises a view event named after the node's top-level group, then decides whether the
    ''' selection may go ahead.
    ''' </summary>
    Private Sub OnBeforeSelectNode(ByVal sender As Object, ByVal e As TreeViewCancelEventArgs) Handles tvwSAMenu.BeforeSelect
        Dim rootText As String
        rootText = GetRootName(e.Node)

        ' Select Case True runs the first case that holds, so a root text that contains both
        ' "Security" and "FMNP" raises only "Security".
        Select Case True
            Case rootText.Trim().Contains("Security")
                _presenter.RaiseViewEvents("Security")
            Case rootText.Trim().Contains("User Details")
                _presenter.RaiseViewEvents("User Details")
            Case rootText.Trim().Contains("FMNP")
                _presenter.RaiseViewEvents("FMNP")
        End Select

        ' Nodes flagged no access or disabled can never be selected, whether the user clicks them
        ' or code selects them.
        If extMine.GetNoAccess(e.Node) OrElse extMine.GetDisabled(e.Node) Then
            e.Cancel = True
        Else
            ' Group nodes are always selectable and never ask the presenter or take the lock.
            If e.Node.Nodes.Count > 0 Then
                e.Cancel = False
            Else
                ' A leaf goes ahead only if the current view agrees to be left; on success the
                ' node becomes the pending selection until AfterSelect clears it.
                If _selectingNode Is Nothing AndAlso Not _processIsOn Then
                    e.Cancel = Not _presenter.CanMoveFromView()
                    If Not e.Cancel Then
                        _selectingNode = e.Node
                    End If
                Else
                    e.Cancel = True
                End If
            End If
        End If
    End Sub



    ''' <summary>
    ''' Marks the user-details node disabled and then removes nodes for turned-off features. Removed
    ''' nodes stay gone, so a later SetNavigation cannot bring them back.
    ''' </summary>
    Private Sub DisableNodes()

        ' ToggleNode finds nodes by their Name key, not their displayed text.
        ToggleNode("nodeUserDetails", False)

        Dim farmerMarketStr As String = _presenter.StateUseFarmersMarket
        Dim emergencyPreped As String = _presenter.StateEmergencyPreparedness
        Dim foodDeliveryMod As String = _presenter.StateFoodDeliveryType
        Dim ebtDeliveryMod As String = _presenter.EBTDeliveryMethod

        Dim anode As TreeNode = Nothing

        ' Blank, whitespace-only or "no" in any letter case removes the four farmers-market nodes;
        ' any other value keeps them.
        If String.IsNullOrEmpty(farmerMarketStr) OrElse farmerMarketStr.Trim().Length = 0 OrElse farmerMarketStr.Trim().ToLower() = "NO".Trim().ToLower() Then
            anode = GetNode(tvwSAMenu.Nodes, "Growing Season Detail")
            If (anode IsNot Nothing) Then anode.Remove()

            anode = GetNode(tvwSAMenu.Nodes, "Eligibility Assessment")
            If (anode IsNot Nothing) Then anode.Remove()

            anode = GetNode(tvwSAMenu.Nodes, "Local Agency Shipments")
            If (anode IsNot Nothing) Then anode.Remove()

            anode = GetNode(tvwSAMenu.Nodes, "FMNP")
            If (anode IsNot Nothing) Then anode.Remove()
        End If

        If String.IsNullOrEmpty(emergencyPreped) OrElse emergencyPreped.Trim().Length = 0 OrElse emergencyPreped.Trim().ToLower() = "NO".Trim().ToLower() Then
            anode = GetNode(tvwSAMenu.Nodes, "Emergency Preparation")
            If (anode IsNot Nothing) Then anode.Remove()
        End If

        ' "FI" or blank removes all four EBT-related nodes. For any other value, only the two
        ' online nodes are removed, and only when the EBT method is not "online" (any case).
        ' Example: "EBT" with method "Offline" keeps the batch log and card-reader nodes but
        ' removes the message log and file sequence.
        If String.IsNullOrEmpty(foodDeliveryMod) OrElse foodDeliveryMod.Trim().Length = 0 OrElse foodDeliveryMod.Trim().ToLower() = "FI".Trim().ToLower() Then
            anode = GetNode(tvwSAMenu.Nodes, "Batch Log Viewer")
            If (anode IsNot Nothing) Then anode.Remove()

            anode = GetNode(tvwSAMenu.Nodes, "Card Reader Display Text")
            If (anode IsNot Nothing) Then anode.Remove()

            anode = GetNode(tvwSAMenu.Nodes, "EBT Message Log Viewer")
            If (anode IsNot Nothing) Then anode.Remove()

            anode = GetNode(tvwSAMenu.Nodes, "EBT Online File Sequence")
            If (anode IsNot Nothing) Then anode.Remove()
        Else
            If String.IsNullOrEmpty(ebtDeliveryMod) OrElse ebtDeliveryMod.Trim().Length = 0 OrElse ebtDeliveryMod.Trim().ToLower() <> "Online".Trim().ToLower() Then
                anode = GetNode(tvwSAMenu.Nodes, "EBT Message Log Viewer")
                If (anode IsNot Nothing) Then anode.Remove()

                anode = GetNode(tvwSAMenu.Nodes, "EBT Online File Sequence")
                If (anode IsNot Nothing) Then anode.Remove()
            End If

        End If

    End Sub
    ''' <summary>
    ''' For "FI", top-level nodes are scanned from the end so that removing one does not shift the
    ''' indices still to be visited. The "EBT" test is case-sensitive, while "card" is matched in
    ''' any case. Any value other than "FI" changes nothing.
    ''' </summary>
    Private Sub removeNode()
        Select Case _presenter.StateFoodDeliveryType
            Case "FI"
                For ictr As Integer = (tvwSAMenu.Nodes.Count - 1) To 0 Step -1
                    If (tvwSAMenu.Nodes(ictr).Text.Contains("EBT") OrElse tvwSAMenu.Nodes(ictr).Text.Trim().ToLower().Contains("card")) Then
                        tvwSAMenu.Nodes(ictr).Nodes.Clear()
                        tvwSAMenu.Nodes(ictr).Remove()
                    End If
                Next
                Exit Select
            Case "EBT"
                Exit Select
        End Select

    End Sub
#End Region

#Region "INavigationView Implementation "
    Public Sub UnSelectSearchNode() Implements INavigationView.UnSelectSearchNode
        tvwSAMenu.SelectedNode = Nothing
    End Sub

    ''' <summary>
    ''' Setting SelectedNode raises BeforeSelect, so selections made in code pass the same checks;
    ''' an unknown name sets Nothing and clears the selection.
    ''' </summary>
    Public Sub SelectNode(ByVal name As String) Implements INavigationView.SelectNode
        tvwSAMenu.SelectedNode = GetNode(tvwSAMenu.Nodes, name)
    End Sub

    ''' <summary>
    ''' Selection is cleared first so no node stays highlighted from before; access is then
    ''' recomputed and removal rerun.
    ''' </summary>
    Public Sub SetNavigation() Implements INavigationView.SetNavigation
        tvwSAMenu.SelectedNode = Nothing

        InitializeSecurity()

        DisableNodes()
    End Sub

    Public Sub SetCursor(ByVal theCursor As System.Windows.Forms.Cursor) Implements INavigationView.SetCursor
        Me.Cursor = theCursor
    End Sub

    ''' <summary>
    ''' Counts nested processes, so each True call must be matched by a False call. Example: True,
    ''' True, False leaves the count at 1 and selection still blocked. Because the test is &lt;&gt;
    ''' 0, a count below zero also counts as on.
    ''' </summary>
    Public Sub ProcessIsOn(ByVal yes As Boolean) Implements INavigationView.ProcessIsOn
        If yes Then
            _processOnCount += 1
        Else
            _processOnCount -= 1
        End If
        _processIsOn = If(_processOnCount <> 0, True, False)
    End Sub

    ''' <summary>
    ''' Searches Name keys across all levels and changes only the first match; the Disabled flag is
    ''' separate from NoAccess, and passing enabled=False sets it.
    ''' </summary>
    Public Sub ToggleNode(ByVal nodeText As String, ByVal enabled As Boolean) Implements INavigationView.ToggleNode
        Dim aNodes As TreeNode() = tvwSAMenu.Nodes.Find(nodeText, True)

        If aNodes IsNot Nothing AndAlso aNodes.Length > 0 Then
            Dim aNode As TreeNode = aNodes(0)
            extMine.SetDisabled(aNode, Not enabled)
        End If

    End Sub

#End Region
#Region "Private helper functions"
    ''' <summary>
    ''' Recolors each descendant whose text matches, together with its whole subtree; the node
    ''' passed in is not itself checked.
    ''' </summary>
    Private Sub CheckChildNodeText(ByVal node As TreeNode, ByVal text As String, ByVal color As Color)
        For Each tNode As TreeNode In node.Nodes
            If tNode.Text = text Then
                tNode.ForeColor = color
                ColorChildNodes(tNode, color)
            Else
                If tNode.Nodes.Count > 0 Then
                    CheckChildNodeText(tNode, text, color)
                End If
            End If
        Next
    End Sub
    Private Sub ColorChildNodes(ByVal node As TreeNode, ByVal color As Color)
        For Each tNode As TreeNode In node.Nodes
            tNode.ForeColor = color
            If tNode.Nodes.Count > 0 Then
                ColorChildNodes(tNode, color)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Resets a node and all its descendants to a white background.
    ''' </summary>
    Private Sub ClearBackColor(ByVal node As TreeNode)
        node.BackColor = Color.White
        For Each tNode As TreeNode In node.Nodes
            tNode.BackColor = Color.White
            ClearBackColor(tNode)
        Next
    End Sub

    ''' <summary>
    ''' Clears the highlight from every node before AfterSelect marks the new one.
    ''' </summary>
    Private Sub ClearBackColor()

        For Each tNode As TreeNode In tvwSAMenu.Nodes
            ClearBackColor(tNode)
        Next

    End Sub

    ''' <summary>
    ''' Looks only one level up, so for a third-level node it returns the parent's text, not the
    ''' top-level ancestor's.
    ''' </summary>
    Private Function GetRootName(ByRef node As TreeNode) As String
        Return If(node.Parent Is Nothing, node.Text, node.Parent.Text)
    End Function

#End Region
#Region "Presenter Wrappers"
    ''' <summary>
    ''' value is the no-access flag: True blocks the node and False opens it, whatever the method
    ''' name suggests.
    ''' </summary>
    Public Sub EnableNode(ByVal treeNode As String, ByVal value As Boolean) Implements INavigationView.EnableNode

        Dim node As TreeNode = GetNode(tvwSAMenu.Nodes, treeNode)
        extMine.SetNoAccess(node, value)

    End Sub

#End Region
End Class
