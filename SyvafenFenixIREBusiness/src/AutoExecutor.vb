' Runs the unattended jobs. Each public function first resolves and checks the automatic
' connection string, and returns False at once if that fails. It then logs start and end events
' around its work. The refresh job re-checks every watched subject against ISIR. The notification
' job refreshes only the subjects of active subscribers who receive reports, reloads each
' subscriber's subjects, builds a plain-text or HTML report, mails it and records the send time.
' SetVerifyConnection must run before any list or manager call, because those depend on the
' connection it registers.
Imports Syvafen.Fenix.SpolecneKlient
Imports Syvafen.Fenix.SpolecneKlient.SpojeniDb

Public Class AutoExecutor

    ''' <summary>
    ''' Connection string resolved for this assembly; SetVerifyConnection fills it and it is kept
    ''' for the object's lifetime.
    ''' </summary>
    Private _conStr As String = ""

    ''' <summary>
    ''' Returns False when verification fails; otherwise registers the string with ConnectionKeeper
    ''' and returns True. The provider is Oracle when the string contains "oracle" in any letter
    ''' case, otherwise OleDb.
    ''' </summary>
    Private Function SetVerifyConnection() As Boolean

        _conStr = Syvafen.Fenix.SpolecneKlient.SpojeniDb.GetAutoConnString(My.Application.Info.AssemblyName)
        Dim provider As ESupportedProviders = ESupportedProviders.OleDb
        If _conStr.ToLower.Contains("oracle") Then provider = ESupportedProviders.Oracle
        Dim msg As String = ""
        Dim result As Boolean = VerifyConnString(_conStr, msg, False)
        If Not result Then
            Return False
        End If
        ' Only a non-empty string is registered, so an empty string that passed verification
        ' returns True without touching ConnectionKeeper.
        If _conStr.Length <> 0 Then
            ConnectionKeeper.SetConnStringIfEmpty(_conStr, provider)
        End If
        Return True

    End Function


    Public Function AktualizovatSledovaneSubjekty() As Boolean
        Dim result As Boolean = SetVerifyConnection()
        If Not result Then Return result

        UdalostList.ZapisUdalost("Spuštěna automatická aktualizace", Udalost.ETypUdalosti.Automatické_ověřování, 0, False)
        'zkontrolovat subjekty proti isir
        IreManager.OveritVIsirSledovaneSubjekty(SledovanySubjektList.DejSeznamSledovanychSubjektu(StavKonkursu.EStavIsirFiltr._Všichni_, False, False))
        UdalostList.ZapisUdalost("Ukončena automatická aktualizace", Udalost.ETypUdalosti.Automatické_ověřování, 0, False)
        Return result
    End Function

    Public Function AktualizovatSsRozeslatNotifikace() As Boolean
        Dim result As Boolean = SetVerifyConnection()
        If Not result Then Return result

        UdalostList.ZapisUdalost("Spuštěna automatická notifikace", Udalost.ETypUdalosti.Automatické_ověřování, 0, False)

        ' Emaily se posílají vždy s aktuálním stavem sledovaných subjektů v ISIR.

        Dim all As PredplatitelNotifikaciSeznam = PredplatitelNotifikaciSeznam.DejSeznam(PredplatitelNotifikaci.EStavPredplatitele.Aktivní, "")
        Dim reportString As String = ""
        Dim emailer As New Syvafen.Fenix.SpolecneKlient.MailSender
        Dim errMsg As String = ""
        Dim pocetSubjektu As Integer = 0
        Dim nadpisEmailu As String
        ' Both lists receive the same subscribers: every active one except those whose report type
        ' is _Nezasílat.
        Dim vsechnyKeZpracovani As New PredplatitelNotifikaciSeznam
        Dim vsechnyKeAktualizaci As New PredplatitelNotifikaciSeznam
        Try
            For Each kdoJeNaRadu As PredplatitelNotifikaci In all
                If kdoJeNaRadu.TypReportu = PredplatitelNotifikaci.ETypReportu._Nezasílat Then
                    Continue For
                End If
                vsechnyKeAktualizaci.Add(kdoJeNaRadu)
                vsechnyKeZpracovani.Add(kdoJeNaRadu)
            Next


            'vybranym sledovanym subjektum aktualizovat stav konkursu, kteri se maji zpracovavat
            IreManager.OveritVIsirSledovaneSubjekty(PredplatitelNotifikaciSeznam.DejSeznamSledovanychSubjektu(vsechnyKeAktualizaci))

            ' Subjects are reloaded only after the ISIR refresh above, so each report shows the
            ' refreshed state.
            For Each it As PredplatitelNotifikaci In vsechnyKeZpracovani
                it.NactiSledovaneSubjekty()
            Next

            Dim emailBodyBuilder As New EmailBodyBuilder
            ' The HTML flag is set once from the global setting and applies to every message sent
            ' by this emailer.
            emailer.IsMessageBodyHtml = (Nastaveni.Globalni.EmailFormat = Nastaveni.EEmailFormat.Html)


            For Each kdoJeNaRadu As PredplatitelNotifikaci In vsechnyKeZpracovani
                ' In plain text the report method produces the body and pocetSubjektu is checked
                ' afterwards. A zero count with EmailNeposilatPrazdny set logs the refusal and
                ' skips this subscriber.
                If Nastaveni.Globalni.EmailFormat = Nastaveni.EEmailFormat.PlainText Then
                    reportString = kdoJeNaRadu.VytvoritReportSledovanychSubjektuProEmail_PlainText(pocetSubjektu)
                    If pocetSubjektu = 0 AndAlso Nastaveni.Globalni.EmailNeposilatPrazdny Then
                        UdalostList.ZapisUdalost(String.Format("Předplatiteli ""{0}"" nemohl být odeslán email s prázdným seznamem subjektů, kvůli zákazu v Nastavení aplikace.", kdoJeNaRadu.Nazev), Udalost.ETypUdalosti.Automatické_ověřování, Decimal.Zero, False)
                        Continue For
                    End If
                Else
                    ' In HTML the subscriber's subjects are filtered first, so both the count and
                    ' the body cover only subjects meant for the e-mail. The template then depends
                    ' on the report type.
                    kdoJeNaRadu.FiltrujSubjektyProEmail()
                    pocetSubjektu = kdoJeNaRadu.SledovaneSubjekty.Count
                    If pocetSubjektu <= 0 AndAlso Nastaveni.Globalni.EmailNeposilatPrazdny Then
                        UdalostList.ZapisUdalost(String.Format("Předplatiteli ""{0}"" nemohl být odeslán email s prázdným seznamem subjektů, kvůli zákazu v Nastavení aplikace.", kdoJeNaRadu.Nazev), Udalost.ETypUdalosti.Automatické_ověřování, Decimal.Zero, False)
                        Continue For
                    End If
                    If kdoJeNaRadu.TypReportu = PredplatitelNotifikaci.ETypReportu.Jen_změny Then
                        reportString = BusinessResources.GetResourceIreEmailHtmlSablonaJenZmeny()
                    Else
                        reportString = BusinessResources.GetResourceIreEmailHtmlSablonaVsechny()
                    End If
                    emailBodyBuilder.BuildBody(reportString, kdoJeNaRadu)
                    reportString = emailBodyBuilder.Body
                End If

                ' For example, 3 subjects with Jen_změny give a subject ending "Počet změn = 3",
                ' and other report types give "Počet subjektů = 3".
                If kdoJeNaRadu.TypReportu = PredplatitelNotifikaci.ETypReportu.Jen_změny Then
                    nadpisEmailu = String.Format("Helios Fenix - Sledování subjektů v ISIR. Počet změn = {0}", pocetSubjektu.ToString)
                Else
                    nadpisEmailu = String.Format("Helios Fenix - Sledování subjektů v ISIR. Počet subjektů = {0}", pocetSubjektu.ToString)
                End If

                ' errMsg is reused across subscribers. On success the send time is set on the
                ' object and written to the database. On failure the recipient and the error text
                ' are logged.
                If emailer.SendMail(kdoJeNaRadu.Email, "", "", nadpisEmailu, reportString, errMsg) Then
                    kdoJeNaRadu.DatumOdeslaniEmailu = Now
                    kdoJeNaRadu.DbUpdateDatumOdeslaniEmailu()
                    UdalostList.ZapisUdalost(String.Format("Úspěšně odeslána automatická emailová notifikace předplatiteli {0}", kdoJeNaRadu.Nazev), Udalost.ETypUdalosti.Automatické_ověřování, 0, False)
                Else
                    UdalostList.ZapisUdalost(String.Format("Potíže s odesláním automatické emailové notifikace předplatiteli {0}. Komu: {1} Zpráva: {2}", kdoJeNaRadu.Nazev, kdoJeNaRadu.Email, errMsg), Udalost.ETypUdalosti.Automatické_ověřování, 0, False)
                End If

            Next

        Catch ex As Exception
            ' Any exception ends the whole loop, so later subscribers get no mail in this run. It
            ' is logged, the end event is still written and the function returns True.
            UdalostList.ZapisUdalost("Výjimka: " & ex.ToString, Udalost.ETypUdalosti.Automatické_ověřování, Decimal.Zero, False)
        End Try
        UdalostList.ZapisUdalost("Ukončena automatická notifikace", Udalost.ETypUdalosti.Automatické_ověřování, 0, False)

        Return result
    End Function

End Class
