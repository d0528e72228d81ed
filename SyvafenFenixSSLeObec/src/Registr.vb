''' <summary>
''' Reads and writes named string values under one fixed per-user registry key through two shared
''' methods.
''' </summary>
Public Class Registr


  Private Const conUserNode As String = "HKEY_CURRENT_USER\Software\VELTETRA\Fenix\Ezop\"
  Private Const conMachineNode As String = "HKEY_LOCAL_MACHINE\SOFTWARE\VELTETRA\Fenix\Ezop\"


  Public Shared Function CtiReg(ByVal ValueName As String, Optional ByVal DefValue As String = "") As String

    CtiReg = DefValue
    CtiReg = My.Computer.Registry.GetValue(conUserNode, ValueName, DefValue)
    ' GetValue gives Nothing when the key itself does not exist, so callers receive an empty
    ' string instead.
    If CtiReg Is Nothing Then
      CtiReg = ""
    End If
  End Function

  Public Shared Sub PisReg(ByVal ValueName As String, ByVal Value As String)
     
      My.Computer.Registry.SetValue(conUserNode, ValueName, Value)
     
  End Sub
End Class
