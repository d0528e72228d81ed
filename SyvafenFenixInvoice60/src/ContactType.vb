' Holds a party's contact details as three strings (name, telephone and e-mail), each stored and
' returned exactly as assigned, with no format check; a Nothing value is simply kept. The class is
' serializable and exposed to COM through the three identifier constants, so COM clients can fill
' it and XmlSerializer can write it out.
Option Explicit On

Imports System.Xml.Serialization

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 Microsoft.VisualBasic.ComClass(ContactType.ClassId, ContactType.InterfaceId, ContactType.EventsId)> Partial Public Class ContactType
    ''' <summary>
    ''' ComClass reads these three constants as the COM class, interface and events identifiers, so
    ''' changing any of them changes the COM identity clients bind to.
    ''' </summary>
    Public Const ClassId As String = "EBC68797-9A99-4216-A357-4F45902A6BC0"
    Public Const InterfaceId As String = "A82F9C83-6B74-43E3-BA3D-464A96C33570"
    Public Const EventsId As String = "1E6B0ACD-75FE-4297-8A5B-F04FB6E9033E"

    Private nameField As String

    Private telephoneField As String

    Private electronicMailField As String

    '''<remarks/>
    Public Property Name() As String
        Get
            Return Me.nameField
        End Get
        Set(ByVal value As String)
            Me.nameField = value
        End Set
    End Property

    '''<remarks/>
    Public Property Telephone() As String
        Get
            Return Me.telephoneField
        End Get
        Set(ByVal value As String)
            Me.telephoneField = value
        End Set
    End Property

    '''<remarks/>
    Public Property ElectronicMail() As String
        Get
            Return Me.electronicMailField
        End Get
        Set(ByVal value As String)
            Me.electronicMailField = value
        End Set
    End Property
End Class
