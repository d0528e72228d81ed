Option Strict Off
Option Explicit On

Imports System.Xml.Serialization
Imports System.ComponentModel

''' <summary>
''' Všeobecné referenční číslo, vč. služební+originální KS, BussinesRegister.CodeForInternalVS
''' </summary>
<Serializable(), _
System.Xml.Serialization.XmlType(Namespace:="urn:iso:std:iso:20022:tech:xsd:pain.001.001.03"), _
System.Diagnostics.DebuggerStepThroughAttribute(), _
System.ComponentModel.DesignerCategoryAttribute("code"), _
System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.33440"), _
Global.Microsoft.VisualBasic.ComClass(PaymentIdentification1.ClassId, PaymentIdentification1.InterfaceId, PaymentIdentification1.EventsId)> _
Partial Public Class PaymentIdentification1
    
    Inherits Object
    
    ''' <summary>
    ''' XmlSerializer writes elements in declaration order, so InstrId comes before EndToEndId.
    ''' Moving the fields or properties changes the XML order. InstrId set to Nothing is left out.
    ''' </summary>
    Private instrIdField As String
    
    ''' <summary>
    ''' This class checks nothing. Emptiness, length and uniqueness rules for EndToEndId must be met
    ''' by the caller before serialising.
    ''' </summary>
    Private endToEndIdField As String
    
    '''<summary>
    '''poznámky допълнително условие ограничаващо числото[14..31] в единично число [1]
 ''' Не използва се. За референция по трансакция се използва EndToEndId
    '''</summary>
    Public Property InstrId() As String
        Get
            Return Me.instrIdField
        End Get
        Set
            Me.instrIdField = value
        End Set
    End Property
    
    '''<summary>
    '''poznámky допълнително условие ограничаващо числото[14..31] в единично число [1]
 ''' Номер на трансакция, през всички участъци от веригата. Предоставя се от initiating party и трябва да е уникален за надредения Payment Information. Не
 ''' може да е празен или без стойност.
    '''</summary>
    Public Property EndToEndId() As String
        Get
            Return Me.endToEndIdField
        End Get
        Set
            Me.endToEndIdField = value
        End Set
    End Property
    
#Region "COM GUIDs"
    ' These  GUIDs provide the COM identity for this class 
    ' and its COM interfaces. If you change them, existing 
    ' clients will no longer be able to access the class.
    Public Const ClassId As String = "2C8556D9-4602-45A9-9596-A168F128DDD9"
    Public Const InterfaceId As String = "04374B82-BC6A-4B4D-ADCC-F23513B2C212"
    Public Const EventsId As String = "C6A5C93F-17C0-4F09-9BC8-C9BDB1B30E7B"
#End Region
    
End Class
