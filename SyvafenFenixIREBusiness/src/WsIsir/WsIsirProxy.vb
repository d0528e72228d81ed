Imports System
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace WsIsir

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0")> _
    Public Delegate Sub getIsirPub001CompletedEventHandler(ByVal sender As Object, ByVal e As getIsirPub001CompletedEventArgs)

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0")> _
    Public Delegate Sub getIsirPub0012CompletedEventHandler(ByVal sender As Object, ByVal e As getIsirPub0012CompletedEventArgs)

End Namespace
