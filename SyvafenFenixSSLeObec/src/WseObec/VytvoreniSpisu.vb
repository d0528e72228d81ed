' Submits a case file (spis) to the eObec web service as a "create file" operation and reports the
' outcome on the CreateMessageResponse object the caller passes in. Provest first builds a
' SpisZalozeniRequest through CreateWseObecRequest, which rejects a spis without SpisovaZnacka and
' hands the mapping to WseObecRequestMapper. It then points an eobec4aisNewBinding proxy at a
' configured URL and calls ZalozeniSpisu. Status code "0" counts as success; any other code copies
' the service's status description into ErrorMessage.
Imports Syvafen.Fenix.SpolecneKlient
Imports Syvafen.Fenix.SSL.eObec.WseObec
Imports System.ServiceModel
Imports System.ServiceModel.Description
Namespace WseObec

    ''' -----------------------------------------------------------------------------
    ''' Project	 : Syvafen.Fenix.SSL.eObec
    ''' Class	 : VytvoreniSpisu
    ''' 
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Operace vytvoření spisu - implementace rozhraní IPodaniOperace
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Friend Class VytvoreniSpisu
        Implements SSL.IPodaniOperace

        ''' <summary>
        ''' The constructor keeps no state, so each Provest call works only from its arguments and
        ''' configuration.
        ''' </summary>
        Public Sub New(ByVal podaniJadro As SSL.IPodaniJadro)

        End Sub

        ''' -----------------------------------------------------------------------------
        ''' <summary>
        ''' Metoda provádějící operaci, podrobně níže
        ''' </summary>
        ''' <remarks>
        ''' Postup metody:
        ''' 1. vyplnit parametry
        ''' 2. provést request
        ''' </remarks>
        ''' -----------------------------------------------------------------------------
        Public Function Provest(request As SSL.Datovka.WsDatovka.CreateMessageResponse, spis As CmplxSpis, ByVal podatelna As String,
                                ByVal dorucovaciID As String, ByVal dorucovaciNazev As String, ByVal ManipulacniJmenoSpisu As String,
                                ByVal identifikace As String) As SSL.Datovka.WsDatovka.CreateMessageResponse Implements SSL.IPodaniOperace.Provest

            'sestaveni requestu
            Dim odeslatSpis = CreateWseObecRequest(request, spis, podatelna, dorucovaciID, dorucovaciNazev, ManipulacniJmenoSpisu, identifikace)

            ' The request is built before this Try, so a KonfiguracniChybaException from a missing
            ' file number reaches the caller instead of being recorded on the response.
            Try
                SetupCallBacks()

                ' Takes the Hodnota of the first metadata entry whose Klic is "ZID", or Nothing
                ' when there is none; a Nothing Metadata collection throws here and is caught
                ' below.
                Dim tmpToken As String = spis.Metadata.Where(Function(x) x.Klic = "ZID").Select(Function(x) x.Hodnota).FirstOrDefault()

                ' Transport mode means the binding expects an HTTPS endpoint, and
                ' ClientCredentialType None sends no HTTP client credentials.
                Dim binding As New System.ServiceModel.BasicHttpBinding(BasicHttpSecurityMode.Transport)
                binding.Security.Transport.ClientCredentialType = HttpClientCredentialType.None

                Dim proxy = New eobec4aisNewBinding()
                ' The endpoint comes from configuration on every call, so changing the key
                ' redirects later calls without a rebuild.
                proxy.Url = ConfigKey.getValue("UrlFenix_eObec_ObecService")

                '3. provede request
                Dim response As ZalozeniSpisuResponse = proxy.ZalozeniSpisu(odeslatSpis)

                'nastaveni stavu a navrat
                If response.Status.Kod = "0" Then
                    ' Both fields are set on the success path too, so a response object reused
                    ' from an earlier failed call loses its old error text.
                    request.Success = True
                    request.ErrorMessage = ""
                Else
                    request.Success = False
                    ' The service's own status description becomes the error text shown to the
                    ' caller.
                    request.ErrorMessage = response.Status.Popis
                End If
            Catch ex As Exception
                ' ToString keeps the exception type, message and stack trace. This covers
                ' transport and SOAP faults, and also a response with no Status.
                request.ErrorMessage = ex.ToString()
                request.Success = False
            End Try

            ' The same object passed in is returned after being changed, so the caller sees the
            ' result through either reference.
            Return request

        End Function

        ''' -----------------------------------------------------------------------------
        ''' <summary>
        ''' Vytvoření requestu a naplnění hodnotami
        ''' </summary>
        ''' <remarks>
        ''' </remarks>
        ''' -----------------------------------------------------------------------------
        Private Function CreateWseObecRequest(request As SSL.Datovka.WsDatovka.CreateMessageResponse, spis As CmplxSpis, ByVal podatelna As String,
                                              ByVal dorucovaciID As String, ByVal dorucovaciNazev As String, ByVal ManipulacniJmenoSpisu As String,
                                              ByVal identifikace As String) As SpisZalozeniRequest
            'test na cislo spisu
            If spis.SpisovaZnacka Is Nothing Then
                ' Only Nothing is rejected; an empty SpisovaZnacka passes on to the mapper.
                Throw New KonfiguracniChybaException("Při ukládání spisu nebylo vyplněno jeho betovací číslo. Číslo spisu musí být vyplněno.")
            End If

            Return WseObecRequestMapper.CreateUlozitDokumentyRequestFromCmplxSpis(spis, podatelna, dorucovaciID, dorucovaciNazev, ManipulacniJmenoSpisu, identifikace)

        End Function

        ''' -----------------------------------------------------------------------------
        ''' <summary>
        ''' Vytvoření requestu a naplnění hodnotami
        ''' </summary>
        ''' <remarks>
        ''' </remarks>
        ''' -----------------------------------------------------------------------------
        Private Function CreateWseObecRequestOD(request As SSL.Datovka.WsDatovka.CreateMessageResponse, spis As CmplxSpis, ByVal podatelna As String,
                                                ByVal dorucovaciID As String, ByVal dorucovaciNazev As String, ByVal IDUdalostiDatovka As String) As SpisZalozeniRequest
            'test na cislo spisu
            If spis.SpisovaZnacka Is Nothing Then
                ' Applies the same file-number check as CreateWseObecRequest.
                Throw New KonfiguracniChybaException("Při ukládání spisu nebylo vyplněno jeho betovací číslo. Číslo spisu musí být vyplněno.")
            End If

            ' Uses the mapper overload that takes IDUdalostiDatovka in place of
            ' ManipulacniJmenoSpisu and identifikace.
            Return WseObecRequestMapper.CreateUlozitDokumentyRequestFromCmplxSpis(spis, podatelna, dorucovaciID, dorucovaciNazev, IDUdalostiDatovka)

        End Function

        Private Function GetTokenFromCmplxSpis(spis As CmplxSpis) As String
            ' Uses the same "ZID" lookup as Provest: first match, or Nothing when no entry has
            ' that key.
            Dim tmpToken As String = spis.Metadata.Where(Function(x) x.Klic = "ZID").Select(Function(x) x.Hodnota).FirstOrDefault()

            Return tmpToken

        End Function

        ''' -----------------------------------------------------------------------------
        ''' <summary>
        ''' Rezerva pro budouci pouziti, nastaveni dat popripade metodu oznacit jako obsoletni
        ''' </summary>
        ''' <remarks>
        ''' </remarks>
        ''' -----------------------------------------------------------------------------
        Private Sub SetupCallBacks()

        End Sub
    End Class
End Namespace
