' Defines six message classes that carry request and response data for XML web-service calls in
' one XML namespace: a file upload with its content bytes and its reply, a single lookup by a
' numeric identifier and its reply, and a batch query and its reply, which holds a list of ROW
' records. Each class is a plain property bag whose members map to child elements in a fixed
' sequence set by XmlElement Order values, so the serializer writes and reads them in that order.
' Every setter stores the value and then raises PropertyChanged with the property's name, so bound
' views can follow changes. Numeric identifiers and RESULT codes are kept as strings and typed
' only in the XML schema, while optional value-typed fields in the single-lookup reply are guarded
' by Specified flags. The classes share no state: a caller fills a request object, the serializer
' turns it into XML, and a reply is read back into a response object.
Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace wsEobec4Fx

    ''' <summary>
    ''' Request body for storing a file: the sender (USER_NAME, EXT_APP_KOD), the numeric ODBOR and
    ''' OBJEKT_ID, file naming fields, a ROLE value and the content bytes. AnonymousType means the
    ''' schema type has no name of its own, so the class is written only as the content of the
    ''' element that wraps it.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.vitasw.cz/NS/WS/SSL")>  _
    Public Class UlozSoubor
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged

        Private uSER_NAMEField As String

        Private eXT_APP_KODField As String

        Private oDBORField As String

        Private oBJEKT_IDField As String

        Private sOUBOR_IDField As String

        Private fILENAMEField As String

        Private nAZEVField As String

        Private rOLEField As UlozSouborROLE

        ''' <summary>
        ''' Defaults to "base64" on every new instance, matching how DATA is written. Assigning
        ''' another string changes only this element's text, not how the serializer encodes DATA.
        ''' </summary>
        Private eNCODINGField As String = "base64"

        ''' <summary>
        ''' Holds the array reference directly, so changing the array's contents after assignment
        ''' changes what will be serialized and raises no PropertyChanged.
        ''' </summary>
        Private dATAField As Byte()

        ''' <summary>
        ''' Order values 0 through 9 fix the element sequence. Once any serialized member carries an
        ''' Order, the serializer requires all of them to carry one, so a new property needs the
        ''' next free number.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property USER_NAME() As String
            Get
                Return Me.uSER_NAMEField
            End Get
            Set
                ' The field is written before the event fires, so handlers that read USER_NAME see
                ' the new value. The event fires even when the same value is assigned again,
                ' because no comparison is made.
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
        ''' Typed as String but declared as xsd:integer, so the class does no numeric check or
        ''' conversion and the text form is not bounded by Int32 or Int64 range.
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
        ''' Same string-held xsd:integer handling as ODBOR; a caller must supply the digits as text.
        ''' </summary>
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

        ''' <summary>
        ''' Has no integer DataType, unlike ODBOR and OBJEKT_ID, so it is written as a plain string
        ''' element. UlozSouborResponse carries a SOUBOR_ID of the same kind.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
        Public Property SOUBOR_ID() As String
            Get
                Return Me.sOUBOR_IDField
            End Get
            Set
                Me.sOUBOR_IDField = value
                Me.RaisePropertyChanged("SOUBOR_ID")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Order:=5)>  _
        Public Property FILENAME() As String
            Get
                Return Me.fILENAMEField
            End Get
            Set
                Me.fILENAMEField = value
                Me.RaisePropertyChanged("FILENAME")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Order:=6)>  _
        Public Property NAZEV() As String
            Get
                Return Me.nAZEVField
            End Get
            Set
                Me.nAZEVField = value
                Me.RaisePropertyChanged("NAZEV")
            End Set
        End Property

        ''' <summary>
        ''' No ROLESpecified companion exists here, unlike the optional fields of
        ''' NactiDoruceniResponse, so ROLE's presence is not controlled by a separate flag.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=7)>  _
        Public Property ROLE() As UlozSouborROLE
            Get
                Return Me.rOLEField
            End Get
            Set
                Me.rOLEField = value
                Me.RaisePropertyChanged("ROLE")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Order:=8)>  _
        Public Property ENCODING() As String
            Get
                Return Me.eNCODINGField
            End Get
            Set
                Me.eNCODINGField = value
                Me.RaisePropertyChanged("ENCODING")
            End Set
        End Property

        ''' <summary>
        ''' base64Binary makes the serializer emit the bytes as base64 text and decode them on
        ''' reading. For example, the three bytes 0x41 0x42 0x43 become QUJD. A Nothing array leaves
        ''' the element out of the output.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary", Order:=9)>  _
        Public Property DATA() As Byte()
            Get
                Return Me.dATAField
            End Get
            Set
                Me.dATAField = value
                Me.RaisePropertyChanged("DATA")
            End Set
        End Property

        ''' <summary>
        ''' Raised by every setter through RaisePropertyChanged. Subscribing is optional, because
        ''' RaiseEvent does nothing when there are no handlers.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' Protected, so a derived class can signal changes to its own properties. The name passed
        ''' must match the property name exactly for binding code to react.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    ''' <summary>
    ''' Reply shape for the upload: a RESULT code, an ERROR_MSG text and a SOUBOR_ID, in that
    ''' element order.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.vitasw.cz/NS/WS/SSL")>  _
    Public Class UlozSouborResponse
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged

        Private rESULTField As String

        Private eRROR_MSGField As String

        Private sOUBOR_IDField As String

        ''' <summary>
        ''' The schema type admits only zero or negative whole numbers, such as "0" or "-12".
        ''' Because the value is kept as text, comparing it numerically needs an explicit parse, for
        ''' example Integer.Parse(RESULT) for values within Int32 range.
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
        ''' Plain text with no DataType. Nothing in this class ties its content to the RESULT value.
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
        Public Property SOUBOR_ID() As String
            Get
                Return Me.sOUBOR_IDField
            End Get
            Set
                Me.sOUBOR_IDField = value
                Me.RaisePropertyChanged("SOUBOR_ID")
            End Set
        End Property

        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    ''' <summary>
    ''' Request with only two elements. Unlike NactiDoruceni, it sends no USER_NAME, ODBOR or
    ''' VYPRAVENI_ID.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.vitasw.cz/NS/WS/SSL")>  _
    Public Class NactiDoruceniDS
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged

        ''' <summary>
        ''' Declared As Object rather than String, so the runtime type of the assigned value decides
        ''' how the element is written. A String assigned here may be emitted with an xsi:type
        ''' attribute, unlike the String-typed EXT_APP_KOD of the other requests.
        ''' </summary>
        Private eXT_APP_KODField As Object

        Private pREDCHOZIField As Date

        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property EXT_APP_KOD() As Object
            Get
                Return Me.eXT_APP_KODField
            End Get
            Set
                Me.eXT_APP_KODField = value
                Me.RaisePropertyChanged("EXT_APP_KOD")
            End Set
        End Property

        ''' <summary>
        ''' With no DataType, the value is written as a full xsd:dateTime that includes the time of
        ''' day. Date cannot be Nothing and there is no Specified flag, so the element is always
        ''' sent, and an unassigned value goes out as Date.MinValue.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property PREDCHOZI() As Date
            Get
                Return Me.pREDCHOZIField
            End Get
            Set
                Me.pREDCHOZIField = value
                Me.RaisePropertyChanged("PREDCHOZI")
            End Set
        End Property

        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    ''' <summary>
    ''' Reply holding a RESULT code, error text, a record count and the ROW records, in element
    ''' order 0 to 3.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.vitasw.cz/NS/WS/SSL")>  _
    Public Class NactiDoruceniDSResponse
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged

        Private rESULTField As String

        Private eRROR_MSGField As String

        ''' <summary>
        ''' Object-typed, so after a reply is read its runtime type depends on how the incoming
        ''' element is typed. Code should not assume an Integer, and nothing in this class keeps it
        ''' equal to RESULT_RECORDS.Length.
        ''' </summary>
        Private rESULT_RECORDS_COUNTField As Object

        Private rESULT_RECORDSField() As NactiDoruceniDSResponseROW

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

        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property RESULT_RECORDS_COUNT() As Object
            Get
                Return Me.rESULT_RECORDS_COUNTField
            End Get
            Set
                Me.rESULT_RECORDS_COUNTField = value
                Me.RaisePropertyChanged("RESULT_RECORDS_COUNT")
            End Set
        End Property

        ''' <summary>
        ''' Wraps the records in a RESULT_RECORDS element with one ROW child per item, and
        ''' IsNullable False means Nothing items are skipped instead of written as nil. An empty
        ''' wrapper in a reply yields an empty array, while a missing wrapper leaves the property
        ''' Nothing, so check for Nothing before reading Length.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayAttribute(Order:=3),  _
         System.Xml.Serialization.XmlArrayItemAttribute("ROW", IsNullable:=false)>  _
        Public Property RESULT_RECORDS() As NactiDoruceniDSResponseROW()
            Get
                Return Me.rESULT_RECORDSField
            End Get
            Set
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
    ''' One entry of RESULT_RECORDS, holding a VYPRAVENI_ID, a DORUCENO date and a VYSLEDEK value.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.vitasw.cz/NS/WS/SSL")>  _
    Public Class NactiDoruceniDSResponseROW
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged

        Private vYPRAVENI_IDField As String

        Private dORUCENOField As Date

        Private vYSLEDEKField As NactiDoruceniDSResponseROWVYSLEDEK

        ''' <summary>
        ''' xsd:integer held as a String, like the other identifiers, so no numeric range applies on
        ''' this side.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="integer", Order:=0)>  _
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
        ''' DataType date makes the serializer write only the calendar day in yyyy-MM-dd form, so
        ''' any time-of-day part is dropped. With no Specified flag, the element is always present,
        ''' unlike DORUCENO in NactiDoruceniResponse.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="date", Order:=1)>  _
        Public Property DORUCENO() As Date
            Get
                Return Me.dORUCENOField
            End Get
            Set
                Me.dORUCENOField = value
                Me.RaisePropertyChanged("DORUCENO")
            End Set
        End Property

        ''' <summary>
        ''' Uses its own type, NactiDoruceniDSResponseROWVYSLEDEK, which is separate from the
        ''' VYSLEDEK type of the single-lookup reply. The two are not interchangeable when copying
        ''' values.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property VYSLEDEK() As NactiDoruceniDSResponseROWVYSLEDEK
            Get
                Return Me.vYSLEDEKField
            End Get
            Set
                Me.vYSLEDEKField = value
                Me.RaisePropertyChanged("VYSLEDEK")
            End Set
        End Property

        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    ''' <summary>
    ''' Single lookup request. It repeats the USER_NAME, EXT_APP_KOD and ODBOR elements of
    ''' UlozSoubor at Order 0 to 2, followed by one VYPRAVENI_ID in place of the file fields.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.vitasw.cz/NS/WS/SSL")>  _
    Public Class NactiDoruceni
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged

        Private uSER_NAMEField As String

        Private eXT_APP_KODField As String

        Private oDBORField As String

        Private vYPRAVENI_IDField As String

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
        ''' Sent as xsd:integer from text, so a caller that holds a number must format it without
        ''' separators or decimals, e.g. 1234 as "1234".
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="integer", Order:=3)>  _
        Public Property VYPRAVENI_ID() As String
            Get
                Return Me.vYPRAVENI_IDField
            End Get
            Set
                Me.vYPRAVENI_IDField = value
                Me.RaisePropertyChanged("VYPRAVENI_ID")
            End Set
        End Property

        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    ''' <summary>
    ''' Reply to a single lookup. Its DORUCENO and VYSLEDEK elements are optional, and each is
    ''' paired with a Specified flag that the serializer consults.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.vitasw.cz/NS/WS/SSL")>  _
    Public Class NactiDoruceniResponse
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged

        Private rESULTField As String

        Private eRROR_MSGField As String

        Private vYPRAVENI_IDField As String

        Private dORUCENOField As Date

        ''' <summary>
        ''' False by default, so a new instance omits DORUCENO when serialized until the flag is
        ''' set.
        ''' </summary>
        Private dORUCENOFieldSpecified As Boolean

        Private vYSLEDEKField As NactiDoruceniResponseVYSLEDEK

        ''' <summary>
        ''' Also False by default; it governs VYSLEDEK the same way the flag above governs DORUCENO.
        ''' </summary>
        Private vYSLEDEKFieldSpecified As Boolean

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
        ''' Written only when DORUCENOSpecified is True. When reading, the serializer sets that flag
        ''' True if the element is present, so a False flag after reading means the reply had no
        ''' date and DORUCENO still holds Date.MinValue.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="date", Order:=3)>  _
        Public Property DORUCENO() As Date
            Get
                Return Me.dORUCENOField
            End Get
            Set
                Me.dORUCENOField = value
                Me.RaisePropertyChanged("DORUCENO")
            End Set
        End Property

        ''' <summary>
        ''' XmlIgnore keeps the flag itself out of the XML. The serializer links it to DORUCENO only
        ''' through the Specified name suffix, so renaming either property breaks the pairing.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property DORUCENOSpecified() As Boolean
            Get
                Return Me.dORUCENOFieldSpecified
            End Get
            Set
                Me.dORUCENOFieldSpecified = value
                Me.RaisePropertyChanged("DORUCENOSpecified")
            End Set
        End Property

        ''' <summary>
        ''' Written only when VYSLEDEKSpecified is True. It uses a different type from the VYSLEDEK
        ''' of the batch ROW records.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
        Public Property VYSLEDEK() As NactiDoruceniResponseVYSLEDEK
            Get
                Return Me.vYSLEDEKField
            End Get
            Set
                Me.vYSLEDEKField = value
                Me.RaisePropertyChanged("VYSLEDEK")
            End Set
        End Property

        ''' <summary>
        ''' Assigning VYSLEDEK does not set this flag, because its setter touches only its own
        ''' field, so both must be assigned for the element to be written.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property VYSLEDEKSpecified() As Boolean
            Get
                Return Me.vYSLEDEKFieldSpecified
            End Get
            Set
                Me.vYSLEDEKFieldSpecified = value
                Me.RaisePropertyChanged("VYSLEDEKSpecified")
            End Set
        End Property

        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' Same notification helper as the other classes. Each class declares its own, because they
        ''' share no base class beyond Object.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

End Namespace
