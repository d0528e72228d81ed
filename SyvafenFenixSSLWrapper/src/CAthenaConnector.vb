Imports System.Data.OleDb
Imports System.IO
Imports System.ServiceModel
Imports Syvafen.Fenix.SSL.eObec
Imports Syvafen.Fenix.SSL.Wrapper.AthenaSimpleConnector

''' <summary>
''' The Athena records service behind SslConnector: the service URL comes from the setting
''' AthenaUrl, the user's Athena login and password from the user mapping (uzivatel_ssl). A caller's
''' own identifier is tied to the document it made in table ssl_soubor_k_pisemnosti (one row per
''' stored file, the newest wins).
''' </summary>
Friend Class CAthenaConnector

    ''' <summary>
    ''' NajdiSoubor and UlozSoubor use this, each opening and closing its own OleDb connection per
    ''' call.
    ''' </summary>
    Private _connectionString As String
    ''' <summary>
    ''' Supplies the Athena login and password for each SOAP header, and the user id written with
    ''' each mapping row.
    ''' </summary>
    Private _uzivatelSsl As UzivatelSsl
    ''' <summary>
    ''' Built once in the constructor from the URL read there, and shared by every service call.
    ''' </summary>
    Private _ws As AthenaSimpleConnectorSoapClient

    ''' <summary>
    ''' Every service call passes a fresh header built from the user's Athena login and password.
    ''' </summary>
    Private Function Hlavicka() As SoapHeaderBase
        Dim h As New SoapHeaderBase
        h.UserName = _uzivatelSsl.UzivatelSsl
        h.Password = _uzivatelSsl.HesloSSL
        Return h
    End Function

    Friend Function TestWS() As String
        Dim info As AppInfo_Output = _ws.AppInfo(Hlavicka, New AppInfo_Input)
        Using sw As New StringWriter
            Dim ser As New Xml.Serialization.XmlSerializer(GetType(AppInfo_Output))
            ' Serializing into a StringWriter yields XML whose declaration names utf-16 as the
            ' encoding.
            ser.Serialize(sw, info)
            Return sw.ToString
        End Using
    End Function

    Friend Function DejSeznamDokumentu() As Dokument()
        Dim ret As New List(Of Dokument)
        Dim vystup = _ws.Pisemnost_Filter_KeZpracovani(Hlavicka, New Pisemnost_Filter_KeZpracovani_Input)
        ' A reply with no Pisemnost_Col gives an empty array, not Nothing.
        If vystup.Pisemnost_Col IsNot Nothing Then
            For Each p In vystup.Pisemnost_Col
                ret.Add(New Dokument(p))
            Next
        End If
        Return ret.ToArray
    End Function

    Friend Function DejDokument(ByVal idDokument As Integer) As Dokument
        Dim vstup As New Pisemnost_View_Input
        vstup.ID = idDokument
        Return New Dokument(_ws.Pisemnost_View(Hlavicka, vstup))
    End Function

    Friend Function ZalozPisemnost(ByVal vec As String) As Dokument
        Dim vstup As New Pisemnost_New_Interni_Input
        vstup.Vec = vec
        ' Two service calls: the new document is created, then fetched again by the ID returned,
        ' so the caller gets the full view.
        Return DejDokument(_ws.Pisemnost_New_Interni(Hlavicka, vstup).ID)
    End Function

    Friend Function VlozSouborKPisemnosti(ByVal idPisemnost As Integer, ByVal typVazby As SslConnector.enTypVazbySouboru, ByVal popis As String, ByVal soubor As String) As Integer
        Dim vstup As New Dokument_New_Pisemnost_Input
        vstup.ID_Pisemnost = idPisemnost
        vstup.DisplayName = Path.GetFileName(soubor)
        vstup.Obsah = popis
        ' The whole file is read into memory and sent as Base64, which grows it by about a third.
        vstup.ObsahBase64 = Convert.ToBase64String(File.ReadAllBytes(soubor))
        ' Obraz maps to HlavniDokument, and any other value maps to Priloha.
        vstup.ID_DokumentTyp = If(typVazby = SslConnector.enTypVazbySouboru.Obraz, "HlavniDokument", "Priloha")
        Return _ws.Dokument_New_Pisemnost(Hlavicka, vstup).ID
    End Function

    ''' <summary>
    ''' Creates a document only when no mapping row exists. The new row is stored with IdSouboru 0,
    ''' meaning no file has been attached yet.
    ''' </summary>
    Friend Function NajdiNeboZalozPisemnost(ByVal identifikator As String, ByVal vec As String) As SouborKPisemnosti
        Dim ret As SouborKPisemnosti = NajdiSoubor(identifikator)
        If ret Is Nothing Then
            Dim vstup As New Pisemnost_New_Interni_Input
            vstup.Vec = vec
            Dim pisemnost = _ws.Pisemnost_New_Interni(Hlavicka, vstup)
            ret = New SouborKPisemnosti With {.Identifikator = identifikator, .IdPisemnost = pisemnost.ID, .CisloJednaci = pisemnost.CJ, .IdSouboru = 0, .Vytvoreno = Now}
            UlozSoubor(ret)
        End If
        Return ret
    End Function

    Friend Function VlozNeboZaktualizujSoubor(ByVal identifikator As String, ByVal vec As String, ByVal soubor As String) As SouborKPisemnosti
        Dim ret As SouborKPisemnosti = NajdiNeboZalozPisemnost(identifikator, vec)
        ' The first file becomes the main document, each later one a new version as an attachment.
        Dim typVazby = If(ret.IdSouboru = 0, SslConnector.enTypVazbySouboru.Obraz, SslConnector.enTypVazbySouboru.Priloha)
        ' Example: the first call for "X" finds no row, so a document is created with IdSouboru 0,
        ' and the file goes in as HlavniDokument. A second call finds the row carrying the first
        ' file's id, so the file goes in as Priloha.
        ret.IdSouboru = VlozSouborKPisemnosti(ret.IdPisemnost, typVazby, vec, soubor)
        ' Each call inserts a new row. Refreshing Vytvoreno makes this row the newest, which
        ' NajdiSoubor then returns.
        ret.Vytvoreno = Now
        UlozSoubor(ret)
        Return ret
    End Function

    Private Function NajdiSoubor(ByVal identifikator As String) As SouborKPisemnosti
        Using conn As New OleDbConnection(_connectionString)
            conn.Open()
            ' Only the first row read is used, so the ORDER BY picks the newest mapping for the
            ' identifier.
            Using cmd As New OleDbCommand("SELECT id_pisemnost, cislo_jednaci, id_soubor, vytvoreno FROM ssl_soubor_k_pisemnosti WHERE identifikator = ? ORDER BY vytvoreno DESC", conn)
                cmd.Parameters.Add(New OleDbParameter("identifikator", OleDbType.VarChar)).Value = identifikator
                Using dr = cmd.ExecuteReader
                    ' Nothing here tells NajdiNeboZalozPisemnost to create a document.
                    If Not dr.Read Then Return Nothing
                    ' A NULL cislo_jednaci becomes "" through DBNull.ToString. CInt and CDate
                    ' throw on NULL in the other columns.
                    Return New SouborKPisemnosti With {.Identifikator = identifikator, .IdPisemnost = CInt(dr(0)), .CisloJednaci = dr(1).ToString, .IdSouboru = CInt(dr(2)), .Vytvoreno = CDate(dr(3))}
                End Using
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Always inserts and never updates, so the rows for one identifier accumulate.
    ''' </summary>
    Private Sub UlozSoubor(ByVal s As SouborKPisemnosti)
        Using conn As New OleDbConnection(_connectionString)
            conn.Open()
            Using tr = conn.BeginTransaction
                Using cmd As New OleDbCommand("INSERT INTO ssl_soubor_k_pisemnosti (id, id_uziv, vytvoreno, identifikator, id_pisemnost, cislo_jednaci, id_soubor) VALUES (?, ?, ?, ?, ?, ?, ?)", conn, tr)
                    ' The next id is taken inside the same transaction as the insert.
                    cmd.Parameters.Add(New OleDbParameter("id", OleDbType.Integer)).Value = CInt(Syvafen.Fenix.SpolecneKlient.SpojeniDb.GetNextID("ssl_soubor_k_pisemnosti", "id", conn, tr))
                    cmd.Parameters.Add(New OleDbParameter("id_uziv", OleDbType.Integer)).Value = _uzivatelSsl.IdUzivatel
                    cmd.Parameters.Add(New OleDbParameter("vytvoreno", OleDbType.Date)).Value = s.Vytvoreno
                    cmd.Parameters.Add(New OleDbParameter("identifikator", OleDbType.VarChar)).Value = s.Identifikator
                    cmd.Parameters.Add(New OleDbParameter("id_pisemnost", OleDbType.Integer)).Value = s.IdPisemnost
                    ' A Nothing reference number is stored as an empty string.
                    cmd.Parameters.Add(New OleDbParameter("cislo_jednaci", OleDbType.VarChar)).Value = If(s.CisloJednaci, "")
                    cmd.Parameters.Add(New OleDbParameter("id_soubor", OleDbType.Integer)).Value = s.IdSouboru
                    cmd.ExecuteNonQuery()
                End Using
                ' Without Commit, disposing the transaction rolls the insert back.
                tr.Commit()
            End Using
        End Using
    End Sub

    Friend Sub New(ByVal uzivatelSsl As UzivatelSsl, ByVal connectionString As String)
        Me._connectionString = connectionString
        Me._uzivatelSsl = uzivatelSsl
        ' The URL defaults to an empty string when the setting is absent.
        Dim url As String = CConfiguration.DejParametrSsl(connectionString, "AthenaUrl", String.Empty)
        Dim binding As New BasicHttpBinding
        ' Raised from the default limit so that large replies are not rejected.
        binding.MaxReceivedMessageSize = Integer.MaxValue
        ' Any case of "https" switches to transport security. Other URLs use plain HTTP.
        If url.StartsWith("https", StringComparison.OrdinalIgnoreCase) Then binding.Security.Mode = BasicHttpSecurityMode.Transport
        Me._ws = New AthenaSimpleConnectorSoapClient(binding, New EndpointAddress(url))
    End Sub

End Class
