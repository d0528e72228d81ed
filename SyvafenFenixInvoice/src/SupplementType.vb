' Describes one attached file for XML serialization and COM: its file name, the digest method, the
' digest value and an optional preview flag written as an XML attribute. The properties store
' values without checks, so the caller must keep the digest value consistent with the named file.
Imports System
Imports System.Xml.Serialization

<Serializable(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42"), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code"), _
  ComClass(SupplementType.ClassId, SupplementType.InterfaceId, SupplementType.EventsId)>  _
Public Class SupplementType

    ''' <summary>
    ''' GUIDs fixed for the COM registration of this class.
    ''' </summary>
    Public Const ClassId As String = "B1E1B0C0-A7E6-4271-8521-9144FC7D38FF"
    Public Const InterfaceId As String = "28124C1A-626D-4bf7-9A28-A4C26DF1B04D"
    Public Const EventsId As String = "CA3E7A32-E8F1-4b46-B3AB-7AA9D266FE05"

    Private filenameField As String

    Private digestMethodField As DigestMethodType

    Private digestValueField As String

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
    ''' Written as the XML attribute preview rather than as an element; the lowercase property name
    ''' is used as the attribute name.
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
    ''' XmlSerializer writes preview only when this is true, and a false preview is still written if
    ''' this flag is set.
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
