Namespace My.Resources

    ''' <summary>
    ''' Reads the project's own resources (My Project\Resources.resx).
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleName()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("Cars_Statistics.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property Node1() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Node1"), System.Drawing.Bitmap)
            End Get
        End Property

    End Module

End Namespace
