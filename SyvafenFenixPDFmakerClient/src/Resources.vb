Namespace My.Resources
    ''' <summary>
    ''' Obrázky programu (soubor Resources.resx bez obrázků, které se nedochovaly)
    ''' </summary>
    Friend Module Resources
        ''' <summary>
        ''' The manager finds resources by the base name "Syvafen.Fenix.PDFmakerClient.Resources" in
        ''' this module's assembly. If that name or the embedded resource name changes, every getter
        ''' below misses.
        ''' </summary>
        Private ReadOnly Manager As New Global.System.Resources.ResourceManager("Syvafen.Fenix.PDFmakerClient.Resources", GetType(Resources).Assembly)

        Friend ReadOnly Property logo_helios_250x66 As Global.System.Drawing.Bitmap
            Get
                ' GetObject gives Nothing for an unknown entry, and CType passes Nothing through,
                ' so a missing image reaches the caller as Nothing, not as an error.
                Return CType(Manager.GetObject("logo_helios_250x66"), Global.System.Drawing.Bitmap)
            End Get
        End Property
        Friend ReadOnly Property Encrypt As Global.System.Drawing.Bitmap
            Get
                ' Each read calls GetObject again; this module keeps no copy.
                Return CType(Manager.GetObject("Encrypt"), Global.System.Drawing.Bitmap)
            End Get
        End Property
        Friend ReadOnly Property EntityDataModel_NewEntityModelService As Global.System.Drawing.Bitmap
            Get
                Return CType(Manager.GetObject("EntityDataModel_NewEntityModelService"), Global.System.Drawing.Bitmap)
            End Get
        End Property
        Friend ReadOnly Property Vybrano As Global.System.Drawing.Bitmap
            Get
                ' The key string must match the entry name in the resource file exactly.
                Return CType(Manager.GetObject("Vybrano"), Global.System.Drawing.Bitmap)
            End Get
        End Property
        Friend ReadOnly Property Import As Global.System.Drawing.Bitmap
            Get
                Return CType(Manager.GetObject("Import"), Global.System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
