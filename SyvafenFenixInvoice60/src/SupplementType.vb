' Describes a file attached to the invoice: its name, a digest method element carrying the
' algorithm and the digest value string. An optional preview attribute is written only while
' previewSpecified is True. Nothing here computes or checks the digest, so the caller must supply
' a value that matches the file and the chosen algorithm.
Option Strict Off
Option Explicit On

Imports System.Xml.Serialization

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 Microsoft.VisualBasic.ComClassAttribute("BB6DD93A-211D-47B1-BD5B-2289CA6E354B", "39B4BEB6-1349-4332-9CA6-9B6987E6D0A1", "9231BE3D-A132-467C-AA64-0CFAAA5E5F66")>  _
Public Class SupplementType
    Public Const ClassId As String = "BB6DD93A-211D-47B1-BD5B-2289CA6E354B"
    Public Const InterfaceId As String = "39B4BEB6-1349-4332-9CA6-9B6987E6D0A1"
    Public Const EventsId As String = "9231BE3D-A132-467C-AA64-0CFAAA5E5F66"

    Private filenameField As String

    Private digestMethodField As DigestMethodType

    Private digestValueField As String

    ''' <summary>
    ''' Boolean defaults to False, so without previewSpecified a False preview and an absent one
    ''' cannot be told apart after reading.
    ''' </summary>
    Private previewField As Boolean

    Private previewFieldSpecified As Boolean

    Public Property Filename() As String
        Get
            Return Me.filenameField
        End Get
        Set(ByVal value As String)
            Me.filenameField = value
        End Set
    End Property

    ''' <summary>
    ''' A DigestMethodType serializes as an element whose only content is its Algorithm attribute,
    ''' and Nothing omits the element.
    ''' </summary>
    Public Property DigestMethod() As DigestMethodType
        Get
            Return Me.digestMethodField
        End Get
        Set(ByVal value As DigestMethodType)
            Me.digestMethodField = value
        End Set
    End Property

    Public Property DigestValue() As String
        Get
            Return Me.digestValueField
        End Get
        Set(ByVal value As String)
            Me.digestValueField = value
        End Set
    End Property

    ''' <summary>
    ''' Serialized as the attribute preview on the supplement element, not as a child element.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property preview() As Boolean
        Get
            Return Me.previewField
        End Get
        Set(ByVal value As Boolean)
            Me.previewField = value
        End Set
    End Property

    ''' <summary>
    ''' Ignored as XML itself. XmlSerializer reads it by name to decide whether preview is emitted,
    ''' and sets it to True when the attribute is present on input.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnoreAttribute()> _
    Public Property previewSpecified() As Boolean
        Get
            Return Me.previewFieldSpecified
        End Get
        Set(ByVal value As Boolean)
            Me.previewFieldSpecified = value
        End Set
    End Property

End Class
