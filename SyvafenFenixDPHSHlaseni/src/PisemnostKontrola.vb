' Collects XML content that no named member maps to: XmlSerializer puts every child element into
' Any and every attribute into AnyAttr, and writes them back out from those arrays. The arrays can
' be replaced whole through the properties or grown one item at a time with AnyFieldAdd and
' AnyAttrFieldAdd. Both Add functions read the current array length on each call, so the two
' routes can be mixed in any order. The class is exposed to COM through the ComClass attribute.
Option Strict Off
Option Explicit On

Imports System.Xml.Serialization
Imports System
Imports System.ComponentModel

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42")>  _
<System.SerializableAttribute()>  _
<System.Diagnostics.DebuggerStepThroughAttribute()>  _
<System.ComponentModel.DesignerCategoryAttribute("code")>  _
<System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true)>  _
<Microsoft.VisualBasic.ComClassAttribute(PisemnostKontrola.ClassId, PisemnostKontrola.InterfaceId, PisemnostKontrola.EventsId)> _
Public Class PisemnostKontrola

#Region "COM GUIDs"
    ' These  GUIDs provide the COM identity for this class 
    ' and its COM interfaces. If you change them, existing 
    ' clients will no longer be able to access the class.
    Public Const ClassId As String = "6EE96CCE-C0DA-4455-87C5-19A13FDAD466"
    Public Const InterfaceId As String = "A99CEAFC-4ECC-4d38-8974-3779DE8C9132"
    Public Const EventsId As String = "A0472EE5-CA1A-42cc-A79D-F3B3B83DF749"
#End Region

    
    ''' <summary>
    ''' Stays Nothing until it is assigned or first added to, and while it is Nothing no extra child
    ''' elements are written.
    ''' </summary>
    Private anyField() As System.Xml.XmlElement
    
    Private anyAttrField() As System.Xml.XmlAttribute
    
    
    ''' <summary>
    ''' Holds the array length, read again at each AnyFieldAdd call; it sets the array length at the next call.
    ''' </summary>
    Private countAnyField As Integer
    
    Private countAnyAttrField As Integer
    
    <System.Xml.Serialization.XmlAnyElementAttribute()>  _
    Public Property Any() As System.Xml.XmlElement()
        Get
            Return Me.anyField
        End Get
        Set
            Me.anyField = value
        End Set
    End Property
    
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
    ''' Either returns True or lets the exception propagate, so a caller never sees False. Each call
    ''' copies the whole array, so n additions copy on the order of n squared items.
    ''' </summary>
    Public Function AnyFieldAdd(ByVal aAnyField As System.Xml.XmlElement) As Boolean
        AnyFieldAdd = False
        ' With two elements stored, the count becomes 3, the array is resized to length 3 and the
        ' new element goes at index 2. When the array is Nothing, a one-element array is created.
        If Me.anyField Is Nothing Then Me.countAnyField = 0 Else Me.countAnyField = Me.anyField.Length
        Me.countAnyField += 1
        Try
            ReDim Preserve Me.anyField(Me.countAnyField - 1)
            ' The argument is stored without a check, so passing Nothing leaves a Nothing entry in
            ' the array.
            Me.anyField(Me.countAnyField - 1) = aAnyField
            AnyFieldAdd = True
        Catch ex As Exception
            Throw ex
        Finally
        End Try
    End Function
    
    Public Function AnyAttrFieldAdd(ByVal aAnyAttrField As System.Xml.XmlAttribute) As Boolean
        AnyAttrFieldAdd = False
        ' Grows the attribute array by one in the same way as AnyFieldAdd.
        If Me.anyAttrField Is Nothing Then Me.countAnyAttrField = 0 Else Me.countAnyAttrField = Me.anyAttrField.Length
        Me.countAnyAttrField += 1
        Try
            ReDim Preserve Me.anyAttrField(Me.countAnyAttrField - 1)
            Me.anyAttrField(Me.countAnyAttrField - 1) = aAnyAttrField
            AnyAttrFieldAdd = True
        Catch ex As Exception
            Throw ex
        Finally
        End Try
    End Function
End Class
