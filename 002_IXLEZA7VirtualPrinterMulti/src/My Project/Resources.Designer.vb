Namespace My.Resources
    ''' <summary>
    ''' The images of My Project/Resources.resx.
    ''' </summary>
    Friend Module Resources
        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then resourceMan = New Global.System.Resources.ResourceManager("IXLEZA._7.VirtualPrinterMulti.Resources", GetType(Resources).Assembly)
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property Bubble_Info_16() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Bubble_Info_16"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property gtk_connect48() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("gtk_connect48"), Global.System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
