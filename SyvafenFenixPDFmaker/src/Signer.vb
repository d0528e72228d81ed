Imports System.IO
Imports System.Security.Cryptography.X509Certificates
Imports Microsoft.VisualBasic

''' <summary>
''' ComClass exposes the public members to COM clients under the GUIDs below.
''' </summary>
<ComClass(Signer.ClassId, Signer.InterfaceId, Signer.EventsId)>
Public Class Signer
#Region "COM GUIDs"
    ' These GUIDs provide the COM identity for this class 
    ' and its COM interfaces. If you change them, existing 
    ' clients will no longer be able to access the class.
    Public Const ClassId As String = "A638190D-8545-47D6-B743-3FAF8668D0C0"
    Public Const InterfaceId As String = "a2a3052e-9038-4edc-b119-7b2977a02fbd"
    Public Const EventsId As String = "b6ff3692-de50-40c3-8ec8-65890d612689"
#End Region

    ' A creatable COM class must have a Public Sub New() 
    ' with no parameters, otherwise, the class will not be 
    ' registered in the COM registry and cannot be created 
    ' via CreateObject.
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Checks that the file exists and is not read-only before signing. With BezMsgboxu False a
    ''' problem shows a message box and returns False. With True it throws, so a caller without a UI
    ''' gets an exception instead of a dialog.
    ''' </summary>
    Public Function PodepsatPDF(InFile As String, Optional ByVal BezMsgboxu As Boolean = False) As Boolean
        If File.Exists(InFile) Then
            If (File.GetAttributes(InFile) And FileAttributes.ReadOnly) = FileAttributes.ReadOnly Then
                If Not BezMsgboxu Then
                    MsgBox("Požadovaný soubor je označen atribtem 'Pouze pro čtení'" & vbCrLf & "(soubor: " & InFile & ")", MsgBoxStyle.Exclamation, "Nelze podepsat soubor označený 'Pouze pro čtení'")
                Else
                    Throw New Exception("Požadovaný soubor je označen atribtem 'Pouze pro čtení' - nelze podepsat")
                End If
                Return False
            End If
        Else
            If Not BezMsgboxu Then
                MsgBox("Požadovaný soubor k podpisu neexistuje" & vbCrLf & "(soubor: " & InFile & ")", MsgBoxStyle.Exclamation, "Pozor")
            Else
                Throw New Exception("Požadovaný soubor k podpisu neexistuje: " & InFile)
            End If
            Return False
        End If

        ' The wait cursor is set before signing starts and is not reset in this method.
        Cursor.Current = Cursors.WaitCursor

        Dim BB As New BlackBoxEnvelope
        Return BB.PodepsatPDFbyBB(InFile, BezMsgboxu)
    End Function
End Class
