''' <summary>
''' Contract the navigation tree view offers its presenter: selecting, enabling and toggling nodes
''' by name, resetting security, and setting the cursor.
''' </summary>
Public Interface INavigationView
  Sub UnSelectSearchNode()
  Sub SelectNode(ByVal name As String)
  Sub SetNavigation()
  Sub ResetSecurity()
  Sub SetCursor(ByVal cursor As Windows.Forms.Cursor)

  Sub ToggleNode(ByVal treeNode As String, ByVal enabled As Boolean)
  Sub EnableNode(ByVal treeNode As String, ByVal value As Boolean)
  Sub ProcessIsOn(ByVal yes As Boolean)

End Interface
