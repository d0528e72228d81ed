' Holds the request and response bodies of two service operations, DejObsahSpisu and
' TestConnection, as plain classes that XmlSerializer turns into XML and reads back from XML. Each
' public property maps to one child element, in the position its Order value gives, under the
' namespace set on its class. DejObsahSpisuResponse holds one DejObsahSpisuResponseDOKUMENTY,
' which in turn holds an array of DejObsahSpisuResponseDOKUMENTYROW written as ROW elements. The
' classes share no state. Every setter stores its value in a private field and then raises
' PropertyChanged with that property's own name, so a listener sees each assignment.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace wsEobec4Fx

    ''' <summary>
    ''' Request body for DejObsahSpisu, with four elements. AnonymousType:=True keeps the class name
    ''' from becoming a named schema type. DebuggerStepThrough makes the debugger step over these
    ''' accessors. DesignerCategory("code") makes design tools open the class as plain code.
    ''' Serializable allows runtime serialization of the private fields.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.vitasw.cz/NS/WS/SSL")>  _
    Public Class DejObsahSpisu
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' The four backing fields hold the raw element text with no checks, and each stays Nothing
        ''' until it is set.
        ''' </summary>
        Private uSER_NAMEField As String
        
        Private eXT_APP_KODField As String
        
        Private oDBORField As String
        
        Private sPIS_IDField As String
        
        ''' <summary>
        ''' Once any member has an Order, XmlSerializer requires one on every serialized member, and
        ''' the values must be unique. Changing them reorders the elements that are sent, and the
        ''' receiving side's element sequence must still accept the new order.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property USER_NAME() As String
            Get
                Return Me.uSER_NAMEField
            End Get
            Set
                Me.uSER_NAMEField = value
                ' This is raised on every assignment, even when the value is unchanged. It is also
                ' raised while XmlSerializer fills the object during a read, because the
                ' serializer goes through these setters.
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
        ''' xs:integer has no size bound, so the value is kept as a String instead of a numeric
        ''' type: "1234" goes out as the element text 1234. A Nothing value leaves the element out,
        ''' because IsNullable is not set here.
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
        ''' This uses the same integer-as-text mapping as ODBOR, so a caller holding a Long must
        ''' assign its decimal text.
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
        ''' If no handler is attached, RaiseEvent does nothing, so the setters cost little when
        ''' nothing listens.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Protected lets derived classes raise the notification for their own properties through
        ''' the same event. The name passed must match a property name exactly for listeners to
        ''' react.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Reply to DejObsahSpisu, read in Order 0 to 4: a status in RESULT, text in ERROR_MSG, the
    ''' strings CISLO_SPISU and VEC, and then the DOKUMENTY block.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.vitasw.cz/NS/WS/SSL")>  _
    Public Class DejObsahSpisuResponse
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private rESULTField As String
        
        Private eRROR_MSGField As String
        
        Private cISLO_SPISUField As String
        
        Private vECField As String
        
        Private dOKUMENTYField As DejObsahSpisuResponseDOKUMENTY
        
        ''' <summary>
        ''' nonPositiveInteger accepts only zero and negative whole numbers, such as "0" or "-3".
        ''' The value stays a String, so callers must parse it or compare it as text.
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
        
        ''' <summary>
        ''' A String element is left out when Nothing, and an absent element reads back as Nothing.
        ''' An empty element reads back as an empty string, not Nothing.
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
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property CISLO_SPISU() As String
            Get
                Return Me.cISLO_SPISUField
            End Get
            Set
                Me.cISLO_SPISUField = value
                Me.RaisePropertyChanged("CISLO_SPISU")
            End Set
        End Property
        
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
        
        ''' <summary>
        ''' A Nothing value here omits the whole DOKUMENTY element. A reply without that element
        ''' leaves this property Nothing, so code walking RESULT_RECORDS must check this reference
        ''' first.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
        Public Property DOKUMENTY() As DejObsahSpisuResponseDOKUMENTY
            Get
                Return Me.dOKUMENTYField
            End Get
            Set
                Me.dOKUMENTYField = value
                Me.RaisePropertyChanged("DOKUMENTY")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Container for the document list in the DejObsahSpisu reply, pairing a reported count with
    ''' the rows themselves.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.vitasw.cz/NS/WS/SSL")>  _
    Public Class DejObsahSpisuResponseDOKUMENTY
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' The count is held as text and set separately from RESULT_RECORDS. Nothing in this class
        ''' ties it to the array's Length, so code that needs the actual row count should read it
        ''' from the array.
        ''' </summary>
        Private rESULT_RECORDS_COUNTField As String
        
        Private rESULT_RECORDSField() As DejObsahSpisuResponseDOKUMENTYROW
        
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
        
        ''' <summary>
        ''' XmlArray writes a RESULT_RECORDS wrapper element with one ROW child per array entry, so
        ''' three rows give one wrapper holding three ROW elements. IsNullable:=False skips Nothing
        ''' entries instead of writing nil elements. A Nothing array drops the wrapper. On reading,
        ''' an empty wrapper yields a zero-length array, while a missing wrapper leaves Nothing.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayAttribute(Order:=1),  _
         System.Xml.Serialization.XmlArrayItemAttribute("ROW", IsNullable:=false)>  _
        Public Property RESULT_RECORDS() As DejObsahSpisuResponseDOKUMENTYROW()
            Get
                Return Me.rESULT_RECORDSField
            End Get
            Set
                ' Only replacing the array reference raises the notification. Changing an entry
                ' inside the existing array runs no setter and raises nothing.
                Me.rESULT_RECORDSField = value
                Me.RaisePropertyChanged("RESULT_RECORDS")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' One document row with 23 elements, Order 0 to 22. Three are Date values and the rest are
    ''' text, four of which carry integer-typed text (ID, PORADI, PUVODCE_ICO and
    ''' PUVODCE_CISLO_POP).
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.vitasw.cz/NS/WS/SSL")>  _
    Public Class DejObsahSpisuResponseDOKUMENTYROW
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' The String fields start as Nothing and the three Date fields start as Date.MinValue.
        ''' This matters because Date values are never left out on write.
        ''' </summary>
        Private idField As String
        
        Private pORADIField As String
        
        ''' <summary>
        ''' Date is a value type and the class has no matching Specified property, so this element
        ''' is written on every serialization. A reply without DATE_IN reads back as Date.MinValue,
        ''' not as an absent value.
        ''' </summary>
        Private dATE_INField As Date
        
        Private dATE_OUTField As Date
        
        Private cISLO_JEDNACIField As String
        
        Private dATUM_DORUCENIField As Date
        
        Private vECField As String
        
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
        
        ''' <summary>
        ''' ID and PORADI hold xs:integer text. Sorting rows by PORADI as strings puts "10" before
        ''' "9", so parse the values before ordering.
        ''' </summary>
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
        
        <System.Xml.Serialization.XmlElementAttribute(DataType:="integer", Order:=1)>  _
        Public Property PORADI() As String
            Get
                Return Me.pORADIField
            End Get
            Set
                Me.pORADIField = value
                Me.RaisePropertyChanged("PORADI")
            End Set
        End Property
        
        ''' <summary>
        ''' DataType date writes only the calendar part, in year-month-day form. A value holding
        ''' 14:30 therefore reads back at midnight.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="date", Order:=2)>  _
        Public Property DATE_IN() As Date
            Get
                Return Me.dATE_INField
            End Get
            Set
                Me.dATE_INField = value
                Me.RaisePropertyChanged("DATE_IN")
            End Set
        End Property
        
        ''' <summary>
        ''' Same date-only mapping as DATE_IN. An unset DATE_OUT goes out as the date of
        ''' Date.MinValue instead of being left out.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="date", Order:=3)>  _
        Public Property DATE_OUT() As Date
            Get
                Return Me.dATE_OUTField
            End Get
            Set
                Me.dATE_OUTField = value
                Me.RaisePropertyChanged("DATE_OUT")
            End Set
        End Property
        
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
        
        ''' <summary>
        ''' This is also date-only, so compare these values by their .Date part, since any time part
        ''' does not survive a round trip.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="date", Order:=5)>  _
        Public Property DATUM_DORUCENI() As Date
            Get
                Return Me.dATUM_DORUCENIField
            End Get
            Set
                Me.dATUM_DORUCENIField = value
                Me.RaisePropertyChanged("DATUM_DORUCENI")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=6)>  _
        Public Property VEC() As String
            Get
                Return Me.vECField
            End Get
            Set
                Me.vECField = value
                Me.RaisePropertyChanged("VEC")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=7)>  _
        Public Property PUVODCE_NAZEV_FIRMY() As String
            Get
                Return Me.pUVODCE_NAZEV_FIRMYField
            End Get
            Set
                Me.pUVODCE_NAZEV_FIRMYField = value
                Me.RaisePropertyChanged("PUVODCE_NAZEV_FIRMY")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=8)>  _
        Public Property PUVODCE_PRIJMENI() As String
            Get
                Return Me.pUVODCE_PRIJMENIField
            End Get
            Set
                Me.pUVODCE_PRIJMENIField = value
                Me.RaisePropertyChanged("PUVODCE_PRIJMENI")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=9)>  _
        Public Property PUVODCE_JMENO() As String
            Get
                Return Me.pUVODCE_JMENOField
            End Get
            Set
                Me.pUVODCE_JMENOField = value
                Me.RaisePropertyChanged("PUVODCE_JMENO")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=10)>  _
        Public Property PUVODCE_T1() As String
            Get
                Return Me.pUVODCE_T1Field
            End Get
            Set
                Me.pUVODCE_T1Field = value
                Me.RaisePropertyChanged("PUVODCE_T1")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=11)>  _
        Public Property PUVODCE_T2() As String
            Get
                Return Me.pUVODCE_T2Field
            End Get
            Set
                Me.pUVODCE_T2Field = value
                Me.RaisePropertyChanged("PUVODCE_T2")
            End Set
        End Property
        
        ''' <summary>
        ''' xs:integer sets no upper bound, so parse this value into Int64 or Decimal rather than
        ''' Int32 when a number is needed.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="integer", Order:=12)>  _
        Public Property PUVODCE_ICO() As String
            Get
                Return Me.pUVODCE_ICOField
            End Get
            Set
                Me.pUVODCE_ICOField = value
                Me.RaisePropertyChanged("PUVODCE_ICO")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=13)>  _
        Public Property PUVODCE_OBEC() As String
            Get
                Return Me.pUVODCE_OBECField
            End Get
            Set
                Me.pUVODCE_OBECField = value
                Me.RaisePropertyChanged("PUVODCE_OBEC")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=14)>  _
        Public Property PUVODCE_CAST_OBCE() As String
            Get
                Return Me.pUVODCE_CAST_OBCEField
            End Get
            Set
                Me.pUVODCE_CAST_OBCEField = value
                Me.RaisePropertyChanged("PUVODCE_CAST_OBCE")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=15)>  _
        Public Property PUVODCE_ULICE() As String
            Get
                Return Me.pUVODCE_ULICEField
            End Get
            Set
                Me.pUVODCE_ULICEField = value
                Me.RaisePropertyChanged("PUVODCE_ULICE")
            End Set
        End Property
        
        ''' <summary>
        ''' Integer-typed text like PUVODCE_ICO, while the two CISLO_OR elements that follow are
        ''' plain strings with no numeric type.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="integer", Order:=16)>  _
        Public Property PUVODCE_CISLO_POP() As String
            Get
                Return Me.pUVODCE_CISLO_POPField
            End Get
            Set
                Me.pUVODCE_CISLO_POPField = value
                Me.RaisePropertyChanged("PUVODCE_CISLO_POP")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=17)>  _
        Public Property PUVODCE_CISLO_OR_KOD() As String
            Get
                Return Me.pUVODCE_CISLO_OR_KODField
            End Get
            Set
                Me.pUVODCE_CISLO_OR_KODField = value
                Me.RaisePropertyChanged("PUVODCE_CISLO_OR_KOD")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=18)>  _
        Public Property PUVODCE_CISLO_OR_ZNAK() As String
            Get
                Return Me.pUVODCE_CISLO_OR_ZNAKField
            End Get
            Set
                Me.pUVODCE_CISLO_OR_ZNAKField = value
                Me.RaisePropertyChanged("PUVODCE_CISLO_OR_ZNAK")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=19)>  _
        Public Property PUVODCE_PSC() As String
            Get
                Return Me.pUVODCE_PSCField
            End Get
            Set
                Me.pUVODCE_PSCField = value
                Me.RaisePropertyChanged("PUVODCE_PSC")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=20)>  _
        Public Property PUVODCE_NAZEV_POSTY() As String
            Get
                Return Me.pUVODCE_NAZEV_POSTYField
            End Get
            Set
                Me.pUVODCE_NAZEV_POSTYField = value
                Me.RaisePropertyChanged("PUVODCE_NAZEV_POSTY")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=21)>  _
        Public Property PUVODCE_ID_DS() As String
            Get
                Return Me.pUVODCE_ID_DSField
            End Get
            Set
                Me.pUVODCE_ID_DSField = value
                Me.RaisePropertyChanged("PUVODCE_ID_DS")
            End Set
        End Property
        
        ''' <summary>
        ''' This is the last element, at Order 22. A new element added to the row needs Order 23 or
        ''' higher to keep the existing sequence.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=22)>  _
        Public Property STAT() As String
            Get
                Return Me.sTATField
            End Get
            Set
                Me.sTATField = value
                Me.RaisePropertyChanged("STAT")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Request body for TestConnection, carrying only EXT_APP_KOD as element 0. It has the same
    ''' name as DejObsahSpisu's EXT_APP_KOD but no shared storage, so each request object must be
    ''' set separately.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.vitasw.cz/NS/WS/SSL")>  _
    Public Class TestConnection
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private eXT_APP_KODField As String
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property EXT_APP_KOD() As String
            Get
                Return Me.eXT_APP_KODField
            End Get
            Set
                Me.eXT_APP_KODField = value
                Me.RaisePropertyChanged("EXT_APP_KOD")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Reply to TestConnection, with the same RESULT and ERROR_MSG pair and typing as
    ''' DejObsahSpisuResponse but no payload.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.vitasw.cz/NS/WS/SSL")>  _
    Public Class TestConnectionResponse
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private rESULTField As String
        
        Private eRROR_MSGField As String
        
        ''' <summary>
        ''' As in DejObsahSpisuResponse, this is nonPositiveInteger text, such as "0" or "-1", and a
        ''' Nothing value leaves the element out.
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
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' The sender is this response object and the name is the literal string passed by each
        ''' setter. Renaming a property means editing the matching string in its setter as well.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
End Namespace
