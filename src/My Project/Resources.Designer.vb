Namespace My.Resources
    Friend Module Resources
        Private ReadOnly resourceMan As New Global.System.Resources.ResourceManager("DorneNor.Resources", GetType(Resources).Assembly)

        Friend ReadOnly Property background() As Global.System.Drawing.Bitmap
            Get
                Return CType(resourceMan.GetObject("background"), Global.System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
