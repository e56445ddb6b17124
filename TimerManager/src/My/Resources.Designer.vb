' My.Resources.Resources of the manager: typed access to My/Resources.resx (embedded as TimerManager.Resources).
Namespace My.Resources

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("TimerManager.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property MultiTimer_IIManager_title() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("MultiTimer_IIManager_title"), System.Drawing.Bitmap)
            End Get
        End Property

    End Module
End Namespace
