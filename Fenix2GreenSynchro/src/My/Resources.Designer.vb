' The lost My.Resources of 015: the Helios logos on the settings and main forms (plain placeholders,
' the art is lost), read from My/Resources.resx (embedded as Fenix2GreenSynchro.Resources).
Namespace My.Resources

    Friend Module Resources
        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("Fenix2GreenSynchro.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property helios_ikona_48() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("helios_ikona_48"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property helios_bezR() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("helios_bezR"), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
