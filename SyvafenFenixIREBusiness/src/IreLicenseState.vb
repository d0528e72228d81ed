Imports Syvafen.Fenix.SpolecneKlient.Licensing
Imports Syvafen.Fenix.SpolecneKlient.LicensingII

''' <summary>
''' Decides, once per process, whether the IRE application and its features are licensed; it is
''' built on the first read of Instance. The constructor keeps one source: the licence record loaded
''' from the database through LicenceChecker, or the LicenseFactory licences when that load fails
''' with an OK checker state before LICENCE_RECORD_DEADLINE, or no source at all.
''' IsApplicationLicensed and IsFeatureLicensed ask whichever source was kept. They return False
''' when no source is kept or when the check throws.
''' </summary>
Public NotInheritable Class IreLicenseState
    'kod aplikace pro licencovani
    Public Const ApplicationCode As String = "IRE"

    'datum ktery vyznamne rozliseni, pred timto datem stare 
    'licencovani pomoci hardcoded class, po tomto datu 
    'licencovani ulozene v db
    Private Const LICENCE_RECORD_DEADLINE As Date = #7/1/2019#

    Private ReadOnly _licenceChecker As LicenceChecker
    Private ReadOnly _appLicense As License
    Private ReadOnly _featureLicense As License


    'policy jako singleton
    Private Shared _instance As IreLicenseState = Nothing

    Private Sub New()
        'ulozeno v databazi
        _licenceChecker = New LicenceChecker()
        If (_licenceChecker.LoadFromDBFull("")) Then
            _appLicense = Nothing
            _featureLicense = Nothing
            ' This Return skips the later line that clears _licenceChecker. A non-null checker
            ' after construction therefore means the database record loaded, and both checks then
            ' use it ahead of the licence objects.
            Return
        Else
            If _licenceChecker.State = LicenceChecker.eLicenceRecordState.OK Then
                ' On or after the deadline both licences stay Nothing and the checker is cleared,
                ' so every licence check returns False.
                If Date.Today < LICENCE_RECORD_DEADLINE Then
                    'licencni zaznam neexistuje
                    'pouziti starych licenci
                    'spusteni v rozvojovem prostredi nebo pod datem deadline
                    Dim licenseFactory = New LicenseFactory()
                    _appLicense = licenseFactory.CreateFeatureLicense()

                    _featureLicense = licenseFactory.CreateSubFeatureLicense()
                Else
                    _appLicense = Nothing
                    _featureLicense = Nothing
                End If
            Else
                ' Any checker state other than OK makes the constructor throw. The first Instance
                ' read then fails with the checker's message, _instance stays Nothing, and the
                ' next read tries to construct again.
                Throw New Exception("Chyba při načítání licenčního záznamu:" & vbNewLine & _licenceChecker.GetStateErrorMessage())
            End If
        End If
        _licenceChecker = Nothing
    End Sub

    Public Shared ReadOnly Property Instance() As IreLicenseState
        Get
            If _instance Is Nothing Then
                _instance = New IreLicenseState()
            End If

            Return _instance
        End Get
    End Property

    Public Function IsApplicationLicensed() As Boolean
        Try
            If _licenceChecker IsNot Nothing Then
                ' The application code is checked with IsFeatureLicensed on the checker, while
                ' feature codes below go through IsSubFeatureLicensed.
                Return _licenceChecker.IsFeatureLicensed(ApplicationCode)
            ElseIf _appLicense IsNot Nothing Then
                Return _appLicense.IsFeatureLicensedWithCurrentKey(ApplicationCode)
            Else
                Return False
            End If

        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Function IsFeatureLicensed(featureCode As String) As Boolean
        Try
            If _licenceChecker IsNot Nothing Then
                Return _licenceChecker.IsSubFeatureLicensed(featureCode)
            ElseIf _featureLicense IsNot Nothing Then
                Return _featureLicense.IsFeatureLicensedWithCurrentKey(featureCode)
            Else
                Return False
            End If

        Catch ex As Exception
            Return False
        End Try
    End Function


End Class
