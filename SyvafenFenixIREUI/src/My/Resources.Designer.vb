' The lost My.Resources of 070: the toolbar images of its forms (blank placeholders, the art is
' lost), read from Resources.resx (embedded as Syvafen.Fenix.IRE.UI.Resources).
Namespace My.Resources

    Friend Module Resources
        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("Syvafen.Fenix.IRE.UI.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property Aktualizace_Z_ISIR_24() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Aktualizace_Z_ISIR_24"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Deaktivovat() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Deaktivovat"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Delete() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Delete"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Excell_32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Excell_32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Material() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Material"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Print() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Print"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Refresh() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Refresh"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Rozeslat() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Rozeslat"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Save() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Save"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Undo() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Undo"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property eps_closedHS() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("eps_closedHS"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property hlidaci_pes_16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("hlidaci_pes_16"), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
