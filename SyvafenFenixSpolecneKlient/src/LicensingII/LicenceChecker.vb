Namespace LicensingII

    ''' <summary>
    ''' Licenční záznam: zašifrovaný a podepsaný výrobcem, uložený v databázi (tabulka sau_licence)
    ''' nebo předaný volajícím. Platný (Valid) je jen záznam ověřený klíčem výrobce; ten zde není,
    ''' takže žádný záznam platný není a žádná funkce ani klient licencováni nejsou.
    ''' </summary>
    Public Class LicenceChecker

        Public Enum eLicenceRecordState
            ''' <summary>Bez chyby, licenční záznam není (nenačten / v databázi chybí).</summary>
            OK = 0
            ''' <summary>
            ''' No code in this class assigns Valid. Over sets only OK or NotVerified and
            ''' LoadFromDBFull adds LoadError, so LoadFromDBFull returns False on every path.
            ''' </summary>
            Valid = 1
            NotVerified = 2
            LoadError = 3
        End Enum

        Private _State As eLicenceRecordState = eLicenceRecordState.OK
        Private _Chyba As String = ""
        Private _ICO As String = ""
        ''' <summary>
        ''' The two feature lists and the client list are created empty, and nothing in this class
        ''' adds to them. Every IsClientLicensed call therefore returns False, and so does every
        ''' overload that combines a client check with a feature check.
        ''' </summary>
        Private ReadOnly _Features As New LicenceFeatureList()
        Private ReadOnly _SubFeatures As New LicenceFeatureList()
        Private ReadOnly _ListICO As New List(Of String)

        Public Sub New()
        End Sub

        Public Sub New(ByVal encryptedRecord As String, ByVal ico As String)
            ' The record is judged at once: an empty or Nothing record leaves State OK, and any
            ' other text gives NotVerified.
            Over(encryptedRecord)
        End Sub

        ''' <summary>
        ''' Načte licenční záznam z databáze (prázdný řetězec = ConnectionKeeper.ConnString).
        ''' True jen pro platný záznam; bez záznamu zůstává State = OK.
        ''' </summary>
        Public Function LoadFromDBFull(ByVal connStr As String) As Boolean
            ' When ConnectionKeeper has not been set either, the string stays empty and Open
            ' throws, which the Catch below turns into LoadError.
            If String.IsNullOrEmpty(connStr) Then connStr = ConnectionKeeper.ConnString
            Dim zaznam As String = ""
            Try
                Using cn As New OleDbConnection(connStr)
                    cn.Open()
                    Using cmd As New OleDbCommand("SELECT zaznam FROM sau_licence", cn)
                        ' ExecuteScalar returns the first column of the first row only. No row
                        ' gives Nothing and a NULL column gives DBNull; ToStr turns both into an
                        ' empty string, which Over treats as no record.
                        zaznam = DbVal.ToStr(cmd.ExecuteScalar())
                    End Using
                End Using
            Catch ex As Exception
                ' Any failure, such as an unreachable server or a missing sau_licence table, ends
                ' here. The message is kept for GetStateErrorMessage, and Over is not run.
                _State = eLicenceRecordState.LoadError
                _Chyba = ex.Message
                Return False
            End Try
            Over(zaznam)
            Return _State = eLicenceRecordState.Valid
        End Function

        Private Sub Over(ByVal zaznam As String)
            ' _Chyba is not cleared on this branch, but GetStateErrorMessage ignores it while
            ' State is OK.
            If String.IsNullOrEmpty(zaznam) Then
                _State = eLicenceRecordState.OK
            Else
                _State = eLicenceRecordState.NotVerified
                _Chyba = "Licenční záznam nelze ověřit."
            End If
        End Sub

        Public ReadOnly Property State As eLicenceRecordState
            Get
                Return _State
            End Get
        End Property

        Public Function GetStateErrorMessage() As String
            ' OK yields a fixed no-record text, Valid an empty string, and NotVerified or
            ' LoadError the message stored when that state was set.
            Select Case _State
                Case eLicenceRecordState.OK : Return "Licenční záznam neexistuje."
                Case eLicenceRecordState.Valid : Return ""
                Case Else : Return _Chyba
            End Select
        End Function

        Public ReadOnly Property ICO As String
            Get
                Return _ICO
            End Get
        End Property

        Public ReadOnly Property GUID As String
            Get
                Return ""
            End Get
        End Property

        Public ReadOnly Property CustomerID As String
            Get
                Return ""
            End Get
        End Property

        Public Function IsClientLicensed(ByVal ico As String) As Boolean
            ' List.Contains compares with ordinal, case-sensitive string equality.
            Return _ListICO.Contains(ico)
        End Function

        Public Function IsClientLicensed(ByVal municipalCode As Integer) As Boolean
            ' The number is turned into text without padding, so 12345 looks up "12345" and a
            ' listed "012345" would not match.
            Return IsClientLicensed(municipalCode.ToString())
        End Function

        Public Function IsFeatureLicensed(ByVal code As String) As Boolean
            Return _Features.GetItemByCode(code) IsNot Nothing
        End Function

        Public Function IsFeatureLicensed(ByVal ico As String, ByVal code As String) As Boolean
            ' AndAlso skips the feature lookup when the client is not licensed.
            Return IsClientLicensed(ico) AndAlso IsFeatureLicensed(code)
        End Function

        Public Function IsFeatureLicensed(ByVal municipalCode As Integer, ByVal code As String) As Boolean
            Return IsFeatureLicensed(municipalCode.ToString(), code)
        End Function

        Public Function IsFeatureLicensed(ByVal position As Integer) As Boolean
            Return _Features.GetItemByPosition(position) IsNot Nothing
        End Function

        Public Function IsFeatureLicensed(ByVal ico As String, ByVal position As Integer) As Boolean
            Return IsClientLicensed(ico) AndAlso IsFeatureLicensed(position)
        End Function

        Public Function IsFeatureLicensed(ByVal municipalCode As Integer, ByVal position As Integer) As Boolean
            Return IsFeatureLicensed(municipalCode.ToString(), position)
        End Function

        Public Function IsSubFeatureLicensed(ByVal code As String) As Boolean
            Return _SubFeatures.GetItemByCode(code) IsNot Nothing
        End Function

        Public Function IsSubFeatureLicensed(ByVal ico As String, ByVal code As String) As Boolean
            Return IsClientLicensed(ico) AndAlso IsSubFeatureLicensed(code)
        End Function

        Public Function IsSubFeatureLicensed(ByVal municipalCode As Integer, ByVal code As String) As Boolean
            Return IsSubFeatureLicensed(municipalCode.ToString(), code)
        End Function

        Public Function IsSubFeatureLicensed(ByVal position As Integer) As Boolean
            Return _SubFeatures.GetItemByPosition(position) IsNot Nothing
        End Function

        Public Function IsSubFeatureLicensed(ByVal ico As String, ByVal position As Integer) As Boolean
            Return IsClientLicensed(ico) AndAlso IsSubFeatureLicensed(position)
        End Function

        Public Function IsSubFeatureLicensed(ByVal municipalCode As Integer, ByVal position As Integer) As Boolean
            Return IsSubFeatureLicensed(municipalCode.ToString(), position)
        End Function

        Public Function GetListICO() As String()
            Return _ListICO.ToArray()
        End Function

        Public Function GetListICOByFeatureCode(ByVal featureCode As String) As String()
            ' A licensed feature returns every listed client, not only those tied to that feature;
            ' otherwise the result is a new empty array.
            Return If(IsFeatureLicensed(featureCode), GetListICO(), New String() {})
        End Function

        Public Function GetListICOBySubFeatureCode(ByVal subFeatureCode As String) As String()
            Return If(IsSubFeatureLicensed(subFeatureCode), GetListICO(), New String() {})
        End Function

        Public Function GetLicensedFeatures() As LicenceFeatureList
            ' Returns the checker's own list instance, so changes made by a caller are seen by
            ' later IsFeatureLicensed calls.
            Return _Features
        End Function

        Public Function GetLicensedFeatures(ByVal ico As String) As LicenceFeatureList
            ' An unlicensed client gets a fresh empty list, never the shared one.
            Return If(IsClientLicensed(ico), _Features, New LicenceFeatureList())
        End Function

        Public Function GetLicensedSubFeatures() As LicenceFeatureList
            Return _SubFeatures
        End Function

        Public Function GetLicensedSubFeatures(ByVal ico As String) As LicenceFeatureList
            Return If(IsClientLicensed(ico), _SubFeatures, New LicenceFeatureList())
        End Function
    End Class

End Namespace
