' Collects company and person lookups for the ARES web service into one request, sends the request
' through StandardService.GetXmlFile, and turns the answer into text or single records. Callers
' set the email address, the maximum number of records and the timeout, either in the constructor
' or in DotazNastaveni. They then add queries through the PridejDotazDoSeznamu overloads, which
' check each query and append it to mAresDotazy. AresOdpovedetNaDotazy then fills mAresOdpovedi,
' which the ToString, count and item methods read. The query array always keeps at least one slot;
' a lone Nothing slot means the list is empty, and every count and append helper relies on that
' rule. Until a send succeeds, the answer readers see Nothing and return empty text, zero or
' Nothing.
Option Explicit On

Imports System.Windows.Forms
Imports System.Net

''' <summary>
''' ComClassAttribute exposes the class to COM and uses the three GUID constants below as the class,
''' default interface and events interface identities, so registered COM clients depend on these
''' exact values.
''' </summary>
<ComClass(AresStandard.ClassId, AresStandard.InterfaceId, AresStandard.EventsId)>
Public Class AresStandard

    Public Const ClassId As String = "DFF22946-3204-4d05-B3BF-904F9DB663AF"
    Public Const InterfaceId As String = "9441513C-11CD-4d4e-81A2-210A753BB187"
    Public Const EventsId As String = "65269881-E092-4f62-96C9-9ECB28AA7E4F"


#Region "_Pole deklarace"

    ''' <summary>
    ''' Request envelope sent to the service; its Dotaz array starts as one Nothing slot, and the
    ''' append and count helpers treat that slot as an empty list.
    ''' </summary>
    Private mAresDotazy As AresGetXmlStandard.Ares_dotazy
    ''' <summary>
    ''' Answer from the last send; it stays Nothing until AresOdpovedetNaDotazy gets a response, and
    ''' it is cleared at the start of each send and by VymazVsechnyDotazy.
    ''' </summary>
    Private mAresOdpovedi As AresGetXmlStandard.Ares_odpovedi
    'volitelné parametry
    Private mPomocneID As Integer
    ''' <summary>
    ''' Copied into Max_pocet of every query built after it is set; queries already in the list keep
    ''' their old value.
    ''' </summary>
    Private mMaxPocetOdpovedi As Integer
    ''' <summary>
    ''' Checked for emptiness before each query is added and written into the envelope's user_mail
    ''' on send.
    ''' </summary>
    Private mUserEmail As String
    ''' <summary>
    ''' When set, the web proxy returned by its DejNastavenouProxy is applied to the service before
    ''' the call.
    ''' </summary>
    Private mProxy As Proxy
    ''' <summary>
    ''' Timeout in seconds; it is multiplied by 1000 at send time and applied only when it lies
    ''' between 1 and 300.
    ''' </summary>
    Private mCasovyLimit As Integer

#End Region


#Region "_Vlastnosti objektu"

    Public ReadOnly Property AresOdpovedi As AresGetXmlStandard.Ares_odpovedi
        Get
            Return mAresOdpovedi
        End Get
    End Property


    Public ReadOnly Property AresDotazy As AresGetXmlStandard.Ares_dotazy
        Get
            Return mAresDotazy
        End Get
    End Property

    Public Property PomocneID As Integer
        Get
            Return mPomocneID
        End Get
        Set(ByVal aValue As Integer)
            mPomocneID = aValue
        End Set
    End Property

    Public Property MaxPocetOdpovedi As Integer
        Get
            Return mMaxPocetOdpovedi
        End Get
        Set(ByVal aValue As Integer)
            mMaxPocetOdpovedi = aValue
        End Set
    End Property

    Public Property UserEmail As String
        Get
            Return mUserEmail
        End Get
        Set(ByVal aValue As String)
            mUserEmail = aValue
        End Set
    End Property

    Public Property Proxy As Proxy
        Get
            Return mProxy
        End Get
        Set(ByVal aValue As Proxy)
            mProxy = aValue
        End Set
    End Property

    Public Property CasovyLimit As Integer
        Get
            Return mCasovyLimit
        End Get
        Set(value As Integer)
            mCasovyLimit = value

            ' The setter maps 0 to 100 and any value below 10, negatives included, to 10; there is
            ' no upper bound here, so 500 is kept and the send then leaves the service's own
            ' timeout in place.
            If mCasovyLimit = 0 Then
                mCasovyLimit = 100
            ElseIf mCasovyLimit < 10 Then
                mCasovyLimit = 10
            End If
        End Set
    End Property

#End Region


#Region "_Konstruktory"
    'Overloads , this sub is executed when "New" is called
    Public Sub New()
        ' Only the placeholder list is prepared; the email stays Nothing, which equals
        ' String.Empty in VB, so every add returns NeplatneParametry until UserEmail is set.
        AresDotazyVychoziNastaveni()
    End Sub

    'Overloads , this sub is executed when "New" is called
    Public Sub New(ByVal PomocneID As Integer, ByVal MaxPocetOdpovedi As Integer, ByVal UserEmail As String, ByVal CasovyLimit As Integer)
        ' The list must exist before any query can be added, so it is built first, as in the
        ' default constructor.
        AresDotazyVychoziNastaveni()
        mPomocneID = PomocneID
        mMaxPocetOdpovedi = MaxPocetOdpovedi
        mUserEmail = UserEmail

        ' Zero means "use the default": the ID becomes 1 and the maximum 25, while other values,
        ' negatives included, are kept.
        If mPomocneID = 0 Then
            mPomocneID = 1
        End If

        If mMaxPocetOdpovedi = 0 Then
            mMaxPocetOdpovedi = 25
        End If

        ' A Nothing email also compares equal to String.Empty, so it throws too; the ID and
        ' maximum fields are already assigned when this happens.
        If mUserEmail = String.Empty Then
            Throw New Exception("Neplatná hodnota parametru UserEmail. Pro sestavení dotazu je potřeba zaplnit parametr UserEmail.")
        End If

        mCasovyLimit = CasovyLimit
        ' Same clamping as the CasovyLimit setter: 0 becomes 100 and anything below 10 becomes 10,
        ' with no upper cap.
        If mCasovyLimit = 0 Then
            mCasovyLimit = 100
        ElseIf mCasovyLimit < 10 Then
            mCasovyLimit = 10
        End If
    End Sub

#End Region


#Region "_Obecné metody"

    ''' <summary>
    ''' Přidá dotaz do seznamu
    ''' </summary>
    ''' <param name="aAresDotaz">Dotaz, který se má přidat do seznamu dotazu</param>
    Private Function PridejDotazDoSeznamu(ByVal aAresDotaz As AresGetXmlStandard.dotaz) As Boolean
        Dim vPrazdnyIndex As Integer
        Dim vVysledek As Boolean
        vVysledek = False

        Try
            If aAresDotaz Is Nothing Then
                Throw New Exception("Není sestaven žádný dotaz na ARES pro přidání do seznamu.")
            End If

            ' The count doubles as the next free index, because apart from the placeholder the
            ' array length always equals the number of stored queries.
            vPrazdnyIndex = PocetDotazuVSeznamu()

            ' An empty list reuses the placeholder slot instead of growing, so the first query
            ' sits at index 0 and the array keeps length 1.
            If vPrazdnyIndex = 0 Then
                mAresDotazy.Dotaz(0) = aAresDotaz
                vVysledek = True
            Else
                With mAresDotazy
                    ' Grows by exactly one slot; with two queries the upper bound is 1, ReDim
                    ' makes it 0..2 and the new query goes to index 2.
                    ReDim Preserve .Dotaz(mAresDotazy.Dotaz.GetUpperBound(0) + 1)
                End With
                mAresDotazy.Dotaz(vPrazdnyIndex) = aAresDotaz
                vVysledek = True
            End If
        Catch ex As Exception
            Throw ex
        End Try

        Return vVysledek
    End Function

    ''' <summary>
    ''' Vrací počet dotazů uložených v sezname dotazů na dané instanci třídy.
    ''' </summary>
    Private Function PocetDotazuVSeznamu() As Integer
        Dim vPocet As Integer
        vPocet = 0

        Try
            vPocet = mAresDotazy.Dotaz.Length
            ' A one-element array is ambiguous; it counts as empty only when that element is the
            ' Nothing placeholder.
            If mAresDotazy.Dotaz.Length = 1 Then
                If mAresDotazy.Dotaz(0) Is Nothing Then
                    vPocet = 0
                End If
            End If
        Catch ex As Exception
            Throw ex
        End Try

        Return vPocet
    End Function

    ''' <summary>
    ''' Vrací počet odpovědí v seznamu, jednotlivých odpovědí na dotaz na dané instanci třídy.
    ''' Odpovědí může být i více, protože každý dotaz je identifikován pomocí unikátního ID.
    ''' </summary>
    Private Function PocetOdpovediVSeznamu() As Integer
        Dim vPocet As Integer
        vPocet = 0

        Try
            If mAresOdpovedi Is Nothing Then
                vPocet = 0
            Else
                ' Uses the count the service reports in odpoved_pocet rather than the length of
                ' the Odpoved array.
                vPocet = mAresOdpovedi.odpoved_pocet
            End If
        Catch ex As Exception
            Throw ex
        End Try

        Return vPocet
    End Function

    ''' <summary>
    ''' Vrací počet objektů, které obsahují kompletní adresu, uložených v seznamu na dané instanci třídy.
    ''' </summary>
    Private Function PocetAdresVSeznamu(ByVal aAdresa_ARES As AresGetXmlStandard.adresa_ARES()) As Integer
        Dim vPocet As Integer
        vPocet = 0

        Try
            If aAdresa_ARES Is Nothing Then
                vPocet = 0
            Else
                vPocet = aAdresa_ARES.Length
                ' Same placeholder rule as the query list: a single Nothing address counts as
                ' zero, so callers skip it instead of formatting Nothing.
                If vPocet = 1 Then
                    If aAdresa_ARES(0) Is Nothing Then
                        vPocet = 0
                    End If
                End If
            End If
        Catch ex As Exception
            Throw ex
        End Try

        Return vPocet
    End Function

    ''' <summary>
    ''' Zjstí, jestli již je dotaz v seznamu dotazů na dané instanci třídy.
    ''' </summary>
    Private Function DotazExistujeVSeznamu(ByVal aKlicovePolozky As AresGetXmlStandard.klicove_polozky) As Boolean
        Dim vVysledek As Boolean
        Dim vStejneIco As Boolean
        Dim vStejnyNazev As Boolean
        Dim vStejneRodneCislo As Boolean

        vVysledek = False
        vStejneIco = False
        vStejnyNazev = False
        vStejneRodneCislo = False

        Try
            ' With no stored queries nothing can match, so the loop below is skipped.
            If PocetDotazuVSeznamu() = 0 Then
                'Seznam dotazů je prázdný
                Return False
            End If

            For Each vDotaz As AresGetXmlStandard.dotaz In mAresDotazy.Dotaz
                ' Each field starts as a match and is overwritten only when both sides hold a
                ' non-empty value; for example, a stored query with only an IČ and a new one with
                ' only a name leave all three flags True and count as a duplicate.
                vStejneIco = True
                vStejnyNazev = True
                vStejneRodneCislo = True

                With vDotaz.Klicove_polozky
                    If .ICO IsNot Nothing And _
                        aKlicovePolozky.ICO IsNot Nothing Then
                        If .ICO <> String.Empty And _
                            aKlicovePolozky.ICO <> String.Empty Then
                            vStejneIco = (vDotaz.Klicove_polozky.ICO.Trim = aKlicovePolozky.ICO.Trim)
                        End If
                    End If

                    If .Obchodni_firma IsNot Nothing And _
                        aKlicovePolozky.Obchodni_firma IsNot Nothing Then
                        If .Obchodni_firma <> String.Empty And _
                            aKlicovePolozky.Obchodni_firma <> String.Empty Then
                            vStejnyNazev = (vDotaz.Klicove_polozky.Obchodni_firma.Trim.ToUpper() = aKlicovePolozky.Obchodni_firma.Trim.ToUpper())
                        End If
                    End If

                    If .Rodne_cislo IsNot Nothing And _
                        aKlicovePolozky.Rodne_cislo IsNot Nothing Then
                        If .Rodne_cislo <> String.Empty And _
                            aKlicovePolozky.Rodne_cislo <> String.Empty Then
                            vStejneRodneCislo = (vDotaz.Klicove_polozky.Rodne_cislo.Trim = aKlicovePolozky.Rodne_cislo.Trim)
                        End If
                    End If
                End With

                If vStejneIco And vStejnyNazev And vStejneRodneCislo Then
                    Return True
                End If
            Next
        Catch ex As Exception
            Throw ex
        End Try

        ' This is reached only when no stored query matched, so the flags from the last pass hold
        ' at least one False and the result is False.
        vVysledek = vStejneIco And _
                    vStejnyNazev And _
                    vStejneRodneCislo

        Return vVysledek
    End Function

    ''' <summary>
    ''' Zjistí, jestli jsou všechny klíčové ohodnoty dotaz zadané. Pokud všechny dotazy jsou prázdné, tak vrací True.
    ''' </summary>
    Private Function DotazJePrazdny(ByVal aKlicovePolozky As AresGetXmlStandard.klicove_polozky) As Boolean
        Dim vVysledek As Boolean
        Dim vZadaneIco As Boolean
        Dim vZadanyNazev As Boolean
        Dim vZadaneRodneCislo As Boolean

        vVysledek = False
        vZadaneIco = False
        vZadanyNazev = False
        vZadaneRodneCislo = False

        Try
            ' A key field counts as filled only when it is neither Nothing nor empty; its value is
            ' not checked.
            With aKlicovePolozky
                If .ICO IsNot Nothing Then
                    If .ICO <> String.Empty Then
                        vZadaneIco = True
                    End If
                End If

                If .Obchodni_firma IsNot Nothing Then
                    If .Obchodni_firma <> String.Empty Then
                        vZadanyNazev = True
                    End If
                End If

                If .Rodne_cislo IsNot Nothing Then
                    If .Rodne_cislo <> String.Empty Then
                        vZadanyNazev = True
                    End If
                End If
            End With

            ' Any one filled key makes the query non-empty; True comes back only when all three
            ' are missing or empty.
            If vZadaneIco Or _
                vZadanyNazev Or _
                vZadaneRodneCislo Then
                vVysledek = False
            Else
                vVysledek = True
            End If


        Catch ex As Exception
            Throw ex
        End Try

        Return vVysledek
    End Function

    ''' <summary>
    ''' Nastaví Arrays (.Dotaz, .Odpoved, .Zaznam) na defaultní hodnotu. Jejich počet updatuje funkce .PridejDotazDoSeznamu
    ''' </summary>
    Private Sub AresDotazyVychoziNastaveni()
        mAresDotazy = New AresGetXmlStandard.Ares_dotazy()
        ' The array has one element that holds Nothing, and this is the placeholder the count,
        ' append and duplicate helpers rely on.
        mAresDotazy.Dotaz = New AresGetXmlStandard.dotaz(0) {}
    End Sub

    ''' <summary>
    ''' Zkontroluje, jestli se v seznamu dotazů už nevyskytuje položka PomocneID se stejnou hodnotou, jako má položka PomocneID, kterou chceme přidat do seznamu.
    ''' </summary>
    Private Function KontrolaPomocneID() As Boolean
        Dim vVysledek As Boolean
        Dim vPomocneIDExistuje As Boolean
        Dim vMaxPomocneID As Integer

        vVysledek = False
        vPomocneIDExistuje = False
        vMaxPomocneID = 0

        Try
            For Each vDotaz As AresGetXmlStandard.dotaz In mAresDotazy.Dotaz
                With vDotaz
                    If .Pomocne_ID = mPomocneID Then
                        vPomocneIDExistuje = True
                    End If

                    ' The highest ID seen is kept so that a clash can be offered the next number
                    ' after it.
                    If .Pomocne_ID > vMaxPomocneID Then
                        vMaxPomocneID = .Pomocne_ID
                    End If
                End With
            Next

            ' mPomocneID is not advanced after a successful add, so a later add with an unchanged
            ' PomocneID lands here again and shows the dialog.
            If vPomocneIDExistuje = False Then
                vVysledek = True
            Else
                ' A modal dialog asks the user; with IDs 1, 2 and 5 and a current ID of 2 it
                ' offers 6, Yes moves mPomocneID to that value and No returns False, so the query
                ' is rejected.
                If MessageBox.Show("Hodnota položky PomocneID = " & mPomocneID & " již existuje v seznamu dotazů. Chcete přiřadit dotazu nejbližší volnou hodnotu " & vMaxPomocneID + 1 & "?", "Kontrola položek pro sestavení dotazu na ARES", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = System.Windows.Forms.DialogResult.Yes Then
                    mPomocneID = vMaxPomocneID + 1
                    vVysledek = True
                End If
            End If
        Catch ex As NullReferenceException
            vVysledek = True
        Catch ex As Exception
            Throw ex
        End Try

        Return vVysledek
    End Function

    ''' <summary>
    ''' Převede/naplní obsah objektu AdresaAres to formátu "String".
    ''' </summary>
    Private Function AdresaAresToString(ByVal aAdresa_ARES As AresGetXmlStandard.adresa_ARES) As String
        Dim vVysledek As String
        vVysledek = ""

        Try
            With aAdresa_ARES
                ' IIf evaluates both branches and returns an Object, and a field that is Nothing
                ' prints as an empty value after its label.
                vVysledek += Environment.NewLine & "Obec: " & IIf(.Nazev_obce IsNot Nothing, .Nazev_obce, "")
                vVysledek += Environment.NewLine & "Městská část: " & IIf(.Nazev_mestske_casti IsNot Nothing, .Nazev_mestske_casti, "")
                vVysledek += Environment.NewLine & "Část obce: " & IIf(.Nazev_casti_obce IsNot Nothing, .Nazev_casti_obce, "")
                vVysledek += Environment.NewLine & "Ulice: " & IIf(.Nazev_ulice IsNot Nothing, .Nazev_ulice, "")
                ' The house number is a value field, so its Specified flag, not a Nothing check,
                ' decides whether it is printed.
                vVysledek += Environment.NewLine & "Č. domovní: " & IIf(.Cislo_domovniSpecified, .Cislo_domovni, "")
                vVysledek += Environment.NewLine & "Č. orientační: " & IIf(.Cislo_orientacni IsNot Nothing, .Cislo_orientacni, "")
                vVysledek += Environment.NewLine & "Okres : " & IIf(.Nazev_okresu IsNot Nothing, .Nazev_okresu, "")
                vVysledek += Environment.NewLine & "PSČ: " & IIf(.PSC IsNot Nothing, .PSC, "")
                vVysledek += Environment.NewLine & "Stát : " & IIf(.Nazev_statu IsNot Nothing, .Nazev_statu, "")
            End With
        Catch ex As Exception
            Throw ex
        End Try

        Return vVysledek
    End Function

#End Region


#Region "_Metody 'public' objektu"

    ''' <summary>
    ''' Nastavení hodnot v daném objektu. 
    ''' </summary>
    ''' <param name="MaxPocetOdpovedi">Deklaruje maximální počet vrácených záznamů pro každý dotaz, včetně dotazů na více identifikátorů.</param>
    ''' <param name="UserEmail">E-mail koncového uživatele</param>
    ''' <returns>Blnova hodnota, která vrací úspěšnost naplnění položek</returns>
    ''' <remarks>Časový limit je optional. Pokud není vyplněn, použije se default 100 . Velikost timeout configuration settings.</remarks>
    Public Function DotazNastaveni(ByVal MaxPocetOdpovedi As Integer, ByVal UserEmail As String, ByVal CasovyLimit As Integer) As Boolean
        Dim vVysledek As Boolean
        vVysledek = True

        Try
            ' A maximum of zero returns False before anything is stored.
            If MaxPocetOdpovedi = 0 Then
                vVysledek = False
                Return vVysledek
            End If
            mMaxPocetOdpovedi = MaxPocetOdpovedi

            ' When the email check fails, mMaxPocetOdpovedi has already been updated, so a False
            ' result can still leave a partial change; a Nothing email also fails here.
            If UserEmail = String.Empty Then
                vVysledek = False
                Return vVysledek
            End If
            mUserEmail = UserEmail

            'OPTIONAL 
            'Timeout v sekundách
            If (CasovyLimit = 0) Then
                CasovyLimit = 100
            ElseIf (CasovyLimit < 10) Then
                CasovyLimit = 10
            ElseIf (CasovyLimit > 300) Then
                CasovyLimit = 300
            End If

            ' The timeout is clamped to 10..300 with 0 meaning 100; for example 5 becomes 10, 500
            ' becomes 300 and 60 stays 60, unlike the property setter, which has no upper cap.
            mCasovyLimit = CasovyLimit

        Catch ex As Exception

            Throw ex
        End Try

        Return vVysledek
    End Function

    ''' <summary>
    ''' alternativní funkce pro vkládání dotazu
    ''' </summary>
    ''' <param name="aIco">IČ; povinná položka pro dotaz</param>
    ''' <param name="aObchodniNazev">Obchodní název; povinná položka pro dotaz</param>
    ''' <param name="aRodneCislo">Rodné číslo; povinná položka pro dotaz</param>
    Public Function PridejDotazDoSeznamu(ByVal aIco As String, ByVal aObchodniNazev As String, ByVal aRodneCislo As String, Optional ByVal aAktivni As Boolean = True) As Result
        ' Passing Nothing for the registry type, an empty city and legal form 0 makes the builder
        ' skip all three optional filters.
        Return PridejDotazDoSeznamuLocal(aIco, aObchodniNazev, aRodneCislo, Nothing, String.Empty, 0, aAktivni)
    End Function

    ''' <summary>
    ''' alternativní funkce pro vkládání dotazu
    ''' </summary>
    ''' <param name="aIco">IČ; povinná položka pro dotaz</param>
    ''' <param name="aObchodniNazev">Obchodní název; povinná položka pro dotaz</param>
    ''' <param name="aRodneCislo">Rodné číslo; povinná položka pro dotaz</param>
    Public Function PridejDotazDoSeznamuTypRegistru(ByVal aIco As String, ByVal aObchodniNazev As String, ByVal aRodneCislo As String, ByVal aTypRegistru As AresGetXmlStandard.typ_registru, Optional ByVal aAktivni As Boolean = True) As Result
        ' Same as the basic overload, but it adds a registry type filter.
        Return PridejDotazDoSeznamuLocal(aIco, aObchodniNazev, aRodneCislo, aTypRegistru, String.Empty, 0, aAktivni)
    End Function

    ''' <summary>
    ''' alternativní funkce pro vkládání dotazu
    ''' </summary>
    ''' <param name="aIco">IČ; povinná položka pro dotaz</param>
    ''' <param name="aObchodniNazev">Obchodní název; povinná položka pro dotaz</param>
    ''' <param name="aRodneCislo">Rodné číslo; povinná položka pro dotaz</param>
    ''' <param name="aNazevObce">Obec</param>
    ''' <param name="aPravniFormaKod">Kód právní formy</param>
    Public Function PridejDotazDoSeznamu2(ByVal aIco As String, ByVal aObchodniNazev As String, ByVal aRodneCislo As String, ByVal aTypRegistru As AresGetXmlStandard.typ_registru, ByVal aNazevObce As String, ByVal aPravniFormaKod As Short, Optional ByVal aAktivni As Boolean = True) As Result
        ' Passes every optional filter through; a city of Nothing or "" and a legal form of 0 or
        ' less are still skipped.
        Return PridejDotazDoSeznamuLocal(aIco, aObchodniNazev, aRodneCislo, aTypRegistru, aNazevObce, aPravniFormaKod, aAktivni)
    End Function

    ''' <summary>
    ''' Builds one query in a fixed order: email check, ID check (which may show a dialog), fixed
    ''' fields, parsing of the keys, optional filters, empty check, duplicate check, then append; it
    ''' always returns a Result and never Nothing.
    ''' </summary>
    Private Function PridejDotazDoSeznamuLocal(ByVal aIco As String, ByVal aObchodniNazev As String, ByVal aRodneCislo As String, ByVal aTypRegistru As AresGetXmlStandard.typ_registru, ByVal aNazevObce As String, ByVal aPravniFormaKod As Short, Optional ByVal aAktivni As Boolean = True) As Result
        ' Holds the name of the step being checked, so the conversion handlers below can report
        ' which key failed to parse.
        Dim vKontrolovanyParameter As String
        vKontrolovanyParameter = String.Empty
        Dim vDotaz As AresGetXmlStandard.dotaz
        Dim vKlicovePolozky As AresGetXmlStandard.klicove_polozky = Nothing

        Dim vResult As Result = Nothing


        Try
            vDotaz = New AresGetXmlStandard.dotaz
            vKlicovePolozky = Nothing
            vKlicovePolozky = New AresGetXmlStandard.klicove_polozky
            With vDotaz
                ' A zero ID is raised to 1 before the uniqueness check, so that 0 is never sent.
                If mPomocneID = 0 Then
                    mPomocneID = 1
                End If

                'POVINNÁ přiřazení
                vKontrolovanyParameter = "UserEmail"
                If mUserEmail = String.Empty Then
                    vResult = New Result(Result.ENavratKod.NeplatneParametry, "Prázdný hodnota povinné položky " + vKontrolovanyParameter + ".")

                    Return vResult
                End If


                'POVINNÁ přiřazení
                vKontrolovanyParameter = "PomocneID"
                ' KontrolaPomocneID may replace mPomocneID with the number the user accepted, so
                ' the value is read into the query only after this call.
                If Not KontrolaPomocneID() Then
                    vResult = New Result(Result.ENavratKod.NeplatneParametry, "Neplatná hodnota položky " + vKontrolovanyParameter + ".")

                    Return vResult
                End If
                .Pomocne_ID = mPomocneID


                'POVINNÁ přiřazení
                .Max_pocet = mMaxPocetOdpovedi


                'POVINNÁ přiřazení
                .Typ_vyhledani = AresGetXmlStandard.ares_vyber_typ.FREE


                'KLÍČOVÉ HODNOTY
                vKontrolovanyParameter = "IČ"
                If aIco IsNot Nothing Then
                    If aIco.Trim <> "" Then
                        ' CInt checks that the value is numeric: "abc" raises InvalidCastException
                        ' and a value past Integer range raises OverflowException, and both are
                        ' caught below and reported for IČ. A result of 0 or less, such as "0" or
                        ' "-5", is not stored.
                        If CInt(aIco.Trim) > 0 Then
                            ' The trimmed text is stored rather than the parsed number, so
                            ' "00012345" passes as 12345 but keeps its leading zeros.
                            vKlicovePolozky.ICO = aIco.Trim
                        End If
                    End If
                End If

                'KLÍČOVÉ HODNOTY
                vKontrolovanyParameter = "Obchodní název"
                If aObchodniNazev IsNot Nothing Then
                    If aObchodniNazev.Trim <> "" Then
                        vKlicovePolozky.Obchodni_firma = aObchodniNazev.Trim
                    End If
                End If

                'KLÍČOVÉ HODNOTY
                vKontrolovanyParameter = "Rodné číslo"
                If aRodneCislo IsNot Nothing Then
                    If aRodneCislo.Trim <> "" Then
                        ' CLng accepts larger numbers than CInt; otherwise the birth number gets
                        ' the same parse, sign check and trimmed storage as IČ.
                        If CLng(aRodneCislo.Trim) > 0 Then
                            vKlicovePolozky.Rodne_cislo = aRodneCislo.Trim
                        End If
                    End If
                End If


                'OPTIONAL přiřazení
                .Aktivni = aAktivni

                'OPTIONAL parametr -> plnění dávek vyhledáváním podle „typu registru“
                If aTypRegistru IsNot Nothing Then
                    .Typ_registru = aTypRegistru
                End If

                'OPTIONAL parametr -> plnění dávek vyhledáváním podle „nazev obce“
                If aNazevObce <> String.Empty Then
                    ' In VB a city of Nothing compares equal to String.Empty and never reaches
                    ' Trim.
                    .Nazev_obce = aNazevObce.Trim
                End If

                'OPTIONAL parametr -> plnění dávek vyhledáváním podle „právní formy“
                If aPravniFormaKod > 0 Then
                    .Pravni_forma = aPravniFormaKod
                    ' The Specified flag controls whether the XML serializer writes Pravni_forma;
                    ' for 0 or less it is cleared, so the element is left out.
                    .Pravni_formaSpecified = True
                Else
                    .Pravni_formaSpecified = False
                End If

                ' This runs after parsing, so keys that were dropped, such as an IČ of "0", count
                ' as empty here.
                If DotazJePrazdny(vKlicovePolozky) Then
                    'Hodnota všech klíčových položek pro sestavení dotazu je prázdná.
                    vResult = New Result(Result.ENavratKod.NeplatneParametry, "Hodnota všech klíčových položek pro sestavení dotazu je prázdná.")

                    Return vResult
                End If

                ' Duplicates are judged by the rule in DotazExistujeVSeznamu, where a field
                ' missing on either side does not stop a match.
                If DotazExistujeVSeznamu(vKlicovePolozky) Then
                    'Hodnota klíčové položky již existuje v seznamu dotazů.
                    vResult = New Result(Result.ENavratKod.NeplatneParametry, "Hodnota klíčové položky již existuje v seznamu dotazů.")

                    Return vResult
                End If

                ' The keys are attached only after both checks pass, so a rejected query never
                ' reaches the list.
                .Klicove_polozky = vKlicovePolozky
            End With

            If PridejDotazDoSeznamu(vDotaz) Then
                vResult = New Result(Result.ENavratKod.OK, "Hodnoty klíčových položek úspěšně vloženy do seznamu dotazů.")
            End If
        Catch ex As OverflowException
            ' Only the two conversion errors become a NeplatneParametry result; any other
            ' exception is rethrown to the caller.
            vResult = New Result(Result.ENavratKod.NeplatneParametry, "Neplatná hodnota klíčové položky " + vKontrolovanyParameter + ".")
        Catch ex As InvalidCastException
            vResult = New Result(Result.ENavratKod.NeplatneParametry, "Neplatná hodnota klíčové položky " + vKontrolovanyParameter + ".")
        Catch ex As Exception
            Throw ex
        Finally
            ' Only the local references are cleared; an appended query stays reachable through the
            ' array.
            vKlicovePolozky = Nothing
            vDotaz = Nothing
        End Try

        ' The fallback covers the case where the internal append returns False.
        If vResult Is Nothing Then
            vResult = New Result(Result.ENavratKod.JinaChyba, "Nedošlo k naplnění klíčových položek pro sestavení dotazu.")
        End If

        Return vResult
    End Function

    ''' <summary>
    ''' Procedura, která odesílá dotaz na webovou službu. Odpověď na dotaz uloží do mAresOdpovedi.
    ''' </summary>
    Public Function AresOdpovedetNaDotazy() As Result
        Dim vStandardService As AresGetXmlStandard.StandardService
        Dim vPocetDotazu As Integer
        Dim vResult As Result = Nothing

        Try
            ' Earlier answers are dropped first, so a failed or rejected send leaves AresOdpovedi
            ' as Nothing.
            mAresOdpovedi = Nothing

            If mAresDotazy IsNot Nothing Then
                With mAresDotazy
                    ' The count is taken from the array length before the emptiness check, and the
                    ' placeholder alone also gives a length of 1.
                    .dotaz_pocet = mAresDotazy.Dotaz.Length

                    'POVINNÁ !!!
                    .validation_XSLT = "http://wwwinfo.mfcr.cz/ares/xml_doc/schemas/ares/ares_request/v_1.0.0/ares_request.xsl"

                    'POVINNÁ !!!
                    .user_mail = mUserEmail

                    'POVINNÁ !!!
                    .answerNamespaceRequired = "http://wwwinfo.mfcr.cz/ares/xml_doc/schemas/ares/ares_answer/v_1.0.1"
                    'POVINNÁ
                    .Id = "ares_dotaz"
                End With

                ' An empty list returns JinaChyba without contacting the service.
                vPocetDotazu = PocetDotazuVSeznamu()

                If vPocetDotazu = 0 Then
                    'Seznam dotazů neobsahuje žádný dotaz.
                    vResult = New Result(Result.ENavratKod.JinaChyba, "Webová služba neobdržela žádný dotaz pro zpracování.")
                    Return vResult
                End If


                'VOLÁNÍ ARES
                vStandardService = New AresGetXmlStandard.StandardService

                'Jestliže je zadaná adresa na proxy, tak použij jak server s daným nastavením
                If mProxy IsNot Nothing Then
                    ' Without a proxy the service object keeps its default proxy settings.
                    vStandardService.Proxy = mProxy.DejNastavenouProxy()
                End If

                'Jestliže je časový limit v rozmezí 1 - 300 vteřin, tak stanov danou hodnotu.
                If mCasovyLimit >= 1 And mCasovyLimit <= 300 Then
                    ' For example, 100 seconds becomes 100000 ms. A value of 0, which the default
                    ' constructor leaves in place, or any value above 300 set through the
                    ' property, keeps the service's default timeout.
                    vStandardService.Timeout = mCasovyLimit * 1000 ' interně se používají milisekundy
                End If

                ' The call blocks until the service answers. The answer is stored before the Fault
                ' check, so even a faulted answer stays readable through AresOdpovedi.
                mAresOdpovedi = vStandardService.GetXmlFile(mAresDotazy)
                vStandardService = Nothing
                If mAresOdpovedi.Fault Is Nothing Then
                    'Webová služba zpracovala seznam dotazů.
                    vResult = New Result(Result.ENavratKod.OK, "Webová služba zpracovala seznam dotazů.")
                Else
                    'Webová služba hlásí chybu: 
                    vResult = New Result(Result.ENavratKod.JinaChyba, "Webová služba hlási chybu: " & mAresOdpovedi.Fault.faultstring)
                End If
            End If

        Catch ex As System.TimeoutException
            ' A timeout becomes a result message when a positive limit is set; otherwise it is
            ' rethrown.
            If mCasovyLimit > 0 Then
                vResult = New Result(Result.ENavratKod.JinaChyba, "Webová služba StandardService nedokázala odpovědět v časovém limitu " & mCasovyLimit & ".")
            Else
                Throw ex
            End If
        Catch exProxy As WebException
            ' A WebException with timeout status becomes a result. Other web errors become a
            ' result naming the proxy address only when a proxy is configured; without a proxy
            ' they are rethrown.
            If exProxy.Status = WebExceptionStatus.Timeout Then
                vResult = New Result(Result.ENavratKod.JinaChyba, "Webová služba StandardService nedokázala odpovědět v časovém limitu " & mCasovyLimit & ".")
            ElseIf mProxy IsNot Nothing Then
                vResult = New Result(Result.ENavratKod.JinaChyba, "Webová služba nezpracovala seznam dotazů. Je možné, že adresa na proxy server (" + mProxy.Adresa + ") není zadaná správně." + Chr(13) + Chr(10) + exProxy.Message)
            Else
                Throw exProxy
            End If
        Catch ex As Exception
            Throw ex
        End Try


        ' The fallback is reached only when mAresDotazy is Nothing, and neither constructor leaves
        ' it that way.
        If vResult Is Nothing Then
            'Webová služba nezpracovala seznam dotazů.
            vResult = New Result(Result.ENavratKod.JinaChyba, "Webová služba nezpracovala seznam dotazů.")
        End If

        Return vResult
    End Function

    ''' <summary>
    ''' Do formátu String převede položky, které se nacházejí v seznamu dotazů na dané instanci třídy.
    ''' </summary>
    Public Function AresDotazyToString() As String
        Dim vVysledek As String

        Try
            vVysledek = "Dotazy na rozhraní Ares:" & Environment.NewLine
            For Each vDotaz As AresGetXmlStandard.dotaz In mAresDotazy.Dotaz
                vVysledek += Environment.NewLine & "Pomocné ID = " & vDotaz.Pomocne_ID

                With vDotaz.Klicove_polozky
                    If .ICO IsNot Nothing And _
                        .ICO <> String.Empty Then
                        vVysledek += Environment.NewLine & "IČ = " & .ICO.Trim
                    End If

                    If .Obchodni_firma IsNot Nothing And
                        .Obchodni_firma <> String.Empty Then
                        vVysledek += Environment.NewLine & "Název = " & .Obchodni_firma.Trim
                    End If

                    If .Rodne_cislo IsNot Nothing And
                        .Rodne_cislo <> String.Empty Then
                        vVysledek += Environment.NewLine & "RČ = " & .Rodne_cislo.Trim
                    End If
                End With

                ' Each query block ends with a line of 30 dashes.
                vVysledek += Environment.NewLine + New String("-"c, 30)
            Next

        Catch ex As NullReferenceException
            vVysledek = "Seznam dotazů je prázdný"
        Catch ex As Exception
            Throw ex
        End Try

        Return vVysledek
    End Function

    ''' <summary>
    ''' Do formátu String převede položky, které se nacházejí v AresOdpovedi na dané instanci třídy.
    ''' </summary>
    Public Function AresOdpovediToString() As String
        Dim vVysledek As String = ""
        Dim vPocetOdpovedi As Integer = 0

        Try
            ' The count comes from the service's odpoved_pocet, and the loop runs only when it is
            ' positive.
            vPocetOdpovedi = PocetOdpovediVSeznamu()
            vVysledek = "Počet odpovědí v seznamu = " & vPocetOdpovedi

            If vPocetOdpovedi > 0 Then
                For Each vOdpoved As AresGetXmlStandard.odpoved In mAresOdpovedi.Odpoved
                    vVysledek += Environment.NewLine & "Dotaz-Pomocné ID: " & vOdpoved.Pomocne_ID

                    ' An answer without records prints its error texts; one with records prints
                    ' each record and no errors.
                    If vOdpoved.Pocet_zaznamu <= 0 Then
                        'Převezmi hodnotu z pole vOdpoved.Error
                        vVysledek += Environment.NewLine & _
                                     AresErrorsToString(vOdpoved)
                    ElseIf vOdpoved.Pocet_zaznamu > 0 Then
                        For Each vZaznam As AresGetXmlStandard.zaznam In vOdpoved.Zaznam
                            vVysledek += AresOdpovedZaznamToString(vZaznam)
                        Next
                    End If
                Next
            End If

        Catch ex As Exception
            Throw ex
        End Try

        Return vVysledek
    End Function

    ''' <summary>
    ''' Do formátu String převede položky, které se nacházejí v AresOdpovedi/Odpoved/Zaznam na dané instanci třídy.
    ''' </summary>
    Public Function AresOdpovedZaznamToString(ByVal _AresZaznam As AresGetXmlStandard.zaznam) As String
        Dim vVysledek As String = ""
        Dim vAdresaAres As AresGetXmlStandard.adresa_ARES

        Try
            With _AresZaznam
                vVysledek += Environment.NewLine & "Obchodní název: " & .Obchodni_firma
                vVysledek += Environment.NewLine & "IČ: " & .ICO
                ' Dates are value fields, so their Specified flags decide whether they are printed
                ' or left blank.
                vVysledek += Environment.NewLine & "Datum vzniku: " & IIf(.Datum_vznikuSpecified, .Datum_vzniku, "")
                vVysledek += Environment.NewLine & "Datum vzániku: " & IIf(.Datum_zanikuSpecified, .Datum_zaniku, "")

                ' The legal form header is always added, even when the record has no legal form.
                vVysledek += AresOdpovedZaznamPravniFormaToString(.Pravni_forma)

                vVysledek += Environment.NewLine & "Identifikace-Adresa:"
                If (.Identifikace.Adresa_ARES IsNot Nothing) Then
                    vVysledek += AdresaAresToString(.Identifikace.Adresa_ARES)
                End If

                vVysledek += Environment.NewLine & "Identifikace-Osoba:"
                If (.Identifikace.Osoba IsNot Nothing) Then
                    With .Identifikace.Osoba
                        vVysledek += Environment.NewLine & "jméno: " & IIf(.Jmeno IsNot Nothing, .Jmeno, "")
                        vVysledek += Environment.NewLine & "příjmení: " & IIf(.Prijmeni IsNot Nothing, .Prijmeni, "")
                        vVysledek += Environment.NewLine & "Datum narození: " & IIf(.Datum_narozeniSpecified, .Datum_narozeni, "")
                        vVysledek += Environment.NewLine & "RC: " & IIf(.Rodne_cislo IsNot Nothing, .Rodne_cislo, "")
                        vVysledek += Environment.NewLine & "Titul 1: " & IIf(.Titul_pred IsNot Nothing, .Titul_pred, "")
                        vVysledek += Environment.NewLine & "Titul 2: " & IIf(.Titul_za IsNot Nothing, .Titul_za, "")
                        vVysledek += Environment.NewLine & "Osoba-Bydliště:"

                        If .Bydliste IsNot Nothing Then
                            ' A lone Nothing address is skipped by the count helper, so only real
                            ' addresses are formatted.
                            If PocetAdresVSeznamu(.Bydliste) > 0 Then
                                For Each vAdresaAres In .Bydliste
                                    vVysledek += AdresaAresToString(vAdresaAres)
                                Next
                            End If
                        End If
                    End With
                End If

                vVysledek += Environment.NewLine + New String("-"c, 30)
            End With

        Catch ex As Exception
            Throw ex
        End Try

        Return vVysledek
    End Function

    ''' <summary>
    ''' Do formátu String převede položky, které se nacházejí v AresOdpovedi/Odpoved/Zaznam/pravni_forma na dané instanci třídy.
    ''' </summary>
    Public Function AresOdpovedZaznamPravniFormaToString(ByVal _PravniForma As AresGetXmlStandard.pravni_forma) As String
        Dim vVysledek As String = ""
        ' The initial value is never printed; the variable is shown only after it is overwritten
        ' from a non-Nothing legal form.
        Dim vPravniFormaOsoba As AresGetXmlStandard.pf_osoba = AresGetXmlStandard.pf_osoba.P

        Try
            vVysledek += Environment.NewLine & "Právní forma: "

            If _PravniForma IsNot Nothing Then
                With _PravniForma
                    ' Code and person type are printed only when a legal form is present;
                    ' otherwise just the header comes back.
                    vVysledek += Environment.NewLine & "Kód: " & .Kod_PF
                    vPravniFormaOsoba = .PF_osoba
                    vVysledek += Environment.NewLine & "PF specifikace: " & vPravniFormaOsoba.ToString
                End With
            End If

        Catch ex As Exception
            Throw ex
        End Try

        Return vVysledek
    End Function

    ''' <summary>
    ''' Vrací počet záznamů z Rejstříků ARES, které se nacházejí v AresOdpovedi/Odpoved/Zaznam na dané instanci třídy.
    ''' Odpovědí může být i více, protože každý dotaz je identifikován pomocí unikátního ID.
    ''' </summary>
    Public Function PocetVsechZaznamuVSeznamu() As Integer
        Dim vPocet As Integer
        vPocet = 0

        Try
            ' The sum covers only positive record counts; for example, answers reporting 3, 0 and
            ' 2 give 5, and Nothing answers give 0.
            If mAresOdpovedi IsNot Nothing Then
                For Each vOdpoved As AresGetXmlStandard.odpoved In mAresOdpovedi.Odpoved
                    If vOdpoved.Pocet_zaznamu > 0 Then
                        vPocet += vOdpoved.Pocet_zaznamu
                    End If
                Next
            End If
        Catch ex As Exception
            Throw ex
        End Try

        Return vPocet
    End Function

    ''' <summary>
    ''' Vyvrací počet všech errorsů v objektu
    ''' </summary>
    Public Function PocetVsechErrorsVSeznamu() As Integer
        Dim vPocet As Integer
        vPocet = 0

        Try
            If mAresOdpovedi IsNot Nothing Then
                For Each vOdpoved As AresGetXmlStandard.odpoved In mAresOdpovedi.Odpoved
                    ' Error entries are counted for every answer, including answers that also
                    ' carry records.
                    If vOdpoved.Error IsNot Nothing Then
                        vPocet += vOdpoved.Error.Length
                    End If
                Next
            End If
        Catch ex As Exception
            Throw ex
        End Try

        Return vPocet
    End Function

    ''' <summary>
    ''' The text always starts with the problem header. Error texts or the "no record" line are
    ''' added only when the answer has no records, so an answer with records returns just the
    ''' header.
    ''' </summary>
    Public Function AresErrorsToString(ByVal aAresOdpoved As AresGetXmlStandard.odpoved) As String
        Dim vVysledek As String = String.Empty

        Try
            vVysledek = vVysledek & Environment.NewLine & "Popis problému: "

            If aAresOdpoved.Pocet_zaznamu <= 0 Then
                If aAresOdpoved.Error IsNot Nothing Then
                    For Each vError As AresGetXmlStandard.error_ARES In aAresOdpoved.Error
                        vVysledek = vVysledek & Environment.NewLine & vError.Error_text
                    Next
                Else 'jestliže nejsou definovány žádné Error a není ani žádný Záznam, tak předpokládej, že při vykonávání pomocí webové služby došlo k chybě.
                    ' When the answer has neither records nor errors, a generic line is written
                    ' instead of an empty list.
                    vVysledek = vVysledek & Environment.NewLine & "Na dotaz webová služna nevrátila žádný záznam."
                End If
            End If

        Catch ex As NullReferenceException
            ' A Nothing argument throws on the first member access, and that exception becomes
            ' this fixed message.
            vVysledek = "Seznam dotazů je prázdný"
        Catch ex As Exception
            Throw ex
        End Try

        Return vVysledek
    End Function

    ''' <summary>
    ''' The per-answer texts are joined in answer order, each starting with its own header.
    ''' </summary>
    Public Function AresErrorsVsechOdpovediToString() As String
        Dim vVysledek As String = String.Empty

        Try
            If mAresOdpovedi IsNot Nothing Then
                For Each vOdpoved As AresGetXmlStandard.odpoved In mAresOdpovedi.Odpoved
                    ' Every answer contributes at least its header line, even answers that have
                    ' records.
                    vVysledek = vVysledek & AresErrorsToString(vOdpoved)
                Next
            End If
        Catch ex As NullReferenceException
            vVysledek = "Seznam odpovědí je prázdný"
        Catch ex As Exception
            Throw ex
        End Try

        Return vVysledek
    End Function

    ''' <summary>
    ''' Vrací hodnotu požadované položky záznamu.
    ''' </summary>
    ''' <param name="aPomocneID">Nepovinná položka. Identifikace záznamu - odkázání se na položku Pomocne_ID v objektu Ares_dotazy.Dotaz(Pomocne_ID)</param>
    ''' <param name="aZaznamItem">Nepovinná položka. Kolekce důležitých informací, identifikující subjekt, který vzešel z úspěšného dotazu. položka v seznamu od 0 do n</param>
    Public Function AresOdpovediZaznamItem(ByVal aPomocneID As Integer, ByVal aZaznamItem As Integer) As AresGetXmlStandard.zaznam
        Dim vPocetOdpovedi As Integer = 0
        Dim vZaznam As AresGetXmlStandard.zaznam = Nothing
        ' The record counter is not reset between answers, so the index runs on across all answers
        ' that share aPomocneID.
        Dim vPomocneID_Item As Integer = 0
        Dim vNalezeno As Boolean = False

        Try
            'Spočítej, kolik zadaných odpovedí existuje v seznamu zadaných odpovedí.
            vPocetOdpovedi = PocetOdpovediVSeznamu()

            'Jestliže jsou v seznamu odpovědi,
            If (vPocetOdpovedi > 0) Then
                For Each vOdpoved As AresGetXmlStandard.odpoved In mAresOdpovedi.Odpoved
                    If (vOdpoved.Pocet_zaznamu > 0) Then
                        ' Answers with no records, or with a different ID, are skipped and do not
                        ' move the counter.
                        If vOdpoved.Pomocne_ID = aPomocneID Then

                            'Ke každé položce, vyjádřené slovem "Odpoved", jsou uložené hodnoty určující umístění položek a jejich hodnoty.
                            For Each vZaznamVSeznamuSeZaznamy In vOdpoved.Zaznam
                                vZaznam = vZaznamVSeznamuSeZaznamy

                                'Jestliže se vPomocneID_Item rovná požadované hodnotě aZaznamItem, tak hodnotu vrať.
                                If vPomocneID_Item = aZaznamItem Then
                                    vNalezeno = True
                                    ' Exit Try leaves all the nested loops at once, with vZaznam
                                    ' still holding the record that was found.
                                    Exit Try
                                End If

                                'Aktualizuj vPomocneID_Item
                                vPomocneID_Item += 1
                            Next
                        End If
                    End If
                Next
            End If

        Catch ex As Exception
            Throw ex
        End Try

        'Jestliže v cyklu nebyla splněná požadovaná podmínka, tak vZaznam = Nothing
        If vNalezeno = False Then
            ' Without this reset, vZaznam would still hold the last record visited when no index
            ' matched.
            vZaznam = Nothing
        End If

        Return vZaznam
    End Function

    ''' <summary>
    ''' Vymazání položek v objektu Ares_dotazy
    ''' </summary>
    Public Sub VymazVsechnyDotazy()
        ' The class returns to its just-constructed list state with the placeholder slot and ID 1;
        ' the email, maximum, proxy and timeout are kept.
        mPomocneID = 1
        mAresDotazy.Dotaz = New AresGetXmlStandard.dotaz(0) {}
        mAresOdpovedi = Nothing
    End Sub


    ''' <summary>
    ''' Výčet kódů Rejstříků Ares
    ''' </summary>
    Public Enum KodRegistruAres As Integer
        ''' <summary>
        ''' These name and value pairs are read only by DejSeznamKoduRegistruAres in this class.
        ''' </summary>
        ObchodniRejstrikMinisterstvoSpravedlnosti_OR = 2
        RegistrEkonomickychSubjektuStatistickyUrad_RES = 3
        RegistrZivnostenskehoPodnikaniMinisterstvoHodpodarstvi_RZP = 4
        RegistrZdravotnickychZarizeni_RZZ = 5
        RegistrPlatcuDaneZPridaneHodnoty_DPH = 6
        RegistrPlatcuSpotrebniDane_DS = 7
        StrediskoCennychPapiru_SCP = 8
        RegistrCentralniEvidenceUpadcu_CEU = 9
        CentralniEvidenceDotaciZRozpoctu_CEDR = 11
        RARIS = 12
        SDML = 13
        RCNS = 14
        PSH = 15
        PZ = 16
        OPM = 17
        ISPOZ = 18
        NNO = 19
        OSS = 20
        EZP = 21
    End Enum

    ''' <summary>
    ''' Naplní pole seznamem jednotlivých kódů Rejstříků ARES.
    ''' </summary>
    ''' <remarks>Pole může být prázdné, jestliže došlo k chybě při konverzi kódů.</remarks>
    Public Function DejSeznamKoduRegistruAres() As String()
        Dim vRegistr As KodRegistruAres
        ' The array starts with one slot and the index at -1, so the first ReDim keeps size 1 and
        ' each later name grows it by one; if the enum had no names, one Nothing element would
        ' come back.
        Dim vVysledek() As String = New String(0) {}
        Dim vGlobalniIndex As Integer = -1

        Try
            ' Enum.GetNames returns the names ordered by their values, so the list comes out in
            ' ascending code order.
            For Each vVolba As String In [Enum].GetNames(GetType(KodRegistruAres))
                vRegistr = System.Enum.Parse(GetType(KodRegistruAres), vVolba)
                vGlobalniIndex += 1
                ReDim Preserve vVysledek(vGlobalniIndex)
                ' The value is padded to two digits, so the entry with value 2 becomes "02 -
                ' ObchodniRejstrikMinisterstvoSpravedlnosti_OR".
                vVysledek(vGlobalniIndex) = Format(CInt(vRegistr), "00") + " - " + vVolba
            Next

        Catch ex As Exception
            Throw ex
        End Try

        Return vVysledek
    End Function

#End Region


End Class
