' Defines XML serialization shapes for an electronic invoice schema: one class for a package
' manifest's main document entry, and enumerations whose members map to the exact text written to
' or read from XML. XmlSerializer works with the class through its public properties: filename
' becomes an anyURI attribute, and AnyAttr collects any attributes the type does not declare. The
' helper functions let callers build and read the AnyAttr array one item at a time. They share the
' backing array with the property and also keep a cached count.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Xml.Serialization


<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, Namespace:="http://isdoc.cz/namespace/2013/manifest"),  _
 Microsoft.VisualBasic.ComClass("150AE6FC-CDC0-4EE4-B5E7-36CD463AD475", "B8E96755-6EA2-468C-AEE8-B9B767CEF585", "F0CA6D54-9E26-4114-A11C-0230D1E92F82")>  _
Public Class manifestMaindocument
    
    ' The CLSID for this class.
    Public Const ClassId As String = "150AE6FC-CDC0-4EE4-B5E7-36CD463AD475"
    
    ' The interface ID.
    Public Const InterfaceId As String = "B8E96755-6EA2-468C-AEE8-B9B767CEF585"
    
    ' The event interface ID.
    Public Const EventsId As String = "F0CA6D54-9E26-4114-A11C-0230D1E92F82"
    
    Private filenameField As String
    
    ''' <summary>
    ''' Stays Nothing until a caller or the serializer assigns it; the add and length helpers treat
    ''' Nothing as an empty list.
    ''' </summary>
    Private anyAttrField() As System.Xml.XmlAttribute
    
    ''' <summary>
    ''' Only the add and get helpers refresh this count, so assigning AnyAttr directly leaves it
    ''' stale; take lengths from the array instead.
    ''' </summary>
    Private countAnyAttrField As Integer
    
    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute(DataType:="anyURI")>  _
    Public Property filename() As String
        Get
            Return Me.filenameField
        End Get
        Set
            Me.filenameField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlAnyAttributeAttribute()>  _
    Public Property AnyAttr() As System.Xml.XmlAttribute()
        Get
            Return Me.anyAttrField
        End Get
        Set
            Me.anyAttrField = value
        End Set
    End Property
    
    ''' <summary>
    ''' Grows the array by one slot per call and stores the attribute in the new last slot. For
    ''' example, with 2 items the count becomes 3, ReDim Preserve keeps slots 0 and 1, and slot 2 is
    ''' filled. From Nothing, the length helper reports 0, so the first add creates a one-element
    ''' array. Returns True on success; a failure is rethrown rather than reported as False.
    ''' </summary>
    Public Function anyAttrFieldAdd(ByVal aXmlAttribute As System.Xml.XmlAttribute) As Boolean
        Dim aResult As Boolean = false
        Me.countAnyAttrField = Me.GetLengthAnyAttrField() + 1
        Try
            ReDim Preserve Me.anyAttrField(0 To Me.countAnyAttrField-1)
            Me.anyAttrField(Me.countAnyAttrField-1) = aXmlAttribute
            aResult = true
        Catch ex As System.Exception
            Throw ex
        End Try
        Return aResult
    End Function
    
    ''' <summary>
    ''' Reads one attribute by zero-based index after refreshing the cached count. An index past the
    ''' end throws with the requested and maximum index, e.g. index 3 on a 3-item array reports
    ''' maximum 2. A negative index fails on the array access itself, and an unset array fails when
    ''' Length is read.
    ''' </summary>
    Public Function GetItemAnyAttrField(ByVal aIndex As Integer) As System.Xml.XmlAttribute
        Dim aResult As System.Xml.XmlAttribute = Nothing
        Try
            Me.countAnyAttrField = Me.anyAttrField.Length
            If aIndex > (Me.countAnyAttrField - 1) Then
                Throw New System.Exception("Dotaz na prvek " & aIndex & " ze seznamu anyAttrField je mimo rozsah. Maximální index v seznamu anyAttrField je " & (Me.countAnyAttrField - 1) & ".")
            End If
            aResult = Me.anyAttrField(aIndex)
        Catch ex As System.Exception
            Throw ex
        End Try
        Return aResult
    End Function
    
    ''' <summary>
    ''' Catches the NullReferenceException from reading Length on an unset array and returns 0,
    ''' which lets anyAttrFieldAdd start from an empty list.
    ''' </summary>
    Public Function GetLengthAnyAttrField() As Integer
        Dim aResult As Integer = 0
        Try
            aResult = Me.anyAttrField.Length
        Catch ex As NullReferenceException
            aResult = 0
        Catch ex As Exception
            Throw ex
        End Try
        Return aResult
    End Function
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42"),  _
 System.SerializableAttribute()>  _
Public Enum BatchOrSerialNumberType
    
    ''' <summary>
    ''' Without XmlEnum attributes, B and S are written under their member names, so renaming a
    ''' member changes the XML text.
    ''' </summary>
    B
    
    S
End Enum

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42"),  _
 System.SerializableAttribute()>  _
Public Enum DocumentTypeType
    
    ''' <summary>
    ''' The quoted XmlEnum value is the XML text, not the member name; Item1 reads and writes "1".
    ''' </summary>
    <System.Xml.Serialization.XmlEnumAttribute("1")>  _
    Item1
    
    <System.Xml.Serialization.XmlEnumAttribute("2")>  _
    Item2
    
    <System.Xml.Serialization.XmlEnumAttribute("3")>  _
    Item3
    
    <System.Xml.Serialization.XmlEnumAttribute("4")>  _
    Item4
    
    <System.Xml.Serialization.XmlEnumAttribute("5")>  _
    Item5
    
    <System.Xml.Serialization.XmlEnumAttribute("6")>  _
    Item6
    
    <System.Xml.Serialization.XmlEnumAttribute("7")>  _
    Item7
End Enum

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42"),  _
 System.SerializableAttribute(),  _
 System.Xml.Serialization.XmlTypeAttribute(IncludeInSchema:=false, Namespace:="http://isdoc.cz/namespace/2013")>  _
Public Enum ItemsChoiceType
    
    ''' <summary>
    ''' IncludeInSchema false keeps this type out of schema export; members serialize by name, so
    ''' each name must match the expected XML text exactly.
    ''' </summary>
    Preformatted
    
    RegisterDate
    
    RegisterFileRef
    
    RegisterKeptAt
End Enum

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42"),  _
 System.SerializableAttribute(),  _
 System.Xml.Serialization.XmlTypeAttribute(IncludeInSchema:=false)>  _
Public Enum ItemsChoiceType1
    
    ''' <summary>
    ''' Like the previous choice enum, members serialize by name, but no namespace is set on this
    ''' type.
    ''' </summary>
    BIC
    
    BankCode
    
    ConstantSymbol
    
    DocumentID
    
    IBAN
    
    ID
    
    IssueDate
    
    Name
    
    PaymentDueDate
    
    SpecificSymbol
    
    VariableSymbol
End Enum

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42"),  _
 System.SerializableAttribute()>  _
Public Enum PaymentMeansCodeType
    
    ''' <summary>
    ''' Codes are not contiguous; Item31 writes "31", and reading an unlisted code such as "30"
    ''' makes deserialization fail.
    ''' </summary>
    <System.Xml.Serialization.XmlEnumAttribute("10")>  _
    Item10
    
    <System.Xml.Serialization.XmlEnumAttribute("20")>  _
    Item20
    
    <System.Xml.Serialization.XmlEnumAttribute("31")>  _
    Item31
    
    <System.Xml.Serialization.XmlEnumAttribute("42")>  _
    Item42
    
    <System.Xml.Serialization.XmlEnumAttribute("48")>  _
    Item48
    
    <System.Xml.Serialization.XmlEnumAttribute("49")>  _
    Item49
    
    <System.Xml.Serialization.XmlEnumAttribute("50")>  _
    Item50
    
    <System.Xml.Serialization.XmlEnumAttribute("97")>  _
    Item97
End Enum

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42"),  _
 System.SerializableAttribute()>  _
Public Enum VATCalculationMethodType
    
    ''' <summary>
    ''' Only "0" and "1" are accepted; any other value fails deserialization.
    ''' </summary>
    <System.Xml.Serialization.XmlEnumAttribute("0")>  _
    Item0
    
    <System.Xml.Serialization.XmlEnumAttribute("1")>  _
    Item1
End Enum

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42"),  _
 System.SerializableAttribute()>  _
Public Enum VersionType
    
    ''' <summary>
    ''' Member names drop the dots, so Item521 maps to "5.2.1"; supporting another version needs
    ''' both a new member and its exact XmlEnum text.
    ''' </summary>
    <System.Xml.Serialization.XmlEnumAttribute("5.2")>  _
    Item52
    
    <System.Xml.Serialization.XmlEnumAttribute("5.2.1")>  _
    Item521
    
    <System.Xml.Serialization.XmlEnumAttribute("5.2.2")>  _
    Item522
    
    <System.Xml.Serialization.XmlEnumAttribute("5.2.3")>  _
    Item523
    
    <System.Xml.Serialization.XmlEnumAttribute("5.3")>  _
    Item53
    
    <System.Xml.Serialization.XmlEnumAttribute("5.3.1")>  _
    Item531
    
    <System.Xml.Serialization.XmlEnumAttribute("6.0")>  _
    Item60
    
    <System.Xml.Serialization.XmlEnumAttribute("6.0.1")>  _
    Item601
    
    <System.Xml.Serialization.XmlEnumAttribute("6.0.2")>  _
    Item602
End Enum
