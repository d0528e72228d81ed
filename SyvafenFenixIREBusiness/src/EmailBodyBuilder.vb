' Turns an HTML e-mail template into a finished body for one PredplatitelNotifikaci. BuildBody
' first calls PrepareInternalTemplates, which cuts the section between the row markers out into
' TableRowTemplate and puts a ##@Table.Rows## placeholder in its place. The remaining Body is then
' split on "##". Parts starting with "@" are replaced with subscriber values, column headers, the
' current time, or the generated table rows. GetTableRows repeats the row template once for each
' SledovanySubjekt. The finished text is left in Body, and the private properties hold state
' shared across a single BuildBody call.
Imports Syvafen.Fenix.SpolecneKlient
Imports System.Text

Public Class EmailBodyBuilder

    Private Const TagSeparator As String = "##"
    ''' <summary>
    ''' Any split part beginning with "@" is treated as a tag. This includes literal text that
    ''' happens to start with "@" right after a "##".
    ''' </summary>
    Private Const ControlChar As String = "@"

    Public Const TagColumnHeaderNazev As String = "@ColumnHeader.Nazev"
    Public Const TagColumnHeaderDatumNarozeni As String = "@ColumnHeader.DatumNarozeni"
    Public Const TagColumnHeaderIC As String = "@ColumnHeader.IC"
    Public Const TagColumnHeaderRC As String = "@ColumnHeader.RC"
    Public Const TagColumnHeaderStav As String = "@ColumnHeader.Stav"
    Public Const TagColumnHeaderStavOd As String = "@ColumnHeader.StavOd"
    Public Const TagColumnHeaderDatumOvereni As String = "@ColumnHeader.DatumOvereni"
    Public Const TagColumnHeaderStavPredchozi As String = "@ColumnHeader.StavPredchozi"
    Public Const TagColumnHeaderStavPredchoziOd As String = "@ColumnHeader.StavPredchoziOd"
    Public Const TagColumnHeaderIsirDetailUrl As String = "@ColumnHeader.IsirDetailUrl"

    Public Const ColumnHeaderSubjektNazev As String = "Název"
    Public Const ColumnHeaderSubjektDatumNarozeni As String = "Narozen(a)"
    Public Const ColumnHeaderSubjektIC As String = "IČO"
    Public Const ColumnHeaderSubjektRC As String = "RČ"
    Public Const ColumnHeaderSubjektStav As String = "Stav"
    Public Const ColumnHeaderSubjektStavOd As String = "Stav od"
    Public Const ColumnHeaderSubjektDatumOvereni As String = "Ověřeno"
    Public Const ColumnHeaderSubjektStavPredchozi As String = "Stav předchozí"
    Public Const ColumnHeaderSubjektStavPredchoziOd As String = "Stav předchozí od"
    Public Const ColumnHeaderSubjektIsirDetailUrl As String = "Detail v ISIR"

    Public Const TagPredplatitelDatumOdeslaniEmailu As String = "@Predplatitel.DatumOdeslaniEmailu"
    Public Const TagPredplatitelNazev As String = "@Predplatitel.Nazev"
    Public Const TagPredplatitelTypReportu As String = "@Predplatitel.TypReportu"
    Public Const TagDateNow As String = "@Date.Now"

    Public Const TagSubjektNazev As String = "@Subjekt.Nazev"
    Public Const TagSubjektDatumNarozeni As String = "@Subjekt.DatumNarozeni"
    Public Const TagSubjektIC As String = "@Subjekt.IC"
    Public Const TagSubjektRC As String = "@Subjekt.RC"
    Public Const TagSubjektStav As String = "@Subjekt.Stav"
    Public Const TagSubjektStavOd As String = "@Subjekt.StavOd"
    Public Const TagSubjektDatumOvereni As String = "@Subjekt.DatumOvereni"
    Public Const TagSubjektStavPredchozi As String = "@Subjekt.StavPredchozi"
    Public Const TagSubjektStavPredchoziOd As String = "@Subjekt.StavPredchoziOd"
    Public Const TagSubjektIsirDetailUrl As String = "@Subjekt.IsirDetailUrl"
    Private Const TagSubjektIsirDetailUrlValue As String = "@Subjekt.IsirDetailUrlValue"

    Public Const TagTableRowBegin As String = "<!--##@TableRow.Begin##-->"
    Public Const TagTableRowEnd As String = "<!--##@TableRow.End##-->"
    Private Const TagTableRows As String = "@Table.Rows"

    ''' <summary>
    ''' The URL is put in with String.Replace, not through the "##" tag mechanism.
    ''' </summary>
    Private Const IsirDetailUrlTemplate As String = "<a href=""@Subjekt.IsirDetailUrlValue"">detail v ISIR</a>"

    Public Property Body() As String
    ''' <summary>
    ''' Set by PrepareInternalTemplates and read by GetTableRows, so it is only valid after
    ''' BuildBody has started.
    ''' </summary>
    Private Property TableRowTemplate() As String
    ''' <summary>
    ''' Set at the start of BuildBody and read by both value resolvers.
    ''' </summary>
    Private Property PredplatitelNotif() As PredplatitelNotifikaci

    Public Sub BuildBody(bodyTemplate As String, predplatitel As PredplatitelNotifikaci)
        PredplatitelNotif = predplatitel

        PrepareInternalTemplates(bodyTemplate)

        ' This runs after PrepareInternalTemplates, so the row section has already been swapped
        ' for the single @Table.Rows tag.
        Dim parts As String() = Body.Split(New String() {TagSeparator}, StringSplitOptions.None)
        ' Body stays Nothing if anything below throws, and is reassigned only once the build
        ' succeeds.
        Body = Nothing
        Dim stringBuilder As New StringBuilder

        For Each vPart As String In parts
            If vPart.StartsWith(ControlChar) Then

                If vPart = TagTableRows Then
                    stringBuilder.Append(GetTableRows())
                Else
                    stringBuilder.Append(GetBodyVariableValue(vPart))
                End If

            Else
                stringBuilder.Append(vPart)
            End If
        Next

        Body = stringBuilder.ToString
    End Sub

    Private Function GetTableRows() As String
        Dim stringBuilder As New StringBuilder
        ' The row template is split once and reused for every subject. With no subjects the table
        ' part is an empty string.
        Dim parts As String() = TableRowTemplate.Split(New String() {TagSeparator}, StringSplitOptions.None)

        For Each subjekt As SledovanySubjekt In PredplatitelNotif.SledovaneSubjekty

            For Each vPart As String In parts
                If vPart.StartsWith(ControlChar) Then
                    ' Header or subscriber tags inside the row template are not resolved here.
                    ' They fall through to Case Else and come out as plain tag text, without their
                    ' "##" separators.
                    stringBuilder.Append(GetRowVariableValue(subjekt, vPart))

                Else
                    stringBuilder.Append(vPart)
                End If
            Next

        Next

        Return stringBuilder.ToString
    End Function

    Private Function GetRowVariableValue(subjekt As SledovanySubjekt, text As String) As String
        Dim result As String

        Select Case text
            Case TagSubjektNazev
                result = subjekt.NazevSubjektuUplny
            Case TagSubjektDatumNarozeni
                result = subjekt.DatumNarozeniStr
            Case TagSubjektIC
                result = subjekt.IcoSubjektu
            Case TagSubjektRC
                result = subjekt.RcSubjektu
            Case TagSubjektStav
                result = subjekt.StavKonkursuStr
            Case TagSubjektStavOd
                result = subjekt.StavOdStr
            Case TagSubjektDatumOvereni
                result = subjekt.DatumOvereniStr
            Case TagSubjektStavPredchozi
                result = subjekt.StavKonkursuPredchoziStr
            Case TagSubjektStavPredchoziOd
                result = subjekt.StavOdPredchoziStr
            Case TagSubjektIsirDetailUrl
                ' Subjects without UrlDetailRizeni get an empty cell instead of a link.
                If Not String.IsNullOrEmpty(subjekt.UrlDetailRizeni) Then

                    result = IsirDetailUrlTemplate.Replace(TagSubjektIsirDetailUrlValue, subjekt.UrlDetailRizeni)
                Else
                    result = ""
                End If
            Case Else
                ' Unknown tags are returned unchanged, minus the "##" that the split removed.
                result = text

        End Select

        Return result
    End Function

    Private Function GetBodyVariableValue(text As String) As String
        Dim result As String

        Select Case text
            Case TagPredplatitelDatumOdeslaniEmailu
                result = PredplatitelNotif.DatumOdeslaniEmailuStr
            Case TagPredplatitelNazev
                result = PredplatitelNotif.Nazev
            Case TagPredplatitelTypReportu
                result = PredplatitelNotif.TypReportu.ToString()
            Case TagDateNow
                ' Uses the current thread culture's digits. Day, month and hour have no leading
                ' zero, and the hour is on a 24-hour clock.
                result = Date.Now.ToString("d.M.yyyy H:mm")

            Case TagColumnHeaderNazev
                result = ColumnHeaderSubjektNazev
            Case TagColumnHeaderDatumNarozeni
                result = ColumnHeaderSubjektDatumNarozeni
            Case TagColumnHeaderIC
                result = ColumnHeaderSubjektIC
            Case TagColumnHeaderRC
                result = ColumnHeaderSubjektRC
            Case TagColumnHeaderStav
                result = ColumnHeaderSubjektStav
            Case TagColumnHeaderStavOd
                result = ColumnHeaderSubjektStavOd
            Case TagColumnHeaderDatumOvereni
                result = ColumnHeaderSubjektDatumOvereni
            Case TagColumnHeaderStavPredchozi
                result = ColumnHeaderSubjektStavPredchozi
            Case TagColumnHeaderStavPredchoziOd
                result = ColumnHeaderSubjektStavPredchoziOd
            Case TagColumnHeaderIsirDetailUrl
                result = ColumnHeaderSubjektIsirDetailUrl

            Case Else
                result = text
        End Select

        Return result
    End Function

    Private Sub PrepareInternalTemplates(bodyTemplate As String)

        Dim indexOfRowBegin As Integer = bodyTemplate.IndexOf(TagTableRowBegin, StringComparison.Ordinal)
        Dim indexOfRowEnd As Integer = bodyTemplate.IndexOf(TagTableRowEnd, StringComparison.Ordinal) + TagTableRowEnd.Length

        TableRowTemplate = bodyTemplate.Substring(indexOfRowBegin, indexOfRowEnd - indexOfRowBegin)
        TableRowTemplate = TableRowTemplate.Replace(TagTableRowBegin, "")
        TableRowTemplate = TableRowTemplate.Replace(TagTableRowEnd, "")

        Body = bodyTemplate.Remove(indexOfRowBegin, indexOfRowEnd - indexOfRowBegin)
        Body = Body.Insert(indexOfRowBegin, TagSeparator & TagTableRows & TagSeparator)

    End Sub

End Class
