' Define XML message shapes for two request-and-response pairs. VyridSpis and PrevzitSpis each
' send four text elements. VyridSpisResponse returns a status and a message. PrevzitSpisResponse
' adds two more texts and a DOKUMENTY block, which wraps a count and a list of ROW records. When
' XmlSerializer handles these classes, it reads or writes each element in the sequence fixed by
' its Order value and goes through the public getters and setters. Every setter stores the value
' first and then calls its class's own RaisePropertyChanged, and no setter validates, converts or
' compares what it is given.
Option Strict On
Option Explicit On


Namespace wsEobec4Fx
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.vitasw.cz/NS/WS/SSL")>  _
    Public Class VyridSpis
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Backing fields start as Nothing. No IsNullable is set on these elements, so
        ''' XmlSerializer leaves out an element whose string is Nothing rather than writing an empty
        ''' one.
        ''' </summary>
        Private uSER_NAMEField As String
        
        Private eXT_APP_KODField As String
        
        Private oDBORField As String
        
        Private sPIS_IDField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property USER_NAME() As String
            Get
                Return Me.uSER_NAMEField
            End Get
            Set
                Me.uSER_NAMEField = value
                ' The event is raised after the store, so a handler that reads USER_NAME gets the
                ' new value. It fires even when the same value is set again, because the setter
                ' makes no comparison.
                Me.RaisePropertyChanged("USER_NAME")
            End Set
        End Property
        
        '''<remarks/>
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
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="integer", Order:=2)>  _
        Public Property ODBOR() As String
            Get
                Return Me.oDBORField
            End Get
            Set
                ' DataType integer sets the schema type while the property stays String. The
                ' setter keeps the text exactly as given, so "042" stays three characters here,
                ' and nothing in this class parses or range-checks it.
                Me.oDBORField = value
                Me.RaisePropertyChanged("ODBOR")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="integer", Order:=3)>  _
        Public Property SPIS_ID() As String
            Get
                Return Me.sPIS_IDField
            End Get
            Set
                ' Like ODBOR, SPIS_ID is integer in the schema but a string here. An empty string
                ' or non-numeric text is stored just like any other value.
                Me.sPIS_IDField = value
                Me.RaisePropertyChanged("SPIS_ID")
            End Set
        End Property
        
        ''' <summary>
        ''' Listeners such as data-binding code subscribe here. With no handler attached, RaiseEvent
        ''' in Visual Basic does nothing, so setters work without any subscriber.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Sends the given name unchecked, so it must match the property name exactly. If a
        ''' property is renamed without changing its string, listeners watch a name that never
        ''' fires. Being Protected, it can be raised only from this class or a derived one.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.vitasw.cz/NS/WS/SSL")>  _
    Public Class VyridSpisResponse
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Holds RESULT as text. The schema type nonPositiveInteger allows zero and negative whole
        ''' numbers such as 0 or -3, but nothing here rejects a positive value or non-numeric text.
        ''' </summary>
        Private rESULTField As String
        
        Private eRROR_MSGField As String
        
        '''<remarks/>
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
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property ERROR_MSG() As String
            Get
                Return Me.eRROR_MSGField
            End Get
            Set
                ' ERROR_MSG is set independently of RESULT, and the class does not tie one to the
                ' other. Either one may be Nothing whatever the other holds.
                Me.eRROR_MSGField = value
                Me.RaisePropertyChanged("ERROR_MSG")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.vitasw.cz/NS/WS/SSL")>  _
    Public Class PrevzitSpis
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Same four fields and element order as VyridSpis. The two classes share no base type, so
        ''' a change to one shape does not carry over to the other.
        ''' </summary>
        Private uSER_NAMEField As String
        
        Private eXT_APP_KODField As String
        
        Private oDBORField As String
        
        ''' <summary>
        ''' Order 3 puts SPIS_ID last. XmlSerializer requires an Order on every serialized member
        ''' once any member has one, so a property added here needs its own Order value too.
        ''' </summary>
        Private sPIS_IDField As String
        
        '''<remarks/>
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
        
        '''<remarks/>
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
        
        '''<remarks/>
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
        
        '''<remarks/>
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
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.vitasw.cz/NS/WS/SSL")>  _
    Public Class PrevzitSpisResponse
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' RESULT and ERROR_MSG behave as in VyridSpisResponse: text held without checks, with
        ''' RESULT typed nonPositiveInteger in the schema.
        ''' </summary>
        Private rESULTField As String
        
        Private eRROR_MSGField As String
        
        Private cISLO_SPISUField As String
        
        Private vECField As String
        
        ''' <summary>
        ''' Stays Nothing until a DOKUMENTY element is read or a caller assigns one. When elements
        ''' are absent, code that reaches RESULT_RECORDS through this field can meet Nothing at
        ''' either level.
        ''' </summary>
        Private dOKUMENTYField As PrevzitSpisResponseDOKUMENTY
        
        '''<remarks/>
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
        
        '''<remarks/>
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
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property CISLO_SPISU() As String
            Get
                ' CISLO_SPISU and VEC are plain text elements with no schema data type. Each stays
                ' Nothing when its element is absent.
                Return Me.cISLO_SPISUField
            End Get
            Set
                Me.cISLO_SPISUField = value
                Me.RaisePropertyChanged("CISLO_SPISU")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
        Public Property VEC() As String
            Get
                Return Me.vECField
            End Get
            Set
                Me.vECField = value
                Me.RaisePropertyChanged("VEC")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
        Public Property DOKUMENTY() As PrevzitSpisResponseDOKUMENTY
            Get
                Return Me.dOKUMENTYField
            End Get
            Set
                Me.dOKUMENTYField = value
                ' Fires only when the whole DOKUMENTY object is replaced. Edits to its count or
                ' records raise the nested object's own PropertyChanged, which nothing here
                ' forwards, so a listener on this response does not see them.
                Me.RaisePropertyChanged("DOKUMENTY")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.vitasw.cz/NS/WS/SSL")>  _
    Public Class PrevzitSpisResponseDOKUMENTY
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Kept as text and never derived from RESULT_RECORDS. If two ROW elements are read, the
        ''' array has length 2, but this field holds whatever count text the XML carried, and the
        ''' two may differ.
        ''' </summary>
        Private rESULT_RECORDS_COUNTField As String
        
        ''' <summary>
        ''' XmlArray with XmlArrayItem ROW maps this array to a RESULT_RECORDS element that wraps
        ''' one ROW element per entry. Because IsNullable is false, a Nothing entry produces no ROW
        ''' at all rather than a nil one.
        ''' </summary>
        Private rESULT_RECORDSField As PrevzitSpisResponseDOKUMENTYROW()
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="integer", Order:=0)>  _
        Public Property RESULT_RECORDS_COUNT() As String
            Get
                Return Me.rESULT_RECORDS_COUNTField
            End Get
            Set
                Me.rESULT_RECORDS_COUNTField = value
                Me.RaisePropertyChanged("RESULT_RECORDS_COUNT")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlArrayAttribute(Order:=1),  _
         System.Xml.Serialization.XmlArrayItemAttribute("ROW", IsNullable:=false)>  _
        Public Property RESULT_RECORDS() As PrevzitSpisResponseDOKUMENTYROW()
            Get
                Return Me.rESULT_RECORDSField
            End Get
            Set
                ' Stores the array reference as given. Changing an element of that array
                ' afterwards raises nothing, since only assigning a different array passes through
                ' this setter.
                Me.rESULT_RECORDSField = value
                Me.RaisePropertyChanged("RESULT_RECORDS")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.vitasw.cz/NS/WS/SSL")>  _
    Public Class PrevzitSpisResponseDOKUMENTYROW
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' ID is text that is typed integer in the schema, and the setter keeps it exactly as
        ''' given.
        ''' </summary>
        Private idField As String
        
        Private cISLO_JEDNACIField As String
        
        ''' <summary>
        ''' Date is a value type, so this field is never Nothing. If no DATUM_DORUCENI element is
        ''' read, it keeps the default Date value, equal to DateTime.MinValue.
        ''' </summary>
        Private dATUM_DORUCENIField As Date
        
        Private vECField As String
        
        ''' <summary>
        ''' The PUVODCE_ fields from here through PUVODCE_ID_DS are read and written in their Order
        ''' sequence. This class requires none of them, and each stays Nothing when its element is
        ''' absent.
        ''' </summary>
        Private pUVODCE_NAZEV_FIRMYField As String
        
        Private pUVODCE_PRIJMENIField As String
        
        Private pUVODCE_JMENOField As String
        
        Private pUVODCE_T1Field As String
        
        Private pUVODCE_T2Field As String
        
        Private pUVODCE_ICOField As String
        
        Private pUVODCE_OBECField As String
        
        Private pUVODCE_CAST_OBCEField As String
        
        Private pUVODCE_ULICEField As String
        
        Private pUVODCE_CISLO_POPField As String
        
        Private pUVODCE_CISLO_OR_KODField As String
        
        Private pUVODCE_CISLO_OR_ZNAKField As String
        
        Private pUVODCE_PSCField As String
        
        Private pUVODCE_NAZEV_POSTYField As String
        
        Private pUVODCE_ID_DSField As String
        
        Private sTATField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="integer", Order:=0)>  _
        Public Property ID() As String
            Get
                Return Me.idField
            End Get
            Set
                Me.idField = value
                Me.RaisePropertyChanged("ID")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property CISLO_JEDNACI() As String
            Get
                Return Me.cISLO_JEDNACIField
            End Get
            Set
                Me.cISLO_JEDNACIField = value
                Me.RaisePropertyChanged("CISLO_JEDNACI")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="date", Order:=2)>  _
        Public Property DATUM_DORUCENI() As Date
            Get
                Return Me.dATUM_DORUCENIField
            End Get
            Set
                ' DataType date means only the day part is written. A value set here with a time
                ' of 14:30 goes out with just its day, and a value read back has midnight as its
                ' time.
                Me.dATUM_DORUCENIField = value
                Me.RaisePropertyChanged("DATUM_DORUCENI")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
        Public Property VEC() As String
            Get
                Return Me.vECField
            End Get
            Set
                Me.vECField = value
                Me.RaisePropertyChanged("VEC")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
        Public Property PUVODCE_NAZEV_FIRMY() As String
            Get
                Return Me.pUVODCE_NAZEV_FIRMYField
            End Get
            Set
                Me.pUVODCE_NAZEV_FIRMYField = value
                Me.RaisePropertyChanged("PUVODCE_NAZEV_FIRMY")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=5)>  _
        Public Property PUVODCE_PRIJMENI() As String
            Get
                Return Me.pUVODCE_PRIJMENIField
            End Get
            Set
                Me.pUVODCE_PRIJMENIField = value
                Me.RaisePropertyChanged("PUVODCE_PRIJMENI")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=6)>  _
        Public Property PUVODCE_JMENO() As String
            Get
                Return Me.pUVODCE_JMENOField
            End Get
            Set
                Me.pUVODCE_JMENOField = value
                Me.RaisePropertyChanged("PUVODCE_JMENO")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=7)>  _
        Public Property PUVODCE_T1() As String
            Get
                Return Me.pUVODCE_T1Field
            End Get
            Set
                Me.pUVODCE_T1Field = value
                Me.RaisePropertyChanged("PUVODCE_T1")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=8)>  _
        Public Property PUVODCE_T2() As String
            Get
                Return Me.pUVODCE_T2Field
            End Get
            Set
                Me.pUVODCE_T2Field = value
                Me.RaisePropertyChanged("PUVODCE_T2")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="integer", Order:=9)>  _
        Public Property PUVODCE_ICO() As String
            Get
                Return Me.pUVODCE_ICOField
            End Get
            Set
                ' PUVODCE_ICO is typed integer in the schema but held as text. The setter keeps
                ' leading zeros as given, so "00012345" stays eight characters in this field.
                Me.pUVODCE_ICOField = value
                Me.RaisePropertyChanged("PUVODCE_ICO")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=10)>  _
        Public Property PUVODCE_OBEC() As String
            Get
                Return Me.pUVODCE_OBECField
            End Get
            Set
                Me.pUVODCE_OBECField = value
                Me.RaisePropertyChanged("PUVODCE_OBEC")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=11)>  _
        Public Property PUVODCE_CAST_OBCE() As String
            Get
                Return Me.pUVODCE_CAST_OBCEField
            End Get
            Set
                Me.pUVODCE_CAST_OBCEField = value
                Me.RaisePropertyChanged("PUVODCE_CAST_OBCE")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=12)>  _
        Public Property PUVODCE_ULICE() As String
            Get
                Return Me.pUVODCE_ULICEField
            End Get
            Set
                Me.pUVODCE_ULICEField = value
                Me.RaisePropertyChanged("PUVODCE_ULICE")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="integer", Order:=13)>  _
        Public Property PUVODCE_CISLO_POP() As String
            Get
                Return Me.pUVODCE_CISLO_POPField
            End Get
            Set
                ' PUVODCE_CISLO_POP is the only other integer-typed element among the PUVODCE_
                ' fields, and the same text rules as PUVODCE_ICO apply.
                Me.pUVODCE_CISLO_POPField = value
                Me.RaisePropertyChanged("PUVODCE_CISLO_POP")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=14)>  _
        Public Property PUVODCE_CISLO_OR_KOD() As String
            Get
                Return Me.pUVODCE_CISLO_OR_KODField
            End Get
            Set
                Me.pUVODCE_CISLO_OR_KODField = value
                ' PUVODCE_CISLO_OR_KOD and PUVODCE_CISLO_OR_ZNAK are separate plain text elements,
                ' and nothing here checks them against each other or against PUVODCE_CISLO_POP.
                Me.RaisePropertyChanged("PUVODCE_CISLO_OR_KOD")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=15)>  _
        Public Property PUVODCE_CISLO_OR_ZNAK() As String
            Get
                Return Me.pUVODCE_CISLO_OR_ZNAKField
            End Get
            Set
                Me.pUVODCE_CISLO_OR_ZNAKField = value
                Me.RaisePropertyChanged("PUVODCE_CISLO_OR_ZNAK")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=16)>  _
        Public Property PUVODCE_PSC() As String
            Get
                Return Me.pUVODCE_PSCField
            End Get
            Set
                Me.pUVODCE_PSCField = value
                Me.RaisePropertyChanged("PUVODCE_PSC")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=17)>  _
        Public Property PUVODCE_NAZEV_POSTY() As String
            Get
                Return Me.pUVODCE_NAZEV_POSTYField
            End Get
            Set
                Me.pUVODCE_NAZEV_POSTYField = value
                Me.RaisePropertyChanged("PUVODCE_NAZEV_POSTY")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=18)>  _
        Public Property PUVODCE_ID_DS() As String
            Get
                Return Me.pUVODCE_ID_DSField
            End Get
            Set
                Me.pUVODCE_ID_DSField = value
                Me.RaisePropertyChanged("PUVODCE_ID_DS")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=19)>  _
        Public Property STAT() As String
            Get
                Return Me.sTATField
            End Get
            Set
                ' STAT has Order 19, the last element of a ROW. A property appended after it needs
                ' Order 20 or higher to keep the sequence.
                Me.sTATField = value
                Me.RaisePropertyChanged("STAT")
            End Set
        End Property
        
        ''' <summary>
        ''' Each class declares its own event and raiser. Nothing links a ROW's event to the
        ''' DOKUMENTY or response objects that hold it.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' Creates a fresh PropertyChangedEventArgs on each call. Handlers run synchronously on
            ' the thread that called the setter and finish before the setter returns.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
End Namespace
