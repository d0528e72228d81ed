' COM-visible storage contract: Save and Delete each take a user and return a CommandResult.
Imports System.Runtime.InteropServices

Namespace Security
    <ComVisible(True)> _
    <InterfaceType(ComInterfaceType.InterfaceIsDual)> _
    Public Interface IUserPersistor
        Function Save(ByVal data As IUser) As CommandResult
        Function Delete(ByVal data As IUser) As CommandResult
    End Interface
End Namespace
