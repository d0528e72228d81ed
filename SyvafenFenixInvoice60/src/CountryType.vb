' Holds a country as an identification code and a name, both free strings kept as given; nothing
' ties the code to the name. PostalAddressType keeps one instance as its Country.
Option Explicit On

Imports System.Xml.Serialization

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 Microsoft.VisualBasic.ComClass(CountryType.ClassId, CountryType.InterfaceId, CountryType.EventsId)> Partial Public Class CountryType

    ''' <summary>
    ''' These are the COM class, interface and events identifiers consumed by the ComClass
    ''' attribute. Each class in this set carries its own distinct trio.
    ''' </summary>
    Public Const ClassId As String = "1564B91E-4C43-490E-B708-0C9B35F0CBAB"
    Public Const InterfaceId As String = "62C1C330-8390-4FBC-BFC4-11397E06F4BA"
    Public Const EventsId As String = "17634DB2-19D5-41ED-B088-340E828EE927"

    Private identificationCodeField As String

    Private nameField As String

    '''<remarks/>
    Public Property IdentificationCode() As String
        Get
            Return Me.identificationCodeField
        End Get
        Set(ByVal value As String)
            Me.identificationCodeField = value
        End Set
    End Property

    '''<remarks/>
    Public Property Name() As String
        Get
            Return Me.nameField
        End Get
        Set(ByVal value As String)
            Me.nameField = value
        End Set
    End Property
End Class
