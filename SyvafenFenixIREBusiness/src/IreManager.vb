Imports Syvafen.Fenix.IRE.Business.WsIsir2
Imports Syvafen.Fenix.IRE.Business.StavKonkursu


Public Class IreManager

#Region "----------Ověření v ISIR----------"

    ''' <summary>
    ''' Provede ověření sledovaných subjektů ze seznamu v ISIR registru.
    ''' </summary>
    ''' <param name="seznamSubjektu">Seznam subjektů</param>
    Public Shared Sub OveritVIsirSledovaneSubjekty(ByVal seznamSubjektu As SledovanySubjektList)

        Dim pocitadlo As Integer = 0
        Dim pauza As Integer = Nastaveni.Globalni.WsBatchPause * 1000

        For Each subjekt As SledovanySubjekt In seznamSubjektu
            'proveď ověření pokud poslední ověření je starší než nastavená doba vyloučení
            If DateDiff(DateInterval.Hour, subjekt.DejPosledniDatumOvereni(), Now()) >= Nastaveni.Globalni.WsBatchExclude Then
                subjekt.OveritVIsirEx()
                pocitadlo += 1
                If pocitadlo >= Nastaveni.Globalni.WsBatchSize Then
                    pocitadlo = 0
                    System.Threading.Thread.Sleep(pauza)
                End If
            End If
        Next

    End Sub
#End Region

#Region "Ověření v ISIR"

    Private Enum EZpusobPorovnani
        PodleIc = 0
        PodleRc = 1
        PodleDataNarozeni = 3
    End Enum

    ''' <summary>
    ''' Provede ověření sledovaného subjektu v ISIR. Pokud existuje v ISIR nastaví subjektu příslušný stav, úrl na detail řízení z ISIRu.
    ''' </summary>
    ''' <param name="subjekt">subjekt</param>
    ''' <param name="dataIsir">data z ISIRu</param>
    ''' <param name="datum">datum ověření</param>
    ''' <returns>Stav subjektu po ověření</returns>
    Friend Shared Function OveritVIsir_ZpracovatData(ByVal subjekt As SledovanySubjekt, ByVal dataIsir() As isirWsCuzkData, ByVal datum As Date) As EStavIsir
        Dim stav As EStavIsir = EStavIsir.NEZJIŠTĚNO 'stav v ISIR

        Dim stavId As Integer = 0 'stav v ISIR
        Dim nalezeno As Boolean = False
        Dim nalezenoNejednoznacne As Boolean = False
        Dim dataSubjektu As isirWsCuzkData 'subjekt vrácený službou ISIR
        If dataIsir Is Nothing Then
            Return stav
        End If

        Dim usePorovnani As EZpusobPorovnani = EZpusobPorovnani.PodleIc

        If dataIsir.Length >= 1 Then 'existuje v ISIR
            If Not String.IsNullOrEmpty(subjekt.IcoSubjektu) Then
                usePorovnani = EZpusobPorovnani.PodleIc
            ElseIf Not String.IsNullOrEmpty(subjekt.RcSubjektu) Then
                usePorovnani = EZpusobPorovnani.PodleRc
            Else
                usePorovnani = EZpusobPorovnani.PodleDataNarozeni
            End If

            'Pokud existuje v ISIR provede se ještě kontrola data narození, jména a přijmení, 
            'které při porovnání hodnot musí být shodné. 

            For i As Integer = dataIsir.Length - 1 To 0 Step -1
                nalezeno = False
                dataSubjektu = dataIsir(i)
                Select Case usePorovnani
                    Case EZpusobPorovnani.PodleIc
                        If Not String.IsNullOrEmpty(dataSubjektu.ic) AndAlso subjekt.IcoSubjektu = dataSubjektu.ic Then
                            nalezeno = True
                        End If
                    Case EZpusobPorovnani.PodleRc
                        If Not String.IsNullOrEmpty(dataSubjektu.rc) AndAlso subjekt.RcSubjektu = Replace(dataSubjektu.rc, "/", "") Then
                            nalezeno = True
                        End If
                    Case Else
                        Dim datumnarozeni As String = FormatDateTime(dataSubjektu.datumNarozeni, DateFormat.ShortDate)
                        If String.Compare(subjekt.DatumNarozeniStr, datumnarozeni) = 0 Then
                            If String.Compare(subjekt.NazevSubjektu, dataSubjektu.nazevOsoby, True) = 0 AndAlso
                                String.Compare(subjekt.JmenoSubjektu, dataSubjektu.jmeno, True) = 0 Then
                                'porovnat adresu 
                                If OveritVIsir_PorovnatAdresu(subjekt, dataSubjektu) Then
                                    nalezeno = True
                                    nalezenoNejednoznacne = False
                                Else
                                    nalezenoNejednoznacne = True
                                    Dim stavIseIsir As Integer = StavKonkursuList.DejIdStavuDleStavu(dataSubjektu.druhStavKonkursu)
                                    UdalostList.ZapisUdalost(String.Format("U sledovaného subjektu <{0}> zjištěn, podle data narození, nejednoznačný záznam v ISIR (adresa) ({1}, {2}, {3}, {4}, {5}, {6}, {7}).", {subjekt.NazevSubjektuUplny, CType(stavIseIsir, EStavIsir), dataSubjektu.datumNarozeni, dataSubjektu.nazevOsoby, dataSubjektu.jmeno, dataSubjektu.mesto, dataSubjektu.ulice, dataSubjektu.cisloPopisne}), Udalost.ETypUdalosti.Zjištěn_záznam_v_ISIR)
                                End If
                            End If
                        End If
                End Select

                If nalezeno Then 'ano existuje v ISIR
                    stavId = StavKonkursuList.DejIdStavuDleStavu(dataSubjektu.druhStavKonkursu)
                    NastavStavDleIsir(subjekt, CType(stavId, EStavIsir), dataSubjektu.urlDetailRizeni, datum, True)
                    UdalostList.ZapisUdalost("U sledovaného subjektu <" + subjekt.NazevSubjektuUplny + "> zjištěn záznam v ISIR (" + CType(stavId, EStavIsir).ToString() + ")", Udalost.ETypUdalosti.Zjištěn_záznam_v_ISIR)
                    Exit For
                End If
            Next
            If Not nalezeno Then
                If nalezenoNejednoznacne Then
                    stavId = 101 'nejednoznačné
                    NastavStavDleIsir(subjekt, EStavIsir.Nejednoznačné, Nothing, datum, True)
                Else
                    stavId = 0
                    NastavStavDleIsir(subjekt, EStavIsir.NEMÁ_ZÁPIS, Nothing, datum, True)
                End If
            End If
        ElseIf dataIsir.Length = 0 Then 'neexistuje v ISIR
            NastavStavDleIsir(subjekt, EStavIsir.NEMÁ_ZÁPIS, Nothing, datum, True)
        End If

        stav = CType(stavId, EStavIsir)
        UdalostList.ZapisUdalost("Sledovaný subjekt <" + subjekt.NazevSubjektuUplny + "> ověřen v ISIR (" + CType(stavId, EStavIsir).ToString() + ")", Udalost.ETypUdalosti.Ověření_v_ISIR)
        Return stav

    End Function

    ''' <summary>
    ''' Splní jednu podmínku, že existují data adresa v ISIR a zároveň jeden v PF. Musí existovat adresa v zápise subjektu(město a pcs).
    '''  </summary>
    ''' <param name="subjekt">subjekt</param>
    ''' <param name="zaznam">záznam dat ISIR</param>
    ''' <remarks>Metoda provede kontrolu načtených hodnot.</remarks>
    Private Shared Function OveritVIsir_PorovnatAdresu(ByVal subjekt As SledovanySubjekt, ByVal zaznam As isirWsCuzkData) As Boolean
        Dim vysledek As Boolean = False 'v defaultním stavu data nesouhlasí
        Dim porovnatUlici As Boolean = False ' výchozí nastavení aby byly použity zadané hodnoty v isir službě. Pokud byla vrácena "Ulice" branat ji porovnat. Pokud je však vrácena město a ulice stejná pak jí neporovnávat.
        If Not String.IsNullOrEmpty(zaznam.mesto) AndAlso
           Not String.IsNullOrEmpty(zaznam.cisloPopisne) AndAlso
           Not String.IsNullOrEmpty(zaznam.psc) Then
            'porovnat ulice, tzn. pokud směna podle adresy byla vrácena ulice pak se následující kod použije
            If Not String.IsNullOrEmpty(zaznam.ulice) AndAlso
               String.Compare(zaznam.mesto, zaznam.ulice, True) <> 0 Then
                porovnatUlici = True
            End If

            Dim adresy As List(Of Adresa) = subjekt.Adresy
            If Not adresy Is Nothing AndAlso
               adresy.Count > 0 Then
                For Each adresa As Adresa In adresy
                    'zapsaná adresa musí mít vyplněné město a číslo popisné
                    If Not String.IsNullOrEmpty(adresa.Misto) AndAlso
                       Not String.IsNullOrEmpty(adresa.CisloDomovni) AndAlso
                       Not String.IsNullOrEmpty(adresa.PSC) Then
                        'porovnat ulice pokud je to požadováno
                        If porovnatUlici = False Or (porovnatUlici AndAlso Not String.IsNullOrEmpty(adresa.Ulice)) Then
                            Dim pF As String = adresa.PSC.Replace(" ", ""), pI As String = zaznam.psc.Replace(" ", "")
                            If String.Compare(zaznam.mesto, adresa.Misto, True) = 0 AndAlso
                               String.Compare(zaznam.cisloPopisne, adresa.CisloDomovni, True) = 0 AndAlso
                               String.Compare(pI, pF, True) = 0 Then
                                'porovnat ulici, jen pokud byl to požadováno
                                If porovnatUlici = False Or (porovnatUlici AndAlso String.Compare(zaznam.ulice, adresa.Ulice, True) = 0) Then
                                    vysledek = True
                                    Exit For 'alespoň jedna z adres se shoduje a tím je podmínka splněna
                                End If
                            End If
                        End If
                    End If
                Next
            Else
                UdalostList.ZapisUdalost("Sledovanému subjektu <" + subjekt.NazevSubjektuUplny + "> není nastavena žádná adresa.", Udalost.ETypUdalosti.Ověření_v_ISIR)
            End If
        Else
            UdalostList.ZapisUdalost(String.Format("Pro sledovaný subjekt <{0}> služba ISIR nevrátila jeho adresu.", subjekt.NazevSubjektuUplny), Udalost.ETypUdalosti.Ověření_v_ISIR)
        End If


        Return vysledek

    End Function

    ''' <summary>
    ''' Nastaví subjektu stav nalezený v ISIRu.
    ''' </summary>
    ''' <param name="subjekt">subjekt</param>
    ''' <param name="stavKonkursuIsir">stav v ISIRu</param>
    ''' <param name="urlDetailRizeniIsir">url na detail řízení v ISIRu</param>
    ''' <param name="datum">datum ověření</param>
    ''' <param name="vcetneNastaveniExternihoSubjektu">Pokud subjekt je vytvořen v EKSUB a nastaveno True, nastaví stav i ve vazbě</param>
    Private Shared Sub NastavStavDleIsir(ByVal subjekt As SledovanySubjekt, ByVal stavKonkursuIsir As EStavIsir, ByVal urlDetailRizeniIsir As String, ByVal datum As Date, ByVal vcetneNastaveniExternihoSubjektu As Boolean)
        subjekt.NastavDbStavDleIsir(stavKonkursuIsir, urlDetailRizeniIsir, datum)

        If vcetneNastaveniExternihoSubjektu And subjekt.IdExtSubjektu > 0 Then
            Select Case subjekt.TypExtSubjektu
                Case SledovanySubjekt.ETypExtSubjektu.Ek_subjekt
                    Dim eksub As New EksubFx(subjekt.IdExtSubjektu, False)
                    If eksub IsNot Nothing Then
                        eksub.NastavDbStavDleIsir(stavKonkursuIsir, datum)
                    End If
                Case SledovanySubjekt.ETypExtSubjektu.Plátce_poh
                    Dim d As New Dluznik(subjekt.IdExtSubjektu)
                    If (d IsNot Nothing) Then
                        d.NastavDbStavDleIsir(stavKonkursuIsir, datum)
                    End If
            End Select

        End If

    End Sub

#End Region


End Class
