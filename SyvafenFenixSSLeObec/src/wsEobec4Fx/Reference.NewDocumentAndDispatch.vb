' Defines the XML message bodies that a SOAP client sends to and receives from the service, for
' three calls: a call whose response is VlozObjektDoSpisuResponse, ZalozVlastniDokument and
' ZalozVypraveni. The client fills a request object through its properties, and XmlSerializer
' writes the properties as child elements in the sequence their Order values fix. Response objects
' are filled the same way during deserialization. Every class keeps its data in private backing
' fields and raises PropertyChanged from each setter, so a bound UI sees every change. No class
' shares state with another, and no call order is required.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace wsEobec4Fx

    ''' <summary>
    ''' Response holding only a status and a message. AnonymousType means the class maps to an
    ''' unnamed schema type, so only its element names and the namespace in the attribute have to
    ''' match the wire XML. DebuggerStepThrough makes the debugger step over these simple accessors.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.vitasw.cz/NS/WS/SSL")>  _
    Public Class VlozObjektDoSpisuResponse
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged

        ''' <summary>
        ''' Backing fields start as Nothing. XmlSerializer omits a non-nullable string element whose
        ''' value is Nothing, so an absent element in a reply reads back as Nothing rather than an
        ''' empty string.
        ''' </summary>
        Private rESULTField As String

        Private eRROR_MSGField As String

        ''' <summary>
        ''' The schema type nonPositiveInteger allows only zero or negative whole numbers, but the
        ''' value is kept as text. No numeric conversion happens in this class, so a reply of "-1"
        ''' stays "-1", and callers must parse it themselves.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="nonPositiveInteger", Order:=0)>  _
        Public Property RESULT() As String
            Get
                Return Me.rESULTField
            End Get
            Set
                Me.rESULTField = value
                ' The field is stored before the event is raised, so a handler that reads RESULT
                ' gets the new value. There is no equality check, so assigning the same value
                ' twice raises the event twice.
                Me.RaisePropertyChanged("RESULT")
            End Set
        End Property

        ''' <summary>
        ''' Once any member carries an Order, XmlSerializer requires Order on every serialized
        ''' member. A property added without it makes serializer creation throw
        ''' InvalidOperationException.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property ERROR_MSG() As String
            Get
                Return Me.eRROR_MSGField
            End Get
            Set
                Me.eRROR_MSGField = value
                Me.RaisePropertyChanged("ERROR_MSG")
            End Set
        End Property

        ''' <summary>
        ''' The same event serves both deserialization and code assignment. Handlers attached before
        ''' a reply is read are therefore notified once per element the serializer sets.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' RaiseEvent does nothing when no handler is attached, so the setters work on objects
            ' nobody listens to. Handlers run synchronously on the thread that calls the setter.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    ''' <summary>
    ''' Request body for creating a document. The five properties go out in Order 0 to 4. Nothing
    ''' here checks values before sending, so required-field rules are left to the service.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.vitasw.cz/NS/WS/SSL")>  _
    Public Class ZalozVlastniDokument
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged

        Private uSER_NAMEField As String

        Private eXT_APP_KODField As String

        Private oDBORField As String

        Private sPIS_IDField As String

        Private vECField As String

        ''' <summary>
        ''' Leaving a string property at Nothing drops its element from the request entirely, which
        ''' differs on the wire from sending an empty element.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property USER_NAME() As String
            Get
                Return Me.uSER_NAMEField
            End Get
            Set
                Me.uSER_NAMEField = value
                Me.RaisePropertyChanged("USER_NAME")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property EXT_APP_KOD() As String
            Get
                Return Me.eXT_APP_KODField
            End Get
            Set
                Me.eXT_APP_KODField = value
                Me.RaisePropertyChanged("EXT_APP_KOD")
            End Set
        End Property

        ''' <summary>
        ''' Declared as schema integer but held as a string, so any text can be assigned. A value
        ''' such as "12a" is not rejected by this class and reaches the serializer and service as
        ''' written.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="integer", Order:=2)>  _
        Public Property ODBOR() As String
            Get
                Return Me.oDBORField
            End Get
            Set
                Me.oDBORField = value
                Me.RaisePropertyChanged("ODBOR")
            End Set
        End Property

        ''' <summary>
        ''' Same integer-as-string handling as ODBOR. Leading zeros or a sign are kept exactly as
        ''' assigned.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="integer", Order:=3)>  _
        Public Property SPIS_ID() As String
            Get
                Return Me.sPIS_IDField
            End Get
            Set
                Me.sPIS_IDField = value
                Me.RaisePropertyChanged("SPIS_ID")
            End Set
        End Property

        ''' <summary>
        ''' Plain string at the last position. It takes no DataType, so its text is written without
        ''' integer typing.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
        Public Property VEC() As String
            Get
                Return Me.vECField
            End Get
            Set
                Me.vECField = value
                Me.RaisePropertyChanged("VEC")
            End Set
        End Property

        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' Protected, so a derived class can raise change notifications for properties it adds,
        ''' using the same event.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    ''' <summary>
    ''' Response to the document-creation request. It adds an object identifier and two text values
    ''' to the status and message pair used by every response in this file.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.vitasw.cz/NS/WS/SSL")>  _
    Public Class ZalozVlastniDokumentResponse
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged

        Private rESULTField As String

        Private eRROR_MSGField As String

        Private oBJEKT_IDField As String

        Private cAROVY_KODField As String

        Private cISLO_JEDNACIField As String

        ''' <summary>
        ''' Same zero-or-negative schema type as the other responses. It arrives as text and is not
        ''' interpreted here.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="nonPositiveInteger", Order:=0)>  _
        Public Property RESULT() As String
            Get
                Return Me.rESULTField
            End Get
            Set
                Me.rESULTField = value
                Me.RaisePropertyChanged("RESULT")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property ERROR_MSG() As String
            Get
                Return Me.eRROR_MSGField
            End Get
            Set
                Me.eRROR_MSGField = value
                Me.RaisePropertyChanged("ERROR_MSG")
            End Set
        End Property

        ''' <summary>
        ''' An integer-typed string. ZalozVypraveni.OBJEKT_ID has the same CLR and schema types, so
        ''' a value read here can be assigned there without conversion.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="integer", Order:=2)>  _
        Public Property OBJEKT_ID() As String
            Get
                Return Me.oBJEKT_IDField
            End Get
            Set
                Me.oBJEKT_IDField = value
                Me.RaisePropertyChanged("OBJEKT_ID")
            End Set
        End Property

        ''' <summary>
        ''' Untyped string, so whatever text the service returns is kept verbatim, including any
        ''' leading zeros.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
        Public Property CAROVY_KOD() As String
            Get
                Return Me.cAROVY_KODField
            End Get
            Set
                Me.cAROVY_KODField = value
                Me.RaisePropertyChanged("CAROVY_KOD")
            End Set
        End Property

        ''' <summary>
        ''' Last element at Order 4. If the reply omits it, the property stays Nothing.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
        Public Property CISLO_JEDNACI() As String
            Get
                Return Me.cISLO_JEDNACIField
            End Get
            Set
                Me.cISLO_JEDNACIField = value
                Me.RaisePropertyChanged("CISLO_JEDNACI")
            End Set
        End Property

        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    ''' <summary>
    ''' Request body with 29 serialized elements, Order 0 through 28, plus a non-serialized flag
    ''' controlling one optional date. The order is fixed by the Order values, not by where
    ''' properties sit in the class.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.vitasw.cz/NS/WS/SSL")>  _
    Public Class ZalozVypraveni
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged

        Private uSER_NAMEField As String

        Private eXT_APP_KODField As String

        Private oDBORField As String

        Private oBJEKT_IDField As String

        Private zPUSOBField As String

        Private tYP_ZASILKYField As String

        Private fORMA_ZASILKYField As String

        ''' <summary>
        ''' Holds an enum, which is a value type and can never be Nothing. Unlike the string fields,
        ''' it therefore always has a value to serialize.
        ''' </summary>
        Private tYP_OSOBAField As ZalozVypraveniTYP_OSOBA

        Private nAZEV_FIRMYField As String

        Private hLAVNI_NAZEVField As String

        Private uTVARField As String

        Private iCOField As String

        Private pRIJMENIField As String

        Private jMENOField As String

        Private pROSTREDNIKField As String

        Private t1Field As String

        Private t2Field As String

        Private rcField As String

        ''' <summary>
        ''' Date is a value type, so an unset field still holds Date.MinValue. The companion flag
        ''' below decides whether the value is sent at all.
        ''' </summary>
        Private dATUM_NAROZENIField As Date

        ''' <summary>
        ''' XmlSerializer treats a Boolean member named after a property plus Specified as its
        ''' presence switch. This field backs that switch.
        ''' </summary>
        Private dATUM_NAROZENIFieldSpecified As Boolean

        Private uZEL_IDField As String

        Private oBECField As String

        Private cASTOBCEField As String

        Private uLICEField As String

        Private cpField As String

        Private coField As String

        Private pSCField As String

        Private dODACI_POSTAField As String

        Private sTATField As String

        Private iD_DSField As String

        ''' <summary>
        ''' The first four properties repeat the shape of ZalozVlastniDokument, with OBJEKT_ID in
        ''' the position where that class has SPIS_ID.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property USER_NAME() As String
            Get
                Return Me.uSER_NAMEField
            End Get
            Set
                Me.uSER_NAMEField = value
                Me.RaisePropertyChanged("USER_NAME")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property EXT_APP_KOD() As String
            Get
                Return Me.eXT_APP_KODField
            End Get
            Set
                Me.eXT_APP_KODField = value
                Me.RaisePropertyChanged("EXT_APP_KOD")
            End Set
        End Property

        ''' <summary>
        ''' Integer schema type stored as text, as in the other request. No range or format check is
        ''' made here.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="integer", Order:=2)>  _
        Public Property ODBOR() As String
            Get
                Return Me.oDBORField
            End Get
            Set
                Me.oDBORField = value
                Me.RaisePropertyChanged("ODBOR")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(DataType:="integer", Order:=3)>  _
        Public Property OBJEKT_ID() As String
            Get
                Return Me.oBJEKT_IDField
            End Get
            Set
                Me.oBJEKT_IDField = value
                Me.RaisePropertyChanged("OBJEKT_ID")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
        Public Property ZPUSOB() As String
            Get
                Return Me.zPUSOBField
            End Get
            Set
                Me.zPUSOBField = value
                Me.RaisePropertyChanged("ZPUSOB")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Order:=5)>  _
        Public Property TYP_ZASILKY() As String
            Get
                Return Me.tYP_ZASILKYField
            End Get
            Set
                Me.tYP_ZASILKYField = value
                Me.RaisePropertyChanged("TYP_ZASILKY")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Order:=6)>  _
        Public Property FORMA_ZASILKY() As String
            Get
                Return Me.fORMA_ZASILKYField
            End Get
            Set
                Me.fORMA_ZASILKYField = value
                Me.RaisePropertyChanged("FORMA_ZASILKY")
            End Set
        End Property

        ''' <summary>
        ''' There is no TYP_OSOBASpecified member, so this element is written on every request. If
        ''' the caller never assigns it, the enum's default value is sent.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=7)>  _
        Public Property TYP_OSOBA() As ZalozVypraveniTYP_OSOBA
            Get
                Return Me.tYP_OSOBAField
            End Get
            Set
                Me.tYP_OSOBAField = value
                Me.RaisePropertyChanged("TYP_OSOBA")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Order:=8)>  _
        Public Property NAZEV_FIRMY() As String
            Get
                Return Me.nAZEV_FIRMYField
            End Get
            Set
                Me.nAZEV_FIRMYField = value
                Me.RaisePropertyChanged("NAZEV_FIRMY")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Order:=9)>  _
        Public Property HLAVNI_NAZEV() As String
            Get
                Return Me.hLAVNI_NAZEVField
            End Get
            Set
                Me.hLAVNI_NAZEVField = value
                Me.RaisePropertyChanged("HLAVNI_NAZEV")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Order:=10)>  _
        Public Property UTVAR() As String
            Get
                Return Me.uTVARField
            End Get
            Set
                Me.uTVARField = value
                Me.RaisePropertyChanged("UTVAR")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Order:=11)>  _
        Public Property ICO() As String
            Get
                Return Me.iCOField
            End Get
            Set
                Me.iCOField = value
                Me.RaisePropertyChanged("ICO")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Order:=12)>  _
        Public Property PRIJMENI() As String
            Get
                Return Me.pRIJMENIField
            End Get
            Set
                Me.pRIJMENIField = value
                Me.RaisePropertyChanged("PRIJMENI")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Order:=13)>  _
        Public Property JMENO() As String
            Get
                Return Me.jMENOField
            End Get
            Set
                Me.jMENOField = value
                Me.RaisePropertyChanged("JMENO")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Order:=14)>  _
        Public Property PROSTREDNIK() As String
            Get
                Return Me.pROSTREDNIKField
            End Get
            Set
                Me.pROSTREDNIKField = value
                Me.RaisePropertyChanged("PROSTREDNIK")
            End Set
        End Property

        ''' <summary>
        ''' Serialized at Order 15 as an untyped string and omitted when Nothing.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=15)>  _
        Public Property T1() As String
            Get
                Return Me.t1Field
            End Get
            Set
                Me.t1Field = value
                Me.RaisePropertyChanged("T1")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Order:=16)>  _
        Public Property T2() As String
            Get
                Return Me.t2Field
            End Get
            Set
                Me.t2Field = value
                Me.RaisePropertyChanged("T2")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Order:=17)>  _
        Public Property RC() As String
            Get
                Return Me.rcField
            End Get
            Set
                Me.rcField = value
                Me.RaisePropertyChanged("RC")
            End Set
        End Property

        ''' <summary>
        ''' DataType date makes the serializer write only the date part, so the time of day is
        ''' dropped. For example, 1980-05-17 14:30 goes out as 1980-05-17. Setting this property
        ''' alone does not send it.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="date", Order:=18)>  _
        Public Property DATUM_NAROZENI() As Date
            Get
                Return Me.dATUM_NAROZENIField
            End Get
            Set
                Me.dATUM_NAROZENIField = value
                Me.RaisePropertyChanged("DATUM_NAROZENI")
            End Set
        End Property

        ''' <summary>
        ''' XmlIgnore keeps the flag itself off the wire. While it is False, DATUM_NAROZENI is
        ''' omitted even if it was assigned. When a reply is read, XmlSerializer sets it to True
        ''' when the element is present.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property DATUM_NAROZENISpecified() As Boolean
            Get
                Return Me.dATUM_NAROZENIFieldSpecified
            End Get
            Set
                Me.dATUM_NAROZENIFieldSpecified = value
                ' Raises its own notification, separate from DATUM_NAROZENI, so listeners can tell
                ' when the date becomes included or excluded.
                Me.RaisePropertyChanged("DATUM_NAROZENISpecified")
            End Set
        End Property

        ''' <summary>
        ''' Integer-typed string placed between the birth date and the address elements. Its text is
        ''' sent as assigned.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="integer", Order:=19)>  _
        Public Property UZEL_ID() As String
            Get
                Return Me.uZEL_IDField
            End Get
            Set
                Me.uZEL_IDField = value
                Me.RaisePropertyChanged("UZEL_ID")
            End Set
        End Property

        ''' <summary>
        ''' The address properties from here to ID_DS are untyped strings, serialized in sequence 20
        ''' to 28. Each one is left out when Nothing.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=20)>  _
        Public Property OBEC() As String
            Get
                Return Me.oBECField
            End Get
            Set
                Me.oBECField = value
                Me.RaisePropertyChanged("OBEC")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Order:=21)>  _
        Public Property CASTOBCE() As String
            Get
                Return Me.cASTOBCEField
            End Get
            Set
                Me.cASTOBCEField = value
                Me.RaisePropertyChanged("CASTOBCE")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Order:=22)>  _
        Public Property ULICE() As String
            Get
                Return Me.uLICEField
            End Get
            Set
                Me.uLICEField = value
                Me.RaisePropertyChanged("ULICE")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Order:=23)>  _
        Public Property CP() As String
            Get
                Return Me.cpField
            End Get
            Set
                Me.cpField = value
                Me.RaisePropertyChanged("CP")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Order:=24)>  _
        Public Property CO() As String
            Get
                Return Me.coField
            End Get
            Set
                Me.coField = value
                Me.RaisePropertyChanged("CO")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Order:=25)>  _
        Public Property PSC() As String
            Get
                Return Me.pSCField
            End Get
            Set
                ' A postal-code-like value stored as a string, so leading zeros and spaces survive
                ' exactly as typed.
                Me.pSCField = value
                Me.RaisePropertyChanged("PSC")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Order:=26)>  _
        Public Property DODACI_POSTA() As String
            Get
                Return Me.dODACI_POSTAField
            End Get
            Set
                Me.dODACI_POSTAField = value
                Me.RaisePropertyChanged("DODACI_POSTA")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Order:=27)>  _
        Public Property STAT() As String
            Get
                Return Me.sTATField
            End Get
            Set
                Me.sTATField = value
                Me.RaisePropertyChanged("STAT")
            End Set
        End Property

        ''' <summary>
        ''' Last element at Order 28. Adding a new element after it needs Order 29 or higher to keep
        ''' the existing sequence.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=28)>  _
        Public Property ID_DS() As String
            Get
                Return Me.iD_DSField
            End Get
            Set
                Me.iD_DSField = value
                Me.RaisePropertyChanged("ID_DS")
            End Set
        End Property

        ''' <summary>
        ''' Notifications fire for every property, including the Specified flag, because all setters
        ''' route through RaisePropertyChanged.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    ''' <summary>
    ''' Response to ZalozVypraveni. It carries the status and message pair, a new identifier and a
    ''' text value, in Order 0 to 3.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.vitasw.cz/NS/WS/SSL")>  _
    Public Class ZalozVypraveniResponse
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged

        Private rESULTField As String

        Private eRROR_MSGField As String

        Private vYPRAVENI_IDField As String

        Private cAROVY_KODField As String

        ''' <summary>
        ''' Kept as text like the other result fields. Parsing and interpreting the zero-or-negative
        ''' value is up to the caller.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="nonPositiveInteger", Order:=0)>  _
        Public Property RESULT() As String
            Get
                Return Me.rESULTField
            End Get
            Set
                Me.rESULTField = value
                Me.RaisePropertyChanged("RESULT")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property ERROR_MSG() As String
            Get
                Return Me.eRROR_MSGField
            End Get
            Set
                Me.eRROR_MSGField = value
                Me.RaisePropertyChanged("ERROR_MSG")
            End Set
        End Property

        ''' <summary>
        ''' An integer-typed string that is not converted. Very long digit strings therefore cannot
        ''' overflow in this class.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="integer", Order:=2)>  _
        Public Property VYPRAVENI_ID() As String
            Get
                Return Me.vYPRAVENI_IDField
            End Get
            Set
                Me.vYPRAVENI_IDField = value
                Me.RaisePropertyChanged("VYPRAVENI_ID")
            End Set
        End Property

        ''' <summary>
        ''' Same untyped string as CAROVY_KOD in the document response, but a separate property on a
        ''' separate class. Nothing links the two values.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
        Public Property CAROVY_KOD() As String
            Get
                Return Me.cAROVY_KODField
            End Get
            Set
                Me.cAROVY_KODField = value
                Me.RaisePropertyChanged("CAROVY_KOD")
            End Set
        End Property

        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' Creates a new PropertyChangedEventArgs on every call, even when nothing is
            ' listening.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

End Namespace
