' Holds three string identifiers for a party, each stored and returned unchanged through its own
' property. PartyType refers to one instance as its PartyIdentification, and none of the three
' values is checked against the others here.
Option Explicit On

Imports System.Xml.Serialization

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 Microsoft.VisualBasic.ComClass(PartyIdentificationType.ClassId, PartyIdentificationType.InterfaceId, PartyIdentificationType.EventsId)> Partial Public Class PartyIdentificationType

    ''' <summary>
    ''' These are the COM class, interface and events identifiers used by the ComClass attribute;
    ''' each must stay unique to this class.
    ''' </summary>
    Public Const ClassId As String = "B780852E-1489-44BB-A098-125E67D3A84F"
    Public Const InterfaceId As String = "E48338AA-B6D5-4B9A-9236-7F0BCE078092"
    Public Const EventsId As String = "05565838-E3D5-4E7A-A043-460B9CE6886A"

    ''' <summary>
    ''' Fields left as Nothing are omitted when XmlSerializer writes the object, so an unset
    ''' identifier produces no element rather than an empty one.
    ''' </summary>
    Private userIDField As String

    Private catalogFirmIdentificationField As String

    Private idField As String

    '''<remarks/>
    Public Property UserID() As String
        Get
            Return Me.userIDField
        End Get
        Set(ByVal value As String)
            Me.userIDField = value
        End Set
    End Property

    '''<remarks/>
    Public Property CatalogFirmIdentification() As String
        Get
            Return Me.catalogFirmIdentificationField
        End Get
        Set(ByVal value As String)
            Me.catalogFirmIdentificationField = value
        End Set
    End Property

    '''<remarks/>
    Public Property ID() As String
        Get
            Return Me.idField
        End Get
        Set(ByVal value As String)
            Me.idField = value
        End Set
    End Property
End Class
