Imports System.Windows.Forms
Imports Syvafen.Fenix.Ares.AresGetXmlBasic

''' <summary>
''' These GUIDs are the COM identities of the class, its interface and its events. Registered
''' COM clients bind to them, so they must not change.
''' </summary>
<ComClass(AresBasic.ClassId, AresBasic.InterfaceId, AresBasic.EventsId)> _
Public Class AresBasic

    Public Const ClassId As String = "2A1CB2DC-82FA-43EF-BDFC-23BE52382FF0"
    Public Const InterfaceId As String = "89C6F906-EC4F-4596-9F6E-9FA40F97F796"
    Public Const EventsId As String = "AD2ABB9A-FA2A-4EA7-A10E-DE7BA857E535"

    Private mAresDotazy As Ares_dotazy
    Private mAresOdpovedi As Ares_odpovedi
    Private mPomocneID As Integer
    Private mMaxPocetOdpovedi As Integer
    Private mUserEmail As String
    Private mProxy As Proxy
    Private mCasovyLimit As Integer

    ''' <summary>
    '''   Vlastnost AresOdpovedi vraci seznam navratovych odpovedi z webove sluzby ARES>basic.
    ''' </summary> 
    Public ReadOnly Property AresOdpovedi() As Ares_odpovedi
        Get
            AresOdpovedi = mAresOdpovedi
        End Get
    End Property

    ''' <summary>
    '''   Vlastnost AresDotazy vraci seznam dotazu dle ARES basic pro jejich zpracovani ve webove sluzbe ARES>basic.
    ''' </summary> 
    Public ReadOnly Property AresDotazy() As Ares_dotazy
        Get
            AresDotazy = mAresDotazy
        End Get
    End Property


    ''' <summary>
    '''   Vlastnost PomocneID nastavuje pomocne cislo dotazu.
    ''' </summary> 
    Public Property PomocneID() As Integer
        Get
            PomocneID = mPomocneID
        End Get
        Set(ByVal Value As Integer)
            mPomocneID = Value
        End Set
    End Property

    ''' <summary>
    '''   Vlastnost MaxPocetOdpovedi nastavuje maximalni pocet vracenych odpovedi.
    ''' </summary>  
    Public Property MaxPocetOdpovedi() As Integer
        Get
            MaxPocetOdpovedi = mMaxPocetOdpovedi
        End Get
        Set(ByVal Value As Integer)
            mMaxPocetOdpovedi = Value
        End Set
    End Property


    ''' <summary>
    '''   Vlastnost UserEmail nastavuje e-mailovou adresu pouzivatele sluzby ARES.
    ''' </summary> 
    Public Property UserEmail() As String
        Get
            UserEmail = mUserEmail
        End Get
        Set(ByVal Value As String)

            mUserEmail = Value
        End Set
    End Property

    ''' <summary>
    ''' Nothing means the service is called without a proxy. The proxy is read again at every
    ''' send.
    ''' </summary>
    Public Property Proxy() As Proxy
        Get
            Proxy = mProxy
        End Get
        Set(ByVal Value As Proxy)
            mProxy = Value
        End Set
    End Property

    ''' <summary>
    '''   Vlastnost CasovyLimit nastavuje casovy limit na odpocet sluzby ARES v sekundach.
    '''   Pri nastaveni se kontroluje platnost ulozene hodnoty.
    '''   Pokud je hodnota 0, nastavi se na vychozi hodnotu: 100 s.
    '''   Minimalni hodnota je 10 s.
    ''' </summary>  
    Public Property CasovyLimit() As Integer
        Get
            CasovyLimit = mCasovyLimit
        End Get
        Set(ByVal Value As Integer)
            ' 0 becomes 100 and anything below 10, negatives included, becomes 10. There is no
            ' upper limit here, unlike DotazNastaveni, which caps the value at 300.
            mCasovyLimit = Value
            If mCasovyLimit = 0 Then
                mCasovyLimit = 100                  ' vychozi hodnota
            ElseIf mCasovyLimit < 10 Then
                mCasovyLimit = 10                   ' min. hodnota
            End If
        End Set
    End Property

    ''' <summary>
    ''' Leaves PomocneID, MaxPocetOdpovedi and CasovyLimit at 0 and UserEmail at Nothing.
    ''' UserEmail must be set before the first query can be added.
    ''' </summary>
    Public Sub New()
        AresDotazyVychoziNastaveni()
    End Sub

    ''' <summary>
    '''  Pomocne ID, maximalni pocet odpovedi a e-mailovou adrese uzivatele sluzby mehou byt uvedeny pri vytvoreni tridy
    '''   Chova se stejne jako volani metody DotazNastaveni
    ''' </summary> 
    Public Sub New(ByVal PomocneID As Integer, ByVal MaxPocetOdpovedi As Integer, ByVal UserEmail As String, ByVal CasovyLimit As Integer)
        AresDotazyVychoziNastaveni()
        mPomocneID = PomocneID
        mMaxPocetOdpovedi = MaxPocetOdpovedi
        mUserEmail = UserEmail

        ' Only 0 is replaced by the default. Negative values are kept as given.
        If mPomocneID = 0 Then mPomocneID = 1
        If mMaxPocetOdpovedi = 0 Then
            mMaxPocetOdpovedi = 25
        End If

        ' In VB, Nothing compares equal to String.Empty, so a missing e-mail also throws. The
        ' ID and the answer limit are already stored when this happens.
        If (mUserEmail = String.Empty) Then
            Throw New Exception("Neplatná hodnota parametru UserEmail. Pro sestavení dotazu je potřeba zaplnit parametr UserEmail.")
        End If

        mCasovyLimit = CasovyLimit
        If mCasovyLimit = 0 Then
            mCasovyLimit = 100                  ' vychozi hodnota
        ElseIf mCasovyLimit < 10 Then
            mCasovyLimit = 10                   ' min. hodnota
        End If

    End Sub

    ''' <summary>
    '''   Provede pridani aktualni podminky dotazu do pole AresDotazy.
    '''   Neprovadi se kontrola duplicitniho pouziti.
    ''' </summary> 
    Private Function PridejDotazDoSeznamu(ByVal aAresDotaz As AresGetXmlBasic.dotaz) As Result

        Dim mPocetDotazuVSeznamu As Integer
        Dim mResultRec As Result = Nothing
        Dim mPomocneString As String = String.Empty
        Try
            If aAresDotaz Is Nothing Then
                mResultRec = New Result(Result.ENavratKod.NeplatneParametry, "Není sestaven žádný dotaz na ARES pro přidání do seznamu.")
            Else
                mPocetDotazuVSeznamu = PocetDotazuVSeznamu()

                ' For the first query the header fields are written and the placeholder slot 0
                ' is reused. Later queries grow the array by one instead.
                If mPocetDotazuVSeznamu = 0 Then        'pole je prazdne
                    ' prvni dotaz v seznamu - zapisou se i hodnoty hlavicky seznamu dotazu
                    mPomocneString = "UserEmail"
                    ' Checked only for the first query, because the header is written only
                    ' then.
                    If mUserEmail = String.Empty Then
                        mResultRec = New Result(Result.ENavratKod.NeplatneParametry, "Prázdný hodnota povinné položky " & mPomocneString & ".")
                        Return mResultRec
                    End If

                    With mAresDotazy
                        ' Date.Today carries the date with the time part set to midnight.
                        .dotaz_datum_cas = Date.Today
                        ' Incremented only when the first query is added.
                        ' AresOdpovedetNaDotazy later overwrites it with the array length
                        ' before sending.
                        .dotaz_pocet += 1
                        .dotaz_typ = ares_dotaz_typ.Basic
                        .validation_XSLT = "http://wwwinfo.mfcr.cz/ares/xml_doc/schemas/ares/ares_answer/v_1.0.0/ares_answer.xsl"
                        .user_mail = mUserEmail
                        .answerNamespaceRequired = "http://wwwinfo.mfcr.cz/ares/xml_doc/schemas/ares/ares_answer_basic/v_1.0.3"
                        .Id = "Ares_dotaz"
                    End With

                    mAresDotazy.Dotaz(0) = aAresDotaz 'prvni dotaz v seznamu
                    mResultRec = New Result(Result.ENavratKod.OK, "Hodnoty klíčových položek úspěšně vloženy do seznamu dotazů.")
                Else
                    With mAresDotazy
                        ' ReDim Preserve copies the whole array on every add, so the list
                        ' grows one slot at a time. The old length returned by
                        ' PocetDotazuVSeznamu is the index of the new last slot.
                        ReDim Preserve .Dotaz(mAresDotazy.Dotaz.GetUpperBound(0) + 1)
                    End With
                    mAresDotazy.Dotaz(mPocetDotazuVSeznamu) = aAresDotaz 'seznam uz obsahoval jiny dotaz
                    mResultRec = New Result(Result.ENavratKod.OK, "Hodnoty klíčových položek úspěšně vloženy do seznamu dotazů.")
                End If
            End If
        Catch ex As Exception
            Throw ex
        End Try

        Return mResultRec
    End Function

    Private Function PocetDotazuVSeznamu() As Integer
        Dim mPocetVSeznamu As Integer = 0
        Try
            mPocetVSeznamu = mAresDotazy.Dotaz.Length    'vrati celkovy pocet polozek v seznamu
            ' A one-element array whose only slot is Nothing is the empty list created by
            ' AresDotazyVychoziNastaveni. Any other length counts every slot as a query.
            If mAresDotazy.Dotaz.Length = 1 Then          'prazdne pole ma jednu polozku: udaj Dotaz1 = Nothing
                If mAresDotazy.Dotaz(0) Is Nothing Then
                    mPocetVSeznamu = 0
                End If
            End If
        Catch ex As Exception
            Throw ex
        End Try
        Return mPocetVSeznamu

    End Function

    ''' <summary>
    ''' Uses the count reported by the service, not the length of the Odpoved array.
    ''' </summary>
    Private Function PocetOdpovediVSeznamu() As Integer
        Dim mPocetVSeznamu As Integer = 0
        Try
            If mAresOdpovedi Is Nothing Then
                mPocetVSeznamu = 0
            Else
                mPocetVSeznamu = mAresOdpovedi.odpoved_pocet    'vrati celkovy pocet polozek v seznamu
            End If
        Catch ex As Exception
            Throw ex
        End Try
        Return mPocetVSeznamu

    End Function


    ''' <summary>
    ''' A single Nothing element is treated as an empty address list, the same rule as for the
    ''' query list.
    ''' </summary>
    Private Function PocetAdresVSeznamu(ByVal aAdresa_ARES() As AresGetXmlBasic.adresa_ARES) As Integer
        Dim mPocetVSeznamu As Integer = 0
        Try
            If aAdresa_ARES Is Nothing Then
                mPocetVSeznamu = 0
            Else
                mPocetVSeznamu = aAdresa_ARES.Length
                If mPocetVSeznamu = 1 Then          'prazdne pole ma jednu polozku s hodnotou Nothing
                    If aAdresa_ARES(0) Is Nothing Then
                        mPocetVSeznamu = 0
                    End If
                End If
            End If
        Catch ex As Exception
            Throw ex
        End Try
        Return mPocetVSeznamu

    End Function


    ''' <summary>
    '''   Testuje, zda seznam mAresDotazy neobsahuje jiz nektery z dotazu. Pokud ano, vraci hodnotu TRUE.
    '''   Kontroluje se jen dotaz ICO.
    ''' </summary> 
    Private Function DotazExistujeVSeznamu(ByVal aIco As Integer) As Boolean
        Dim mExistuje As Boolean = False
        Dim mIcoJeTam As Boolean = False

        Dim mDotaz As AresGetXmlBasic.dotaz
        Dim i As Integer = 0
        Dim mPocet As Integer = 0

        Try
            'projde vsechny dotazy v seznamu
            If PocetDotazuVSeznamu() = 0 Then
                Return False
            End If

            For Each mDotaz In mAresDotazy.Dotaz
                With mDotaz
                    mPocet = .ItemsElementName.Length       'test IČ
                    i = 0
                    Do While i <= (mPocet - 1)
                        If .ItemsElementName(i) = AresGetXmlBasic.ItemsChoiceType.ICO Then           'test IČ
                            If Not IsNothing(.Items(i)) Then
                                If CType(.Items(i), Integer) = aIco Then           'je-li v seznamu IČO = aIco?
                                    mIcoJeTam = True
                                End If
                            End If
                        End If
                        i += 1
                    Loop
                End With
            Next
        Catch ex As Exception
            Throw ex
        End Try
        mExistuje = mIcoJeTam
        Return mExistuje
    End Function


    ''' <summary>
    '''   Test zda je aktualni dotaz prazdny. 
    '''   Pokud testovany dotaz nema ziadnu hodnotu, vraci tato metoda hodnotu TRUE.
    ''' </summary> 
    Private Function DotazJePrazdny(ByVal aDotazBasic As AresGetXmlBasic.dotaz) As Boolean
        Dim mPrazdny As Boolean
        Dim mIcoJeTam As Boolean = False

        Dim i As Integer = 0
        Dim mPocet As Integer = 0

        ' A query counts as empty unless it has an ICO item whose numeric value is greater
        ' than 0. Zero and negative numbers count as empty. Text that cannot be converted
        ' throws here, and the caller reports it as an invalid IČ.
        Try
            With aDotazBasic
                mPocet = .ItemsElementName.Length       'test IČ
                i = 0
                Do While i <= (mPocet - 1)
                    If .ItemsElementName(i) = AresGetXmlBasic.ItemsChoiceType.ICO Then           'ma dotaz zapsane IČ?
                        If Not IsNothing(.Items(i)) Then    'pokud hodnota není NOTHING, budeme ji testovat
                            If CType(.Items(i), Integer) > 0 Then       'pokud je hodnota " vetsi nez nula", 
                                mIcoJeTam = True
                            End If
                        End If
                    End If
                    i += 1
                Loop
            End With
            mPrazdny = Not mIcoJeTam

        Catch ex As Exception
            Throw ex
        End Try

        Return mPrazdny
    End Function

    ''' <summary>
    ''' The list always starts as a one-slot array holding Nothing, never a zero-length one.
    ''' PocetDotazuVSeznamu, KontrolaPomocneID and AresDotazyToString all depend on that
    ''' placeholder to detect an empty list.
    ''' </summary>
    Private Sub AresDotazyVychoziNastaveni()
        mAresDotazy = New Ares_dotazy
        mAresDotazy.Dotaz = New AresGetXmlBasic.dotaz(0) {}
    End Sub

    ''' <summary>
    ''' Shows a modal Windows Forms dialog, so adding a query can block waiting for a user
    ''' answer. When the ID is taken, it offers the largest existing Pomocne_ID plus one, not
    ''' the lowest unused value. On Yes, mPomocneID keeps that new value for later adds. On No,
    ''' the query is rejected.
    ''' </summary>
    Private Function KontrolaPomocneID() As Boolean
        Dim mDotaz As AresGetXmlBasic.dotaz
        Dim mPomocneExistuje As Boolean = False
        Dim mVetsiHodnotaID As Integer = 0
        Dim mJePlatne As Boolean = False

        Try
            For Each mDotaz In mAresDotazy.Dotaz
                With mDotaz
                    If .Pomocne_ID = mPomocneID Then
                        mPomocneExistuje = True
                    End If
                    If .Pomocne_ID > mVetsiHodnotaID Then
                        mVetsiHodnotaID = .Pomocne_ID
                    End If
                End With
            Next

            If mPomocneExistuje = False Then
                mJePlatne = True
            Else
                If MessageBox.Show("Hodnota položky PomocneID = " & mPomocneID & " již existuje v seznamu dotazů. Chcete přiřadit dotazu nejbližší volnou hodnotu " & mVetsiHodnotaID + 1 & "?", _
                   "Kontrola položek pro sestavení dotazu na ARES", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                    mPomocneID = mVetsiHodnotaID + 1
                    mJePlatne = True
                End If
            End If

        Catch nullEx As NullReferenceException
            ' seznam dotazu je prazdny
            mJePlatne = True
        Catch ex As Exception
            Throw ex
        End Try
        Return mJePlatne

    End Function

    Private Function AdresaAresToString(ByVal aAdresa_ARES As AresGetXmlBasic.adresa_ARES) As String
        Dim mAdresaAresString As String = ""
        Try
            With aAdresa_ARES
                mAdresaAresString += Environment.NewLine & "Obec: " & _
                                    IIf(Not .N Is Nothing, .N, "")
                mAdresaAresString += Environment.NewLine & "Městská část: " & _
                                    IIf(Not .NMC Is Nothing, .NMC, "")
                mAdresaAresString += Environment.NewLine & "Část obce: " & _
                                    IIf(Not .NCO Is Nothing, .NCO, "")

                mAdresaAresString += Environment.NewLine & "Ulice: " & _
                                    IIf(Not .NU Is Nothing, .NU, "")
                mAdresaAresString += Environment.NewLine & "Č. domovní: " & _
                                    IIf(Not .CD = 0, .CD, "")
                mAdresaAresString += Environment.NewLine & "Č. orientační: " & _
                                    IIf(Not .CO Is Nothing, .CO, "")
                mAdresaAresString += Environment.NewLine & "Okres : " & _
                                    IIf(Not .NOK Is Nothing, .NOK, "")

                mAdresaAresString += Environment.NewLine & "PSČ: " & _
                                    IIf(Not .PSC Is Nothing, .PSC, "")
                mAdresaAresString += Environment.NewLine & "Stát : " & _
                                    IIf(Not .NS Is Nothing, .NS, "")
            End With
        Catch ex As Exception
            Throw ex
        End Try
        Return mAdresaAresString
    End Function

    ''' <summary>
    '''  Metoda nastaveni maximalniho poctu odpovedi, uzivatelske e-mailove adresy a nastaveni casoveho limitu pro odpoved sluzby ARES>basic.
    ''' </summary> 
    Public Function DotazNastaveni(ByVal MaxPocetOdpovedi As Integer, ByVal UserEmail As String, ByVal CasovyLimit As Integer) As Boolean
        Dim mJeOK As Boolean = True
        Try

            ' Returns False without changing any setting. Negative values are accepted.
            If MaxPocetOdpovedi = 0 Then
                mJeOK = False
                Return mJeOK
            End If
            mMaxPocetOdpovedi = MaxPocetOdpovedi

            ' Setting order matters: a rejected e-mail still leaves the new MaxPocetOdpovedi
            ' stored. The = operator also treats Nothing as String.Empty.
            If UserEmail = String.Empty Then
                mJeOK = False
                Return mJeOK
            Else
                mUserEmail = UserEmail
            End If

            ' Clamped to the range 10 to 300 s, with 0 meaning 100 s. For example, 5 becomes
            ' 10 and 500 becomes 300.
            If CasovyLimit = 0 Then
                CasovyLimit = 100
            ElseIf CasovyLimit < 10 Then
                CasovyLimit = 10
            ElseIf CasovyLimit > 300 Then
                CasovyLimit = 300
            End If
            mCasovyLimit = CasovyLimit

        Catch ex As Exception
            Throw ex
        End Try
        Return mJeOK
    End Function

    ''' <summary>
    '''   Metoda pro pridani další podmínky dotazu do pole AresDotazy.
    ''' </summary> 
    Public Function PridejDotazDoSeznamu(ByVal aIco As String) As Result
        Return PridejDotazDoSeznamuLocal(aIco)
    End Function

    Private Function PridejDotazDoSeznamuLocal(ByVal aIco As String) As Result

        Dim mAresDotaz As AresGetXmlBasic.dotaz
        Dim mPomocneString As String = String.Empty
        Dim mResultRec As Result = Nothing
        Dim mIcoNumber As Integer = 0

        Try
            mAresDotaz = New AresGetXmlBasic.dotaz

            With mAresDotaz

                ' mPomocneID is not advanced after a successful add. A second add without
                ' setting PomocneID therefore finds the ID already taken and goes through the
                ' dialog in KontrolaPomocneID. The ID check runs before the ICO is validated,
                ' so the dialog can appear, and can change mPomocneID, even for a query that
                ' is then rejected.
                If mPomocneID = 0 Then mPomocneID = 1
                mPomocneString = "PomocneID"
                If KontrolaPomocneID() = False Then
                    mResultRec = New Result(Result.ENavratKod.NeplatneParametry, "Neplatná hodnota položky " & mPomocneString & ".")
                    Return mResultRec
                End If
                .Pomocne_ID = mPomocneID

                ' Without RozsahSpecified = True the XML serializer omits Rozsah. A
                ' MaxPocetOdpovedi of 0, left by the parameterless constructor, is sent as is.
                .Rozsah = mMaxPocetOdpovedi
                .RozsahSpecified = True

                mPomocneString = "IČ"

                ' A Nothing ICO leaves mIcoNumber at 0, so the query below is then reported
                ' as empty.
                If Not aIco Is Nothing Then
                    If aIco.Trim <> "" Then
                        ' Non-numeric text raises InvalidCastException and a value too large
                        ' for Integer raises OverflowException. Both are caught below and
                        ' reported against "IČ", because mPomocneString was set just above.
                        ' Zero or negative values leave mIcoNumber at 0.
                        If CType(aIco.Trim, Integer) > 0 Then
                            mIcoNumber = CType(aIco.Trim, Integer)
                        End If
                    End If
                End If

                Dim mArray(0) As ItemsChoiceType
                mArray(0) = ItemsChoiceType.ICO
                .ItemsElementName = mArray

                ' The ICO is stored as a string item. DotazJePrazdny and DotazExistujeVSeznamu
                ' convert it back to Integer, so leading zeros do not matter when comparing:
                ' "00012345" matches 12345.
                Dim mPolozka(0) As String
                mPolozka(0) = String.Format("{0:00000000}", mIcoNumber)
                .Items = mPolozka

                If DotazJePrazdny(mAresDotaz) Then
                    mResultRec = New Result(Result.ENavratKod.NeplatneParametry, _
                        "Hodnota všech klíčových položek pro sestavení dotazu je prázdná.")
                    Return mResultRec
                End If

                If DotazExistujeVSeznamu(mIcoNumber) Then
                    mResultRec = New Result(Result.ENavratKod.NeplatneParametry, _
                       "Hodnota klíčové položky již existuje v seznamu dotazů.")
                    Return mResultRec
                End If
            End With
            mResultRec = PridejDotazDoSeznamu(mAresDotaz)
        Catch oEx As OverflowException
            mResultRec = New Result(Result.ENavratKod.NeplatneParametry, "Neplatná hodnota klíčové položky " & mPomocneString & ".")
        Catch invEx As InvalidCastException
            mResultRec = New Result(Result.ENavratKod.NeplatneParametry, "Neplatná hodnota klíčové položky " & mPomocneString & ".")
        Catch ex As Exception
            Throw ex
        Finally
            mAresDotaz = Nothing
        End Try

        If mResultRec Is Nothing Then
            mResultRec = New Result(Result.ENavratKod.JinaChyba, "Nedošlo k naplnění klíčových položek pro sestavení dotazu.")
        End If

        Return mResultRec
    End Function

    ''' <summary>
    '''   Metoda pro odeslání dotazů na server ARES a uložení navratových dat.
    '''   Navratova data se ukladaji do seznamu odpovedi AresOdpovedi.
    '''   Pred kazdym volanim metody je vhodne pouzit funkci VymazVsechnyDotazy.
    ''' </summary> 
    Public Function AresOdpovedetNaDotazy() As Result

        Dim mWebServisAresBasic As BasicService
        Dim mResultRec As Result = Nothing

        Try
            ' Earlier answers are dropped before anything else. After any failure below,
            ' AresOdpovedi stays Nothing.
            mAresOdpovedi = Nothing

            If Not (mAresDotazy Is Nothing) Then
                'ulozi celkovy pocet dotazu
                With mAresDotazy
                    ' The header count is set from the raw array length before the empty
                    ' check. A list holding only the placeholder gives 1 here but is then
                    ' rejected as empty.
                    .dotaz_pocet = mAresDotazy.Dotaz.Length
                End With

                If PocetDotazuVSeznamu() = 0 Then
                    mResultRec = New Result(Result.ENavratKod.JinaChyba, _
                        "Webová služba neobdržela žádný dotaz pro zpracování.")
                    Return mResultRec
                End If

                ' Vytvoreni instance sluzby
                mWebServisAresBasic = New BasicService
                ' Proxy server - nastaveni instance proxy serveru - pokud se data od ARESu stahuji pres proxy server
                ' pokud je objekt Proxy prazdny, pak se proxy server nenastavuje
                If Not (mProxy Is Nothing) Then
                    mWebServisAresBasic.Proxy = mProxy.DejNastavenouProxy
                End If

                ' Cas na odpocet dotazy na sluzbu ARES - defaultni hodnota je 100000 ms, bere se v milisekundach
                ' hodnota casoveho limitu v sekundach se musi prenasobit vahou milisekund
                If mCasovyLimit >= 1 And mCasovyLimit <= 300 Then
                    ' The web service timeout is in milliseconds. For example, 100 s becomes
                    ' 100000 ms. Values outside 1 to 300, such as 0 from the parameterless
                    ' constructor or a value above 300 set through CasovyLimit, leave the
                    ' service's own timeout in place.
                    mWebServisAresBasic.Timeout = mCasovyLimit * 1000
                End If

                ' Vlastni volani sluzby GetXml
                mAresOdpovedi = mWebServisAresBasic.GetXmlFile(mAresDotazy)

                '---- Po navratu z operace uvolneni instance sluzby
                mWebServisAresBasic = Nothing

                ' A fault reported by the service becomes JinaChyba, while its answer is still
                ' kept in mAresOdpovedi.
                If mAresOdpovedi.Fault Is Nothing Then
                    mResultRec = New Result(Result.ENavratKod.OK, "Webová služba zpracovala seznam dotazů.")
                Else
                    mResultRec = New Result(Result.ENavratKod.JinaChyba, "Webová služba hlási chybu: " & _
                        mAresOdpovedi.Fault.faultstring)
                End If
            End If
        Catch toutEx As System.TimeoutException
            If mCasovyLimit > 0 Then
                mResultRec = New Result(Result.ENavratKod.JinaChyba, "Webová služba BasicService nedokázala odpovědět v časovém limitu " & mCasovyLimit & ".")
            Else
                Throw toutEx
            End If
        Catch ex As System.Net.WebException
            ' timeout odpovedi
            If ex.Status = Net.WebExceptionStatus.Timeout Then
                mResultRec = New Result(Result.ENavratKod.JinaChyba, "Webová služba BasicService nedokázala odpovědět v časovém limitu " & mCasovyLimit & ".")

            ElseIf Not mProxy Is Nothing Then
                mResultRec = New Result(Result.ENavratKod.JinaChyba, "Webová služba nezpracovala seznam dotazů. Je možné, že adresa na proxy server (" & _
                   mProxy.Adresa & ") není zadaná správně." & vbCrLf & ex.Message)
            Else
                Throw ex
            End If
        Catch ex As Exception
            Throw ex
        End Try
        If mResultRec Is Nothing Then
            mResultRec = New Result(Result.ENavratKod.JinaChyba, "Webová služba nezpracovala seznam dotazů.")
        End If
        Return mResultRec

    End Function

    ''' <summary>
    '''   Funkce pro ziskani detailu odeslanych dotazu. Ziskani seznamu vsech dotazu pro odeslani
    '''   na webovou sluzbu Aresbasic.
    ''' </summary> 
    Public Function AresDotazyToString() As String

        Dim mDotaz As AresGetXmlBasic.dotaz
        Dim i As Integer = 0
        Dim mPocet As Integer = 0

        Dim mRetezec As String

        Try
            mRetezec = "Dotazy na rozhraní Ares Basic:"
            mRetezec += Environment.NewLine & "Počet dotazů " & mAresDotazy.dotaz_pocet
            mRetezec += Environment.NewLine & "Typ dotazu " & mAresDotazy.dotaz_typ.ToString
            mRetezec += Environment.NewLine & "User Email " & mAresDotazy.user_mail
            mRetezec += Environment.NewLine & "Výstopní formát " & mAresDotazy.vystup_format.ToString
            mRetezec += Environment.NewLine & New String("="c, 30)

            ' On an empty list the placeholder Nothing raises NullReferenceException, and the
            ' whole text is replaced by the empty-list message below.
            For Each mDotaz In mAresDotazy.Dotaz
                mRetezec += Environment.NewLine & "Pomocné ID = " & mDotaz.Pomocne_ID
                With mDotaz
                    mPocet = .ItemsElementName.Length
                    i = 0
                    Do While i <= (mPocet - 1)
                        mRetezec += Environment.NewLine & "typ výběru = " & .ItemsElementName(i).ToString
                        mRetezec += Environment.NewLine & "hodnota položky = " & CStr(.Items(i))
                        i += 1
                    Loop

                    mRetezec += Environment.NewLine & New String("-"c, 30)
                End With
            Next
        Catch nullEx As NullReferenceException
            ' seznam dotazu je prazdny
            mRetezec = "Seznam dotazů je prázdný"
        Catch ex As Exception
            Throw ex
        End Try
        Return mRetezec

    End Function

    ''' <summary>
    '''   Funkce pro ziskani detailu odpovedi ARES.
    ''' </summary>  
    Public Function AresOdpovediToString() As String
        Dim mRetezec As String = ""
        Dim i As Integer = 0

        Try
            ' The count comes from the answer's odpoved_pocet, while the loop walks the
            ' Odpoved array itself.
            i = PocetOdpovediVSeznamu()
            mRetezec = "Počet odpovědí v seznamu = " & i
            If i > 0 Then ' seznam odpovedi neni prazdny
                For Each mOdpoved As AresGetXmlBasic.odpoved_basic In mAresOdpovedi.Odpoved
                    mRetezec += Environment.NewLine & "Dotaz-Pomocné ID: " & mOdpoved.PID
                    If Not mOdpoved.E Is Nothing Then 'jedna se o error
                        mRetezec += Environment.NewLine & Me.AresErrorsToString(mOdpoved)
                    Else
                        mRetezec += Me.AresOdpovedZaznamToString(mOdpoved)
                    End If
                    mRetezec += Environment.NewLine & New String("-"c, 30)
                Next
            End If
        Catch ex As Exception
            Throw ex
        End Try
        Return mRetezec
    End Function

    ''' <summary>
    '''   Funkce pro ziskani detailu odpovedi ARES.
    ''' </summary> 
    Public Function AresOdpovedZaznamToString(ByVal aAresOdpovedBasic As AresGetXmlBasic.odpoved_basic) As String
        Dim mRetezec As String = ""
        Dim i As Integer = 0
        Dim j As Integer = 0

        Dim mVypisBasic As vypis_basic
        Try
            If Not aAresOdpovedBasic.VBAS Is Nothing Then
                For Each mVypisBasic In aAresOdpovedBasic.VBAS

                    With mVypisBasic

                        ' OF is written in brackets because Of is a VB keyword. A missing OF
                        ' or ICO element raises NullReferenceException, which reaches the
                        ' caller.
                        mRetezec += Environment.NewLine & "Obchodní název: " & .[OF].Value
                        mRetezec += Environment.NewLine & "IČ: " & .ICO.Value
                        If .DIC Is Nothing Then
                            mRetezec += Environment.NewLine & "DIČ: není registrován"
                        Else
                            mRetezec += Environment.NewLine & "DIČ: " & .DIC.Value
                        End If

                        ' Dates print only when the serializer marked them as present, as
                        ' day.month.year with two-digit day and month.
                        mRetezec += Environment.NewLine & "Datum vzniku: " & IIf(.DVSpecified, .DV.ToString("dd.MM.yyyy"), "")
                        mRetezec += Environment.NewLine & "Datum vzániku: " & IIf(.DZSpecified, .DZ.ToString("dd.MM.yyyy"), "")

                        If Not .PF Is Nothing Then
                            mRetezec += Environment.NewLine & "Právní forma - název: " & .PF.NPF
                            mRetezec += Environment.NewLine & "Právní forma - kód: " & IIf(.PF.KPFSpecified, .PF.KPF.ToString, "")
                        End If
                        mRetezec += Environment.NewLine & "Registraci subjektu u soudů: "
                        If Not .ROR Is Nothing Then
                            If .ROR.Length > 0 Then
                                For i = 0 To .ROR.Length - 1
                                    mRetezec += Environment.NewLine & " Spisová značka: "
                                    If .ROR(i).SZ.Length > 0 Then
                                        For j = 0 To .ROR(i).SZ.Length - 1
                                            mRetezec += Environment.NewLine & "  Soud: " & .ROR(i).SZ(j).SD.T
                                            mRetezec += Environment.NewLine & "  Popis: " & .ROR(i).SZ(j).OV
                                        Next
                                    End If
                                Next
                            End If
                        End If
                        mRetezec += Environment.NewLine & "Identifikace-Adresa:"
                        If Not .AA Is Nothing Then
                            mRetezec += Me.AdresaAresToString(.AA)
                        End If

                        mRetezec += Environment.NewLine & New String("-"c, 30)
                    End With
                Next
            End If
        Catch ex As Exception
            Throw ex
        End Try
        Return mRetezec
    End Function

    ''' <summary>
    '''   Metoda vrací počet odpovědí od ARES celkem.
    ''' </summary>  
    Public Function PocetVsechZaznamuVSeznamu() As Integer

        Dim i As Integer = 0

        Try
            If Not mAresOdpovedi Is Nothing Then
                'Vrací počet vrácených odpovědí celkem. Důležité je si uvědomit, že v dané chvíli
                'ARES celkem tolik už neeviduje. Počet vrácených odpovědí je roven minimu 
                'z maximálního počtu odpovědí dotazu a skutečného počtu dat vyhovujících
                'popisu dotazu.
                i = mAresOdpovedi.odpoved_pocet    'vrati celkovy pocet polozek v seznamu
            End If
        Catch ex As Exception
            Throw ex
        End Try
        Return i
    End Function

    ''' <summary>
    '''   Pocet odpovedi na vsechny dotazy s hodnotou Error.
    ''' </summary>  
    Public Function PocetVsechErrorsVSeznamu() As Integer

        Dim i As Integer = 0

        Try
            If Not mAresOdpovedi Is Nothing Then
                ' A Nothing Odpoved array raises NullReferenceException, which is rethrown.
                For Each mOdpoved As AresGetXmlBasic.odpoved_basic In mAresOdpovedi.Odpoved
                    'odpoved obsahuje chybu
                    If Not mOdpoved.E Is Nothing Then
                        i += 1
                    End If
                Next
            End If
        Catch ex As Exception
            Throw ex
        End Try
        Return i
    End Function

    ''' <summary>
    '''   Vraci zaznam odpovedi ARES podle zadaneho Pomocneho ID (PID). Pokud se hodnota najde, vraci zaznam 
    '''   z mAresOdpovedi dle schematu Ares_odpoved_basic. Pokud hodnotu porovnavaneho PID nenajde, vraci se NOTHING.
    ''' </summary>  
    Public Function AresOdpovediZaznamItem(ByVal aPomocneID As Integer) As AresGetXmlBasic.odpoved_basic
        Dim mPocet As Integer = 0
        Dim mOdpoved As AresGetXmlBasic.odpoved_basic = Nothing
        Dim mNalezeno As Boolean = False
        Try
            mPocet = PocetOdpovediVSeznamu()
            If mPocet > 0 Then      'seznam odpovedi neni prazdny
                ' Returns the first answer whose PID matches. If none matches, or there are no
                ' answers, the result is Nothing.
                For Each mOdpoved In mAresOdpovedi.Odpoved
                    If mOdpoved.PID = aPomocneID Then
                        mNalezeno = True
                        Exit For
                    End If
                Next
            End If
        Catch ex As Exception
            Throw ex
        End Try
        If mNalezeno = False Then       'hodnota nebyla nalezena
            mOdpoved = Nothing
        End If
        Return mOdpoved

    End Function

    ''' <summary>
    '''   Vrací vstupní informace o entitě ekonomického subjektu ve struktuře XML dokumentu dle schematu ares_vypis_basic
    '''   aAresOdpoved ... zadaný záznam odpovedi z mOdpovedAresBasic
    '''   aIndex ................ zadaný index záznamu o podnikateli v poli mOdpovedAresBasic.Odpovedi(i).VBAS(j)
    ''' </summary>  
    Public Function AresVypisBasicZaznamItem(ByVal aAresOdpoved As odpoved_basic, ByVal aIndex As Integer) As AresGetXmlBasic.vypis_basic

        Dim mPocet As Integer = 0
        Dim mVypis As AresGetXmlBasic.vypis_basic = Nothing
        Try
            ' When VBAS is Nothing the result is Nothing. An index past the end throws the
            ' message below, and a negative index fails on the array access itself.
            If Not aAresOdpoved.VBAS Is Nothing Then
                mPocet = aAresOdpoved.VBAS.Length
                If aIndex > mPocet - 1 Then
                    Throw New System.Exception("Dotaz na prvek " & aIndex & " ze seznamu vypis_basic je mimo rozsah. Maximální index v seznamu vypis_basic je " & (mPocet - 1) & ".")
                Else
                    mVypis = aAresOdpoved.VBAS(aIndex)
                End If
            End If
        Catch ex As Exception
            Throw ex
        Finally
        End Try
        Return mVypis

    End Function

    ''' <summary>
    '''  Metoda vymaže všechny předchozí dotazy a odpovědi
    '''  Pomocne ID se nastavi na vychozi hodnotu 1.
    ''' </summary>  
    Public Sub VymazVsechnyDotazy()
        mPomocneID = 1
        mAresDotazy.Dotaz = New AresGetXmlBasic.dotaz(0) {}
        mAresOdpovedi = Nothing
    End Sub

    Public Function AresErrorsToString(aAresOdpoved As odpoved_basic) As String
        Dim mRetezec As String = String.Empty

        Try
            ' The label is always written, even for an answer without an error.
            mRetezec += Environment.NewLine & "Popis problému: "
            If Not aAresOdpoved.E Is Nothing Then
                mRetezec += Environment.NewLine & aAresOdpoved.E.ET
            End If

        Catch nullEx As NullReferenceException
            ' seznam dotazu je prazdny
            mRetezec = "Seznam dotazů je prázdný"
        Catch ex As Exception
            Throw ex
        End Try
        Return mRetezec
    End Function

    Public Function AresErrorsVsechOdpovediToString() As String
        Dim mRetezec As String = String.Empty

        Try
            If Not mAresOdpovedi Is Nothing Then
                ' Every answer contributes at least the label line, including answers without
                ' an error.
                For Each mOdpoved As AresGetXmlBasic.odpoved_basic In mAresOdpovedi.Odpoved
                    mRetezec += AresErrorsToString(mOdpoved)
                Next
            End If

        Catch nullEx As NullReferenceException
            ' seznam odpovedi je prazdny
            mRetezec = "Seznam odpovědí je prázdný"
        Catch ex As Exception
            Throw ex
        End Try
        Return mRetezec
    End Function


End Class
