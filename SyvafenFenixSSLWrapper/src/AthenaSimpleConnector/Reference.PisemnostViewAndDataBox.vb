' Declares XML message classes that XmlSerializer reads and writes for a remote service, placed in
' one shared XML namespace so their elements line up with the service's schema. Each class keeps
' its data in private fields behind public properties. Every setter stores the value and then
' raises PropertyChanged, so a bound view sees changes made both by code and by deserialization.
' The contact-search classes form an inheritance chain: an Input subclass extends the contact
' record with login values, and empty subclasses give the same shapes a second XML type name.
' XmlInclude attributes on the base types let the serializer recognise those subclasses wherever
' the base type is declared.
Option Strict On
Option Explicit On


Namespace AthenaSimpleConnector
    
    ''' <summary>
    ''' The attributes are the contract with the serializer. XmlType places the type in the service
    ''' namespace under its class name. Serializable permits runtime serialization.
    ''' DebuggerStepThrough makes the debugger step over these accessors. DesignerCategory keeps the
    ''' class in code view. Renaming the class changes its XML type name, so a rename breaks
    ''' compatibility with the other side.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/AthenaSOAP/AthenaConnector")>  _
    Public Class Pisemnost_View_Output
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Integer and Date fields are value types, so they are never absent. An unset one still
        ''' goes out with its default, for example 0 for an ID, and an element missing from incoming
        ''' XML leaves that default in place.
        ''' </summary>
        Private idField As Integer
        
        ''' <summary>
        ''' String fields start as Nothing, and XmlSerializer leaves out the element for a Nothing
        ''' string, so an unset string and a missing element both end up as Nothing.
        ''' </summary>
        Private ecField As String
        
        Private cjField As String
        
        Private vecField As String
        
        Private iD_SpisField As Integer
        
        Private iD_PisemnostStavField As String
        
        Private displayName_PisemnostStavField As String
        
        Private zpusobVyrizeniField As String
        
        ''' <summary>
        ''' Holds a nested object that is serialized as a child element. A Nothing reference means
        ''' the child element is omitted.
        ''' </summary>
        Private postaDorucField As PostaDoruc_Item
        
        ''' <summary>
        ''' An unassigned Date keeps the type's default value and is still serialized, so a receiver
        ''' cannot tell "not set" apart from that default.
        ''' </summary>
        Private terminField As Date
        
        Private iD_PisemnostZnakField As Integer
        
        Private celyZnak_PisemnostZnakField As String
        
        Private celyNazev_PisemnostZnakField As String
        
        Private datumPorizField As Date
        
        Private datumUzavreniField As Date
        
        Private key_BarCodeField As String
        
        Private iD_SlozkaForma_SlozkaField As String
        
        ''' <summary>
        ''' The array reference is stored as given. Changing its elements in place raises no
        ''' PropertyChanged, because only assigning a new array goes through the setter.
        ''' </summary>
        Private dokument_ColField() As Dokument_Item
        
        ''' <summary>
        ''' Order fixes the position of each element in the XML sequence, here 0 to 17 in
        ''' declaration order. XmlSerializer rejects a type in which some elements carry Order and
        ''' others do not, so any added property needs an Order too, and renumbering changes the
        ''' wire format.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property ID() As Integer
            Get
                Return Me.idField
            End Get
            Set
                ' The field is assigned before the event is raised, so a handler that reads the
                ' property back already gets the new value. The event fires on every assignment,
                ' even when the value is unchanged.
                Me.idField = value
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
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
        Public Property Vec() As String
            Get
                Return Me.vecField
            End Get
            Set
                Me.vecField = value
                Me.RaisePropertyChanged("Vec")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
        Public Property ID_Spis() As Integer
            Get
                Return Me.iD_SpisField
            End Get
            Set
                Me.iD_SpisField = value
                Me.RaisePropertyChanged("ID_Spis")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=5)>  _
        Public Property ID_PisemnostStav() As String
            Get
                Return Me.iD_PisemnostStavField
            End Get
            Set
                Me.iD_PisemnostStavField = value
                Me.RaisePropertyChanged("ID_PisemnostStav")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=6)>  _
        Public Property DisplayName_PisemnostStav() As String
            Get
                Return Me.displayName_PisemnostStavField
            End Get
            Set
                Me.displayName_PisemnostStavField = value
                Me.RaisePropertyChanged("DisplayName_PisemnostStav")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=7)>  _
        Public Property ZpusobVyrizeni() As String
            Get
                Return Me.zpusobVyrizeniField
            End Get
            Set
                Me.zpusobVyrizeniField = value
                Me.RaisePropertyChanged("ZpusobVyrizeni")
            End Set
        End Property
        
        ''' <summary>
        ''' Only the reference is replaced. Changes made inside the nested object do not raise this
        ''' class's PropertyChanged.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=8)>  _
        Public Property PostaDoruc() As PostaDoruc_Item
            Get
                Return Me.postaDorucField
            End Get
            Set
                Me.postaDorucField = value
                Me.RaisePropertyChanged("PostaDoruc")
            End Set
        End Property
        
        ''' <summary>
        ''' Element at position 9. Its value is written and read through the Date type's XML form,
        ''' so a time component survives the round trip.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=9)>  _
        Public Property Termin() As Date
            Get
                Return Me.terminField
            End Get
            Set
                Me.terminField = value
                Me.RaisePropertyChanged("Termin")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=10)>  _
        Public Property ID_PisemnostZnak() As Integer
            Get
                Return Me.iD_PisemnostZnakField
            End Get
            Set
                Me.iD_PisemnostZnakField = value
                Me.RaisePropertyChanged("ID_PisemnostZnak")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=11)>  _
        Public Property CelyZnak_PisemnostZnak() As String
            Get
                Return Me.celyZnak_PisemnostZnakField
            End Get
            Set
                Me.celyZnak_PisemnostZnakField = value
                Me.RaisePropertyChanged("CelyZnak_PisemnostZnak")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=12)>  _
        Public Property CelyNazev_PisemnostZnak() As String
            Get
                Return Me.celyNazev_PisemnostZnakField
            End Get
            Set
                Me.celyNazev_PisemnostZnakField = value
                Me.RaisePropertyChanged("CelyNazev_PisemnostZnak")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=13)>  _
        Public Property DatumPoriz() As Date
            Get
                Return Me.datumPorizField
            End Get
            Set
                Me.datumPorizField = value
                Me.RaisePropertyChanged("DatumPoriz")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=14)>  _
        Public Property DatumUzavreni() As Date
            Get
                Return Me.datumUzavreniField
            End Get
            Set
                Me.datumUzavreniField = value
                Me.RaisePropertyChanged("DatumUzavreni")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=15)>  _
        Public Property Key_BarCode() As String
            Get
                Return Me.key_BarCodeField
            End Get
            Set
                Me.key_BarCodeField = value
                Me.RaisePropertyChanged("Key_BarCode")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=16)>  _
        Public Property ID_SlozkaForma_Slozka() As String
            Get
                Return Me.iD_SlozkaForma_SlozkaField
            End Get
            Set
                Me.iD_SlozkaForma_SlozkaField = value
                Me.RaisePropertyChanged("ID_SlozkaForma_Slozka")
            End Set
        End Property
        
        ''' <summary>
        ''' XmlArray writes a wrapper element named after the property, with one child element for
        ''' each array item, at position 17, the last in the sequence.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayAttribute(Order:=17)>  _
        Public Property Dokument_Col() As Dokument_Item()
            Get
                Return Me.dokument_ColField
            End Get
            Set
                Me.dokument_ColField = value
                Me.RaisePropertyChanged("Dokument_Col")
            End Set
        End Property
        
        ''' <summary>
        ''' Shared by all the property setters. It is declared per class, so a subclass that calls
        ''' the inherited RaisePropertyChanged raises this same event.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' RaiseEvent in Visual Basic does nothing when no handler is attached, so setters can call
        ''' this before anyone subscribes, including during deserialization. Protected access lets
        ''' subclasses raise it under their own property names.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' The name passed in must match the property name exactly. Binding clients match on
            ' this string, so a typo silently breaks the update.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Carries only an Integer ID and a string EC, at positions 0 and 1. These are the same names,
    ''' types and order as the first two elements of Pisemnost_View_Output.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/AthenaSOAP/AthenaConnector")>  _
    Public Class Pisemnost_View_Input
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private idField As Integer
        
        Private ecField As String
        
        ''' <summary>
        ''' ID is an Integer, so it is always sent. If a caller forgets to set it, the value 0 goes
        ''' out rather than the element being left out.
        ''' </summary>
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
        Public Property EC() As String
            Get
                Return Me.ecField
            End Get
            Set
                Me.ecField = value
                Me.RaisePropertyChanged("EC")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Wraps a single Integer ID at position 0. When the ID element is missing from the XML it
    ''' reads as 0.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/AthenaSOAP/AthenaConnector")>  _
    Public Class Dokument_New_Pisemnost_Output
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private idField As Integer
        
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
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Five elements in fixed order: an Integer, followed by four strings that are omitted whenever
    ''' they are Nothing.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/AthenaSOAP/AthenaConnector")>  _
    Public Class Dokument_New_Pisemnost_Input
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private iD_PisemnostField As Integer
        
        Private displayNameField As String
        
        Private obsahField As String
        
        Private obsahBase64Field As String
        
        Private iD_DokumentTypField As String
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property ID_Pisemnost() As Integer
            Get
                Return Me.iD_PisemnostField
            End Get
            Set
                Me.iD_PisemnostField = value
                Me.RaisePropertyChanged("ID_Pisemnost")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property DisplayName() As String
            Get
                Return Me.displayNameField
            End Get
            Set
                Me.displayNameField = value
                Me.RaisePropertyChanged("DisplayName")
            End Set
        End Property
        
        ''' <summary>
        ''' Obsah and ObsahBase64 are two independent string properties. No code here converts
        ''' between them or checks that only one is filled.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property Obsah() As String
            Get
                Return Me.obsahField
            End Get
            Set
                Me.obsahField = value
                Me.RaisePropertyChanged("Obsah")
            End Set
        End Property
        
        ''' <summary>
        ''' Stored and sent exactly as given. This class does not check or decode the text.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
        Public Property ObsahBase64() As String
            Get
                Return Me.obsahBase64Field
            End Get
            Set
                Me.obsahBase64Field = value
                Me.RaisePropertyChanged("ObsahBase64")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
        Public Property ID_DokumentTyp() As String
            Get
                Return Me.iD_DokumentTypField
            End Get
            Set
                Me.iD_DokumentTypField = value
                Me.RaisePropertyChanged("ID_DokumentTyp")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' XmlInclude registers Contact_Find_DataBox_Output, so an instance of that subclass can be
    ''' serialized where this type is declared, and it is marked with its own type name in the XML.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/AthenaSOAP/AthenaConnector"),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(Contact_Find_DataBox_Output))>  _
    Public Class UM_Contact_Find_DataBox_Output
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' The array of contact records is kept as assigned. Each item may be a
        ''' UM_Contact_Find_DataBox or one of the subclasses registered on that type.
        ''' </summary>
        Private contact_DataBox_ColField() As UM_Contact_Find_DataBox
        
        ''' <summary>
        ''' Serialized as one wrapper element with a child for each record. Position 0 is the only
        ''' position in this class.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayAttribute(Order:=0)>  _
        Public Property Contact_DataBox_Col() As UM_Contact_Find_DataBox()
            Get
                Return Me.contact_DataBox_ColField
            End Get
            Set
                Me.contact_DataBox_ColField = value
                Me.RaisePropertyChanged("Contact_DataBox_Col")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Base contact record with 22 elements at positions 0 to 21. XmlInclude registers both
    ''' descendant Input types, so the serializer accepts them wherever this base type appears,
    ''' including inside the Output array.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/AthenaSOAP/AthenaConnector"),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(UM_Contact_Find_DataBox_Input)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(Contact_Find_DataBox_Input))>  _
    Public Class UM_Contact_Find_DataBox
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Every contact field is a String except biDateField. Those strings drop out of the XML
        ''' when Nothing, while the birth date is always written.
        ''' </summary>
        Private dbStateField As String
        
        Private dbIDField As String
        
        Private dbTypeField As String
        
        Private firmNameField As String
        
        Private icField As String
        
        Private pnFirstNameField As String
        
        Private pnLastNameField As String
        
        Private pnMiddleNameField As String
        
        Private pnLastNameAtBirthField As String
        
        ''' <summary>
        ''' The only value-type member of the record. An unset birth date still serializes, carrying
        ''' the Date default.
        ''' </summary>
        Private biDateField As Date
        
        Private biCityField As String
        
        Private biCountyField As String
        
        Private biStateField As String
        
        Private nationalityField As String
        
        Private emailField As String
        
        Private telNumberField As String
        
        Private adStreetField As String
        
        Private adNumberInStreetField As String
        
        Private adCityField As String
        
        Private adNumberInMunicipalityField As String
        
        Private adZipCodeField As String
        
        Private adStateField As String
        
        ''' <summary>
        ''' Lowercase property names are used as the XML element names. Changing their case changes
        ''' the element names and breaks matching with the service.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property dbState() As String
            Get
                Return Me.dbStateField
            End Get
            Set
                Me.dbStateField = value
                Me.RaisePropertyChanged("dbState")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property dbID() As String
            Get
                Return Me.dbIDField
            End Get
            Set
                Me.dbIDField = value
                Me.RaisePropertyChanged("dbID")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property dbType() As String
            Get
                Return Me.dbTypeField
            End Get
            Set
                Me.dbTypeField = value
                Me.RaisePropertyChanged("dbType")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
        Public Property firmName() As String
            Get
                Return Me.firmNameField
            End Get
            Set
                Me.firmNameField = value
                Me.RaisePropertyChanged("firmName")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
        Public Property ic() As String
            Get
                Return Me.icField
            End Get
            Set
                Me.icField = value
                Me.RaisePropertyChanged("ic")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=5)>  _
        Public Property pnFirstName() As String
            Get
                Return Me.pnFirstNameField
            End Get
            Set
                Me.pnFirstNameField = value
                Me.RaisePropertyChanged("pnFirstName")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=6)>  _
        Public Property pnLastName() As String
            Get
                Return Me.pnLastNameField
            End Get
            Set
                Me.pnLastNameField = value
                Me.RaisePropertyChanged("pnLastName")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=7)>  _
        Public Property pnMiddleName() As String
            Get
                Return Me.pnMiddleNameField
            End Get
            Set
                Me.pnMiddleNameField = value
                Me.RaisePropertyChanged("pnMiddleName")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=8)>  _
        Public Property pnLastNameAtBirth() As String
            Get
                Return Me.pnLastNameAtBirthField
            End Get
            Set
                Me.pnLastNameAtBirthField = value
                Me.RaisePropertyChanged("pnLastNameAtBirth")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=9)>  _
        Public Property biDate() As Date
            Get
                Return Me.biDateField
            End Get
            Set
                Me.biDateField = value
                Me.RaisePropertyChanged("biDate")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=10)>  _
        Public Property biCity() As String
            Get
                Return Me.biCityField
            End Get
            Set
                Me.biCityField = value
                Me.RaisePropertyChanged("biCity")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=11)>  _
        Public Property biCounty() As String
            Get
                Return Me.biCountyField
            End Get
            Set
                Me.biCountyField = value
                Me.RaisePropertyChanged("biCounty")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=12)>  _
        Public Property biState() As String
            Get
                Return Me.biStateField
            End Get
            Set
                Me.biStateField = value
                Me.RaisePropertyChanged("biState")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=13)>  _
        Public Property nationality() As String
            Get
                Return Me.nationalityField
            End Get
            Set
                Me.nationalityField = value
                Me.RaisePropertyChanged("nationality")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=14)>  _
        Public Property email() As String
            Get
                Return Me.emailField
            End Get
            Set
                Me.emailField = value
                Me.RaisePropertyChanged("email")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=15)>  _
        Public Property telNumber() As String
            Get
                Return Me.telNumberField
            End Get
            Set
                Me.telNumberField = value
                Me.RaisePropertyChanged("telNumber")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=16)>  _
        Public Property adStreet() As String
            Get
                Return Me.adStreetField
            End Get
            Set
                Me.adStreetField = value
                Me.RaisePropertyChanged("adStreet")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=17)>  _
        Public Property adNumberInStreet() As String
            Get
                Return Me.adNumberInStreetField
            End Get
            Set
                Me.adNumberInStreetField = value
                Me.RaisePropertyChanged("adNumberInStreet")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=18)>  _
        Public Property adCity() As String
            Get
                Return Me.adCityField
            End Get
            Set
                Me.adCityField = value
                Me.RaisePropertyChanged("adCity")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=19)>  _
        Public Property adNumberInMunicipality() As String
            Get
                Return Me.adNumberInMunicipalityField
            End Get
            Set
                Me.adNumberInMunicipalityField = value
                Me.RaisePropertyChanged("adNumberInMunicipality")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=20)>  _
        Public Property adZipCode() As String
            Get
                Return Me.adZipCodeField
            End Get
            Set
                Me.adZipCodeField = value
                Me.RaisePropertyChanged("adZipCode")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=21)>  _
        Public Property adState() As String
            Get
                Return Me.adStateField
            End Get
            Set
                Me.adStateField = value
                Me.RaisePropertyChanged("adState")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Extends the contact record with two login strings. The base class's 22 elements are written
    ''' first, then these two, because XmlSerializer orders members by class level, from base to
    ''' derived.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/AthenaSOAP/AthenaConnector"),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(Contact_Find_DataBox_Input))>  _
    Public Class UM_Contact_Find_DataBox_Input
        Inherits UM_Contact_Find_DataBox
        
        ''' <summary>
        ''' Kept as a plain string like the other fields, and serialized as an ordinary element
        ''' whenever it is not Nothing.
        ''' </summary>
        Private username_DataboxField As String
        
        Private password_DataBoxField As String
        
        ''' <summary>
        ''' Order starts again at 0 here because it only ranks elements declared in this class. The
        ''' base class's own Order values keep its elements in front.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property Username_Databox() As String
            Get
                Return Me.username_DataboxField
            End Get
            Set
                ' Calls the PropertyChanged machinery inherited from the base class, since this
                ' class declares no event of its own. Handlers attached to the base event
                ' therefore see changes to these properties too.
                Me.username_DataboxField = value
                Me.RaisePropertyChanged("Username_Databox")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property Password_DataBox() As String
            Get
                Return Me.password_DataBoxField
            End Get
            Set
                ' This value goes out in the same message as the contact fields, so it is present
                ' in any serialized copy of the object.
                Me.password_DataBoxField = value
                Me.RaisePropertyChanged("Password_DataBox")
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Adds no members. It exists only to give the same 24 elements a distinct XML type name, and
    ''' it is registered through XmlInclude on both ancestor classes so it can stand in for either
    ''' of them.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/AthenaSOAP/AthenaConnector")>  _
    Public Class Contact_Find_DataBox_Input
        Inherits UM_Contact_Find_DataBox_Input
        
    End Class
    
    ''' <summary>
    ''' Adds no members. It keeps the single contact-array element of its base under its own type
    ''' name, and it is registered on UM_Contact_Find_DataBox_Output so it can be serialized in that
    ''' type's place.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/AthenaSOAP/AthenaConnector")>  _
    Public Class Contact_Find_DataBox_Output
        Inherits UM_Contact_Find_DataBox_Output
        
    End Class
    
End Namespace
