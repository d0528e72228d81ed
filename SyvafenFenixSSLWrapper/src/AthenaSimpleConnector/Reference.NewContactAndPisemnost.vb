' Defines the XML-serializable shapes exchanged under the AthenaConnector namespace: a contact
' record, a postal-dispatch request that embeds a contact, and input/output pairs for creating an
' internal item and for rejecting one. Each class keeps private fields behind public properties,
' and each setter stores the value and then calls the class's own RaisePropertyChanged, so bound
' listeners see every assignment. XmlElement Order values fix the element sequence the serializer
' writes and expects. Contact_New_Input reuses every member of UM_Contact_New_Input by
' inheritance. None of the classes validates, converts or defaults anything; callers fill
' properties and XmlSerializer turns them into XML.
Option Strict On
Option Explicit On


Namespace AthenaSimpleConnector
    
    ''' <summary>
    ''' Serializable allows runtime serialization, DebuggerStepThrough makes the debugger step over
    ''' these accessors, and XmlType places the type in the service namespace. XmlInclude registers
    ''' Contact_New_Input, so a member declared as this base type that holds a Contact_New_Input can
    ''' be written with an xsi:type marker and read back as the derived type. Without the include,
    ''' XmlSerializer rejects such an instance with an InvalidOperationException because the derived
    ''' type was not expected.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/AthenaSOAP/AthenaConnector"),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(Contact_New_Input))>  _
    Public Class UM_Contact_New_Input
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' The backing fields hold raw caller values with no trimming or checking. Every string
        ''' field starts as Nothing until its setter runs.
        ''' </summary>
        Private iDExterniField As String
        
        Private titleField As String
        
        Private firstNameField As String
        
        Private middleNameField As String
        
        Private lastNameField As String
        
        Private suffixField As String
        
        Private companyField As String
        
        Private addressStreetField As String
        
        Private addressNumberField As String
        
        Private addressOrientationNumberField As String
        
        Private addressCityField As String
        
        Private addressCityDistrictField As String
        
        Private addressPostalCodeField As String
        
        Private addressCountryField As String
        
        Private emailField As String
        
        Private fullNameField As String
        
        Private fullAddressField As String
        
        Private jobTitleField As String
        
        ''' <summary>
        ''' Boolean is a value type, so this field is always serialized. An untouched instance sends
        ''' False rather than omitting the element.
        ''' </summary>
        Private isCorporationField As Boolean
        
        Private unitField As String
        
        Private phoneField As String
        
        Private faxField As String
        
        Private webPageField As String
        
        Private iCOField As String
        
        Private dICField As String
        
        Private rcField As String
        
        Private opField As String
        
        ''' <summary>
        ''' Date is a value type and has no companion Specified flag, so an unset birthday is still
        ''' serialized, as DateTime.MinValue (0001-01-01T00:00:00). Callers therefore cannot signal
        ''' an absent birthday through this field.
        ''' </summary>
        Private birthDayField As Date
        
        Private addressLine2Field As String
        
        Private iDDataBoxField As String
        
        Private addressPostalNameField As String
        
        Private addressCityBoroughField As String
        
        Private birthPlaceField As String
        
        Private titleAddressField As String
        
        Private adresa_kodField As String
        
        ''' <summary>
        ''' Order values run from 0 to 34 without gaps and set the element sequence. Once any member
        ''' of a type uses Order, XmlSerializer requires every serialized member to use it, so a new
        ''' property needs its own Order value; the next free one is 35.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property IDExterni() As String
            Get
                Return Me.iDExterniField
            End Get
            Set
                ' The setter assigns before it notifies, so a handler that reads IDExterni during
                ' the event already sees the new value. The event fires even when the new value
                ' equals the old one.
                Me.iDExterniField = value
                Me.RaisePropertyChanged("IDExterni")
            End Set
        End Property
        
        ''' <summary>
        ''' No IsNullable is set, so a Nothing string is left out of the XML rather than sent as an
        ''' empty element. An empty string, by contrast, produces an empty element.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property Title() As String
            Get
                Return Me.titleField
            End Get
            Set
                Me.titleField = value
                Me.RaisePropertyChanged("Title")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property FirstName() As String
            Get
                Return Me.firstNameField
            End Get
            Set
                Me.firstNameField = value
                Me.RaisePropertyChanged("FirstName")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
        Public Property MiddleName() As String
            Get
                Return Me.middleNameField
            End Get
            Set
                Me.middleNameField = value
                Me.RaisePropertyChanged("MiddleName")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
        Public Property LastName() As String
            Get
                Return Me.lastNameField
            End Get
            Set
                Me.lastNameField = value
                Me.RaisePropertyChanged("LastName")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=5)>  _
        Public Property Suffix() As String
            Get
                Return Me.suffixField
            End Get
            Set
                Me.suffixField = value
                Me.RaisePropertyChanged("Suffix")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=6)>  _
        Public Property Company() As String
            Get
                Return Me.companyField
            End Get
            Set
                Me.companyField = value
                Me.RaisePropertyChanged("Company")
            End Set
        End Property
        
        ''' <summary>
        ''' The address is split across AddressStreet, AddressNumber, AddressOrientationNumber,
        ''' AddressCity, AddressCityDistrict, AddressCityBorough, AddressPostalCode,
        ''' AddressPostalName, AddressCountry and AddressLine2. Each part is independent, and none
        ''' of them is derived from another.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=7)>  _
        Public Property AddressStreet() As String
            Get
                Return Me.addressStreetField
            End Get
            Set
                Me.addressStreetField = value
                Me.RaisePropertyChanged("AddressStreet")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=8)>  _
        Public Property AddressNumber() As String
            Get
                Return Me.addressNumberField
            End Get
            Set
                Me.addressNumberField = value
                Me.RaisePropertyChanged("AddressNumber")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=9)>  _
        Public Property AddressOrientationNumber() As String
            Get
                Return Me.addressOrientationNumberField
            End Get
            Set
                Me.addressOrientationNumberField = value
                Me.RaisePropertyChanged("AddressOrientationNumber")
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
        Public Property AddressCityDistrict() As String
            Get
                Return Me.addressCityDistrictField
            End Get
            Set
                Me.addressCityDistrictField = value
                Me.RaisePropertyChanged("AddressCityDistrict")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=12)>  _
        Public Property AddressPostalCode() As String
            Get
                Return Me.addressPostalCodeField
            End Get
            Set
                Me.addressPostalCodeField = value
                Me.RaisePropertyChanged("AddressPostalCode")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=13)>  _
        Public Property AddressCountry() As String
            Get
                Return Me.addressCountryField
            End Get
            Set
                Me.addressCountryField = value
                Me.RaisePropertyChanged("AddressCountry")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=14)>  _
        Public Property Email() As String
            Get
                Return Me.emailField
            End Get
            Set
                Me.emailField = value
                Me.RaisePropertyChanged("Email")
            End Set
        End Property
        
        ''' <summary>
        ''' FullName is stored separately from FirstName, MiddleName and LastName. Setting those
        ''' parts never rebuilds it, so a caller who needs FullName must set it explicitly.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=15)>  _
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
        ''' FullAddress is also independent of the individual address properties above. Changing
        ''' AddressStreet or AddressCity leaves it as it was.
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
        Public Property JobTitle() As String
            Get
                Return Me.jobTitleField
            End Get
            Set
                Me.jobTitleField = value
                Me.RaisePropertyChanged("JobTitle")
            End Set
        End Property
        
        ''' <summary>
        ''' IsCorporation is a plain flag. It does not clear or require Company, ICO or the personal
        ''' name fields; the class leaves any consistency between them to the caller.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=18)>  _
        Public Property IsCorporation() As Boolean
            Get
                Return Me.isCorporationField
            End Get
            Set
                Me.isCorporationField = value
                Me.RaisePropertyChanged("IsCorporation")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=19)>  _
        Public Property Unit() As String
            Get
                Return Me.unitField
            End Get
            Set
                Me.unitField = value
                Me.RaisePropertyChanged("Unit")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=20)>  _
        Public Property Phone() As String
            Get
                Return Me.phoneField
            End Get
            Set
                Me.phoneField = value
                Me.RaisePropertyChanged("Phone")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=21)>  _
        Public Property Fax() As String
            Get
                Return Me.faxField
            End Get
            Set
                Me.faxField = value
                Me.RaisePropertyChanged("Fax")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=22)>  _
        Public Property WebPage() As String
            Get
                Return Me.webPageField
            End Get
            Set
                Me.webPageField = value
                Me.RaisePropertyChanged("WebPage")
            End Set
        End Property
        
        ''' <summary>
        ''' ICO and DIC are kept as strings, so any spacing, prefixes or leading zeros the caller
        ''' supplies pass through unchanged. No length or format check happens here.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=23)>  _
        Public Property ICO() As String
            Get
                Return Me.iCOField
            End Get
            Set
                Me.iCOField = value
                Me.RaisePropertyChanged("ICO")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=24)>  _
        Public Property DIC() As String
            Get
                Return Me.dICField
            End Get
            Set
                Me.dICField = value
                Me.RaisePropertyChanged("DIC")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=25)>  _
        Public Property RC() As String
            Get
                Return Me.rcField
            End Get
            Set
                Me.rcField = value
                Me.RaisePropertyChanged("RC")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=26)>  _
        Public Property OP() As String
            Get
                Return Me.opField
            End Get
            Set
                Me.opField = value
                Me.RaisePropertyChanged("OP")
            End Set
        End Property
        
        ''' <summary>
        ''' Reading BirthDay on a fresh instance returns DateTime.MinValue, not Nothing. A caller
        ''' that tests for a missing value has to compare against that minimum.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=27)>  _
        Public Property BirthDay() As Date
            Get
                Return Me.birthDayField
            End Get
            Set
                Me.birthDayField = value
                Me.RaisePropertyChanged("BirthDay")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=28)>  _
        Public Property AddressLine2() As String
            Get
                Return Me.addressLine2Field
            End Get
            Set
                Me.addressLine2Field = value
                Me.RaisePropertyChanged("AddressLine2")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=29)>  _
        Public Property IDDataBox() As String
            Get
                Return Me.iDDataBoxField
            End Get
            Set
                Me.iDDataBoxField = value
                Me.RaisePropertyChanged("IDDataBox")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=30)>  _
        Public Property AddressPostalName() As String
            Get
                Return Me.addressPostalNameField
            End Get
            Set
                Me.addressPostalNameField = value
                Me.RaisePropertyChanged("AddressPostalName")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=31)>  _
        Public Property AddressCityBorough() As String
            Get
                Return Me.addressCityBoroughField
            End Get
            Set
                Me.addressCityBoroughField = value
                Me.RaisePropertyChanged("AddressCityBorough")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=32)>  _
        Public Property BirthPlace() As String
            Get
                Return Me.birthPlaceField
            End Get
            Set
                Me.birthPlaceField = value
                Me.RaisePropertyChanged("BirthPlace")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=33)>  _
        Public Property TitleAddress() As String
            Get
                Return Me.titleAddressField
            End Get
            Set
                Me.titleAddressField = value
                Me.RaisePropertyChanged("TitleAddress")
            End Set
        End Property
        
        ''' <summary>
        ''' No ElementName is given, so the XML element takes the property name exactly, including
        ''' its lower-case spelling and underscore. Renaming this property would rename the element.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=34)>  _
        Public Property adresa_kod() As String
            Get
                Return Me.adresa_kodField
            End Get
            Set
                Me.adresa_kodField = value
                Me.RaisePropertyChanged("adresa_kod")
            End Set
        End Property
        
        ''' <summary>
        ''' Declaring the event makes VB create a hidden delegate field named PropertyChangedEvent,
        ''' which RaisePropertyChanged reads directly. Handlers attach with AddHandler or through
        ''' the INotifyPropertyChanged interface.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Protected access lets Contact_New_Input's inherited setters share this method. Each
        ''' setter passes its name as a string literal, so renaming a property without updating the
        ''' literal leaves listeners watching a name that no longer exists.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' The delegate is copied to a local before the test. If another thread removes the
            ' last handler between the check and the call, the local copy is still non-Nothing
            ' when it is invoked.
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            ' With no subscribers the delegate is Nothing and the call is skipped, so setters do
            ' nothing beyond the assignment when nothing is bound.
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    ''' <summary>
    ''' Contact_New_Input adds no members, so it serializes the same 35 elements, in the same order,
    ''' as UM_Contact_New_Input; only its XML type name differs.
    ''' PostaOdes_New_Pisemnost_Input.Contact is declared with this type.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/AthenaSOAP/AthenaConnector")>  _
    Public Class Contact_New_Input
        Inherits UM_Contact_New_Input
    End Class
    
    ''' <summary>
    ''' This request carries both an ID_Contact number and an embedded Contact object. The class
    ''' does not enforce that only one of them is filled; whatever the caller sets is sent.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/AthenaSOAP/AthenaConnector")>  _
    Public Class PostaOdes_New_Pisemnost_Input
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' The two Integer fields are value types, so ID_Pisemnost and ID_Contact are always
        ''' written, as 0 when they were never set.
        ''' </summary>
        Private iD_PisemnostField As Integer
        
        Private key_PostaTypField As String
        
        Private iD_ContactField As Integer
        
        ''' <summary>
        ''' The field holds a reference to the contact, not a copy. Later changes made through that
        ''' same Contact_New_Input instance appear in this request but raise no PropertyChanged on
        ''' this object.
        ''' </summary>
        Private contactField As Contact_New_Input
        
        Private poznamkaField As String
        
        Private kRukamField As String
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property ID_Pisemnost() As Integer
            Get
                Return Me.iD_PisemnostField
            End Get
            Set
                Me.iD_PisemnostField = value
                ' Only assigning a new value through this setter notifies listeners of this class;
                ' edits made elsewhere to related objects do not.
                Me.RaisePropertyChanged("ID_Pisemnost")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property Key_PostaTyp() As String
            Get
                Return Me.key_PostaTypField
            End Get
            Set
                Me.key_PostaTypField = value
                Me.RaisePropertyChanged("Key_PostaTyp")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property ID_Contact() As Integer
            Get
                Return Me.iD_ContactField
            End Get
            Set
                Me.iD_ContactField = value
                Me.RaisePropertyChanged("ID_Contact")
            End Set
        End Property
        
        ''' <summary>
        ''' The contact is written as a nested element whose children follow the contact's own Order
        ''' sequence from 0 to 34. A Nothing contact is omitted entirely.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
        Public Property Contact() As Contact_New_Input
            Get
                Return Me.contactField
            End Get
            Set
                Me.contactField = value
                Me.RaisePropertyChanged("Contact")
            End Set
        End Property
        
        ''' <summary>
        ''' Poznamka and KRukam are free strings with no length limit here. Like the other strings,
        ''' they are dropped from the XML when Nothing.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
        Public Property Poznamka() As String
            Get
                Return Me.poznamkaField
            End Get
            Set
                Me.poznamkaField = value
                Me.RaisePropertyChanged("Poznamka")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=5)>  _
        Public Property KRukam() As String
            Get
                Return Me.kRukamField
            End Get
            Set
                Me.kRukamField = value
                Me.RaisePropertyChanged("KRukam")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' This uses the same copy-then-test pattern as in UM_Contact_New_Input. Each of these
            ' classes inherits from Object, so each carries its own copy of the method rather than
            ' sharing one.
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    ''' <summary>
    ''' This class holds an Integer ID and the strings EC and CJ. When an instance is deserialized,
    ''' any element missing from the XML leaves its member at its default: 0 for ID and Nothing for
    ''' the strings.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/AthenaSOAP/AthenaConnector")>  _
    Public Class Pisemnost_New_Interni_Output
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Because ID defaults to 0, a reader cannot tell an omitted ID element from one that was
        ''' explicitly 0.
        ''' </summary>
        Private idField As Integer
        
        Private ecField As String
        
        Private cjField As String
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property ID() As Integer
            Get
                Return Me.idField
            End Get
            Set
                Me.idField = value
                ' The setter raises PropertyChanged during deserialization too, since
                ' XmlSerializer fills objects through these public setters.
                Me.RaisePropertyChanged("ID")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property EC() As String
            Get
                Return Me.ecField
            End Get
            Set
                Me.ecField = value
                Me.RaisePropertyChanged("EC")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property CJ() As String
            Get
                Return Me.cjField
            End Get
            Set
                Me.cjField = value
                Me.RaisePropertyChanged("CJ")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    ''' <summary>
    ''' This input pairs a Vec string with ID_PisemnostOdpoved. The Integer is always written, so
    ''' leaving it unset sends 0 rather than omitting the element.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/AthenaSOAP/AthenaConnector")>  _
    Public Class Pisemnost_New_Interni_Input
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private vecField As String
        
        Private iD_PisemnostOdpovedField As Integer
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property Vec() As String
            Get
                Return Me.vecField
            End Get
            Set
                Me.vecField = value
                ' Vec is sent exactly as supplied; the class applies no trimming or length check.
                Me.RaisePropertyChanged("Vec")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property ID_PisemnostOdpoved() As Integer
            Get
                Return Me.iD_PisemnostOdpovedField
            End Get
            Set
                Me.iD_PisemnostOdpovedField = value
                Me.RaisePropertyChanged("ID_PisemnostOdpoved")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    ''' <summary>
    ''' This class has no data members, so it serializes as an empty element and nothing inside it
    ''' ever calls RaisePropertyChanged. It still exposes PropertyChanged like the other types.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/AthenaSOAP/AthenaConnector")>  _
    Public Class Pisemnost_Edit_Odmitnout_Output
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' Only a derived type could reach this Protected method, because the class itself has
            ' no setters that call it.
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    ''' <summary>
    ''' This input pairs an Integer ID with the Duvod_PisemnostPredani string. ID is written even
    ''' when it is 0, while a Nothing string is left out of the XML.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/AthenaSOAP/AthenaConnector")>  _
    Public Class Pisemnost_Edit_Odmitnout_Input
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private idField As Integer
        
        Private duvod_PisemnostPredaniField As String
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property ID() As Integer
            Get
                Return Me.idField
            End Get
            Set
                Me.idField = value
                ' Notification follows the assignment here as in every other setter, so listeners
                ' read the updated ID.
                Me.RaisePropertyChanged("ID")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property Duvod_PisemnostPredani() As String
            Get
                Return Me.duvod_PisemnostPredaniField
            End Get
            Set
                Me.duvod_PisemnostPredaniField = value
                ' The string is stored by reference with no validation. Setting it to the same
                ' text again still raises PropertyChanged.
                Me.RaisePropertyChanged("Duvod_PisemnostPredani")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' The snapshot-and-check here guards the invocation in the same way as in the other
            ' classes. Setting ID or Duvod_PisemnostPredani with no handler attached only stores
            ' the value.
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
End Namespace
