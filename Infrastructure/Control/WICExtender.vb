Imports System.ComponentModel

Namespace Infrastructure.Control

    ''' <summary>
    ''' Keeps the locked (no access) and disabled flags of tree nodes; a locked or disabled node
    ''' shows grey, otherwise its normal colour.
    ''' </summary>
    Public Class WICExtender
        Inherits Component
        ''' <summary>
        ''' A node is flagged by being in the set, and adding it twice keeps one entry. The two sets
        ''' are independent, so a node can be locked and disabled at once.
        ''' </summary>
        Private ReadOnly _noAccess As New HashSet(Of TreeNode)
        Private ReadOnly _disabled As New HashSet(Of TreeNode)

        Public Sub New()
        End Sub

        Public Sub New(ByVal container As IContainer)
            container.Add(Me)
        End Sub

        Public Sub SetNoAccess(ByVal node As TreeNode, ByVal value As Boolean)
            SetFlag(_noAccess, node, value)
        End Sub

        Public Function GetNoAccess(ByVal node As TreeNode) As Boolean
            Return _noAccess.Contains(node)
        End Function

        Public Sub SetDisabled(ByVal node As TreeNode, ByVal value As Boolean)
            SetFlag(_disabled, node, value)
        End Sub

        Public Function GetDisabled(ByVal node As TreeNode) As Boolean
            Return _disabled.Contains(node)
        End Function

        Private Sub SetFlag(ByVal flags As HashSet(Of TreeNode), ByVal node As TreeNode, ByVal value As Boolean)
            If value Then flags.Add(node) Else flags.Remove(node)
            ' The colour is worked out from both sets after every change. After SetNoAccess(n,
            ' True), SetDisabled(n, True) and SetNoAccess(n, False), the node stays GrayText until
            ' disabled is cleared too. Color.Empty makes the node fall back to the tree's own fore
            ' colour.
            node.ForeColor = If(GetNoAccess(node) OrElse GetDisabled(node), SystemColors.GrayText, Color.Empty)
        End Sub
    End Class

End Namespace
