Option Strict Off
Option Explicit On

Imports System.Xml.Serialization

''' <summary>
''' Some abstraction by aggregation over the base Invoice – for the case @
''' that some perceiving application: @
''' - needs to present only those information that are required for so called @
'''   human presentation of the invoice document content @
''' - needs to use less number of information without loosing of conformity @
'''   of such a subset with the standard. @ On this abstraction level the context
'''   is commercial. @
''' <para/>
''' <xs:documentation>Kategorie daně musí klasifikátorem odpovídat staré kategorizaci, kterou lze později použít v daňovém přiznání. Současně je zde i mezinárodní kategorizace.</xs:documentation>
''' </summary>
<System.SerializableAttribute(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42"), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code"), _
 ComClass(ClassifiedTaxCategoryType.ClassId, ClassifiedTaxCategoryType.InterfaceId, ClassifiedTaxCategoryType.EventsId)> _
Public Class ClassifiedTaxCategoryType

    ''' <summary>
    ''' COM identity of the class, interface and events. Keep these values fixed so registered
    ''' clients keep resolving them.
    ''' </summary>
    Public Const ClassId As String = "6EEF0AAA-E28A-4BF6-9BE9-AAD2BE73C32E"
    Public Const InterfaceId As String = "E537FF2C-6B3E-4040-9D08-B7EBB00936F2"
    Public Const EventsId As String = "2264CA18-A126-4084-86E0-E38D9E3F4824"

    ''' <summary>
    ''' Percent has no Specified flag, so it is always written. A category left at its defaults
    ''' serializes Percent as 0.
    ''' </summary>
    Private percentField As Double
    Private vATCalculationMethodField As VATCalculationMethodType
    Private vATApplicableField As Boolean
    Private vATApplicableFieldSpecified As Boolean
    Private localReverseChargeField As LocalReverseChargeType

    Public Property Percent() As Double
        Get
            Return Me.percentField
        End Get
        Set(ByVal value As Double)
            Me.percentField = value
        End Set
    End Property

    Public Property VATCalculationMethod() As VATCalculationMethodType
        Get
            Return Me.vATCalculationMethodField
        End Get
        Set(ByVal value As VATCalculationMethodType)
            Me.vATCalculationMethodField = value
        End Set
    End Property

    ''' <summary>
    ''' Written only when VATApplicableSpecified is True. This gives three distinct outputs:
    ''' True, False, and no element at all. Setting VATApplicable does not set the flag.
    ''' </summary>
    Public Property VATApplicable() As Boolean
        Get
            Return Me.vATApplicableField
        End Get
        Set(ByVal value As Boolean)
            Me.vATApplicableField = value
        End Set
    End Property

    <XmlIgnore()> _
    Public Property VATApplicableSpecified() As Boolean
        Get
            Return Me.vATApplicableFieldSpecified
        End Get
        Set(ByVal value As Boolean)
            Me.vATApplicableFieldSpecified = value
        End Set
    End Property

    Public Property LocalReverseCharge() As LocalReverseChargeType
        Get
            Return Me.localReverseChargeField
        End Get
        Set(ByVal value As LocalReverseChargeType)
            Me.localReverseChargeField = value
        End Set
    End Property

    ''' <summary>
    ''' XmlSerializer and COM creation need this public parameterless constructor. Percent
    ''' starts at 0 and both Boolean fields at False.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

End Class
