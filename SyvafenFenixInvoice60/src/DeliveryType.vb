' Holds one optional PartyType as the Party element of a delivery, as a plain XML-serializable
' data class that is also exposed to COM through the GUID constants passed to its ComClass
' attribute.
Imports System.Xml.Serialization
Imports Syvafen.Fenix.UBL2._1
Imports Syvafen.Fenix.IndustryInvoice

'''<remarks/>
<System.SerializableAttribute(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42"), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code"), _
 ComClass(DeliveryType.ClassId, DeliveryType.InterfaceId, DeliveryType.EventsId)> _
Public Class DeliveryType

    '''<remarks/>
    Public Const ClassId As String = "4F0D64C0-9315-4A91-A0D7-972B283D3880"
    Public Const InterfaceId As String = "56F93D24-93F6-491B-81C1-46DF0F32B19E"
    Public Const EventsId As String = "B68DD6C4-8B9A-4713-9148-32D0647DD191"

    ''' <summary>
    ''' Stays Nothing until Party is set, and XmlSerializer then writes no Party element.
    ''' </summary>
    Private partyField As PartyType

    '''<remarks/>
    Public Property Party() As PartyType
        Get
            Return Me.partyField
        End Get
        Set(ByVal value As PartyType)
            Me.partyField = Value
        End Set
    End Property

End Class
