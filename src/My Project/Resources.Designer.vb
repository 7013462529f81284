Namespace My.Resources

    ''' <summary>
    ''' The plug-in's own resources, from My Project\Resources.resx.
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("CC_WebData_PI.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        ''' <summary>The plug-in's logo.</summary>
        Friend ReadOnly Property CC_WebData() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("CC_WebData"), System.Drawing.Bitmap)
            End Get
        End Property
    End Module

End Namespace
