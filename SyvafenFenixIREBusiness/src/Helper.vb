' Opens a topic in the Ire.chm help file in the application directory, adding ".htm" when it is
' missing.
Imports System.Windows.Forms

Public Class Helper

    Public Shared Sub ZobrazTema(ByVal Cntrl As Control, ByVal HtmZdroj As String)
        If Not HtmZdroj.EndsWith("htm") Then
            HtmZdroj += ".htm"
        End If
        Help.ShowHelp(Cntrl, My.Application.Info.DirectoryPath & "\Ire.chm", HelpNavigator.Topic, HtmZdroj)
    End Sub

End Class
