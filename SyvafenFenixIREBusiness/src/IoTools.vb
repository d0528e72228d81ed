Imports System.IO

Public Class IoTools
    '''<summary>
    ''' Method for write row string to file TXT
    ''' </summary>
    ''' <param name="radekSouboru">A row string</param>
    ''' <param name="fullFileName">full path to the file to which he writes</param>
    ''' <remarks></remarks>
    Public Shared Sub ZapisRadekSouboru(ByVal radekSouboru As String, ByVal fullFileName As String)
        ' Writes UTF-16 little-endian text in append mode; each call opens and closes the file for
        ' one line.
        Dim enc As System.Text.Encoding = New System.Text.UnicodeEncoding
        Using tw As New StreamWriter(fullFileName, True, enc)
            tw.WriteLine(radekSouboru)
        End Using
    End Sub

    '''<summary>
    ''' Method to generate name of output file to EXCEL in MyDocuments
    ''' In the case of a repeat name to file, method firts delete file and when existing now as files of that names if it add to second place have at all times till want to create file without existing (not from enters infinity) at'_'
    ''' </summary>
    ''' <remarks>I return a variable of string (the name of the file to EXCEL)</remarks>
    Public Shared Function DejNazevSouboruProVystupDoExcelu(nazevVystupu As String, Optional ByVal nazevDetailu As String = "") As String
        Dim pomNazvSoub As String = String.Empty
        Dim nazevSouboru As String = String.Empty

        ' The timestamp is precise only to the minute, so repeated exports with the same name in
        ' the same minute resolve to the same file.
        pomNazvSoub = My.Computer.FileSystem.SpecialDirectories.MyDocuments + "\" + Now.ToString("yyyy-MM-dd_HH-mm") + nazevVystupu

        ' A whitespace-only detail is treated as absent.
        If String.IsNullOrEmpty(nazevDetailu) Or String.IsNullOrWhiteSpace(nazevDetailu) Then
            nazevSouboru = pomNazvSoub + ".csv"
        Else
            nazevSouboru = pomNazvSoub + "-" + nazevDetailu.Trim + ".csv"
        End If

        ' An existing file is deleted so it can be overwritten. Only when deletion throws (for
        ' example, the file is open elsewhere) is a suffix grown until the name is free: "Report"
        ' becomes "Report_x", then "Report_xx". The "_x" check covers the whole path, so if the
        ' path already contains "_x", only "x" is appended.
        If System.IO.File.Exists(nazevSouboru) Then
            'pokud existuje tak ho vymazeme
            Try
                IO.File.Delete(nazevSouboru)
            Catch ex As Exception
                While IO.File.Exists(nazevSouboru)
                    If InStr(pomNazvSoub, "_x") > 0 Then
                        pomNazvSoub &= "x"
                    Else
                        pomNazvSoub &= "_x"
                    End If
                    If String.IsNullOrEmpty(nazevDetailu) Or String.IsNullOrWhiteSpace(nazevDetailu) Then
                        nazevSouboru = pomNazvSoub + ".csv"
                    Else
                        nazevSouboru = pomNazvSoub + "-" + nazevDetailu.Trim + ".csv"
                    End If
                End While

            End Try

        End If

        Return nazevSouboru

    End Function

End Class
