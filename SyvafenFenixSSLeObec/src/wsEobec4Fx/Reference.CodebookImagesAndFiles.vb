' Holds the XML request and response shapes that System.Xml.Serialization maps to and from one XML
' namespace. Two request classes, DejElektronickeObrazy and DejSoubor, carry a user name, an
' application code and an ODBOR value; the first adds OBJEKT_ID and the second adds SOUBOR_ID. The
' list responses carry a RESULT code, an error text, a record count and a RESULT_RECORDS array of
' ROW objects. DejSouborResponse instead carries a file name and its content as bytes. Every class
' raises PropertyChanged from each setter through its own protected RaisePropertyChanged.
Option Strict On
Option Explicit On

Imports System
Imports System.CodeDom.Compiler
Imports System.ComponentModel
Imports System.Xml.Serialization

Namespace wsEobec4Fx
    
    ''' <summary>
    ''' The serializer writes this class as an anonymous, inline-defined type in the fixed namespace
    ''' above, with no named schema type of its own. Every class below repeats this attribute set
    ''' and the same field, property and event layout. Every serialized property here carries an
    ''' explicit Order, and XmlSerializer rejects a type that mixes ordered and unordered members,
    ''' so a property added to any class here also needs an Order that is not yet used.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.vitasw.cz/NS/WS/SSL", AnonymousType:=true)>  _
    Public Class DejCiselnikResponse
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Holds RESULT as text even though the schema type is nonPositiveInteger, so values such
        ''' as "0" or "-3" arrive unparsed and callers must convert them themselves.
        ''' </summary>
        Private rESULTField As String
        
        Private eRROR_MSGField As String
        
        ''' <summary>
        ''' The count travels as a separate element and is never compared with the RESULT_RECORDS
        ''' array length, so a response saying "5" with two ROW elements is taken as it is.
        ''' </summary>
        Private rESULT_RECORDS_COUNTField As String
        
        ''' <summary>
        ''' Stays Nothing when the RESULT_RECORDS wrapper element is absent, while an empty wrapper
        ''' yields a zero-length array, so callers must handle both cases before indexing.
        ''' </summary>
        Private rESULT_RECORDSField() As DejCiselnikResponseROW
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0, DataType:="nonPositiveInteger")>  _
        Public Property RESULT() As String
            Get
                Return Me.rESULTField
            End Get
            Set
                Me.rESULTField = value
                ' Raised on every assignment, even when the new value equals the old one. During
                ' deserialization the serializer builds a fresh object with no subscribers, so the
                ' null check in RaisePropertyChanged skips the call.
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
        <System.Xml.Serialization.XmlElementAttribute(Order:=2, DataType:="integer")>  _
        Public Property RESULT_RECORDS_COUNT() As String
            Get
                Return Me.rESULT_RECORDS_COUNTField
            End Get
            Set
                ' Any text is accepted here, and no check ties it to the integer schema type.
                Me.rESULT_RECORDS_COUNTField = value
                Me.RaisePropertyChanged("RESULT_RECORDS_COUNT")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlArrayAttribute(Order:=3),  _
         System.Xml.Serialization.XmlArrayItemAttribute("ROW", IsNullable:=false)>  _
        Public Property RESULT_RECORDS() As DejCiselnikResponseROW()
            Get
                Return Me.rESULT_RECORDSField
            End Get
            Set
                ' Only the array reference is stored, so later changes to elements inside the
                ' array raise no event for RESULT_RECORDS; only replacing the whole array does.
                Me.rESULT_RECORDSField = value
                Me.RaisePropertyChanged("RESULT_RECORDS")
            End Set
        End Property
        
        ''' <summary>
        ''' Each class declares its own event, and Visual Basic backs it with the hidden
        ''' PropertyChangedEvent field that RaisePropertyChanged reads.
        ''' </summary>
        Public Event PropertyChanged As ComponentModel.PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' The delegate is read once into a local, so if a handler is removed on another thread
            ' between the check and the call, the call still uses a non-null delegate.
            Dim propertyChanged As ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                ' Handlers run synchronously on the thread of the setter, so an exception in a
                ' handler propagates out of the property assignment.
                propertyChanged(Me, New ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.vitasw.cz/NS/WS/SSL", AnonymousType:=true)>  _
    Public Class DejCiselnikResponseROW
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' KOD is declared as an integer in the schema but kept as text, so leading zeros or large
        ''' values pass through unchanged.
        ''' </summary>
        Private kODField As String
        
        ''' <summary>
        ''' TEXT is the display text paired with KOD in each ROW element of a code-list response.
        ''' </summary>
        Private tEXTField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0, DataType:="integer")>  _
        Public Property KOD() As String
            Get
                Return Me.kODField
            End Get
            Set
                Me.kODField = value
                Me.RaisePropertyChanged("KOD")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property TEXT() As String
            Get
                Return Me.tEXTField
            End Get
            Set
                Me.tEXTField = value
                Me.RaisePropertyChanged("TEXT")
            End Set
        End Property
        
        Public Event PropertyChanged As ComponentModel.PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.vitasw.cz/NS/WS/SSL", AnonymousType:=true)>  _
    Public Class DejElektronickeObrazy
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Request fields are written in Order 0 to 3: USER_NAME, EXT_APP_KOD, ODBOR, then
        ''' OBJEKT_ID. Changing an Order value changes the element sequence sent on the wire.
        ''' </summary>
        Private uSER_NAMEField As String
        
        Private eXT_APP_KODField As String
        
        ''' <summary>
        ''' ODBOR is a String marked with the integer schema type, so a non-numeric value is not
        ''' rejected here.
        ''' </summary>
        Private oDBORField As String
        
        ''' <summary>
        ''' OBJEKT_ID uses the same text-as-integer mapping as ODBOR.
        ''' </summary>
        Private oBJEKT_IDField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property USER_NAME() As String
            Get
                Return Me.uSER_NAMEField
            End Get
            Set
                Me.uSER_NAMEField = value
                ' This setter, like every setter in the file, stores the value before raising the
                ' event, so a handler that reads the property sees the new value.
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
        <System.Xml.Serialization.XmlElementAttribute(Order:=2, DataType:="integer")>  _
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
        <System.Xml.Serialization.XmlElementAttribute(Order:=3, DataType:="integer")>  _
        Public Property OBJEKT_ID() As String
            Get
                Return Me.oBJEKT_IDField
            End Get
            Set
                Me.oBJEKT_IDField = value
                Me.RaisePropertyChanged("OBJEKT_ID")
            End Set
        End Property
        
        Public Event PropertyChanged As ComponentModel.PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.vitasw.cz/NS/WS/SSL", AnonymousType:=true)>  _
    Public Class DejElektronickeObrazyResponse
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private rESULTField As String
        
        Private eRROR_MSGField As String
        
        Private rESULT_RECORDS_COUNTField As String
        
        ''' <summary>
        ''' Holds ROW elements wrapped in a RESULT_RECORDS element. IsNullable False on the item
        ''' attribute means a Nothing entry is not written as an element with a nil marker.
        ''' </summary>
        Private rESULT_RECORDSField() As DejElektronickeObrazyResponseROW
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0, DataType:="nonPositiveInteger")>  _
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
        <System.Xml.Serialization.XmlElementAttribute(Order:=2, DataType:="integer")>  _
        Public Property RESULT_RECORDS_COUNT() As String
            Get
                Return Me.rESULT_RECORDS_COUNTField
            End Get
            Set
                Me.rESULT_RECORDS_COUNTField = value
                ' The record count is text and independent of RESULT_RECORDS, as in
                ' DejCiselnikResponse.
                Me.RaisePropertyChanged("RESULT_RECORDS_COUNT")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlArrayAttribute(Order:=3),  _
         System.Xml.Serialization.XmlArrayItemAttribute("ROW", IsNullable:=false)>  _
        Public Property RESULT_RECORDS() As DejElektronickeObrazyResponseROW()
            Get
                Return Me.rESULT_RECORDSField
            End Get
            Set
                Me.rESULT_RECORDSField = value
                ' Replacing the array raises the event, but editing a ROW inside it raises only
                ' that row's own PropertyChanged.
                Me.RaisePropertyChanged("RESULT_RECORDS")
            End Set
        End Property
        
        Public Event PropertyChanged As ComponentModel.PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.vitasw.cz/NS/WS/SSL", AnonymousType:=true)>  _
    Public Class DejElektronickeObrazyResponseROW
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' SOUBOR_ID in a row is plain text with no integer schema type, the same declaration as
        ''' SOUBOR_ID in DejSoubor.
        ''' </summary>
        Private sOUBOR_IDField As String
        
        Private nAZEVField As String
        
        ''' <summary>
        ''' FILENAME and NAZEV are separate elements, and nothing here derives one from the other.
        ''' </summary>
        Private fILENAMEField As String
        
        ''' <summary>
        ''' Serialized as a nested ROLE element at Order 3, after FILENAME. It stays Nothing when
        ''' the element is missing.
        ''' </summary>
        Private rOLEField As DejElektronickeObrazyResponseROWROLE
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property SOUBOR_ID() As String
            Get
                Return Me.sOUBOR_IDField
            End Get
            Set
                Me.sOUBOR_IDField = value
                Me.RaisePropertyChanged("SOUBOR_ID")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property NAZEV() As String
            Get
                Return Me.nAZEVField
            End Get
            Set
                Me.nAZEVField = value
                Me.RaisePropertyChanged("NAZEV")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property FILENAME() As String
            Get
                Return Me.fILENAMEField
            End Get
            Set
                Me.fILENAMEField = value
                Me.RaisePropertyChanged("FILENAME")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
        Public Property ROLE() As DejElektronickeObrazyResponseROWROLE
            Get
                Return Me.rOLEField
            End Get
            Set
                Me.rOLEField = value
                ' Assigning a new ROLE object raises the event here, while changes made inside the
                ' existing ROLE object do not.
                Me.RaisePropertyChanged("ROLE")
            End Set
        End Property
        
        Public Event PropertyChanged As ComponentModel.PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.vitasw.cz/NS/WS/SSL", AnonymousType:=true)>  _
    Public Class DejSoubor
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private uSER_NAMEField As String
        
        Private eXT_APP_KODField As String
        
        Private oDBORField As String
        
        ''' <summary>
        ''' Unlike ODBOR, SOUBOR_ID carries no DataType, so the serializer writes it as an ordinary
        ''' string element.
        ''' </summary>
        Private sOUBOR_IDField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property USER_NAME() As String
            Get
                Return Me.uSER_NAMEField
            End Get
            Set
                Me.uSER_NAMEField = value
                ' As in every class here, the setter does not validate input, so an empty or
                ' Nothing USER_NAME is sent as given.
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
        <System.Xml.Serialization.XmlElementAttribute(Order:=2, DataType:="integer")>  _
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
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
        Public Property SOUBOR_ID() As String
            Get
                Return Me.sOUBOR_IDField
            End Get
            Set
                Me.sOUBOR_IDField = value
                Me.RaisePropertyChanged("SOUBOR_ID")
            End Set
        End Property
        
        Public Event PropertyChanged As ComponentModel.PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.vitasw.cz/NS/WS/SSL", AnonymousType:=true)>  _
    Public Class DejSouborResponse
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' RESULT, like the other RESULT fields in this file, is nonPositiveInteger text, so a
        ''' value such as "1" would break the schema type while still being stored here.
        ''' </summary>
        Private rESULTField As String
        
        Private eRROR_MSGField As String
        
        Private fILENAMEField As String
        
        ''' <summary>
        ''' Starts as "base64" on every new instance, including one built by the serializer, so the
        ''' text stays "base64" when the response omits the ENCODING element.
        ''' </summary>
        Private eNCODINGField As String = "base64"
        
        ''' <summary>
        ''' Holds the decoded bytes, not base64 text. The serializer converts in both directions, so
        ''' bytes 1, 2, 3 travel as "AQID" and arrive back as three bytes.
        ''' </summary>
        Private dATAField() As Byte
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0, DataType:="nonPositiveInteger")>  _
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
        Public Property FILENAME() As String
            Get
                Return Me.fILENAMEField
            End Get
            Set
                Me.fILENAMEField = value
                Me.RaisePropertyChanged("FILENAME")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
        Public Property ENCODING() As String
            Get
                Return Me.eNCODINGField
            End Get
            Set
                Me.eNCODINGField = value
                ' ENCODING is a plain text element, and changing it does not alter how DATA is
                ' written, which stays base64Binary whatever this value says.
                Me.RaisePropertyChanged("ENCODING")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary", Order:=4)>  _
        Public Property DATA() As Byte()
            Get
                Return Me.dATAField
            End Get
            Set
                ' Only the array reference is stored. Changing bytes inside the array afterwards
                ' raises no event, and a Nothing value leaves the DATA element out of the output.
                Me.dATAField = value
                Me.RaisePropertyChanged("DATA")
            End Set
        End Property
        
        Public Event PropertyChanged As ComponentModel.PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Each class repeats this helper. Because it is Protected, a derived class can raise
        ''' PropertyChanged for its own added properties by passing their names.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
End Namespace
