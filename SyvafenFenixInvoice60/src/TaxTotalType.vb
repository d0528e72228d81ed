' Aggregates tax subtotals into one total: a TaxSubTotalType array is serialized as repeated
' TaxSubTotal elements, next to TaxAmount and an optional TaxAmountCurr gated by its Specified
' flag. The array can be replaced through the property or grown one item at a time with
' TaxSubTotalFieldAdd, and read with GetLengthTaxSubTotalField and GetItemTaxSubTotalField. No
' member sums the subtotals into TaxAmount.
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
''' <xs:documentation>Daň celkem.</xs:documentation>
''' </summary>
<System.SerializableAttribute(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42"), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code"), _
 ComClass(TaxTotalType.ClassId, TaxTotalType.InterfaceId, TaxTotalType.EventsId)> _
Public Class TaxTotalType

    Public Const ClassId As String = "BA6EAE20-6D64-4265-BA18-51AC923B2701"
    Public Const InterfaceId As String = "6EBC6EFB-EBA6-4276-A2A3-82287AB5ECE2"
    Public Const EventsId As String = "CDF393FD-54DF-4649-A495-728C6AD958C4"

    Private taxSubTotalField() As TaxSubTotalType
    Private taxAmountCurrField As Double
    Private taxAmountCurrFieldSpecified As Boolean
    Private taxAmountField As Double
    ''' <summary>
    ''' This count is refreshed by TaxSubTotalFieldAdd and GetItemTaxSubTotalField. Being private,
    ''' it is not serialized, and the length getter does not read it back.
    ''' </summary>
    Private countTaxSubTotalField As Integer

    ''' <summary>
    ''' Without a wrapper element each array item becomes its own TaxSubTotal child, and a Nothing
    ''' array writes none.
    ''' </summary>
    <XmlElementAttribute("TaxSubTotal")> _
    Public Property TaxSubTotal() As TaxSubTotalType()
        Get
            Return Me.taxSubTotalField
        End Get
        Set(ByVal value As TaxSubTotalType())
            Me.taxSubTotalField = value
        End Set
    End Property

    Public Property TaxAmountCurr() As Double
        Get
            Return Me.taxAmountCurrField
        End Get
        Set(ByVal value As Double)
            Me.taxAmountCurrField = value
        End Set
    End Property

    <XmlIgnore()> _
    Public Property TaxAmountCurrSpecified() As Boolean
        Get
            Return Me.taxAmountCurrFieldSpecified
        End Get
        Set(ByVal value As Boolean)
            Me.taxAmountCurrFieldSpecified = value
        End Set
    End Property

    Public Property TaxAmount() As Double
        Get
            Return Me.taxAmountField
        End Get
        Set(ByVal value As Double)
            Me.taxAmountField = value
        End Set
    End Property

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Grows the array by one and stores the item at the new last index. ReDim Preserve allocates a
    ''' new array and copies into it, so each call costs the current length, and an array earlier
    ''' passed to the TaxSubTotal setter keeps its old size. Example: with 2 items the count becomes
    ''' 3, the bounds become 0 To 2, and the item lands at index 2.
    ''' </summary>
    Public Function TaxSubTotalFieldAdd(ByVal aTaxSubTotalField As TaxSubTotalType) As Boolean
        Dim lRet As Boolean = False
        If taxSubTotalField IsNot Nothing Then
            countTaxSubTotalField = taxSubTotalField.Length
        Else
            countTaxSubTotalField = 0
        End If
        countTaxSubTotalField += 1
        Try
            ReDim Preserve taxSubTotalField(0 To countTaxSubTotalField - 1)
            taxSubTotalField(countTaxSubTotalField - 1) = aTaxSubTotalField
            lRet = True
        Catch EE As Exception
            Throw EE
        End Try
        Return lRet
    End Function

    ''' <summary>
    ''' An index past the end throws an Exception naming the index and the highest valid one; aIndex
    ''' 3 on 3 items reports a maximum of 2. A Nothing array or a negative index fails with the
    ''' runtime's own exception instead.
    ''' </summary>
    Public Function GetItemTaxSubTotalField(ByVal aIndex As Integer) As TaxSubTotalType
        Dim lRet As TaxSubTotalType = Nothing
        Try
            countTaxSubTotalField = taxSubTotalField.Length
            If aIndex > countTaxSubTotalField - 1 Then
                Throw New Exception("Dotaz na prvek " & aIndex & " ze seznamu taxSubTotalField je mimo rozsah. Maximální index v seznamu taxSubTotalField je " & countTaxSubTotalField - 1 & ".")
            End If
            lRet = taxSubTotalField(aIndex)
        Catch EE As Exception
            Throw EE
        End Try
        Return lRet
    End Function

    ''' <summary>
    ''' Returns 0 rather than failing when no array has been assigned, by catching the
    ''' NullReferenceException from Length.
    ''' </summary>
    Public Function GetLengthTaxSubTotalField() As Integer
        Dim lRet As Integer = 0
        Try
            lRet = taxSubTotalField.Length
        Catch ENR As NullReferenceException
            lRet = 0
        Catch EE As Exception
            Throw EE
        End Try
        Return lRet
    End Function

End Class
