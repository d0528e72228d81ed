' Defines the XML data contracts exchanged with a SOAP web service: a header base that carries
' credentials, a contact record, a PostaOdes_Item record with its filter input and output
' wrappers, and an ID-plus-string result pair. Each class keeps its values in private fields
' behind properties. Every setter stores the value and then calls the class's own
' RaisePropertyChanged, so any listener sees each assignment, including those XmlSerializer makes
' while reading a message. The XmlElement Order values fix the sequence in which elements are
' written and expected, and the XmlInclude attributes name the derived types that may appear where
' a base is declared. No class holds logic beyond storage and notification, so callers own all
' validation.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace AthenaSimpleConnector
    
    ''' <summary>
    ''' Header content base. The XmlInclude lets XmlSerializer accept and emit a SimpleSoapHeader
    ''' instance where this type is declared, writing an xsi:type attribute for it. Serializable
    ''' also allows runtime serialization of the whole object, credential strings included.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(SimpleSoapHeader)),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/AthenaSOAP/AthenaConnector")>  _
    Public Class SoapHeaderBase
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private userNameField As String
        
        Private passwordField As String
        
        Private authorizationField As String
        
        ''' <summary>
        ''' Reference-typed fields start as Nothing. XmlSerializer leaves a Nothing string element
        ''' out of the output rather than writing an empty element, so an unset UserName, Password
        ''' or Authorization is simply absent.
        ''' </summary>
        Private anyAttrField() As System.Xml.XmlAttribute
        
        ''' <summary>
        ''' Orders 0 to 2 put UserName, Password and Authorization in that exact sequence.
        ''' XmlSerializer refuses a type where only some element members carry an Order, so any new
        ''' element member here needs one too.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property UserName() As String
            Get
                Return Me.userNameField
            End Get
            Set
                ' The field is assigned before the event fires, so a handler that reads UserName
                ' inside its callback already sees the new value.
                Me.userNameField = value
                ' Fires on every assignment, even when the new value equals the old one, because
                ' no comparison is made first.
                Me.RaisePropertyChanged("UserName")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property Password() As String
            Get
                Return Me.passwordField
            End Get
            Set
                Me.passwordField = value
                Me.RaisePropertyChanged("Password")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property Authorization() As String
            Get
                Return Me.authorizationField
            End Get
            Set
                Me.authorizationField = value
                Me.RaisePropertyChanged("Authorization")
            End Set
        End Property
        
        ''' <summary>
        ''' Catches attributes on the header element that no member claims. On reading, each unknown
        ''' attribute lands in this array; on writing, each entry is emitted back as an attribute.
        ''' The value is Nothing when there are none.
        ''' </summary>
        <System.Xml.Serialization.XmlAnyAttributeAttribute()>  _
        Public Property AnyAttr() As System.Xml.XmlAttribute()
            Get
                Return Me.anyAttrField
            End Get
            Set
                Me.anyAttrField = value
                Me.RaisePropertyChanged("AnyAttr")
            End Set
        End Property
        
        ''' <summary>
        ''' Stays Nothing until a handler is attached. RaiseEvent checks for that itself, so setters
        ''' work with no listeners at all.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Protected so derived types can notify for their own properties. The name passed must
        ''' match the property name exactly, since listeners such as data binding compare it to
        ''' decide what to refresh. For example, passing "Username" instead of "UserName" would
        ''' leave a bound field stale.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' One record of the PostaOdes_Col array in PostaOdes_Filter_Output. Its nine elements follow
    ''' Order 0 to 8, and Contact nests a complete Contact_Item element with all of its own members.
    ''' Stepping into these properties in the debugger skips their bodies because of
    ''' DebuggerStepThrough.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/AthenaSOAP/AthenaConnector")>  _
    Public Class PostaOdes_Item
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Integer is a value type, so an item whose ID was never set still serializes an ID
        ''' element with 0 rather than omitting it.
        ''' </summary>
        Private idField As Integer
        
        ''' <summary>
        ''' Stays Nothing unless assigned or read from a message. When it is Nothing, the Contact
        ''' element is not written, so readers of Contact must allow for Nothing.
        ''' </summary>
        Private contactField As Contact_Item
        
        Private key_PostaTypField As String
        
        Private displayName_PostaTypField As String
        
        Private iD_PostaOdesStavField As String
        
        ''' <summary>
        ''' Date is a value type with no companion Specified flag, so DatumOdes is always written.
        ''' An unset value goes out as DateTime.MinValue, 0001-01-01T00:00:00, and an absent element
        ''' on reading leaves that same value.
        ''' </summary>
        Private datumOdesField As Date
        
        ''' <summary>
        ''' Follows the same rule as DatumOdes. A caller that needs to tell an unset date from a
        ''' real one must compare it against Date.MinValue.
        ''' </summary>
        Private datumDorucField As Date
        
        Private displayName_CisloObalkyField As String
        
        Private stavDuvodField As String
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property ID() As Integer
            Get
                Return Me.idField
            End Get
            Set
                ' Setting ID raises PropertyChanged with "ID" whether or not the number changed.
                ' Assigning 5 twice produces two events.
                Me.idField = value
                Me.RaisePropertyChanged("ID")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property Contact() As Contact_Item
            Get
                Return Me.contactField
            End Get
            Set
                ' Replacing the Contact reference raises "Contact" here, but edits made later to
                ' the Contact_Item's own properties raise events only on that Contact_Item, not on
                ' this item.
                Me.contactField = value
                Me.RaisePropertyChanged("Contact")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property Key_PostaTyp() As String
            Get
                Return Me.key_PostaTypField
            End Get
            Set
                ' Key_PostaTyp and DisplayName_PostaTyp are stored independently. Setting one
                ' never updates the other, so callers keep the pair consistent themselves.
                Me.key_PostaTypField = value
                Me.RaisePropertyChanged("Key_PostaTyp")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
        Public Property DisplayName_PostaTyp() As String
            Get
                Return Me.displayName_PostaTypField
            End Get
            Set
                Me.displayName_PostaTypField = value
                Me.RaisePropertyChanged("DisplayName_PostaTyp")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
        Public Property ID_PostaOdesStav() As String
            Get
                Return Me.iD_PostaOdesStavField
            End Get
            Set
                ' Typed as String here, unlike the Integer ID, so the value is passed through as
                ' text with no numeric parsing.
                Me.iD_PostaOdesStavField = value
                Me.RaisePropertyChanged("ID_PostaOdesStav")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=5)>  _
        Public Property DatumOdes() As Date
            Get
                Return Me.datumOdesField
            End Get
            Set
                Me.datumOdesField = value
                Me.RaisePropertyChanged("DatumOdes")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=6)>  _
        Public Property DatumDoruc() As Date
            Get
                Return Me.datumDorucField
            End Get
            Set
                Me.datumDorucField = value
                Me.RaisePropertyChanged("DatumDoruc")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=7)>  _
        Public Property DisplayName_CisloObalky() As String
            Get
                Return Me.displayName_CisloObalkyField
            End Get
            Set
                ' The same element name also appears in AA_PostaOdes_New_Output. The two classes
                ' share no code, so a value on one is not copied to the other.
                Me.displayName_CisloObalkyField = value
                Me.RaisePropertyChanged("DisplayName_CisloObalky")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=8)>  _
        Public Property StavDuvod() As String
            Get
                Return Me.stavDuvodField
            End Get
            Set
                Me.stavDuvodField = value
                Me.RaisePropertyChanged("StavDuvod")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Adds no members and serves as the declared type of PostaOdes_Item.Contact, while all data
    ''' and notification come from UM_Contact_View. Because UM_Contact_View lists it in XmlInclude,
    ''' a Contact_Item assigned where UM_Contact_View is declared serializes with an xsi:type of
    ''' Contact_Item.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/AthenaSOAP/AthenaConnector")>  _
    Public Class Contact_Item
        Inherits UM_Contact_View
    End Class
    
    ''' <summary>
    ''' Contact record of 29 elements, Order 0 to 28. The composite strings such as DisplayName,
    ''' SortName, FullAddress, LineAddress and FullName are plain stored values. Nothing in this
    ''' class builds them from the name or address parts, so changing FirstName leaves FullName as
    ''' it was.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(Contact_Item)),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/AthenaSOAP/AthenaConnector")>  _
    Public Class UM_Contact_View
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' ID is an Integer that is always serialized, 0 when unset. IDExterni is a separate string
        ''' and is omitted when Nothing.
        ''' </summary>
        Private idField As Integer
        
        Private iDExterniField As String
        
        Private titleField As String
        
        Private firstNameField As String
        
        Private middleNameField As String
        
        Private lastNameField As String
        
        Private suffixField As String
        
        Private companyField As String
        
        Private addressStreetField As String
        
        Private addressNumberField As String
        
        Private addressCityField As String
        
        Private addressPostalCodeField As String
        
        Private addressCountryField As String
        
        Private emailField As String
        
        Private displayNameField As String
        
        Private sortNameField As String
        
        Private fullAddressField As String
        
        Private fullContactField As String
        
        Private lineContactInfoField As String
        
        Private lineContactField As String
        
        Private jobTitleField As String
        
        Private unitField As String
        
        ''' <summary>
        ''' A Boolean is always written and defaults to False. An element missing on reading
        ''' therefore cannot be told apart from an explicit false.
        ''' </summary>
        Private isCorporationField As Boolean
        
        Private phoneField As String
        
        Private faxField As String
        
        Private webPageField As String
        
        Private lineAddressField As String
        
        Private fullNameField As String
        
        Private iDDataBoxField As String
        
        ''' <summary>
        ''' Orders here must match the sequence the service expects, so a new member needs an Order
        ''' that places it at the right position among the existing ones.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property ID() As Integer
            Get
                Return Me.idField
            End Get
            Set
                ' As in every setter of this class, the field is updated first and the
                ' notification follows, with the exact property name as the argument.
                Me.idField = value
                Me.RaisePropertyChanged("ID")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property IDExterni() As String
            Get
                Return Me.iDExterniField
            End Get
            Set
                Me.iDExterniField = value
                Me.RaisePropertyChanged("IDExterni")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property Title() As String
            Get
                Return Me.titleField
            End Get
            Set
                Me.titleField = value
                Me.RaisePropertyChanged("Title")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
        Public Property FirstName() As String
            Get
                Return Me.firstNameField
            End Get
            Set
                Me.firstNameField = value
                Me.RaisePropertyChanged("FirstName")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
        Public Property MiddleName() As String
            Get
                Return Me.middleNameField
            End Get
            Set
                Me.middleNameField = value
                Me.RaisePropertyChanged("MiddleName")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=5)>  _
        Public Property LastName() As String
            Get
                Return Me.lastNameField
            End Get
            Set
                Me.lastNameField = value
                Me.RaisePropertyChanged("LastName")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=6)>  _
        Public Property Suffix() As String
            Get
                Return Me.suffixField
            End Get
            Set
                Me.suffixField = value
                Me.RaisePropertyChanged("Suffix")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=7)>  _
        Public Property Company() As String
            Get
                Return Me.companyField
            End Get
            Set
                Me.companyField = value
                Me.RaisePropertyChanged("Company")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=8)>  _
        Public Property AddressStreet() As String
            Get
                Return Me.addressStreetField
            End Get
            Set
                Me.addressStreetField = value
                Me.RaisePropertyChanged("AddressStreet")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=9)>  _
        Public Property AddressNumber() As String
            Get
                Return Me.addressNumberField
            End Get
            Set
                Me.addressNumberField = value
                Me.RaisePropertyChanged("AddressNumber")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=10)>  _
        Public Property AddressCity() As String
            Get
                Return Me.addressCityField
            End Get
            Set
                Me.addressCityField = value
                Me.RaisePropertyChanged("AddressCity")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=11)>  _
        Public Property AddressPostalCode() As String
            Get
                Return Me.addressPostalCodeField
            End Get
            Set
                Me.addressPostalCodeField = value
                Me.RaisePropertyChanged("AddressPostalCode")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=12)>  _
        Public Property AddressCountry() As String
            Get
                Return Me.addressCountryField
            End Get
            Set
                Me.addressCountryField = value
                Me.RaisePropertyChanged("AddressCountry")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=13)>  _
        Public Property Email() As String
            Get
                Return Me.emailField
            End Get
            Set
                Me.emailField = value
                Me.RaisePropertyChanged("Email")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=14)>  _
        Public Property DisplayName() As String
            Get
                Return Me.displayNameField
            End Get
            Set
                Me.displayNameField = value
                Me.RaisePropertyChanged("DisplayName")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=15)>  _
        Public Property SortName() As String
            Get
                Return Me.sortNameField
            End Get
            Set
                Me.sortNameField = value
                Me.RaisePropertyChanged("SortName")
            End Set
        End Property
        
        ''' <summary>
        ''' Stored apart from AddressStreet, AddressNumber, AddressCity, AddressPostalCode and
        ''' AddressCountry. Setting those parts raises only their own events and leaves FullAddress
        ''' untouched.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=16)>  _
        Public Property FullAddress() As String
            Get
                Return Me.fullAddressField
            End Get
            Set
                Me.fullAddressField = value
                Me.RaisePropertyChanged("FullAddress")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=17)>  _
        Public Property FullContact() As String
            Get
                Return Me.fullContactField
            End Get
            Set
                Me.fullContactField = value
                Me.RaisePropertyChanged("FullContact")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=18)>  _
        Public Property LineContactInfo() As String
            Get
                Return Me.lineContactInfoField
            End Get
            Set
                Me.lineContactInfoField = value
                Me.RaisePropertyChanged("LineContactInfo")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=19)>  _
        Public Property LineContact() As String
            Get
                Return Me.lineContactField
            End Get
            Set
                Me.lineContactField = value
                Me.RaisePropertyChanged("LineContact")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=20)>  _
        Public Property JobTitle() As String
            Get
                Return Me.jobTitleField
            End Get
            Set
                Me.jobTitleField = value
                Me.RaisePropertyChanged("JobTitle")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=21)>  _
        Public Property Unit() As String
            Get
                Return Me.unitField
            End Get
            Set
                Me.unitField = value
                Me.RaisePropertyChanged("Unit")
            End Set
        End Property
        
        ''' <summary>
        ''' Order 22 places IsCorporation between Unit and Phone. Reordering these numbers changes
        ''' the element sequence on the wire, even though the property list reads the same.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=22)>  _
        Public Property IsCorporation() As Boolean
            Get
                Return Me.isCorporationField
            End Get
            Set
                Me.isCorporationField = value
                Me.RaisePropertyChanged("IsCorporation")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=23)>  _
        Public Property Phone() As String
            Get
                Return Me.phoneField
            End Get
            Set
                Me.phoneField = value
                Me.RaisePropertyChanged("Phone")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=24)>  _
        Public Property Fax() As String
            Get
                Return Me.faxField
            End Get
            Set
                Me.faxField = value
                Me.RaisePropertyChanged("Fax")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=25)>  _
        Public Property WebPage() As String
            Get
                Return Me.webPageField
            End Get
            Set
                Me.webPageField = value
                Me.RaisePropertyChanged("WebPage")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=26)>  _
        Public Property LineAddress() As String
            Get
                Return Me.lineAddressField
            End Get
            Set
                Me.lineAddressField = value
                Me.RaisePropertyChanged("LineAddress")
            End Set
        End Property
        
        ''' <summary>
        ''' Like FullAddress, FullName is held separately from FirstName, MiddleName, LastName,
        ''' Title and Suffix, with no code keeping them in step.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=27)>  _
        Public Property FullName() As String
            Get
                Return Me.fullNameField
            End Get
            Set
                Me.fullNameField = value
                Me.RaisePropertyChanged("FullName")
            End Set
        End Property
        
        ''' <summary>
        ''' Last element at Order 28. A member appended after it would take a higher Order, such as
        ''' 29.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=28)>  _
        Public Property IDDataBox() As String
            Get
                Return Me.iDDataBoxField
            End Get
            Set
                Me.iDDataBoxField = value
                Me.RaisePropertyChanged("IDDataBox")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Contact_Item inherits this method and the event, so notifications from a Contact_Item
        ''' carry these same UM_Contact_View property names.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Wraps the PostaOdes_Item records of a filter result in one object. Its only notification
    ''' comes when the whole array reference is replaced.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/AthenaSOAP/AthenaConnector")>  _
    Public Class PostaOdes_Filter_Output
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Replacing one slot of the array, or changing a property of an item in it, raises no
        ''' PostaOdes_Col notification here. Only the item-level PropertyChanged events fire.
        ''' </summary>
        Private postaOdes_ColField() As PostaOdes_Item
        
        ''' <summary>
        ''' Serialized as a PostaOdes_Col wrapper element holding one child per item, named after
        ''' the item type PostaOdes_Item. A Nothing array omits the wrapper, while a zero-length
        ''' array writes an empty wrapper. On reading, an absent wrapper leaves the property
        ''' Nothing, so callers should check for Nothing before iterating.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayAttribute(Order:=0)>  _
        Public Property PostaOdes_Col() As PostaOdes_Item()
            Get
                Return Me.postaOdes_ColField
            End Get
            Set
                Me.postaOdes_ColField = value
                Me.RaisePropertyChanged("PostaOdes_Col")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Criteria for a filter request, written in the order ID_PostaOdesStav, From_DatumPoriz,
    ''' To_DatumPoriz.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/AthenaSOAP/AthenaConnector")>  _
    Public Class PostaOdes_Filter_Input
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' A Nothing string is left out of the request, while both dates are always sent because
        ''' they are value types.
        ''' </summary>
        Private iD_PostaOdesStavField As String
        
        ''' <summary>
        ''' A filter built without setting the dates sends DateTime.MinValue, 0001-01-01T00:00:00,
        ''' for each. Setting only From_DatumPoriz therefore sends a To_DatumPoriz earlier than it,
        ''' so callers should set both bounds.
        ''' </summary>
        Private from_DatumPorizField As Date
        
        Private to_DatumPorizField As Date
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property ID_PostaOdesStav() As String
            Get
                Return Me.iD_PostaOdesStavField
            End Get
            Set
                Me.iD_PostaOdesStavField = value
                Me.RaisePropertyChanged("ID_PostaOdesStav")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property From_DatumPoriz() As Date
            Get
                Return Me.from_DatumPorizField
            End Get
            Set
                ' The new date is stored as given, with its Kind unchanged. How XmlSerializer
                ' writes the time zone then follows from that Kind, Local, Utc or Unspecified.
                Me.from_DatumPorizField = value
                Me.RaisePropertyChanged("From_DatumPoriz")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property To_DatumPoriz() As Date
            Get
                Return Me.to_DatumPorizField
            End Get
            Set
                Me.to_DatumPorizField = value
                Me.RaisePropertyChanged("To_DatumPoriz")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Holds an ID and a DisplayName_CisloObalky pair. The XmlInclude lets a
    ''' PostaOdes_New_Pisemnost_Output instance be written or read wherever this base type is
    ''' declared, marked with xsi:type.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(PostaOdes_New_Pisemnost_Output)),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/AthenaSOAP/AthenaConnector")>  _
    Public Class AA_PostaOdes_New_Output
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Always serialized as an Integer, so a result whose ID was never filled reads as 0 rather
        ''' than Nothing.
        ''' </summary>
        Private idField As Integer
        
        Private displayName_CisloObalkyField As String
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property ID() As Integer
            Get
                Return Me.idField
            End Get
            Set
                Me.idField = value
                Me.RaisePropertyChanged("ID")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property DisplayName_CisloObalky() As String
            Get
                Return Me.displayName_CisloObalkyField
            End Get
            Set
                Me.displayName_CisloObalkyField = value
                Me.RaisePropertyChanged("DisplayName_CisloObalky")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' PostaOdes_New_Pisemnost_Output inherits this method and the event, so both types report
        ''' the names "ID" and "DisplayName_CisloObalky".
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Adds no members. It carries the same ID and DisplayName_CisloObalky as its base under its
    ''' own XML type name, and it notifies through the base's event.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/AthenaSOAP/AthenaConnector")>  _
    Public Class PostaOdes_New_Pisemnost_Output
        Inherits AA_PostaOdes_New_Output
    End Class
End Namespace
