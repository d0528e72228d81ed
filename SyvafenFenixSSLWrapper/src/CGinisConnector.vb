' Wraps calls to the Gin and Ssl web-service groups behind id-based methods. Each method validates
' its arguments, converts local integer ids to foreign id strings through the id transformer,
' fills a generated request plus the shared ixsExt value, sends it with DoWsCall and maps the
' response to Subjekt, Dokument, TypDokumentu, a temp file path or a local id. The constructor
' builds both helpers from one connection string before any call. Document types are fetched once
' into a dictionary that DejDokument fills before building a Dokument. Service failures are mostly
' rethrown as SslWrapperException with the cause inside.
Imports Syvafen.Fenix.SSL.Wrapper.WsSsl
Imports Syvafen.Fenix.SSL.Wrapper.WsGin
Imports Syvafen.Fenix.SSL.eObec
Imports System.IO

Friend Class CGinisConnector

    Private _connectionString As String
    Private _bo As CSslBoCommon
    Private _idTransformer As CIdTransformer
    Private _uzivatelSsl As UzivatelSsl = Nothing
    ''' <summary>
    ''' Document-type cache keyed by IdTypuDokumentu and filled lazily by
    ''' FillTypDokumentuCacheIfEmpty; this class only adds entries and never removes or refreshes
    ''' them.
    ''' </summary>
    Private _TypDokumentuSeznam As New Dictionary(Of String, TypDokumentu)

    ''' <summary>
    ''' Category names passed as the first argument to GetIdCizi or GetId whenever a document, file
    ''' or subject id is converted.
    ''' </summary>
    Friend Const cnstDokument As String = "dokument"
    Friend Const cnstSoubor As String = "soubor"
    Friend Const cnstSubject As String = "subjekt"

    ''' <summary>
    ''' Returns the live cache dictionary itself rather than a copy, so callers see entries added
    ''' later.
    ''' </summary>
    Friend ReadOnly Property TypDokumentuSeznam As Dictionary(Of String, TypDokumentu)
        Get
            Return Me._TypDokumentuSeznam
        End Get
    End Property

    Friend ReadOnly Property IdTransformer() As CIdTransformer
        Get
            Return Me._idTransformer
        End Get
    End Property

    ''' <summary>
    ''' Loads every document type in one request, because Date.MinValue makes DejSeznamTypuDokumentu
    ''' omit the date filter. If the service returns no types, the cache stays empty and the next
    ''' call asks again.
    ''' </summary>
    Private Sub FillTypDokumentuCacheIfEmpty()
        If Me.TypDokumentuSeznam.Count = 0 Then
            Array.ForEach(Of TypDokumentu)(DejSeznamTypuDokumentu(Date.MinValue), New Action(Of TypDokumentu)(AddressOf Me.addItemToTypDokumentuSeznam))
        End If
    End Sub

    ''' <summary>
    ''' Keeps the first item for a repeated IdTypuDokumentu and drops later duplicates, since
    ''' Dictionary.Add would throw on a repeated key.
    ''' </summary>
    Private Sub addItemToTypDokumentuSeznam(ByVal item As TypDokumentu)
        If Not Me.TypDokumentuSeznam.ContainsKey(item.IdTypuDokumentu) Then
            Me.TypDokumentuSeznam.Add(item.IdTypuDokumentu, item)
        End If
    End Sub

    ''' <summary>
    ''' Loads one subject by local id and returns Nothing when DoWsCall yields no response.
    ''' </summary>
    Friend Function DejEsu(ByVal idSubjektu As Integer) As Subjekt

        ' This check sits outside the Try, so an id of 0 or below throws this exception directly
        ' rather than the wrapped one below.
        If idSubjektu < 1 Then
            Throw New SslWrapperException(String.Format("idSubjektu must have value (idSubjektu = {0}", idSubjektu))
        End If

        Try
            Dim ret As Subjekt = Nothing
            Dim wsRequest As New Syvafen.Fenix.SSL.Wrapper.WSgin.DetailEsuRequest.XrgDetailesu
            Dim wsResponse As Syvafen.Fenix.SSL.Wrapper.WsGin.DetailEsu.Response.Xrg
            Dim xrgRequest As New WSgin.DetailEsuRequest.Xrg

            wsRequest.Idesu = New WSgin.DetailEsuRequest.Idsubjektuintext
            ' The local integer id is converted to the foreign id string under the subject
            ' category before it is sent.
            wsRequest.Idesu.Value = IdTransformer.GetIdCizi(Me.cnstSubject, idSubjektu)
            xrgRequest.Detailesu = wsRequest
            xrgRequest.ixsExt = _bo.ixsExt
            ' A fixed purpose text is sent with every detail request.
            xrgRequest.Detailesu.Duvoducel = "Kniha došlých faktur - odesilatel faktury"

            wsResponse = _bo.DoWsCall("detail-esu", CSslBoCommon.WSGroup.Gin, xrgRequest, GetType(Syvafen.Fenix.SSL.Wrapper.WsGin.DetailEsu.Response.Xrg))
            If Not wsResponse Is Nothing Then
                Dim typVztahu As Subjekt.enTypOsoby
                ' Maps the four service person types onto Subjekt.enTypOsoby. Any other value
                ' throws inside the Try, so it reaches the caller wrapped, with this message as
                ' the inner exception.
                Select Case wsResponse.Detailesu.Typesu
                    Case WsGin.DetailEsu.Response.XrgDetailesuTypesu.fyzosoba
                        typVztahu = Subjekt.enTypOsoby.Fyzicka
                    Case WsGin.DetailEsu.Response.XrgDetailesuTypesu.pravnickaosoba
                        typVztahu = Subjekt.enTypOsoby.Pravnicka
                    Case WsGin.DetailEsu.Response.XrgDetailesuTypesu.fyzosobaosvc
                        typVztahu = Subjekt.enTypOsoby.FyzickaOSVC
                    Case WsGin.DetailEsu.Response.XrgDetailesuTypesu.neurceno
                        typVztahu = Subjekt.enTypOsoby.Neurceno
                    Case Else
                        Throw New SslWrapperException(String.Format("Neznámý typ osoby (WSResponse.Detailesu.Typesu = {0})", wsResponse.Detailesu.Typesu))
                End Select

                ret = New Subjekt(wsResponse.Detailesu, typVztahu, Me)
            End If
            Return ret

        Catch ex As Exception
            Throw New SslWrapperException("Načtení Esu se nezdařilo.", ex)
        End Try

    End Function


    ''' <summary>
    ''' Downloads a document's main image or one of its attachments into the user's temp directory
    ''' and returns the full path of the written file.
    ''' </summary>
    Friend Function DejSoubor(ByVal idDokument As Integer, ByVal idSoubor As Integer, ByVal typVazby As SslConnector.enTypVazbySouboru) As String
        ' Only idDokument is range-checked; idSoubor is used just for attachments and is not
        ' validated.
        If idDokument < 1 Then
            Throw New SslWrapperException(String.Format("idDokument must be grater than 0 (zero) idDokument = {0}", idDokument))
        End If

        Try

            Dim wsResponse As WsSsl.NacistSoubor.Response.Xrg
            Dim wsRequest As New WsSsl.NacistSoubor.Request.XrgNacistsoubor
            Dim xrgRequest As New WsSsl.NacistSoubor.Request.Xrg

            Dim sCesta As String
            Dim FI As FileInfo

            wsRequest.Iddokumentu = New WsSsl.NacistSoubor.Request.Idsubjektuintext
            wsRequest.Iddokumentu.Value = _idTransformer.GetIdCizi(cnstDokument, idDokument)
            ' For Obraz only the document id is sent and idSoubor is ignored. For Priloha the file
            ' id is converted under the file category and marked externi = False.
            Select Case typVazby
                Case SslConnector.enTypVazbySouboru.Obraz
                    wsRequest.Typvazby = WsSsl.NacistSoubor.Request.XrgNacistsouborTypvazby.elektronickyobraz

                Case SslConnector.enTypVazbySouboru.Priloha
                    wsRequest.Typvazby = WsSsl.NacistSoubor.Request.XrgNacistsouborTypvazby.elektronickapriloha
                    wsRequest.Idsouboru = New Syvafen.Fenix.SSL.Wrapper.WsSsl.NacistSoubor.Request.Idsubjektuintext
                    wsRequest.Idsouboru.Value = _idTransformer.GetIdCizi(Me.cnstSoubor, idSoubor)
                    wsRequest.Idsouboru.externi = False

                Case Else
                    Throw New SslWrapperException(String.Format("Neznámý typ vazby souboru {0}", typVazby))
            End Select
            xrgRequest.Nacistsoubor = wsRequest
            xrgRequest.ixsExt = _bo.ixsExt

            wsResponse = _bo.DoWsCall("nacist-soubor", CSslBoCommon.WSGroup.Ssl, xrgRequest, GetType(Syvafen.Fenix.SSL.Wrapper.WsSsl.NacistSoubor.Response.Xrg))

            ' FileInfo.Name keeps only the last segment of the returned name, so any directory
            ' part is dropped before joining with the temp path; for example "a\b\scan.pdf" ends
            ' up as scan.pdf inside Temp.
            FI = New FileInfo(wsResponse.Nacistsoubor.Jmenosouboru)
            sCesta = IO.Path.Combine(My.Computer.FileSystem.SpecialDirectories.Temp, FI.Name)
            FI = New FileInfo(sCesta)
            ' FileInfo.Create overwrites an existing file of the same name, so two downloads
            ' sharing one name leave only the latest content.
            Using oStream As FileStream = FI.Create
                oStream.Write(wsResponse.Nacistsoubor.Data, 0, wsResponse.Nacistsoubor.Data.Length)
                oStream.Flush()
                oStream.Close()
            End Using

            ' Any failure, including a missing response or an I/O error, is rethrown as
            ' SslWrapperException with the cause inside.
            Return FI.FullName
        Catch exc As Exception
            Throw New SslWrapperException("Načtení souboru se nezdařilo.", exc)
        End Try
    End Function

    ''' <summary>
    ''' Returns document types from the Gin service, filtered by kDatu unless it is Date.MinValue.
    ''' </summary>
    Friend Function DejSeznamTypuDokumentu(ByVal kDatu As Date) As TypDokumentu()
        Try
            Dim oRet As New List(Of TypDokumentu)
            Dim wsResponse As WsGin.PrehledTypuDokumentu.Response.Xrg
            Dim wsRequest As New WsGin.PrehledTypuDokumentu.Request.XrgPrehledtypudokumentu
            Dim xrgRequest As New WsGin.PrehledTypuDokumentu.Request.Xrg

            ' Kdatu is serialized only when KdatuSpecified is True, so leaving both unset sends
            ' the request without a date.
            If Not kDatu.Equals(Date.MinValue) Then
                wsRequest.Kdatu = kDatu
                wsRequest.KdatuSpecified = True
            End If

            xrgRequest.Prehledtypudokumentu = wsRequest
            xrgRequest.ixsExt = _bo.ixsExt

            wsResponse = _bo.DoWsCall("prehled-typu-dokumentu", CSslBoCommon.WSGroup.Gin, xrgRequest, GetType(Syvafen.Fenix.SSL.Wrapper.WsGin.PrehledTypuDokumentu.Response.Xrg))
            ' A response without a list yields an empty array, not Nothing.
            If Not wsResponse.Prehledtypudokumentu Is Nothing Then
                For Each itm As WsGin.PrehledTypuDokumentu.Response.XrgPrehledtypudokumentu In wsResponse.Prehledtypudokumentu
                    oRet.Add(New TypDokumentu(itm))
                Next
            End If

            Return oRet.ToArray()
        Catch exc As Exception
            Throw New SslWrapperException("Načtení seznamu typů dokumetu se nezdařilo.", exc)
        End Try
    End Function


    ''' <summary>
    ''' Fills the type cache first, then fetches the detail by the converted document id. The id is
    ''' not range-checked here, and a Nothing detail returns Nothing.
    ''' </summary>
    Friend Function DejDokument(ByVal idDokument As Integer) As Dokument
        Me.FillTypDokumentuCacheIfEmpty()
        Dim ret As Dokument = Nothing
        Dim wsrez As WsGin.DetailDokumentu.Response.Xrg = Me.DejDetailDokumentu(Me.IdTransformer.GetIdCizi(Me.cnstDokument, idDokument))
        If wsrez IsNot Nothing Then
            ret = New Dokument(wsrez, Me)
        End If
        Return ret
    End Function

    ''' <summary>
    ''' Delegates straight to the service helper with no wrapping of errors.
    ''' </summary>
    Friend Function DejWsInfo() As Xml.XmlNode
        Return _bo.DejWsInfo()
    End Function

    ''' <summary>
    ''' Receives an already converted foreign id string from DejDokument.
    ''' </summary>
    Private Function DejDetailDokumentu(ByVal idDokumentu As String) As WsGin.DetailDokumentu.Response.Xrg
        Try
            Dim wsRequest As New WsGin.DetailDokumentu.Request.XrgDetaildokumentu
            Dim xrgRequest As New WsGin.DetailDokumentu.Request.Xrg

            wsRequest.Iddokumentu = New WsGin.DetailDokumentu.Request.Idsubjektuintext
            wsRequest.Iddokumentu.Value = idDokumentu
            xrgRequest.Detaildokumentu = wsRequest
            xrgRequest.ixsExt = _bo.ixsExt

            ' Errors from DoWsCall are wrapped with the detail-specific message; the response is
            ' returned as is, possibly Nothing.
            Return _bo.DoWsCall("detail-dokumentu", CSslBoCommon.WSGroup.Ssl, xrgRequest, GetType(Syvafen.Fenix.SSL.Wrapper.WsGin.DetailDokumentu.Response.Xrg))

        Catch ex As Exception
            Throw New SslWrapperException("Načtení detailu dokumetu se nezdařilo.", ex)
        End Try
    End Function

    ''' <summary>
    ''' Lists documents whose flag is not spis and whose state is nevyrizen, newest first, asking
    ''' the service for at most maximalniPocetRadku rows.
    ''' </summary>
    Friend Function DejSeznamDokumentu(ByVal idTypuDokumentu As String, ByVal rokPodani As Short, ByVal datumPodaniOd As DateTime, ByVal datumPodaniDo As DateTime, ByVal priznakSpisu As SslConnector.enPriznakSpisu, ByVal maximalniPocetRadku As Integer) As Dokument()
        Dim ret As New List(Of Dokument)

        If datumPodaniOd = Nothing Then
            datumPodaniOd = Date.MinValue
        End If
        If datumPodaniDo = Nothing Then
            datumPodaniDo = Date.MinValue
        End If

        Dim wsRequest As New WsSsl.PrehledDokumentu.Request.XrgPrehleddokumentu
        ' A datumPodaniOd on or after 2010-01-01 is used with datumPodaniDo as given and must not
        ' be later than it. Otherwise a rokPodani from 2010 selects that whole year (2023 gives
        ' 2023-01-01 to 2023-12-31); otherwise the range is 2010-01-01 to 2050-12-31. A start from
        ' 2010 with datumPodaniDo left at Date.MinValue therefore throws.
        Dim dPodatOd As DateTime
        Dim dPodatDo As DateTime
        'ošetření rozsahu
        If datumPodaniOd.CompareTo(New Date(2010, 1, 1)) >= 0 Then
            If datumPodaniOd.CompareTo(datumPodaniDo) > 0 Then
                Throw New SslWrapperException(String.Format("Parametr datumPodaniOd musí být stejný a nebo nižší než datumPodaniDo ({0} - {1}", datumPodaniOd, datumPodaniDo))
            End If
            dPodatOd = datumPodaniOd
            dPodatDo = datumPodaniDo
        ElseIf rokPodani >= 2010 Then
            dPodatOd = New Date(rokPodani, 1, 1)
            dPodatDo = New Date(rokPodani, 12, 31)
        Else
            dPodatOd = New Date(2010, 1, 1)
            dPodatDo = New Date(2050, 12, 31)
        End If
        ' A zero or negative row limit falls back to 100.
        If maximalniPocetRadku.CompareTo(0) <= 0 Then
            maximalniPocetRadku = 100
        End If

        wsRequest.Datumpodaniod = dPodatOd
        wsRequest.Datumpodanido = dPodatDo
        ' Each SslConnector.enPriznakSpisu value maps one to one onto the request enum. An unknown
        ' value throws, and since this method has no Try it is not rewrapped.
        Select Case priznakSpisu
            Case SslConnector.enPriznakSpisu.Neurceno
                wsRequest.Priznakspisu = WsSsl.PrehledDokumentu.Request.XrgPrehleddokumentuPriznakspisu.neurceno
            Case SslConnector.enPriznakSpisu.Pisemnost
                wsRequest.Priznakspisu = WsSsl.PrehledDokumentu.Request.XrgPrehleddokumentuPriznakspisu.pisemnost
            Case SslConnector.enPriznakSpisu.PisemnostVeSpisu
                wsRequest.Priznakspisu = WsSsl.PrehledDokumentu.Request.XrgPrehleddokumentuPriznakspisu.pisemnostvespisu
            Case SslConnector.enPriznakSpisu.Spis
                wsRequest.Priznakspisu = WsSsl.PrehledDokumentu.Request.XrgPrehleddokumentuPriznakspisu.spis
            Case Else
                Throw New SslWrapperException(String.Format("Neznámý příznak spisu (priznakSpisu = {0}", priznakSpisu))
        End Select
        ' A blank or whitespace type id leaves Idtypudokumentu unset, so no type filter is sent.
        If Not String.IsNullOrWhiteSpace(idTypuDokumentu) Then
            wsRequest.Idtypudokumentu = idTypuDokumentu
        End If

        ' Requests rows 1 to maximalniPocetRadku with the rozsireny scope; RozsahprehleduSpecified
        ' must be True or the scope is not serialized.
        Dim wsRequestRozsah As New WsSsl.PrehledDokumentu.Request.XrgRizeniprehledu
        wsRequestRozsah.Priznakgenerovani = WsSsl.PrehledDokumentu.Request.XrgRizeniprehleduPriznakgenerovani.generovat
        wsRequestRozsah.Priznakzachovani = WsSsl.PrehledDokumentu.Request.XrgRizeniprehleduPriznakzachovani.nezachovavat
        wsRequestRozsah.Rozsahprehledu = WsSsl.PrehledDokumentu.Request.XrgRizeniprehleduRozsahprehledu.rozsireny
        wsRequestRozsah.RozsahprehleduSpecified = True
        wsRequestRozsah.Radekod = 1
        wsRequestRozsah.Radekdo = maximalniPocetRadku


        Dim xrgRequest As New WsSsl.PrehledDokumentu.Request.Xrg

        'ssl.funkce.akt
        wsRequest.Idfunkceakt = New Syvafen.Fenix.SSL.Wrapper.WsSsl.PrehledDokumentu.Request.Idsubjektuintext
        ' Idfunkceakt is taken from the service helper and sent as an internal id with externi =
        ' False.
        wsRequest.Idfunkceakt.Value = _bo.DejIdFunkce()
        wsRequest.Idfunkceakt.externi = False
        xrgRequest.Prehleddokumentu = wsRequest
        xrgRequest.Rizeniprehledu = wsRequestRozsah
        xrgRequest.ixsExt = _bo.ixsExt

        ' Service failures reach the caller exactly as DoWsCall raises them.
        Dim wsResponse As WsSsl.PrehledDokumentu.Response.Xrg = _bo.DoWsCall("prehled-dokumentu", CSslBoCommon.WSGroup.Ssl, xrgRequest, GetType(Syvafen.Fenix.SSL.Wrapper.WsSsl.PrehledDokumentu.Response.Xrg))
        If Not wsResponse.Prehleddokumentu Is Nothing Then
            For Each itm As WsSsl.PrehledDokumentu.Response.XrgPrehleddokumentu In wsResponse.Prehleddokumentu
                ' A row must pass both checks to be kept: its flag is not spis and its state is
                ' nevyrizen.
                If itm.Priznakspisu <> WsSsl.PrehledDokumentu.Response.XrgPrehleddokumentuPriznakspisu.spis AndAlso
                   itm.Stavdokumentu = WsSsl.PrehledDokumentu.Response.XrgPrehleddokumentuStavdokumentu.nevyrizen Then
                    'spis se nebude vracet v response, aby se nemusel odebírat objekt spis z databáze SSL
                    ret.Add(New Dokument(itm, Me))
                End If
            Next itm
        End If

        ' Comparing dok2 to dok1 sorts by DatumPodani descending, newest first; List.Sort is not
        ' stable, so the order among equal dates is not fixed.
        ret.Sort(Function(dok1 As Dokument, dok2 As Dokument) dok2.DatumPodani.CompareTo(dok1.DatumPodani))

        Return ret.ToArray()
    End Function

    ''' <summary>
    ''' True sends prevzeti-do-agendy and False sends prevzeti-z-agendy, both with the converted
    ''' document id.
    ''' </summary>
    Friend Sub NastavDokumentPrevzatKeZpracovani(ByVal idDokument As Integer, ByVal stavPrevzeti As Boolean)
        If idDokument < 1 Then
            Throw New SslWrapperException(String.Format("Parametr idDokument musí být zadán ({0})", idDokument))
        End If

        If stavPrevzeti Then
            Try
                Dim xrgRequest As New WsSsl.PrevzetiDoAgendy.Request.Xrg
                Dim wsRequest As New WsSsl.PrevzetiDoAgendy.Request.XrgPrevzetidoagendy
                Dim wsResponse As WsSsl.PrevzetiDoAgendy.Response.Xrg

                wsRequest.Iddokumentu = New WsSsl.PrevzetiDoAgendy.Request.Idsubjektuintext
                wsRequest.Iddokumentu.Value = _idTransformer.GetIdCizi(cnstDokument, idDokument)
                xrgRequest.Prevzetidoagendy = wsRequest
                xrgRequest.ixsExt = _bo.ixsExt

                ' The response is not inspected, so success means only that no exception was
                ' raised.
                wsResponse = _bo.DoWsCall("prevzeti-do-agendy", CSslBoCommon.WSGroup.Ssl, xrgRequest, GetType(Syvafen.Fenix.SSL.Wrapper.WsSsl.PrevzetiDoAgendy.Response.Xrg))
            Catch ex As Exception
                Throw New SslWrapperException("Chyba při přebírání do agendy.", ex)
            End Try
        Else
            Try
                Dim xrgRequest As New WsSsl.PrevzetiZAgendy.Request.Xrg
                Dim wsRequest As New WsSsl.PrevzetiZAgendy.Request.XrgPrevzetizagendy
                Dim wsResponse As WsSsl.PrevzetiZAgendy.Response.Xrg

                wsRequest.Iddokumentu = New WsSsl.PrevzetiZAgendy.Request.Idsubjektuintext
                wsRequest.Iddokumentu.Value = _idTransformer.GetIdCizi(cnstDokument, idDokument)
                xrgRequest.Prevzetizagendy = wsRequest
                xrgRequest.ixsExt = _bo.ixsExt

                wsResponse = _bo.DoWsCall("prevzeti-z-agendy", CSslBoCommon.WSGroup.Ssl, xrgRequest, GetType(Syvafen.Fenix.SSL.Wrapper.WsSsl.PrevzetiZAgendy.Response.Xrg))
            Catch ex As Exception
                Throw New SslWrapperException("Chyba při přebírání z agendy.", ex)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Uploads a local file to a document and returns the local integer id that the
    ''' service-assigned file id maps to.
    ''' </summary>
    Friend Function VlozSouborKPisemnosti(ByVal idPisemnost As Integer,
                                          ByVal typVazby As SslConnector.enTypVazbySouboru,
                                          ByVal popis As String,
                                          ByVal soubor As String
                                         ) As Integer
        ' The parameter checks sit inside the Try, so their exceptions come back wrapped again in
        ' the exception that names the file.
        Try
            If idPisemnost < 1 Then
                Throw New SslWrapperException(String.Format("Parametr idPisemnost musí být zadán ({0})", idPisemnost))
            End If
            If String.IsNullOrWhiteSpace(soubor) Then
                Throw New SslWrapperException("Parametr soubor musí být zadán")
            End If

            Dim wsRequest As New WsGin.PridatSoubor.Request.XrgPridatsoubor
            Dim wsResponse As WsGin.PridatSoubor.Response.Xrg
            Dim xrgRequest As New WsGin.PridatSoubor.Request.Xrg
            'ssl-gin connector, lze použít liboublý řetěz, definuji si Guid ve funkci
            Dim idSoubor As Guid = Guid.NewGuid

            ' A fresh GUID is generated on every call but sent only for attachments, as an
            ' external file id with externi = True; for Obraz no file id goes out.
            wsRequest.Iddokumentu = New WsGin.PridatSoubor.Request.Idsubjektuintext
            wsRequest.Iddokumentu.Value = IdTransformer.GetIdCizi(Me.cnstDokument, idPisemnost)
            Select Case typVazby
                Case SslConnector.enTypVazbySouboru.Obraz
                    'hlavní
                    wsRequest.Typvazby = WsGin.PridatSoubor.Request.XrgPridatsouborTypvazby.elektronickyobraz
                Case SslConnector.enTypVazbySouboru.Priloha
                    wsRequest.Typvazby = WsGin.PridatSoubor.Request.XrgPridatsouborTypvazby.elektronickapriloha
                    wsRequest.Idsouboru = New WsGin.PridatSoubor.Request.Idsubjektuintext
                    wsRequest.Idsouboru.externi = True
                    wsRequest.Idsouboru.Value = idSoubor.ToString
                Case Else
                    Throw New SslWrapperException(String.Format("Neznámý typ vazby souboru (typVazby = {0}", typVazby))
            End Select

            'obsah souboru
            Dim oStream As New FileStream(soubor, FileMode.Open, FileAccess.Read, FileShare.Read)
            Dim oInfo As New FileInfo(soubor)
            Dim bData() As Byte
            Try
            ' Convert.ToInt32 throws OverflowException for files over Int32.MaxValue bytes. An
            ' empty file gives ReDim bData(-1), which is a zero-length array, and the loop is
            ' skipped.
            ReDim bData(Convert.ToInt32(oStream.Length) - 1)

            Dim nPrecteno As Integer = 0
            ' Stream.Read may return fewer bytes than asked, so reading repeats until the buffer
            ' is full or Read returns 0 at the end of the stream.
            Do While nPrecteno < bData.Length
                Dim nCast As Integer = oStream.Read(bData, nPrecteno, bData.Length - nPrecteno)
                If nCast = 0 Then Exit Do
                nPrecteno += nCast
            Loop

            Finally
                ' The Finally closes the file even when the size conversion or a read fails.
                oStream.Close()
            End Try

            wsRequest.Data = bData
            wsRequest.Jmenosouboru = oInfo.Name
            wsRequest.Popissouboru = popis
            xrgRequest.Pridatsoubor = wsRequest
            xrgRequest.ixsExt = _bo.ixsExt

            wsResponse = _bo.DoWsCall("pridat-soubor", CSslBoCommon.WSGroup.Ssl, xrgRequest, GetType(Syvafen.Fenix.SSL.Wrapper.WsGin.PridatSoubor.Response.Xrg))

            ' The returned file id is turned back into a local integer under the file category; a
            ' response without Pridatsoubor fails here and is wrapped.
            Return IdTransformer.GetId(Me.cnstSoubor, wsResponse.Pridatsoubor.Idsouboru.Value)

        Catch exc As Exception
            Throw New SslWrapperException("Uložení souboru: '" & soubor & "' se nezdařilo.", exc)
        End Try

    End Function

    ''' <summary>
    ''' Both helpers get the same connection string. CSslBoCommon also receives the SSL user and the
    ''' Ginis type, and every call above relies on its ixsExt and DoWsCall.
    ''' </summary>
    Friend Sub New(ByVal uzivatelSSL As UzivatelSsl, ByVal conenctionString As String)
        Me._connectionString = conenctionString
        Me._uzivatelSsl = uzivatelSSL
        Me._idTransformer = New CIdTransformer(Me._connectionString)
        Me._bo = New CSslBoCommon(Me._uzivatelSsl, eObec.SslConnector.ETypSSL.Ginis, Me._connectionString)
    End Sub

End Class
