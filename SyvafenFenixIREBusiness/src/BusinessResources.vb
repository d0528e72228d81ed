''' <summary>
''' Returns the two embedded HTML e-mail templates, changes-only and all-subjects, through shared
''' accessors.
''' </summary>
Public Class BusinessResources

    Public Shared Function GetResourceIreEmailHtmlSablonaJenZmeny() As String
        Return My.Resources.IRE_Email_Html_sablona_Jen_zmeny
    End Function

    Public Shared Function GetResourceIreEmailHtmlSablonaVsechny() As String
        Return My.Resources.IRE_Email_Html_sablona_Vsechny
    End Function
End Class
