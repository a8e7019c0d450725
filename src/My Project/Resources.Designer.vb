Namespace My.Resources

    ''' <summary>
    ''' The module's resources, read from My Project/Resources.resx.
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleName()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("TALMEBEX.SAViewModule.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        ''' <summary>
        ''' The outlook bar icon of System Administration.
        ''' </summary>
        Friend ReadOnly Property SystemAdmin48x48() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("SystemAdmin48x48"), Global.System.Drawing.Bitmap)
            End Get
        End Property

    End Module

End Namespace
