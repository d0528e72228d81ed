' Defines the XML message shapes for two service operations in one XML namespace. The first is a
' listing request whose response carries a result code, error text, a record count and an array of
' ROW records. The second is a request that adds an object ID, and its response carries only the
' result and the error text. XmlSerializer writes each public property as a child element in the
' sequence set by its Order value. Every setter stores the new value and then raises
' PropertyChanged through its class's RaisePropertyChanged. Schema integer types are held as
' strings, so callers parse and format those numbers themselves.
Option Strict On
Option Explicit On


Namespace wsEobec4Fx
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.vitasw.cz/NS/WS/SSL")>  _
    Partial Public Class DejDokumentyKPrevzetiDoExtApp
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' The listing request writes USER_NAME, EXT_APP_KOD and ODBOR in that sequence by their
        ''' Order values 0 to 2. None of these elements is marked nullable, so a string left Nothing
        ''' is left out of the XML rather than sent as an empty element.
        ''' </summary>
        Private uSER_NAMEField As String
        
        ''' <summary>
        ''' Once one member of a class carries an Order, XmlSerializer requires an Order on every
        ''' serialized member. A property added here therefore needs its own Order, such as 3, or
        ''' serialization fails.
        ''' </summary>
        Private eXT_APP_KODField As String
        
        Private oDBORField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property USER_NAME() As String
            Get
                ' No initial value is set, so this returns Nothing until a caller or the
                ' deserializer assigns it.
                Return Me.uSER_NAMEField
            End Get
            Set
                Me.uSER_NAMEField = value
                ' The name passed must match the property name exactly, because listeners compare
                ' it as text. A misspelt name would notify a property that does not exist.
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
                ' Raised even when the same value is assigned again, because the setter does not
                ' compare the old and new values.
                Me.RaisePropertyChanged("EXT_APP_KOD")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="integer", Order:=2)>  _
        Public Property ODBOR() As String
            Get
                ' xs:integer has no size limit, so the value is held as text, for example "12",
                ' rather than as a fixed-width number. Nothing here checks that it contains only
                ' digits.
                Return Me.oDBORField
            End Get
            Set
                Me.oDBORField = value
                Me.RaisePropertyChanged("ODBOR")
            End Set
        End Property
        
        ''' <summary>
        ''' Listeners attach here, and VB keeps their handler list in the hidden field
        ''' PropertyChangedEvent, which RaisePropertyChanged reads.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' The handler list is copied to a local first, so the Nothing test and the call use
            ' the same delegate even if a handler is detached in between.
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            ' With no subscribers the list is Nothing, and the change passes without any
            ' notification.
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.vitasw.cz/NS/WS/SSL")>  _
    Partial Public Class DejDokumentyKPrevzetiDoExtAppResponse
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' The listing response writes RESULT, ERROR_MSG, RESULT_RECORDS_COUNT and the
        ''' RESULT_RECORDS wrapper in Order 0 to 3.
        ''' </summary>
        Private rESULTField As String
        
        Private eRROR_MSGField As String
        
        Private rESULT_RECORDS_COUNTField As String
        
        ''' <summary>
        ''' Each array item is written as one ROW child inside a RESULT_RECORDS element. Nothing
        ''' items are skipped because ROW is not nullable, and a Nothing array leaves out the
        ''' wrapper.
        ''' </summary>
        Private rESULT_RECORDSField() As DejDokumentyKPrevzetiDoExtAppResponseROW
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="nonPositiveInteger", Order:=0)>  _
        Public Property RESULT() As String
            Get
                ' The schema type nonPositiveInteger allows only zero or negative values, such as
                ' "0" or "-2". The setter stores whatever text it receives without checking that
                ' range.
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
                ' ERROR_MSG has no data type, so any text is accepted as it stands.
                Return Me.eRROR_MSGField
            End Get
            Set
                Me.eRROR_MSGField = value
                Me.RaisePropertyChanged("ERROR_MSG")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="integer", Order:=2)>  _
        Public Property RESULT_RECORDS_COUNT() As String
            Get
                ' The count arrives as its own element and is not tied to RESULT_RECORDS, so
                ' setting the array does not update it. For three ROW elements, the two agree only
                ' if the sender also wrote "3".
                Return Me.rESULT_RECORDS_COUNTField
            End Get
            Set
                Me.rESULT_RECORDS_COUNTField = value
                Me.RaisePropertyChanged("RESULT_RECORDS_COUNT")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlArrayAttribute(Order:=3),  _
         System.Xml.Serialization.XmlArrayItemAttribute("ROW", IsNullable:=false)>  _
        Public Property RESULT_RECORDS() As DejDokumentyKPrevzetiDoExtAppResponseROW()
            Get
                ' Returns the stored array reference itself, so changes made to its elements
                ' through that reference are not announced by this class.
                Return Me.rESULT_RECORDSField
            End Get
            Set
                Me.rESULT_RECORDSField = value
                ' Only replacing the whole array raises this notification. Changing a field inside
                ' one ROW raises that ROW's own event, not this one.
                Me.RaisePropertyChanged("RESULT_RECORDS")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Protected, so a derived class or another part of this Partial class can reuse it to
        ''' announce changes to members it adds.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.vitasw.cz/NS/WS/SSL")>  _
    Partial Public Class DejDokumentyKPrevzetiDoExtAppResponseROW
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' One record holds twenty elements in Order 0 to 19, from ID through STAT, and all are
        ''' strings except the delivery date. The schema declares this shape inline within its ROW
        ''' element, which is why the type is marked anonymous and has no type name of its own in
        ''' the XML.
        ''' </summary>
        Private idField As String
        
        Private cISLO_JEDNACIField As String
        
        ''' <summary>
        ''' Date is a value type, so an absent element leaves this at Date's default value rather
        ''' than Nothing. That default cannot be told apart from a missing date by this field alone.
        ''' </summary>
        Private dATUM_DORUCENIField As Date
        
        Private vECField As String
        
        ''' <summary>
        ''' The PUVODCE_ elements from Order 4 to 18 describe one party as separate fields. Only
        ''' PUVODCE_ICO and PUVODCE_CISLO_POP carry an integer data type, and the rest accept any
        ''' text.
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
                ' Integer-typed like ODBOR and held as text, so a value such as "501" must be
                ' parsed before numeric use.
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
                ' DataType date writes a calendar date alone, in year-month-day form, so any time
                ' of day held in the value is not sent.
                Return Me.dATUM_DORUCENIField
            End Get
            Set
                Me.dATUM_DORUCENIField = value
                Me.RaisePropertyChanged("DATUM_DORUCENI")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
        Public Property VEC() As String
            Get
                ' VEC is plain text with no data type or length rule applied here.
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
                ' Declared integer in the schema but held as text. For example, "12345678" must be
                ' parsed to become the number 12345678.
                Return Me.pUVODCE_ICOField
            End Get
            Set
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
                ' Integer-typed like PUVODCE_ICO, while the neighbouring PUVODCE_CISLO_OR_KOD and
                ' PUVODCE_CISLO_OR_ZNAK are plain text. This is the only part of the address
                ' number that carries the integer data type.
                Return Me.pUVODCE_CISLO_POPField
            End Get
            Set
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
                Me.RaisePropertyChanged("PUVODCE_CISLO_OR_KOD")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=15)>  _
        Public Property PUVODCE_CISLO_OR_ZNAK() As String
            Get
                ' Plain text, so a value combining letters and digits is accepted without any
                ' conversion.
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
                ' Plain text with no data type, so any identifier string is kept as assigned.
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
                ' STAT is the last element of the record at Order 19, so a new field would take
                ' Order 20 to keep the sequence unbroken.
                Return Me.sTATField
            End Get
            Set
                Me.sTATField = value
                Me.RaisePropertyChanged("STAT")
            End Set
        End Property
        
        ''' <summary>
        ''' Each ROW raises its own events. Watching a whole response therefore means attaching to
        ''' every ROW in RESULT_RECORDS separately.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.vitasw.cz/NS/WS/SSL")>  _
    Partial Public Class PrevezmiDokumentDoExtApp
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' This request repeats the listing request's three elements at Order 0 to 2 and adds
        ''' OBJEKT_ID at Order 3. The two classes share no code, so a change to one is not picked up
        ''' by the other.
        ''' </summary>
        Private uSER_NAMEField As String
        
        Private eXT_APP_KODField As String
        
        Private oDBORField As String
        
        Private oBJEKT_IDField As String
        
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
        Public Property OBJEKT_ID() As String
            Get
                ' Integer-typed text such as "1024", held as a string for the same unbounded
                ' xs:integer reason as ODBOR. It is not checked here.
                Return Me.oBJEKT_IDField
            End Get
            Set
                Me.oBJEKT_IDField = value
                Me.RaisePropertyChanged("OBJEKT_ID")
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
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.vitasw.cz/NS/WS/SSL")>  _
    Partial Public Class PrevezmiDokumentDoExtAppResponse
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' This response carries only RESULT and ERROR_MSG, at Order 0 and 1, with no record count
        ''' or records.
        ''' </summary>
        Private rESULTField As String
        
        Private eRROR_MSGField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="nonPositiveInteger", Order:=0)>  _
        Public Property RESULT() As String
            Get
                ' Follows the same nonPositiveInteger rule as the listing response: "0" or a
                ' negative number, stored without checking.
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
                ' Text is stored as received, and there is no rule tying it to the value of
                ' RESULT.
                Return Me.eRROR_MSGField
            End Get
            Set
                Me.eRROR_MSGField = value
                Me.RaisePropertyChanged("ERROR_MSG")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Both setters call this after storing the value, so a handler that reads the property
        ''' sees the new value.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
End Namespace
