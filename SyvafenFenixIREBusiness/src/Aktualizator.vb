' Brings the local database up to date with the ISIR insolvency register web service in batches.
' Each batch starts at the last stored id, and every record's XML note is deserialized into an
' event that saves itself. Progress is recorded after each non-empty batch. Shared flags connect
' the loop with batch loading and with an abort request.
Imports Syvafen.Fenix.IRE.Business.WsIsir
Imports System.Xml

Public Class Aktualizator

    ''' <summary>
    ''' Checked once per batch loop, reset at the start of each update.
    ''' </summary>
    Private Shared _Abort As Boolean = False
    ''' <summary>
    ''' True when the last batch request brought back no data, so the same start id is requested again.
    ''' </summary>
    Private Shared _BezDat As Boolean = False
    ''' <summary>
    ''' Loading into XmlDocument first rejects malformed XML with an XmlException before
    ''' deserialization.
    ''' </summary>
    Private Shared Function dejUdalost(ByVal xmlPoznamka As String) As udalostComplexType
        Dim udalost As New udalostComplexType
        Dim xmlDoc As New XmlDocument
        xmlDoc.LoadXml(xmlPoznamka)
        udalost = Deserializuj(xmlDoc.InnerXml)
        Return udalost
    End Function
    Private Shared Function Deserializuj(ByVal XmlString As String) As Object
        Dim o As Object = Nothing
        Try
            Dim t As Type = GetType(udalostComplexType)
            If t Is Nothing Then Return Nothing
            Dim xsSerializer As New Xml.Serialization.XmlSerializer(t)
            Dim sr As New IO.StringReader(XmlString)
            Dim xtr As New Xml.XmlTextReader(sr)
            ' With no resolver, external resources referenced by the note XML are not fetched.
            xtr.XmlResolver = Nothing
            o = xsSerializer.Deserialize(xtr)
            xtr.Close()
            sr.Close()
        Catch ex As Exception
            ' The wrapped error carries the whole XML text to help find the failing record.
            Throw New Exception("Chyba při deserializaci poznámky:" & vbNewLine & XmlString, ex)
        End Try
        Return o
    End Function

    ''' <summary>
    ''' Always returns True; errors come out as exceptions.
    ''' </summary>
    Public Shared Function AktualizujLokalniDb() As Boolean
        Dim Pocet As Long = 0
        Dim IdReference As Long = PosledniAktualizace.LastId
        Dim vysledek As Boolean = True
        _Abort = False
        Do
            Pocet = NactiDavkuZIsir(IdReference)
            ' The next batch starts one past the returned id, e.g. a batch ending at 5000 gives a
            ' next request from 5001. A return of -1 for an empty batch ends the loop. When no data
            ' came back, the same start id is requested again.
            If Not _BezDat Then
                IdReference = Pocet + 1
            End If
            ' Lets the UI process events between batches, so an abort from the UI can reach
            ' SetAbort.
            System.Windows.Forms.Application.DoEvents()
        Loop Until ((Pocet <= 0) Or _Abort)
        PosledniAktualizace.Refresh()
        Return vysledek
    End Function

    ''' <summary>
    ''' Returns the last record id, -1 for an empty batch, or the start id when the service call
    ''' failed with a retryable error.
    ''' </summary>
    Friend Shared Function NactiDavkuZIsir(ByVal pocatecniId As Long) As Long
        Dim vysledek As Long = pocatecniId
        Dim Data As Syvafen.Fenix.IRE.Business.WsIsir.IsirPub001Data() = Nothing
        Dim Udalost As udalostComplexType

        Using S As New WsIsir.IsirPub001
            Dim P As New WsIsir.getIsirPub0012
            P.long_1 = pocatecniId

            Try
                Data = S.getIsirPub0012(P)

            Catch ex As Exception
                ' An HTTP 502 or a timeout in the inner exception waits 10 seconds and returns the
                ' unchanged start id so the caller retries; other errors are rethrown.
                If ex.Message.Contains("HTTP 502") Then
                    'pauza
                    Dim pocetVterin As Integer = 10
                    System.Threading.Thread.Sleep(1000 * pocetVterin)
                ElseIf ex.InnerException IsNot Nothing Then
                    If ex.InnerException.Message.Contains("limit operace vypršel") Then
                        'pauza
                        Dim pocetVterin As Integer = 10
                        System.Threading.Thread.Sleep(1000 * pocetVterin)
                    Else
                        Throw New Exception("Při volání webové služby ISIR nastala chyba: " & ex.Message, ex)
                    End If
                Else
                    Throw New Exception("Při volání webové služby ISIR nastala chyba: " & ex.Message, ex)
                End If
            End Try

        End Using

        _BezDat = (Data Is Nothing)
        Udalost = Nothing

        Dim i As Integer
        If Data IsNot Nothing Then
            If Data.Length > 0 Then
                For i = 0 To Data.Length - 1
                    ' In VB a Nothing note also equals "", so missing notes are skipped too.
                    If Data(i).poznamka = "" Then
                        Continue For
                    End If
                    Udalost = dejUdalost(Data(i).poznamka)
                    If Udalost IsNot Nothing Then
                        Udalost.UlozSeDoDb(Data(i))
                    End If
                Next
                ' After the loop i equals Data.Length, so this is the last record's id even if its
                ' note was skipped: ids 101 to 103 give 103.
                vysledek = Data(i - 1).id
                PosledniAktualizace.Nastavit(vysledek)
            Else
                vysledek = -1
            End If
        End If
        Return vysledek
    End Function

    ''' <summary>
    ''' Clears each local ISIR table in turn; the first failure stops the rest and is rethrown.
    ''' </summary>
    Friend Shared Function DeleteAllLocalData() As Boolean
        Dim vysledek As Boolean = True
        Try
            'nasleduje vymazani vsech dat
            DatabaseChecker.VykonejSkript("DELETE ire_cis_udalost", False)
            DatabaseChecker.VykonejSkript("DELETE ire_adresa", False)
            DatabaseChecker.VykonejSkript("DELETE ire_osoba", False)
            DatabaseChecker.VykonejSkript("DELETE ire_vec", False)
            DatabaseChecker.VykonejSkript("DELETE ire_poznamkaXSD", False)
            DatabaseChecker.VykonejSkript("DELETE ire_udalost", False)
            DatabaseChecker.VykonejSkript("DELETE ire_aktualizace", False)
        Catch ex As Exception
            vysledek = False
            Throw New Exception("Nastala chyba při čištění lokální databáze: " & ex.Message, ex)
        End Try
        Return vysledek
    End Function

    ''' <summary>
    ''' Takes effect only after the current batch finishes.
    ''' </summary>
    Friend Shared Sub SetAbort()
        _Abort = True
    End Sub
End Class
