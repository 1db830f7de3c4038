Namespace My.Resources

    ''' <summary>
    ''' The images of the settings dialog, read from Resources.resx.
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("Dropbox_Folder_Sync.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property About_64px() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("About_64px"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Help_64px() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Help_64px"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property log_64px() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("log_64px"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Settings1_64px() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Settings1_64px"), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
