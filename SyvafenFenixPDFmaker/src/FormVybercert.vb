' Shows a dialog for choosing a signing certificate and the signature details. The dialog lists
' the certificates in the current user's personal store that are valid right now. It restores the
' last signer, location, reason and selected row from the registry. On OK it exposes the chosen
' name in JmenoCert and saves the entries back. Registr wraps reads and writes of values under
' fixed HKEY_CURRENT_USER keys. Load fills the grid before restoring the selection, because the
' restore looks rows up by index.
Imports System.Security.Cryptography.X509Certificates
Imports Microsoft.Win32

Public Class frmVyberCert
    ''' <summary>
    ''' Set only when OK is pressed with a row selected; otherwise it stays an empty string.
    ''' </summary>
    Friend JmenoCert As String = ""

    Private Sub NaplnitSeznamCertifikatu()
        ' Otevřit úložiště
        Dim Store As New X509Store(StoreName.My, StoreLocation.CurrentUser)
        ' OpenExistingOnly makes Open throw if the store is missing, and nothing in this form
        ' catches that.
        Store.Open(OpenFlags.OpenExistingOnly)

        ' Vyplnit kolekci
        Dim certifikatyCollection As New List(Of Certifikat)
        ' Načíst jednotlivé certifikáty pomocí enumerátoru
        Dim x509Enumerator As X509Certificate2Enumerator = Store.Certificates.GetEnumerator
        While x509Enumerator.MoveNext
            Dim Cert As X509Certificate2 = x509Enumerator.Current
            ' Both bounds are strict, so a certificate is listed only while the current time lies
            ' inside its validity window.
            If Cert.NotAfter > Now And Cert.NotBefore < Now Then
                ' The name is everything after the first "CN=", so a subject "CN=Novak, O=Firma"
                ' gives "Novak, O=Firma". If "CN=" is absent, InStr returns 0 and Mid starts at 3,
                ' dropping the first two characters.
                certifikatyCollection.Add(
                    New Certifikat(
                        Mid(Cert.SubjectName.Name, InStr(Cert.SubjectName.Name, "CN=") + 3),
                        Cert.Issuer,
                        Cert.NotBefore,
                        Cert.NotAfter
                    )
                )
            End If
            Cert = Nothing
        End While
        Store.Close()

        ' Rows follow store enumeration order, and the index saved on OK refers to a position in
        ' this order.
        dgvCertifikaty.DataSource = certifikatyCollection
    End Sub
    Private Sub NacistZapamatovane()
        Try
            txtPodpisMisto.Text = Registr.CtiReg602SDK("SignedPDF_Info_Location", "")
            txtPodpisAutor.Text = Registr.CtiReg602SDK("SignedPDF_Signer_Name", "")
            cboPodpisDuvod.Text = Registr.CtiReg602SDK("SignedPDF_Info_Reason_00", "")

            ' The saved text goes through Val, so "2" selects the third row. An index beyond the
            ' rows throws inside the Try and shows the message box, but the three text fields are
            ' already filled by then.
            Dim VybranyCertIx As Integer = Val(Registr.CtiReg602SDK("VybranyCertIndex", "0"))
            With dgvCertifikaty
                .FirstDisplayedScrollingRowIndex = .Rows(VybranyCertIx).Index
                .Refresh()
                ' Setting CurrentCell is what makes CurrentRow, read by btnOK_Click, point at the
                ' restored row.
                .CurrentCell = .Rows(VybranyCertIx).Cells(1)
                .Rows(VybranyCertIx).Selected = True
            End With
        Catch ex As Exception
            MsgBox("Nezdařilo se načtení uložených hodnot pro výběr certifikátu - pokračujte klepnutím na OK" & vbCrLf & vbCrLf & ex.Message, vbInformation, "Upozornění")
        End Try
    End Sub


    Private Sub frmVyberCert_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        NaplnitSeznamCertifikatu()
        NacistZapamatovane()
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        ' With no row current, nothing is saved and the dialog closes as cancelled.
        If dgvCertifikaty.CurrentRow Is Nothing Then
            DialogResult = Windows.Forms.DialogResult.Cancel
            Exit Sub
        End If
        JmenoCert = dgvCertifikaty.CurrentRow.Cells(0).Value

        Registr.PisReg602SDK("SignedPDF_Signer_Name", txtPodpisAutor.Text)
        Registr.PisReg602SDK("SignedPDF_Info_Location", txtPodpisMisto.Text)
        Registr.PisReg602SDK("SignedPDF_Info_Reason_00", cboPodpisDuvod.Text)
        ' The integer row index is converted to a string here and parsed back with Val when the
        ' form loads.
        Registr.PisReg602SDK("VybranyCertIndex", dgvCertifikaty.CurrentRow.Cells(0).RowIndex)
        DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnStorno_Click(sender As Object, e As EventArgs) Handles btnStorno.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub
End Class

Class Registr
    ''' <summary>
    ''' The Creator node is a subkey under the same path as conUserNodeFx.
    ''' </summary>
    Const conUserNodeFx As String = "HKEY_CURRENT_USER\Software\VELTETRA\Fenix\!Spol\PDFmaker\"
    Const conBaseNode As String = "HKEY_CURRENT_USER\Software\Software602\Print2PDF\PDF\"
    Const conSdkNode As String = "HKEY_CURRENT_USER\Software\Software602\Print2PDF\PDF\SDK\"
    Const conCreatorNode As String = "HKEY_CURRENT_USER\Software\VELTETRA\Fenix\!Spol\PDFmaker\Creator"
    Public Sub New()
    End Sub
    Friend Shared Function CtiRegCreator(ValueName As String, Optional ByVal DefValue As String = "") As String
        CtiRegCreator = DefValue

        ' GetValue returns Nothing when the key itself is missing and DefValue when only the value
        ' is missing. The next line handles the first case, so the assignment above is always
        ' overwritten.
        CtiRegCreator = My.Computer.Registry.GetValue(conCreatorNode, ValueName, DefValue)
        If CtiRegCreator Is Nothing Then CtiRegCreator = DefValue
    End Function
    Friend Shared Sub PisRegCreator(ValueName As String, Value As String, Optional ByVal TypHodnoty As RegistryValueKind = RegistryValueKind.String)
        ' SetValue creates the key path if it does not exist yet.
        My.Computer.Registry.SetValue(conCreatorNode, ValueName, Value, TypHodnoty)
    End Sub
    Friend Shared Function CtiReg602SDK(ValueName As String, Optional ByVal DefValue As String = "") As String
        CtiReg602SDK = DefValue

        CtiReg602SDK = My.Computer.Registry.GetValue(conSdkNode, ValueName, DefValue)
        If CtiReg602SDK Is Nothing Then CtiReg602SDK = DefValue
    End Function
    Friend Shared Sub PisReg602SDK(ValueName As String, Value As String, Optional ByVal TypHodnoty As RegistryValueKind = RegistryValueKind.String)
        My.Computer.Registry.SetValue(conSdkNode, ValueName, Value, TypHodnoty)
    End Sub
    Friend Shared Function CtiRegFx(ValueName As String, Optional ByVal DefValue As String = "") As String
        CtiRegFx = DefValue

        CtiRegFx = My.Computer.Registry.GetValue(conUserNodeFx, ValueName, DefValue)
        If CtiRegFx Is Nothing Then CtiRegFx = DefValue
    End Function
    Friend Shared Sub PisRegFx(ValueName As String, Value As String, Optional ByVal TypHodnoty As RegistryValueKind = RegistryValueKind.String)
        My.Computer.Registry.SetValue(conUserNodeFx, ValueName, Value, TypHodnoty)
    End Sub
    ''' <summary>
    ''' Only writes are provided for the base node.
    ''' </summary>
    Friend Shared Sub PisBaseReg(ValueName As String, Value As String, Optional ByVal TypHodnoty As RegistryValueKind = RegistryValueKind.String)
        My.Computer.Registry.SetValue(conBaseNode, ValueName, Value, TypHodnoty)
    End Sub
End Class
