' Exposes file-registry operations to COM clients through one facade that hides which backend is
' configured. Konstruktor must run first: it resolves the database connection, reads the
' configured type, creates the user and builds a single backend connector, either for
' ETypSSL.Ginis or for ETypSSL.Athena. Each operation method then switches on that stored type and
' delegates to the matching connector. Combinations a backend lacks throw either
' SslWrapperNotSupportedOperationException or NotImplementedException. GetVersion is the only
' method that needs no prior Konstruktor call.
Option Explicit On 

#Region "Imports"

Imports System.Runtime.InteropServices

Imports Syvafen.Fenix.SSL.eObec

#End Region

''' <summary>
''' The three GUIDs are the COM class, interface and event identifiers; registered clients depend on
''' them, so changing them breaks those clients.
''' </summary>
<ComClass("6EB526E3-5380-4F38-9A40-98C8649BF0FF", "4C9BCF4F-3F3F-4BE4-85B4-DD731F679711", "82A02A07-A6FF-4234-8C1D-981C7B9FBAD0")>
Public Class SslConnector

#Region "Promenne"
    Private _connectionString As String
    Private _UzivatelSsl As UzivatelSsl = Nothing
    Private _typSSL As eObec.SslConnector.ETypSSL
    ''' <summary>
    ''' Konstruktor sets only one of these two connector fields, chosen by _typSSL; the other stays
    ''' Nothing.
    ''' </summary>
    Private _athenaConnector As CAthenaConnector
    Private _ginisConnector As CGinisConnector
#End Region


#Region "Vlastnosti"
    <ComVisible(True)>
    Public ReadOnly Property TypSSL() As eObec.SslConnector.ETypSSL
        Get
            Return Me._typSSL
        End Get
    End Property

    ''' <summary>
    ''' Reads TypSsl case-insensitively and defaults to "eObec" when it is absent; for example
    ''' "athena" upper-cases to "ATHENA" and selects Athena, while unknown values throw. ezop and
    ''' eObec parse here, but Konstruktor then rejects them, so a missing setting ends in an error.
    ''' </summary>
    Private Sub NactiTypSSL()
        Dim typSslCfg As String
        typSslCfg = CConfiguration.DejParametrSsl(Me._connectionString, "TypSsl", "eObec")

        Select Case typSslCfg.ToUpper
            Case "EZOP"
                Me._typSSL = eObec.SslConnector.ETypSSL.ezop
            Case "EOBEC"
                Me._typSSL = eObec.SslConnector.ETypSSL.eObec
            Case "GINIS"
                Me._typSSL = eObec.SslConnector.ETypSSL.Ginis
            Case "ATHENA"
                Me._typSSL = eObec.SslConnector.ETypSSL.Athena
            Case Else
                Throw New SslWrapperException(String.Format("Neznámá hodnota config paramateru TypSSL = '{0}'", typSslCfg))
        End Select
    End Sub

#End Region



#Region "Metody"

    ''' <summary>
    ''' Order matters: the connection string feeds the type lookup, the user and DbChecker, and the
    ''' type must be known before the user and the connector are created. Any failure, an
    ''' unsupported type included, is rethrown as SslWrapperException whose message holds the full
    ''' original exception text and the connection string, with no inner exception attached.
    ''' </summary>
    <ComVisible(True)>
    Public Sub Konstruktor(ByVal loginFenix As String, ByVal gConnect As String, ByVal modul As String)

        Try
            Me._connectionString = Syvafen.Fenix.SpolecneKlient.SpojeniDb.GetNetConstrFromDsnConnect(gConnect)
            Me.NactiTypSSL()
            Me._UzivatelSsl = New UzivatelSsl(loginFenix, Me._typSSL, Me._connectionString)

            DbChecker.OveritUpravitStruktury(Me._connectionString)

            Select Case Me._typSSL
                Case eObec.SslConnector.ETypSSL.Ginis
                    Me._ginisConnector = New CGinisConnector(Me._UzivatelSsl, Me._connectionString)
                Case eObec.SslConnector.ETypSSL.Athena
                    Me._athenaConnector = New CAthenaConnector(Me._UzivatelSsl, Me._connectionString)
                Case Else
                    Throw New NotImplementedException(String.Format("Typ spisové služby {0} není implementován", Me._typSSL))
            End Select

        Catch ex As System.Exception
            Throw New SslWrapperException(String.Format("Došlo k chybě '{0}' connect je '{1}'", ex.ToString, Me._connectionString))
        End Try
    End Sub

    ''' <summary>
    ''' Supported only for Ginis, and Athena reports it as unsupported; the string returned is
    ''' whatever the Ginis connector gives back.
    ''' </summary>
    <ComVisible(True)>
    Public Function DejSoubor(ByVal idDokument As Integer, ByVal idSoubor As Integer, ByVal typVazby As enTypVazbySouboru) As String
        Dim cesta As String = String.Empty
        Select Case Me._typSSL
            Case eObec.SslConnector.ETypSSL.Ginis
                cesta = Me._ginisConnector.DejSoubor(idDokument, idSoubor, typVazby)
            Case eObec.SslConnector.ETypSSL.Athena
                Throw New SslWrapperNotSupportedOperationException(eObec.SslConnector.ETypSSL.Athena, "DejSoubor")
            Case Else
                Throw New NotImplementedException(String.Format("Typ spisové služby {0} není implementován", Me._typSSL))
        End Select
        Return cesta
    End Function


    ''' <summary>
    ''' Ginis returns the outer XML of the ws-info response and Athena returns its own test result;
    ''' ezop and eObec fall through with an empty string, and any other value throws.
    ''' </summary>
    <ComVisible(True)>
    Public Function TestWS() As String
        Dim retXml As String = String.Empty
        Select Case Me._typSSL
            Case eObec.SslConnector.ETypSSL.Ginis
                retXml = Me._ginisConnector.DejWsInfo.OuterXml
            Case eObec.SslConnector.ETypSSL.Athena
                retXml = Me._athenaConnector.TestWS()
            Case eObec.SslConnector.ETypSSL.ezop, eObec.SslConnector.ETypSSL.eObec
            Case Else
                Throw New NotImplementedException(String.Format("Typ spisové služby {0} není implementován", Me._typSSL))
        End Select
        Return retXml
    End Function

    ''' <summary>
    ''' Vraci verzi komponenty
    ''' </summary>
    ''' <remarks>Volano pred Konstruktorem!!</remarks>
    <ComVisible(True)>
    Public Function GetVersion() As String
        ' Reads the file version of the assembly on disk and uses no instance state, which is why
        ' it works before Konstruktor.
        Try
            Dim assInfo = FileVersionInfo.GetVersionInfo(System.Reflection.Assembly.GetExecutingAssembly.Location)
            Return assInfo.FileVersion
        Catch ex As System.Exception
            Throw New SslWrapperException("Získání informace o verzi komponenty se nezdařilo.", ex)
        End Try
    End Function


    ''' <summary>
    ''' Supported only for Ginis, which receives kDatu unchanged.
    ''' </summary>
    <ComVisible(True)>
    Public Function DejSeznamTypuDokumentu(ByVal kDatu As Date) As TypDokumentu()
        Dim list As TypDokumentu() = Nothing
        Select Case Me._typSSL
            Case eObec.SslConnector.ETypSSL.Ginis
                list = Me._ginisConnector.DejSeznamTypuDokumentu(kDatu)
            Case eObec.SslConnector.ETypSSL.Athena
                Throw New SslWrapperNotSupportedOperationException(eObec.SslConnector.ETypSSL.Athena, "DejSeznamTypuDokumentu")
            Case Else
                Throw New NotImplementedException(String.Format("Typ spisové služby {0} není implementován", Me._typSSL))
        End Select
        Return list
    End Function

    ''' <summary>
    ''' Deprecated - nefunguje
    ''' </summary>
    ''' <param name="idTypuDokumentu">Seznam typu dokumentu [dej_seznau_typu_dokumentu]</param>
    ''' <param name="rokPodani">Podaný rok</param>
    ''' <param name="datumPodaniOd">V rozmezí</param>
    ''' <param name="datumPodaniDo">V rozmezí</param>
    ''' <param name="priznakSpisu">True Spisy - False Pisemnosti</param>
    ''' <param name="maximalniPocetRadku">vrátit maximálně</param>
    ''' <returns>Pole obsahující prvky Dokument</returns>
    <ComVisible(True)>
    Public Function DejSeznamDokumentu(ByVal idTypuDokumentu As String, ByVal rokPodani As Short, ByVal datumPodaniOd As Date, ByVal datumPodaniDo As Date, ByVal priznakSpisu As enPriznakSpisu, ByVal maximalniPocetRadku As Integer) As Dokument()
        Dim list As Dokument() = Nothing
        Select Case Me._typSSL
            Case eObec.SslConnector.ETypSSL.Ginis
                list = Me._ginisConnector.DejSeznamDokumentu(idTypuDokumentu, rokPodani, datumPodaniOd, datumPodaniDo, priznakSpisu, maximalniPocetRadku)
            Case eObec.SslConnector.ETypSSL.Athena
                ' This branch ignores every filter argument and calls the Athena connector with no
                ' parameters.
                list = Me._athenaConnector.DejSeznamDokumentu()
            Case Else
                Throw New NotImplementedException(String.Format("Typ spisové služby {0} není implementován", Me._typSSL))
        End Select
        Return list
    End Function

    ''' <summary>
    ''' Nastaví příznak převzetí dokumentu (písemnosti)
    ''' Nepodporuje ATHENA
    ''' </summary>
    ''' <param name="idDokument">id dokumentu (písemnosti)</param>
    ''' <param name="stavPrevzeti">True/False</param>
    <ComVisible(True)>
    Public Sub NastavDokumentPrevzatKeZpracovani(ByVal idDokument As Integer, ByVal stavPrevzeti As Boolean)
        Select Case Me._typSSL
            Case eObec.SslConnector.ETypSSL.Ginis
                Me._ginisConnector.NastavDokumentPrevzatKeZpracovani(idDokument, stavPrevzeti)
            Case eObec.SslConnector.ETypSSL.Athena
                Throw New SslWrapperNotSupportedOperationException(eObec.SslConnector.ETypSSL.Athena, "NastavDokumentPrevzatKeZpracovani")
            Case Else
                Throw New NotImplementedException(String.Format("Typ spisové služby {0} není implementován", Me._typSSL))
        End Select
    End Sub

    ''' <param name="idDokument">Ginis id dokumentu, u ATHENA číslo jednací</param>
    ''' <returns>odkaz na objekt Dokument</returns>
    ''' <remarks>u Ginisu se jedná o idDokument, u ATHENY se jedná o čísto jednací</remarks>
    <ComVisible(True)>
    Public Function DejDokument(ByVal idDokument As Integer) As Dokument
        Dim dokument As Dokument = Nothing
        ' Both connectors receive the same integer, but as the remarks state, each backend reads
        ' it as a different identifier.
        Select Case Me._typSSL
            Case eObec.SslConnector.ETypSSL.Ginis
                dokument = Me._ginisConnector.DejDokument(idDokument)
            Case eObec.SslConnector.ETypSSL.Athena
                dokument = Me._athenaConnector.DejDokument(idDokument)
            Case Else
                Throw New NotImplementedException(String.Format("Typ spisové služby {0} není implementován", Me._typSSL))
        End Select
        Return dokument
    End Function


#End Region

#Region "ATHENA"
    ''' <summary>
    ''' Only the Athena connector can create a document here; Ginis gets NotImplementedException
    ''' rather than the not-supported exception.
    ''' </summary>
    <ComVisible(True)>
    Public Function ZalozPisemnost(ByVal Vec As String) As Dokument
        Dim dokument As Dokument = Nothing
        Select Case Me._typSSL
            Case eObec.SslConnector.ETypSSL.Ginis
                Throw New NotImplementedException(String.Format("Typ spisové služby {0} není implementován", Me._typSSL))
            Case eObec.SslConnector.ETypSSL.Athena
                dokument = Me._athenaConnector.ZalozPisemnost(Vec)
            Case Else
                Throw New NotImplementedException(String.Format("Typ spisové služby {0} není implementován", Me._typSSL))
        End Select
        Return dokument
    End Function

    ''' <summary>
    ''' Vloží soubor k pisemnosti, 
    ''' Při opakovaném volání vloží pouze starší verze
    ''' </summary>
    ''' <param name="popis">Popis souboru, u Ginisu je veřejný</param>
    ''' <param name="soubor">Cesta k vlastnímu souboru</param>
    ''' <returns>ID souboru</returns>
    <ComVisible(True)>
    Public Function VlozSouborKPisemnosti(ByVal idPisemnost As Integer, ByVal typVazby As enTypVazbySouboru, ByVal popis As String, ByVal soubor As String) As Integer
        ' Both backends implement this method, and the integer returned is the file id produced by
        ' the connector.
        Dim idSoubor As Integer
        Select Case Me._typSSL
            Case eObec.SslConnector.ETypSSL.Ginis
                idSoubor = Me._ginisConnector.VlozSouborKPisemnosti(idPisemnost, typVazby, popis, soubor)
            Case eObec.SslConnector.ETypSSL.Athena
                idSoubor = Me._athenaConnector.VlozSouborKPisemnosti(idPisemnost, typVazby, popis, soubor)
            Case Else
                Throw New NotImplementedException(String.Format("Typ spisové služby {0} není implementován", Me._typSSL))
        End Select
        Return idSoubor
    End Function

    ''' <summary>
    ''' Funkce vytvoři nový soubor,
    ''' Při opakovaném volání vloží novou verzi
    ''' </summary>
    ''' <param name="identifikator">Doplňkový identifikátor, používá se v případě opakovaného vyhledávání</param>
    ''' <param name="vec">Text jednací</param>
    ''' <param name="soubor">Plná cesta k souboru</param>
    <ComVisible(True)>
    Public Function VlozNeboZaktualizujSoubor(ByVal identifikator As String, ByVal vec As String, ByVal soubor As String) As SouborKPisemnosti
        ' Supported only for Athena, and Ginis throws NotImplementedException.
        Dim souborKPisemnosti As SouborKPisemnosti = Nothing
        Select Case Me._typSSL
            Case eObec.SslConnector.ETypSSL.Ginis
                Throw New NotImplementedException(String.Format("Typ spisové služby {0} není implementován", Me._typSSL))
            Case eObec.SslConnector.ETypSSL.Athena
                souborKPisemnosti = Me._athenaConnector.VlozNeboZaktualizujSoubor(identifikator, vec, soubor)
            Case Else
                Throw New NotImplementedException(String.Format("Typ spisové služby {0} není implementován", Me._typSSL))
        End Select
        Return souborKPisemnosti
    End Function


    ''' <summary>
    ''' Like VlozNeboZaktualizujSoubor, supported only for Athena; the result is whatever the Athena
    ''' connector returns.
    ''' </summary>
    <ComVisible(True)>
    Public Function NajdiNeboZalozPisemnost(ByVal identifikator As String, ByVal vec As String) As SouborKPisemnosti
        Dim souborKPisemnosti As SouborKPisemnosti = Nothing
        Select Case Me._typSSL
            Case eObec.SslConnector.ETypSSL.Ginis
                Throw New NotImplementedException(String.Format("Typ spisové služby {0} není implementován", Me._typSSL))
            Case eObec.SslConnector.ETypSSL.Athena
                souborKPisemnosti = Me._athenaConnector.NajdiNeboZalozPisemnost(identifikator, vec)
            Case Else
                Throw New NotImplementedException(String.Format("Typ spisové služby {0} není implementován", Me._typSSL))
        End Select
        Return souborKPisemnosti
    End Function
#End Region

#Region "Enumerace"
    ''' <summary>
    ''' Values start at 0 (Obraz = 0, Priloha = 1) and are what COM callers pass, so reordering the
    ''' members changes their meaning for those callers.
    ''' </summary>
    Public Enum enTypVazbySouboru
        Obraz
        Priloha
    End Enum

    ''' <summary>
    ''' Starts at 1, so Spis = 2, PisemnostVeSpisu = 3 and Neurceno = 4; no member has the value 0.
    ''' </summary>
    Public Enum enPriznakSpisu
        Pisemnost = 1
        Spis
        PisemnostVeSpisu
        Neurceno
    End Enum
#End Region
End Class
