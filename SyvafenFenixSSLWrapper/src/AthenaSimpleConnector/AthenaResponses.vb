Imports System.ServiceModel

' The response message contracts of the Athena connector (AthenaSimpleConnectorSoap), written again in
' the form of the request contracts beside them: one <operation>Result body member each.
Namespace AthenaSimpleConnector

''' <summary>
''' WCF looks for a wrapper element named AppInfoResponse in this namespace to read the reply body.
''' WrapperName and WrapperNamespace must match the reply exactly, or the result cannot be bound.
''' DebuggerStepThrough makes the debugger step over these members, and EditorBrowsable Advanced
''' keeps the type out of default IntelliSense lists.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced), _
 System.ServiceModel.MessageContractAttribute(WrapperName:="AppInfoResponse", WrapperNamespace:="http://tempuri.org/AthenaSOAP/AthenaConnector", IsWrapped:=True)> _
Public Class AppInfoResponse

    ''' <summary>
    ''' The single body member is read from a child element named after this field, in the same
    ''' namespace. Renaming the field changes the element name the reader expects.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/AthenaSOAP/AthenaConnector", Order:=0)> _
    Public AppInfoResult As AppInfo_Output

    ''' <summary>
    ''' WCF needs the parameterless constructor to create the object before it fills the field from
    ''' the reply.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Only stores the given reference, with no copy or check.
    ''' </summary>
    Public Sub New(ByVal AppInfoResult As AppInfo_Output)
        MyBase.New()
        Me.AppInfoResult = AppInfoResult
    End Sub
End Class

''' <summary>
''' The pattern is the same as AppInfoResponse, with wrapper Contact_Find_DataBoxResponse. Each
''' contract in this file has exactly one body member, so a reply carrying more children only binds
''' the one named here.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced), _
 System.ServiceModel.MessageContractAttribute(WrapperName:="Contact_Find_DataBoxResponse", WrapperNamespace:="http://tempuri.org/AthenaSOAP/AthenaConnector", IsWrapped:=True)> _
Public Class Contact_Find_DataBoxResponse

    ''' <summary>
    ''' Order 0 puts this member first inside the wrapper, and since it is the only member, the
    ''' order has no competitor.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/AthenaSOAP/AthenaConnector", Order:=0)> _
    Public Contact_Find_DataBoxResult As Contact_Find_DataBox_Output

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Lets a response be built around an existing output object.
    ''' </summary>
    Public Sub New(ByVal Contact_Find_DataBoxResult As Contact_Find_DataBox_Output)
        MyBase.New()
        Me.Contact_Find_DataBoxResult = Contact_Find_DataBoxResult
    End Sub
End Class

''' <summary>
''' The wrapper name pairs with the Dokument_New_Pisemnost operation.
''' CAthenaConnector.VlozSouborKPisemnosti reads the ID of the result carried here.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced), _
 System.ServiceModel.MessageContractAttribute(WrapperName:="Dokument_New_PisemnostResponse", WrapperNamespace:="http://tempuri.org/AthenaSOAP/AthenaConnector", IsWrapped:=True)> _
Public Class Dokument_New_PisemnostResponse

    ''' <summary>
    ''' If the reply lacks this element, the field stays Nothing and a caller reading .ID on it
    ''' fails.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/AthenaSOAP/AthenaConnector", Order:=0)> _
    Public Dokument_New_PisemnostResult As Dokument_New_Pisemnost_Output

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal Dokument_New_PisemnostResult As Dokument_New_Pisemnost_Output)
        MyBase.New()
        Me.Dokument_New_PisemnostResult = Dokument_New_PisemnostResult
    End Sub
End Class

''' <summary>
''' The Pisemnost_View reply wraps the document view that CAthenaConnector.DejDokument hands whole
''' to the Dokument constructor.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced), _
 System.ServiceModel.MessageContractAttribute(WrapperName:="Pisemnost_ViewResponse", WrapperNamespace:="http://tempuri.org/AthenaSOAP/AthenaConnector", IsWrapped:=True)> _
Public Class Pisemnost_ViewResponse

    ''' <summary>
    ''' The field name must equal the element name in the reply, Pisemnost_ViewResult.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/AthenaSOAP/AthenaConnector", Order:=0)> _
    Public Pisemnost_ViewResult As Pisemnost_View_Output

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal Pisemnost_ViewResult As Pisemnost_View_Output)
        MyBase.New()
        Me.Pisemnost_ViewResult = Pisemnost_ViewResult
    End Sub
End Class

''' <summary>
''' The wrapper for the Pisemnost_Edit_Zpracovat reply follows the same one-member shape.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced), _
 System.ServiceModel.MessageContractAttribute(WrapperName:="Pisemnost_Edit_ZpracovatResponse", WrapperNamespace:="http://tempuri.org/AthenaSOAP/AthenaConnector", IsWrapped:=True)> _
Public Class Pisemnost_Edit_ZpracovatResponse

    ''' <summary>
    ''' The namespace must be repeated on the member, because the wrapper namespace alone does not
    ''' set it for the child element.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/AthenaSOAP/AthenaConnector", Order:=0)> _
    Public Pisemnost_Edit_ZpracovatResult As Pisemnost_Edit_Zpracovat_Output

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal Pisemnost_Edit_ZpracovatResult As Pisemnost_Edit_Zpracovat_Output)
        MyBase.New()
        Me.Pisemnost_Edit_ZpracovatResult = Pisemnost_Edit_ZpracovatResult
    End Sub
End Class

''' <summary>
''' This wraps the Pisemnost_Filter_KeZpracovani reply. CAthenaConnector.DejSeznamDokumentu checks
''' its Pisemnost_Col for Nothing before iterating.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced), _
 System.ServiceModel.MessageContractAttribute(WrapperName:="Pisemnost_Filter_KeZpracovaniResponse", WrapperNamespace:="http://tempuri.org/AthenaSOAP/AthenaConnector", IsWrapped:=True)> _
Public Class Pisemnost_Filter_KeZpracovaniResponse

    ''' <summary>
    ''' The list result arrives inside this single member.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/AthenaSOAP/AthenaConnector", Order:=0)> _
    Public Pisemnost_Filter_KeZpracovaniResult As Pisemnost_Filter_KeZpracovani_Output

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal Pisemnost_Filter_KeZpracovaniResult As Pisemnost_Filter_KeZpracovani_Output)
        MyBase.New()
        Me.Pisemnost_Filter_KeZpracovaniResult = Pisemnost_Filter_KeZpracovaniResult
    End Sub
End Class

''' <summary>
''' This is the response contract for Pisemnost_Edit_Odmitnout, in the same shape as the others.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced), _
 System.ServiceModel.MessageContractAttribute(WrapperName:="Pisemnost_Edit_OdmitnoutResponse", WrapperNamespace:="http://tempuri.org/AthenaSOAP/AthenaConnector", IsWrapped:=True)> _
Public Class Pisemnost_Edit_OdmitnoutResponse

    <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/AthenaSOAP/AthenaConnector", Order:=0)> _
    Public Pisemnost_Edit_OdmitnoutResult As Pisemnost_Edit_Odmitnout_Output

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal Pisemnost_Edit_OdmitnoutResult As Pisemnost_Edit_Odmitnout_Output)
        MyBase.New()
        Me.Pisemnost_Edit_OdmitnoutResult = Pisemnost_Edit_OdmitnoutResult
    End Sub
End Class

''' <summary>
''' This wraps the Pisemnost_New_Interni reply, whose ID and CJ the connector stores as a new
''' document mapping.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced), _
 System.ServiceModel.MessageContractAttribute(WrapperName:="Pisemnost_New_InterniResponse", WrapperNamespace:="http://tempuri.org/AthenaSOAP/AthenaConnector", IsWrapped:=True)> _
Public Class Pisemnost_New_InterniResponse

    ''' <summary>
    ''' ZalozPisemnost and NajdiNeboZalozPisemnost both read this result.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/AthenaSOAP/AthenaConnector", Order:=0)> _
    Public Pisemnost_New_InterniResult As Pisemnost_New_Interni_Output

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal Pisemnost_New_InterniResult As Pisemnost_New_Interni_Output)
        MyBase.New()
        Me.Pisemnost_New_InterniResult = Pisemnost_New_InterniResult
    End Sub
End Class

''' <summary>
''' This is the response contract for PostaOdes_New_Pisemnost.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced), _
 System.ServiceModel.MessageContractAttribute(WrapperName:="PostaOdes_New_PisemnostResponse", WrapperNamespace:="http://tempuri.org/AthenaSOAP/AthenaConnector", IsWrapped:=True)> _
Public Class PostaOdes_New_PisemnostResponse

    <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/AthenaSOAP/AthenaConnector", Order:=0)> _
    Public PostaOdes_New_PisemnostResult As PostaOdes_New_Pisemnost_Output

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal PostaOdes_New_PisemnostResult As PostaOdes_New_Pisemnost_Output)
        MyBase.New()
        Me.PostaOdes_New_PisemnostResult = PostaOdes_New_PisemnostResult
    End Sub
End Class

''' <summary>
''' This is the response contract for PostaOdes_Filter, the last of the ten in this file.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced), _
 System.ServiceModel.MessageContractAttribute(WrapperName:="PostaOdes_FilterResponse", WrapperNamespace:="http://tempuri.org/AthenaSOAP/AthenaConnector", IsWrapped:=True)> _
Public Class PostaOdes_FilterResponse

    <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/AthenaSOAP/AthenaConnector", Order:=0)> _
    Public PostaOdes_FilterResult As PostaOdes_Filter_Output

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Like every second constructor here, this only assigns the field after calling the base
    ''' constructor.
    ''' </summary>
    Public Sub New(ByVal PostaOdes_FilterResult As PostaOdes_Filter_Output)
        MyBase.New()
        Me.PostaOdes_FilterResult = PostaOdes_FilterResult
    End Sub
End Class
End Namespace
