'------------------------------------------------------------------------------
' Strongly typed access to the resources in Resources.resx.
'------------------------------------------------------------------------------

Namespace My.Resources

    '''<summary>
    '''  A strongly-typed resource module, for looking up images and sounds.
    '''</summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        '''<summary>
        '''  Returns the cached ResourceManager instance used by this module.
        '''</summary>
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("Repaint_Installer.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property back() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("back"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property browse() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("browse"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property close() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("close"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property install() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("install"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property done() As System.IO.UnmanagedMemoryStream
            Get
                Return ResourceManager.GetStream("done")
            End Get
        End Property
    End Module
End Namespace
