Imports Microsoft.Win32

''' <summary>
''' Nastavení v registru aktuálního uživatele: větev aplikace (Software\VELTETRA\Fenix\&lt;aplikace&gt;),
''' společná větev (Software\VELTETRA\Fenix\!Spol) a politiky správce.
''' </summary>
Public NotInheritable Class Registr
    ''' <summary>
    ''' Application and common settings live under HKEY_CURRENT_USER; only CtiPolicyReg also reads
    ''' HKEY_LOCAL_MACHINE.
    ''' </summary>
    Private Const conUserNode As String = "Software\VELTETRA\Fenix\"
    Private Const conSpolNode As String = conUserNode & "!Spol\"
    Private Const conPolicyNode As String = "Software\Policies\VELTETRA\Fenix"

    Private Shared Function Uzel(ByVal zaklad As String, ByVal sekce As String) As String
        ' An empty section means the base key itself, with its trailing backslash removed.
        ' CtiSpolReg("X") reads "Software\VELTETRA\Fenix\!Spol", and with section "Tisk" it reads
        ' "Software\VELTETRA\Fenix\!Spol\Tisk".
        If String.IsNullOrEmpty(sekce) Then Return zaklad.TrimEnd("\"c)
        Return zaklad & sekce
    End Function

    ''' <summary>
    ''' Název hodnoty bez ohledu na velikost písmen, jako v registru Windows (i nad registrem Mona).
    ''' </summary>
    Private Shared Function Nazev(ByVal k As RegistryKey, ByVal klic As String) As String
        ' When no existing value matches, klic itself is returned, so a new value takes the
        ' caller's spelling. Writing "SERVER" over an existing "Server" keeps the old name.
        Return If(k.GetValueNames().FirstOrDefault(Function(n) String.Equals(n, klic, StringComparison.OrdinalIgnoreCase)), klic)
    End Function

    Private Shared Function Cti(ByVal uzel As String, ByVal klic As String, ByVal defValue As String) As String
        ' Opened read-only; a missing key returns the default without being created.
        Using k As RegistryKey = Registry.CurrentUser.OpenSubKey(uzel)
            If k Is Nothing Then Return defValue
            Dim v As Object = k.GetValue(Nazev(k, klic))
            If v Is Nothing Then Return defValue
            ' Values that are not strings are returned as their ToString text, e.g. a DWORD 1 as
            ' "1".
            Return v.ToString()
        End Using
    End Function

    Private Shared Sub Pis(ByVal uzel As String, ByVal klic As String, ByVal hodnota As String, ByVal typ As RegistryValueKind)
        ' CreateSubKey opens the path for writing and creates any missing part of it.
        Using k As RegistryKey = Registry.CurrentUser.CreateSubKey(uzel)
            k.SetValue(Nazev(k, klic), hodnota, typ)
        End Using
    End Sub

    Public Shared Function CtiReg(ByVal appName As String, ByVal klic As String, Optional ByVal defValue As String = "", Optional ByVal sekce As String = "") As String
        Return Cti(Uzel(conUserNode & appName & "\", sekce), klic, defValue)
    End Function

    Public Shared Sub PisReg(ByVal appName As String, ByVal klic As String, ByVal hodnota As String,
                             Optional ByVal typ As RegistryValueKind = RegistryValueKind.String, Optional ByVal sekce As String = "")
        Pis(Uzel(conUserNode & appName & "\", sekce), klic, hodnota, typ)
    End Sub

    Public Shared Function CtiSpolReg(ByVal klic As String, Optional ByVal defValue As String = "", Optional ByVal sekce As String = "") As String
        Return Cti(Uzel(conSpolNode, sekce), klic, defValue)
    End Function

    Public Shared Sub PisSpolReg(ByVal klic As String, ByVal hodnota As String,
                                 Optional ByVal typ As RegistryValueKind = RegistryValueKind.String, Optional ByVal sekce As String = "")
        Pis(Uzel(conSpolNode, sekce), klic, hodnota, typ)
    End Sub

    ''' <summary>
    ''' Hodnota politiky (počítač má přednost před uživatelem); "" když politika není nastavena.
    ''' </summary>
    Public Shared Function CtiPolicyReg(ByVal klic As String) As String
        ' LocalMachine is checked first, so a machine policy wins over a user policy with the same
        ' name.
        For Each koren As RegistryKey In {Registry.LocalMachine, Registry.CurrentUser}
            Try
                Using k As RegistryKey = koren.OpenSubKey(conPolicyNode)
                    ' Errors such as denied access are swallowed, and the next hive is tried.
                    If k IsNot Nothing AndAlso k.GetValue(Nazev(k, klic)) IsNot Nothing Then Return k.GetValue(Nazev(k, klic)).ToString()
                End Using
            Catch ex As Exception
            End Try
        Next
        ' "" also means that neither hive could be read.
        Return ""
    End Function
End Class
