Namespace My.Resources
    
    '''<summary>
    '''  Třída prostředku pro vyhledání lokalizovaných řetězců atd.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
    Friend Module Resources
        
        Private resourceMan As Global.System.Resources.ResourceManager
        
        Private resourceCulture As Global.System.Globalization.CultureInfo
        
        '''<summary>
        '''  Vrací mezipaměti ResourceManager použitou touto třídou.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Syvafen.Fenix.IRE.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  Přepíše vlastnost CurrentUICulture aktuálního vlákna pro všechna
        '''  vyhledávání prostředků pomocí této třídy prostředků.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        '''<summary>
        '''  Hledá bitmapu zadaného názvu.
        '''</summary>
        Friend ReadOnly Property AktivniPozadi() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("AktivniPozadi", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Hledá bitmapu zadaného názvu.
        '''</summary>
        Friend ReadOnly Property Aktualizace_web() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Aktualizace_web", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Hledá bitmapu zadaného názvu.
        '''</summary>
        Friend ReadOnly Property Aktualizace_Z_ISIR_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Aktualizace_Z_ISIR_16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Hledá bitmapu zadaného názvu.
        '''</summary>
        Friend ReadOnly Property Book_StackOfReportsHS() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Book_StackOfReportsHS", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Hledá bitmapu zadaného názvu.
        '''</summary>
        Friend ReadOnly Property clock() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("clock", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Hledá bitmapu zadaného názvu.
        '''</summary>
        Friend ReadOnly Property CrpDph() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CrpDph", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Hledá bitmapu zadaného názvu.
        '''</summary>
        Friend ReadOnly Property CrpDph1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CrpDph1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Hledá bitmapu zadaného názvu.
        '''</summary>
        Friend ReadOnly Property Deaktivovat() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Deaktivovat", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Hledá bitmapu zadaného názvu.
        '''</summary>
        Friend ReadOnly Property Delete() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Delete", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Hledá bitmapu zadaného názvu.
        '''</summary>
        Friend ReadOnly Property Dluznik_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Dluznik_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Hledá bitmapu zadaného názvu.
        '''</summary>
        Friend ReadOnly Property eps_closedHS() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("eps_closedHS", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Hledá bitmapu zadaného názvu.
        '''</summary>
        Friend ReadOnly Property Excell_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Excell_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Hledá bitmapu zadaného názvu.
        '''</summary>
        Friend ReadOnly Property FenixInfo_IconNewPost() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FenixInfo_IconNewPost", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Hledá bitmapu zadaného názvu.
        '''</summary>
        Friend ReadOnly Property FenixInfo_IconReceived() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FenixInfo_IconReceived", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Hledá bitmapu zadaného názvu.
        '''</summary>
        Friend ReadOnly Property Help_obsah() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Help_obsah", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Hledá bitmapu zadaného názvu.
        '''</summary>
        Friend ReadOnly Property Help_obsah1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Help_obsah1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Hledá bitmapu zadaného názvu.
        '''</summary>
        Friend ReadOnly Property Help_rejstrik() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Help_rejstrik", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Hledá bitmapu zadaného názvu.
        '''</summary>
        Friend ReadOnly Property hlidaci_pes_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("hlidaci_pes_16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Hledá bitmapu zadaného názvu.
        '''</summary>
        Friend ReadOnly Property info() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("info", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Hledá bitmapu zadaného názvu.
        '''</summary>
        Friend ReadOnly Property Konec() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Konec", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Hledá bitmapu zadaného názvu.
        '''</summary>
        Friend ReadOnly Property ListaOtevOken() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ListaOtevOken", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Hledá bitmapu zadaného názvu.
        '''</summary>
        Friend ReadOnly Property Material() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Material", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Hledá bitmapu zadaného názvu.
        '''</summary>
        Friend ReadOnly Property Nastaveni() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Nastaveni", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Hledá bitmapu zadaného názvu.
        '''</summary>
        Friend ReadOnly Property NastaveniPozadiPlochy() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("NastaveniPozadiPlochy", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Hledá bitmapu zadaného názvu.
        '''</summary>
        Friend ReadOnly Property NastaveniPozadiPlochy1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("NastaveniPozadiPlochy1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Hledá bitmapu zadaného názvu.
        '''</summary>
        Friend ReadOnly Property Notify_32x32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Notify_32x32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Hledá bitmapu zadaného názvu.
        '''</summary>
        Friend ReadOnly Property Overeni_subjektu_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Overeni_subjektu_16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Hledá bitmapu zadaného názvu.
        '''</summary>
        Friend ReadOnly Property predplatitele_notifikaci_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("predplatitele_notifikaci_16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Hledá bitmapu zadaného názvu.
        '''</summary>
        Friend ReadOnly Property Print() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Print", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Hledá bitmapu zadaného názvu.
        '''</summary>
        Friend ReadOnly Property Reaktivovat() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Reaktivovat", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Hledá bitmapu zadaného názvu.
        '''</summary>
        Friend ReadOnly Property Refresh() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Refresh", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Hledá bitmapu zadaného názvu.
        '''</summary>
        Friend ReadOnly Property Restart() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Restart", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Hledá bitmapu zadaného názvu.
        '''</summary>
        Friend ReadOnly Property Rozeslat() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Rozeslat", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Hledá bitmapu zadaného názvu.
        '''</summary>
        Friend ReadOnly Property Save() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Save", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Hledá bitmapu zadaného názvu.
        '''</summary>
        Friend ReadOnly Property Settings() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Settings", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Hledá bitmapu zadaného názvu.
        '''</summary>
        Friend ReadOnly Property SeznamUdalosti() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SeznamUdalosti", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Hledá bitmapu zadaného názvu.
        '''</summary>
        Friend ReadOnly Property sledovane_subjekty_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("sledovane_subjekty_16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Hledá bitmapu zadaného názvu.
        '''</summary>
        Friend ReadOnly Property StavKonkursu() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("StavKonkursu", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Hledá bitmapu zadaného názvu.
        '''</summary>
        Friend ReadOnly Property System() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("System", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Hledá bitmapu zadaného názvu.
        '''</summary>
        Friend ReadOnly Property Undo() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Undo", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Hledá bitmapu zadaného názvu.
        '''</summary>
        Friend ReadOnly Property user_female_olive_green() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("user_female_olive_green", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Hledá bitmapu zadaného názvu.
        '''</summary>
        Friend ReadOnly Property Uziv_prirucka() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Uziv_prirucka", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Hledá bitmapu zadaného názvu.
        '''</summary>
        Friend ReadOnly Property ViewAllPages_32x32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ViewAllPages_32x32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Hledá bitmapu zadaného názvu.
        '''</summary>
        Friend ReadOnly Property Web() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Web", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Hledá bitmapu zadaného názvu.
        '''</summary>
        Friend ReadOnly Property Web_InsZakon() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Web_InsZakon", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Hledá bitmapu zadaného názvu.
        '''</summary>
        Friend ReadOnly Property WMinimalizovatVse() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("WMinimalizovatVse", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Hledá bitmapu zadaného názvu.
        '''</summary>
        Friend ReadOnly Property WObnovit() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("WObnovit", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Hledá bitmapu zadaného názvu.
        '''</summary>
        Friend ReadOnly Property WUsporadat() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("WUsporadat", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Hledá bitmapu zadaného názvu.
        '''</summary>
        Friend ReadOnly Property WZavritVse() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("WZavritVse", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
