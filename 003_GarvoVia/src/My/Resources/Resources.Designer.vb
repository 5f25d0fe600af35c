' The bitmaps of the login window (blank placeholders in Resources.resx).
Namespace My.Resources
    Friend Module Resources
        Private ReadOnly manager As New Global.System.Resources.ResourceManager("GarvoVia.Resources", GetType(Resources).Assembly)

        Friend ReadOnly Property btnCancel() As System.Drawing.Bitmap
            Get
                Return CType(manager.GetObject("btnCancel"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property btnOK() As System.Drawing.Bitmap
            Get
                Return CType(manager.GetObject("btnOK"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tips() As System.Drawing.Bitmap
            Get
                Return CType(manager.GetObject("tips"), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
