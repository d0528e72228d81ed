''' <summary>
''' Holds the metadata of one registry document for COM clients, built from one of four sources: a
''' GinIS document-detail response, a GinIS document-overview row, an Athena item, or an Athena view
''' output. Each Friend constructor copies source fields into the properties. Sources that carry it
''' have their document and sender ids mapped through the connector's IdTransformer, and their
''' document type resolved from the connector. Fields a source lacks become empty strings or zero.
''' Only the detail and Athena view constructors fill the file list through the overloaded
''' naplnSoubory, and SezSouboru hands it out as an array copy.
''' </summary>
<Microsoft.VisualBasic.ComClass("678B47F7-6686-46D4-BA0F-11B0FBF7CD80", "EBEBF8DE-4F5C-47D1-9E95-0CE10554EF68", "92558E5D-765A-45EF-B799-721941CAACF6")>
Public Class Dokument

    ''' <summary>
    ''' The GinIS constructors set this to the IdTransformer result for category "dokument", while
    ''' the Athena constructors copy the Athena ID unchanged.
    ''' </summary>
    <System.Runtime.InteropServices.ComVisible(True)> Public Property IDDokumentu() As Integer
        Get
            Return _idDokumentu
        End Get
        Set(ByVal value As Integer)
            _idDokumentu = value
        End Set
    End Property
    Private _idDokumentu As Integer

    ''' <summary>
    ''' Keeps the raw GinIS identifier string; the Athena constructors leave it Nothing.
    ''' </summary>
    <System.Runtime.InteropServices.ComVisible(True)> Public Property IDDokumentuGin() As String
        Get
            Return _idDokumentuGin
        End Get
        Set(ByVal value As String)
            _idDokumentuGin = value
        End Set
    End Property
    Private _idDokumentuGin As String

    ''' <summary>
    ''' Copied as text only by the detail constructor; every other constructor sets String.Empty.
    ''' </summary>
    <System.Runtime.InteropServices.ComVisible(True)> Public Property PocetListu() As String
        Get
            Return _pocetListu
        End Get
        Set(ByVal value As String)
            _pocetListu = value
        End Set
    End Property
    Private _pocetListu As String

    <System.Runtime.InteropServices.ComVisible(True)> Public Property PocetPriloh() As String
        Get
            Return _pocetPriloh
        End Get
        Set(ByVal value As String)
            _pocetPriloh = value
        End Set
    End Property
    Private _pocetPriloh As String

    ''' <summary>
    ''' Only the detail constructor can give a non-zero value, parsed from text; the other
    ''' constructors set 0.
    ''' </summary>
    <System.Runtime.InteropServices.ComVisible(True)> Public Property PocetStran() As Integer
        Get
            Return _PocetStran
        End Get
        Set(ByVal value As Integer)
            _PocetStran = value
        End Set
    End Property
    Private _PocetStran As Integer

    ''' <summary>
    ''' The Athena constructors set this only when PostaDoruc exists; otherwise it stays at the
    ''' DateTime default.
    ''' </summary>
    <System.Runtime.InteropServices.ComVisible(True)> Public Property DatumPodani() As DateTime
        Get
            Return _datPodani
        End Get
        Set(ByVal value As DateTime)
            _datPodani = value
        End Set
    End Property
    Private _datPodani As DateTime

    <System.Runtime.InteropServices.ComVisible(True)> Public Property CJ() As String
        Get
            Return _cj
        End Get
        Set(ByVal value As String)
            _cj = value
        End Set
    End Property
    Private _cj As String
    Private _doruceni As String

    <System.Runtime.InteropServices.ComVisible(True)> Public Property SkartZnak() As String
        Get
            Return _skartZnak
        End Get
        Set(ByVal value As String)
            _skartZnak = value
        End Set
    End Property
    Private _skartZnak As String

    <System.Runtime.InteropServices.ComVisible(True)> Public Property SkartLhuta() As String
        Get
            Return _skartLhuta
        End Get
        Set(ByVal value As String)
            _skartLhuta = value
        End Set
    End Property
    Private _skartLhuta As String

    <System.Runtime.InteropServices.ComVisible(True)> Public Property SpisZnak() As String
        Get
            Return _spisZnak
        End Get
        Set(ByVal value As String)
            _spisZnak = value
        End Set
    End Property
    Private _spisZnak As String

    ''' <summary>
    ''' Raw GinIS sender id string, kept next to the resolved Odesilatel object.
    ''' </summary>
    <System.Runtime.InteropServices.ComVisible(True)> Public Property IdOdesilatel() As String
        Get
            Return _idOdesilatel
        End Get
        Set(ByVal value As String)
            _idOdesilatel = value
        End Set
    End Property
    Private _idOdesilatel As String

    <System.Runtime.InteropServices.ComVisible(True)> Public Property Vec() As String
        Get
            Return _vec
        End Get
        Set(ByVal value As String)
            _vec = value
        End Set
    End Property
    Private _vec As String

    <System.Runtime.InteropServices.ComVisible(True)> Public Property VecPodrobne() As String
        Get
            Return _vecPodrobne
        End Get
        Set(ByVal value As String)
            _vecPodrobne = value
        End Set
    End Property
    Private _vecPodrobne As String

    <System.Runtime.InteropServices.ComVisible(True)> Public Property Poznamka() As String
        Get
            Return _poznamka
        End Get
        Set(ByVal value As String)
            _poznamka = value
        End Set
    End Property
    Private _poznamka As String

    <System.Runtime.InteropServices.ComVisible(True)> Public Property IdTypuDokumentu() As String
        Get
            Return _idTypuDokumentu
        End Get
        Set(ByVal value As String)
            _idTypuDokumentu = value
        End Set
    End Property
    Private _idTypuDokumentu As String

    ''' <summary>
    ''' Resolved by looking up IdTypuDokumentu in the connector's TypDokumentuSeznam; it is Nothing
    ''' when the id is blank or not in that dictionary.
    ''' </summary>
    <System.Runtime.InteropServices.ComVisible(True)> Public Property TypDokumentu() As TypDokumentu
        Get
            Return _typDokumentu
        End Get
        Set(ByVal value As TypDokumentu)
            _typDokumentu = value
        End Set
    End Property
    Private _typDokumentu As TypDokumentu

    <System.Runtime.InteropServices.ComVisible(True)> Public Property Odesilatel() As Subjekt
        Get
            Return _odesilatel
        End Get
        Set(ByVal value As Subjekt)
            _odesilatel = value
        End Set
    End Property

    ''' <summary>
    ''' Stays Nothing whenever the source carries no sender.
    ''' </summary>
    Private _odesilatel As Subjekt = Nothing

    ''' <summary>
    ''' The getter returns a fresh array from ToArray, so changing the returned array does not
    ''' change the stored list.
    ''' </summary>
    <System.Runtime.InteropServices.ComVisible(True)> Public Property SezSouboru() As Soubor()
        Get
            If _sezSouboru Is Nothing Then Return Nothing
            Return _sezSouboru.ToArray
        End Get
        Set(ByVal value() As Soubor)
            ' Assigning always raises InvalidOperationException; the list is written only by
            ' naplnSoubory.
            Throw New InvalidOperationException()
        End Set
    End Property
    ''' <summary>
    ''' Starts as an empty list, so constructors that never call naplnSoubory make SezSouboru return
    ''' an empty array rather than Nothing.
    ''' </summary>
    Private _sezSouboru As List(Of Soubor) = New List(Of Soubor)()

    ''' <summary>
    ''' Only the GinIS constructors set this; the Athena constructors leave it Nothing.
    ''' </summary>
    Private _sslConnector As CGinisConnector

    ''' <summary>
    ''' Metoda vezme seznam z XRG a naplni ho obektama Soubor
    ''' </summary>
    Private Sub naplnSoubory(data As WsGin.DetailDokumentu.Response.Xrg)
        ' Replaces any earlier list, so each call rebuilds the files from scratch.
        _sezSouboru = New List(Of Soubor)

        ' The main document image is added only when its flag is existuje or existujeneautkonv,
        ' and then it is always the first element.
        If (data.Wfldokument.Priznakelobrazu = WsGin.DetailDokumentu.Response.XrgWfldokumentPriznakelobrazu.existuje) Or (data.Wfldokument.Priznakelobrazu = WsGin.DetailDokumentu.Response.XrgWfldokumentPriznakelobrazu.existujeneautkonv) Then
            Dim sslDok As New Soubor
            sslDok.DatumZmenySouboru = data.Wfldokument.Datumzmenysouboru
            sslDok.JmenoSouboru = data.Wfldokument.Jmenosouboru
            ' File ids go through the same IdTransformer as document ids, but under category
            ' "soubor".
            sslDok.IdSouboru = _sslConnector.IdTransformer.GetId("soubor", data.Wfldokument.Idsouboru.Value)
            sslDok.Popis = data.Wfldokument.Popissouboru
            sslDok.TypVazbySouboru = SslConnector.enTypVazbySouboru.Obraz
            _sezSouboru.Add(sslDok)
        End If
        ' If() swaps a Nothing attachment list for an empty array, so the loop then runs zero
        ' times; e.g. an image flagged existuje plus two attachments gives three entries, Obraz
        ' first.
        For Each p As WsGin.DetailDokumentu.Response.XrgPrilohydokumentu In If(data.Prilohydokumentu, New WsGin.DetailDokumentu.Response.XrgPrilohydokumentu() {})
            Dim sslDok As New Soubor
            sslDok.DatumZmenySouboru = p.Datumzmenysouboru
            sslDok.JmenoSouboru = p.Jmenosouboru
            sslDok.IdSouboru = _sslConnector.IdTransformer.GetId("soubor", p.Idsouboru.Value)
            sslDok.Popis = p.Popis
            sslDok.TypVazbySouboru = SslConnector.enTypVazbySouboru.Priloha
            _sezSouboru.Add(sslDok)
        Next
    End Sub

    ''' <summary>
    ''' Metoda pro athenu vezme seznam priloh z XRG metody pisemnost-view a naplni ho obektama Soubor
    ''' </summary>
    Private Sub naplnSoubory(pisemnost As AthenaSimpleConnector.Pisemnost_View_Output)
        _sezSouboru = New List(Of Soubor)
        ' The Athena overload never uses _sslConnector, so it works on objects whose connector
        ' stays Nothing.
        For Each d In pisemnost.Dokument_Col
            Dim sslDok As New Soubor()
            ' Athena ids are used directly, without IdTransformer.
            sslDok.IdSouboru = d.ID
            ' Both sides are lowercased, so the match ignores case: "PRILOHA" maps to Priloha. Any
            ' other value throws SslWrapperException and aborts the constructor that called this.
            Select Case d.ID_DokumentTyp.ToLower()
                Case "HlavniDokument".ToLower
                    sslDok.TypVazbySouboru = SslConnector.enTypVazbySouboru.Obraz
                Case "Priloha".ToLower
                    sslDok.TypVazbySouboru = SslConnector.enTypVazbySouboru.Priloha
                Case Else
                    Throw New SslWrapperException($"Neznámý typ souboru Athena ID_DokumentTyp = {d.ID_DokumentTyp}")
            End Select
            ' DatumZmenySouboru is not set on this path and keeps its default.
            sslDok.JmenoSouboru = d.DisplayName
            sslDok.Popis = d.Obsah
            _sezSouboru.Add(sslDok)
        Next
    End Sub

    Friend Sub New(ByVal data As WsGin.DetailDokumentu.Response.Xrg, ByVal sslConnector As CGinisConnector)
        With data
            ' The connector must be stored before naplnSoubory runs at the end, because that
            ' method reads _sslConnector.IdTransformer.
            _sslConnector = sslConnector
            IDDokumentu = sslConnector.IdTransformer.GetId("dokument", .Wfldokument.Iddokumentu.Value)
            IDDokumentuGin = .Wfldokument.Iddokumentu.Value
            Vec = .Wfldokument.Vec
            VecPodrobne = .Ssldokument.Vecpodrobne
            PocetListu = .Ssldokument.Pocetlistu
            PocetPriloh = .Ssldokument.Pocetpriloh
            ' Passing the property ByRef writes the parse result back into PocetStran: "12" gives
            ' 12, while unparseable text gives 0.
            Integer.TryParse(.Ssldokument.Pocetstran, PocetStran)
            DatumPodani = .Wfldokument.Datumpodani
            CJ = .Wfldokument.Znacka
            SkartZnak = .Ssldokument.Skartacniznak
            SkartLhuta = .Ssldokument.Skartacnilhuta
            SpisZnak = .Ssldokument.Idspisovehoznaku
            ' The sender is filled only when Doruceni and its Idodesilatele both exist; otherwise
            ' IdOdesilatel and Odesilatel stay Nothing.
            If .Doruceni IsNot Nothing AndAlso .Doruceni.Idodesilatele IsNot Nothing Then
                IdOdesilatel = .Doruceni.Idodesilatele.Value
                ' DejEsu receives the id after it is mapped under category "subjekt", not the raw
                ' GinIS id.
                Odesilatel = sslConnector.DejEsu(sslConnector.IdTransformer.GetId("subjekt", .Doruceni.Idodesilatele.Value))
            End If
            IdTypuDokumentu = .Wfldokument.Idtypudokumentu
            ' A blank type id leaves TypDokumentu untouched, and an unknown id sets it to Nothing
            ' explicitly.
            If Not String.IsNullOrWhiteSpace(.Wfldokument.Idtypudokumentu) Then
                Dim typDok As TypDokumentu = Nothing
                _sslConnector.TypDokumentuSeznam.TryGetValue(.Wfldokument.Idtypudokumentu, typDok)
                If typDok IsNot Nothing Then
                    Me.TypDokumentu = typDok
                Else
                    Me.TypDokumentu = Nothing
                End If
            End If
            Poznamka = .Ssldokument.Poznamka
            ' Files come last, once _sslConnector and the other fields are set.
            naplnSoubory(data)
        End With
    End Sub

    ''' <summary>
    ''' The overview row has no file data, so SezSouboru stays empty. Counts, shredding fields and
    ''' the note are set to empty or 0.
    ''' </summary>
    Friend Sub New(ByVal data As WsSsl.PrehledDokumentu.Response.XrgPrehleddokumentu, ByVal sslConnector As CGinisConnector)
        With data
            _sslConnector = sslConnector
            IDDokumentu = sslConnector.IdTransformer.GetId("dokument", .Iddokumentu.Value)
            IDDokumentuGin = .Iddokumentu.Value
            Vec = .Vec
            VecPodrobne = .Vecpodrobne
            PocetListu = String.Empty
            PocetPriloh = String.Empty
            PocetStran = 0
            DatumPodani = .Datumpodani
            CJ = .Znacka
            SkartZnak = String.Empty
            SkartLhuta = String.Empty
            SpisZnak = .Idspisovehoznaku
            ' The raw sender id is copied even when blank, but Odesilatel is resolved only for a
            ' non-blank id.
            IdOdesilatel = .Idodesilatele
            Poznamka = String.Empty
            If Not String.IsNullOrWhiteSpace(.Idodesilatele) Then
                Odesilatel = _sslConnector.DejEsu(_sslConnector.IdTransformer.GetId("subjekt", .Idodesilatele))
            Else
                Odesilatel = Nothing
            End If
            IdTypuDokumentu = .Idtypudokumentu
            If Not String.IsNullOrWhiteSpace(.Idtypudokumentu) Then
                Dim typDok As TypDokumentu = Nothing
                _sslConnector.TypDokumentuSeznam.TryGetValue(.Idtypudokumentu, typDok)
                If typDok IsNot Nothing Then
                    Me.TypDokumentu = typDok
                Else
                    Me.TypDokumentu = Nothing
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' With no connector here, ids are copied untransformed and the sender is built straight from
    ''' the contact. No files are filled, and IDDokumentuGin and the type stay Nothing.
    ''' </summary>
    Friend Sub New(ByVal pisemnost As AthenaSimpleConnector.Pisemnost_Item)
        With pisemnost
            IDDokumentu = .ID
            Vec = .Vec
            PocetListu = String.Empty
            PocetPriloh = String.Empty
            PocetStran = 0
            ' Date and sender depend on PostaDoruc; a missing contact leaves only Odesilatel
            ' unset.
            If .PostaDoruc IsNot Nothing Then
                DatumPodani = .PostaDoruc.Datum
                If .PostaDoruc.Contact IsNot Nothing Then
                    Odesilatel = New Subjekt(.PostaDoruc.Contact)
                End If
            End If
            CJ = .CJ
            SkartZnak = String.Empty
            SkartLhuta = String.Empty
            SpisZnak = String.Empty
            Poznamka = String.Empty
        End With
    End Sub


    ''' <summary>
    ''' Same mapping as the Athena item constructor, plus the file list from Dokument_Col.
    ''' </summary>
    Friend Sub New(ByVal pisemnost As AthenaSimpleConnector.Pisemnost_View_Output)
        With pisemnost
            IDDokumentu = .ID
            Vec = .Vec
            PocetListu = String.Empty
            PocetPriloh = String.Empty
            PocetStran = 0
            If .PostaDoruc IsNot Nothing Then
                DatumPodani = .PostaDoruc.Datum
                If .PostaDoruc.Contact IsNot Nothing Then
                    Odesilatel = New Subjekt(.PostaDoruc.Contact)
                End If
            End If
            CJ = .CJ
            SkartZnak = String.Empty
            SkartLhuta = String.Empty
            SpisZnak = String.Empty
            Poznamka = String.Empty
            ' Can throw SslWrapperException on an unknown file type, after all other fields are
            ' already set.
            naplnSoubory(pisemnost)
        End With
    End Sub

    ''' <summary>
    ''' Leaves every property at its default; SezSouboru then returns an empty array.
    ''' </summary>
    Public Sub New()
    End Sub
End Class
