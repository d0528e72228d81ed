' Defines the XML-serializable message classes for a set of requests and responses: a record item,
' the delivery details nested inside it, a filter result that carries an array of records, the
' filter and edit inputs, an empty edit result, and a document item. Each property keeps its value
' in a private backing field. Each getter returns that field, and each setter stores the value and
' then raises PropertyChanged with the property's name as a literal string. XmlSerializer writes
' and reads these properties in the sequence set by their Order arguments, under the namespace
' given in each XmlType attribute. Data nests inward: the filter output holds Pisemnost_Item
' objects, each Pisemnost_Item can hold a PostaDoruc_Item, and each PostaDoruc_Item can hold a
' Contact_Item.
Option Strict On
Option Explicit On


Namespace AthenaSimpleConnector
    
    ''' <summary>
    ''' The XmlType namespace qualifies every element of this type, and the party at the other end
    ''' must use the same one. If it changes, XmlSerializer writes and expects elements under a
    ''' different namespace, and incoming elements under the old one are ignored instead of bound.
    ''' DebuggerStepThrough makes the debugger step over these simple accessors rather than into
    ''' them.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/AthenaSOAP/AthenaConnector")>  _
    Public Class Pisemnost_Item
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' An Integer backing field starts at 0 and stays 0 when a message omits the element, so 0
        ''' reads the same as an absent ID.
        ''' </summary>
        Private idField As Integer
        
        Private ecField As String
        
        Private cjField As String
        
        Private vecField As String
        
        Private iD_SpisField As Integer
        
        Private iD_PisemnostStavField As String
        
        Private displayName_PisemnostStavField As String
        
        Private zpusobVyrizeniField As String
        
        ''' <summary>
        ''' A nested object reference that stays Nothing until assigned. While it is Nothing,
        ''' XmlSerializer writes no PostaDoruc element for it.
        ''' </summary>
        Private postaDorucField As PostaDoruc_Item
        
        ''' <summary>
        ''' Date is a value type, so an unset Termin, DatumPoriz or DatumUzavreni holds
        ''' Date.MinValue rather than Nothing, and that value is what gets serialized. Readers
        ''' cannot tell an unsent date from that minimum by the value alone.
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
        ''' Order values in this class run from 0 through 16 and fix the element sequence. Once one
        ''' member carries Order, XmlSerializer requires it on every serialized member, so a new
        ''' property needs its own number, 17 here, or building the serializer throws.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property ID As Integer
            Get
                Return Me.idField
            End Get
            Set
                ' The field is assigned before the event fires, so a handler that reads ID back
                ' sees the new value. This also runs during deserialization, when XmlSerializer
                ' sets each element's property.
                Me.idField = value
                ' The event fires on every assignment, including one that leaves the value
                ' unchanged. The name is a literal, so renaming the property also requires
                ' changing this string, or listeners receive a name that matches no property.
                Me.RaisePropertyChanged("ID")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property EC As String
            Get
                Return Me.ecField
            End Get
            Set
                Me.ecField = value
                Me.RaisePropertyChanged("EC")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property CJ As String
            Get
                Return Me.cjField
            End Get
            Set
                Me.cjField = value
                Me.RaisePropertyChanged("CJ")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
        Public Property Vec As String
            Get
                Return Me.vecField
            End Get
            Set
                Me.vecField = value
                Me.RaisePropertyChanged("Vec")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
        Public Property ID_Spis As Integer
            Get
                Return Me.iD_SpisField
            End Get
            Set
                Me.iD_SpisField = value
                Me.RaisePropertyChanged("ID_Spis")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=5)>  _
        Public Property ID_PisemnostStav As String
            Get
                Return Me.iD_PisemnostStavField
            End Get
            Set
                Me.iD_PisemnostStavField = value
                Me.RaisePropertyChanged("ID_PisemnostStav")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=6)>  _
        Public Property DisplayName_PisemnostStav As String
            Get
                Return Me.displayName_PisemnostStavField
            End Get
            Set
                Me.displayName_PisemnostStavField = value
                Me.RaisePropertyChanged("DisplayName_PisemnostStav")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=7)>  _
        Public Property ZpusobVyrizeni As String
            Get
                Return Me.zpusobVyrizeniField
            End Get
            Set
                Me.zpusobVyrizeniField = value
                Me.RaisePropertyChanged("ZpusobVyrizeni")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=8)>  _
        Public Property PostaDoruc As PostaDoruc_Item
            Get
                Return Me.postaDorucField
            End Get
            Set
                ' Only the reference is stored, and only a change of this property is reported.
                ' Later edits inside the nested PostaDoruc_Item raise that object's own
                ' PropertyChanged, not this one.
                Me.postaDorucField = value
                Me.RaisePropertyChanged("PostaDoruc")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=9)>  _
        Public Property Termin As Date
            Get
                Return Me.terminField
            End Get
            Set
                Me.terminField = value
                ' Assigning Date.MinValue here is indistinguishable, for listeners and for the
                ' serialized output, from never having set Termin.
                Me.RaisePropertyChanged("Termin")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=10)>  _
        Public Property ID_PisemnostZnak As Integer
            Get
                Return Me.iD_PisemnostZnakField
            End Get
            Set
                Me.iD_PisemnostZnakField = value
                Me.RaisePropertyChanged("ID_PisemnostZnak")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=11)>  _
        Public Property CelyZnak_PisemnostZnak As String
            Get
                Return Me.celyZnak_PisemnostZnakField
            End Get
            Set
                Me.celyZnak_PisemnostZnakField = value
                Me.RaisePropertyChanged("CelyZnak_PisemnostZnak")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=12)>  _
        Public Property CelyNazev_PisemnostZnak As String
            Get
                Return Me.celyNazev_PisemnostZnakField
            End Get
            Set
                Me.celyNazev_PisemnostZnakField = value
                Me.RaisePropertyChanged("CelyNazev_PisemnostZnak")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=13)>  _
        Public Property DatumPoriz As Date
            Get
                Return Me.datumPorizField
            End Get
            Set
                Me.datumPorizField = value
                Me.RaisePropertyChanged("DatumPoriz")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=14)>  _
        Public Property DatumUzavreni As Date
            Get
                Return Me.datumUzavreniField
            End Get
            Set
                Me.datumUzavreniField = value
                ' Nothing checks that DatumUzavreni is later than DatumPoriz; each date is stored
                ' exactly as given.
                Me.RaisePropertyChanged("DatumUzavreni")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=15)>  _
        Public Property Key_BarCode As String
            Get
                Return Me.key_BarCodeField
            End Get
            Set
                Me.key_BarCodeField = value
                Me.RaisePropertyChanged("Key_BarCode")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=16)>  _
        Public Property ID_SlozkaForma_Slozka As String
            Get
                Return Me.iD_SlozkaForma_SlozkaField
            End Get
            Set
                Me.iD_SlozkaForma_SlozkaField = value
                Me.RaisePropertyChanged("ID_SlozkaForma_Slozka")
            End Set
        End Property
        
        ''' <summary>
        ''' The event has no custom accessor block, so VB supplies the backing delegate. Handlers
        ''' attach through AddHandler or WithEvents.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Protected, so a subclass can report changes to properties it adds. RaiseEvent does
        ''' nothing when no handler is attached, so setters behave the same whether or not anything
        ''' listens.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Uses the same namespace and attributes as Pisemnost_Item, so it serializes as the PostaDoruc
    ''' element inside that item.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/AthenaSOAP/AthenaConnector")>  _
    Public Class PostaDoruc_Item
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Third level of nesting below the filter output. It stays Nothing unless assigned, and no
        ''' Contact element is written while it is Nothing.
        ''' </summary>
        Private contactField As Contact_Item
        
        Private datumField As Date
        
        ''' <summary>
        ''' Rok_Datum is its own Integer and is never derived from Datum here. Setting one leaves
        ''' the other untouched, and both are serialized as given.
        ''' </summary>
        Private rok_DatumField As Integer
        
        ''' <summary>
        ''' Shares the CJ name with Pisemnost_Item but is a separate field on a separate object.
        ''' Assigning one does not change the other.
        ''' </summary>
        Private cjField As String
        
        Private key_PostaTypField As String
        
        Private displayName_PostaTypField As String
        
        Private podaciCisloField As String
        
        Private podaciPostaField As String
        
        ''' <summary>
        ''' PocetListu and PocetPriloh accept any Integer, negatives included, because their setters
        ''' only store and notify.
        ''' </summary>
        Private pocetListuField As Integer
        
        Private pocetPrilohField As Integer
        
        Private typPrilohyField As String
        
        ''' <summary>
        ''' Order in this class runs from 0 through 10. A new serialized property needs Order 11 to
        ''' keep the sequence complete.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property Contact As Contact_Item
            Get
                Return Me.contactField
            End Get
            Set
                Me.contactField = value
                Me.RaisePropertyChanged("Contact")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property Datum As Date
            Get
                Return Me.datumField
            End Get
            Set
                Me.datumField = value
                ' Setting Datum does not raise a change for Rok_Datum. A listener interested in
                ' both must watch both names.
                Me.RaisePropertyChanged("Datum")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property Rok_Datum As Integer
            Get
                Return Me.rok_DatumField
            End Get
            Set
                Me.rok_DatumField = value
                Me.RaisePropertyChanged("Rok_Datum")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
        Public Property CJ As String
            Get
                Return Me.cjField
            End Get
            Set
                Me.cjField = value
                Me.RaisePropertyChanged("CJ")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
        Public Property Key_PostaTyp As String
            Get
                Return Me.key_PostaTypField
            End Get
            Set
                Me.key_PostaTypField = value
                Me.RaisePropertyChanged("Key_PostaTyp")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=5)>  _
        Public Property DisplayName_PostaTyp As String
            Get
                Return Me.displayName_PostaTypField
            End Get
            Set
                Me.displayName_PostaTypField = value
                Me.RaisePropertyChanged("DisplayName_PostaTyp")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=6)>  _
        Public Property PodaciCislo As String
            Get
                Return Me.podaciCisloField
            End Get
            Set
                Me.podaciCisloField = value
                Me.RaisePropertyChanged("PodaciCislo")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=7)>  _
        Public Property PodaciPosta As String
            Get
                Return Me.podaciPostaField
            End Get
            Set
                Me.podaciPostaField = value
                Me.RaisePropertyChanged("PodaciPosta")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=8)>  _
        Public Property PocetListu As Integer
            Get
                Return Me.pocetListuField
            End Get
            Set
                Me.pocetListuField = value
                Me.RaisePropertyChanged("PocetListu")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=9)>  _
        Public Property PocetPriloh As Integer
            Get
                Return Me.pocetPrilohField
            End Get
            Set
                Me.pocetPrilohField = value
                Me.RaisePropertyChanged("PocetPriloh")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=10)>  _
        Public Property TypPrilohy As String
            Get
                Return Me.typPrilohyField
            End Get
            Set
                Me.typPrilohyField = value
                Me.RaisePropertyChanged("TypPrilohy")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Response wrapper whose only content is the list of record items, each one a full
    ''' Pisemnost_Item with its nested delivery details.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/AthenaSOAP/AthenaConnector")>  _
    Public Class Pisemnost_Filter_KeZpracovani_Output
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Nothing until assigned. While it is Nothing, XmlSerializer omits the Pisemnost_Col
        ''' element, whereas an empty array produces an empty wrapper element. Consumers must
        ''' therefore check for Nothing before iterating.
        ''' </summary>
        Private pisemnost_ColField() As Pisemnost_Item
        
        ''' <summary>
        ''' XmlArray writes a Pisemnost_Col wrapper element with one child per entry. Because no
        ''' XmlArrayItem attribute renames the entries, each child takes the type name
        ''' Pisemnost_Item.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayAttribute(Order:=0)>  _
        Public Property Pisemnost_Col As Pisemnost_Item()
            Get
                Return Me.pisemnost_ColField
            End Get
            Set
                ' Only replacing the whole array raises the event. Writing into an element of the
                ' existing array bypasses this setter, so listeners are not told.
                Me.pisemnost_ColField = value
                Me.RaisePropertyChanged("Pisemnost_Col")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' This input type has no data members, so it serializes as an empty element in its namespace.
    ''' It keeps the change-notification members so that it matches the other message types.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/AthenaSOAP/AthenaConnector")>  _
    Public Class Pisemnost_Filter_KeZpracovani_Input
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' An empty result type. A successful edit carries no data back, so callers can only tell that
    ''' a response arrived.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/AthenaSOAP/AthenaConnector")>  _
    Public Class Pisemnost_Edit_Zpracovat_Output
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/AthenaSOAP/AthenaConnector")>  _
    Public Class Pisemnost_Edit_Zpracovat_Input
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' ID defaults to 0 when not set, and nothing in this class rejects 0 before the object is
        ''' serialized.
        ''' </summary>
        Private idField As Integer
        
        Private cJ_SpisField As String
        
        Private sZ_SpisField As String
        
        ''' <summary>
        ''' The three members of this input are written in the order ID, CJ_Spis, SZ_Spis, set by
        ''' Order 0 through 2.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property ID As Integer
            Get
                Return Me.idField
            End Get
            Set
                Me.idField = value
                Me.RaisePropertyChanged("ID")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property CJ_Spis As String
            Get
                Return Me.cJ_SpisField
            End Get
            Set
                Me.cJ_SpisField = value
                ' CJ_Spis and SZ_Spis are independent strings, and a Nothing value for either is
                ' omitted from the serialized element.
                Me.RaisePropertyChanged("CJ_Spis")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property SZ_Spis As String
            Get
                Return Me.sZ_SpisField
            End Get
            Set
                Me.sZ_SpisField = value
                Me.RaisePropertyChanged("SZ_Spis")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' A document record that offers two string carriers for its content, Obsah and ObsahBase64,
    ''' alongside an integer ID and a type identifier.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/AthenaSOAP/AthenaConnector")>  _
    Public Class Dokument_Item
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private idField As Integer
        
        Private displayNameField As String
        
        ''' <summary>
        ''' Obsah and ObsahBase64 are separate fields. Nothing here converts between them or keeps
        ''' them in step.
        ''' </summary>
        Private obsahField As String
        
        Private iD_DokumentTypField As String
        
        ''' <summary>
        ''' Declared as String, so XmlSerializer writes the text as given rather than applying its
        ''' byte-array Base64 encoding. Content meant for this member must already be encoded, for
        ''' example with Convert.ToBase64String, and decoded by the reader with
        ''' Convert.FromBase64String.
        ''' </summary>
        Private obsahBase64Field As String
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property ID As Integer
            Get
                Return Me.idField
            End Get
            Set
                Me.idField = value
                Me.RaisePropertyChanged("ID")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property DisplayName As String
            Get
                Return Me.displayNameField
            End Get
            Set
                Me.displayNameField = value
                Me.RaisePropertyChanged("DisplayName")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property Obsah As String
            Get
                Return Me.obsahField
            End Get
            Set
                Me.obsahField = value
                Me.RaisePropertyChanged("Obsah")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
        Public Property ID_DokumentTyp As String
            Get
                Return Me.iD_DokumentTypField
            End Get
            Set
                Me.iD_DokumentTypField = value
                Me.RaisePropertyChanged("ID_DokumentTyp")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
        Public Property ObsahBase64 As String
            Get
                Return Me.obsahBase64Field
            End Get
            Set
                ' The setter does not check that the text is valid Base64. A malformed value is
                ' stored and serialized unchanged, and fails only when some reader tries to decode
                ' it.
                Me.obsahBase64Field = value
                Me.RaisePropertyChanged("ObsahBase64")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' PropertyChangedEventArgs carries only the name, not the value. A handler reads the new
        ''' content back through the property, which for large document text avoids copying it into
        ''' the event.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
End Namespace
