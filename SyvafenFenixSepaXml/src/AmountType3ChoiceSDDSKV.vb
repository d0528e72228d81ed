Option Strict Off
Option Explicit On

Imports System.Xml.Serialization
Imports System.ComponentModel

''' <summary>
''' Částka v měně
''' </summary>
<Serializable(), _
System.Xml.Serialization.XmlType(Namespace:="urn:iso:std:iso:20022:tech:xsd:pain.001.001.03"), _
System.Diagnostics.DebuggerStepThroughAttribute(), _
System.ComponentModel.DesignerCategoryAttribute("code"), _
System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.33440"), _
Global.Microsoft.VisualBasic.ComClass(AmountType3Choice.ClassId, AmountType3Choice.InterfaceId, AmountType3Choice.EventsId)> _
Partial Public Class AmountType3Choice
    
    Inherits Object
    
    ''' <summary>
    ''' The XmlElement mapping on Item picks the tag from each element's runtime type:
    ''' EquivalentAmount2 becomes EqvtAmt and CNB_EUR becomes InstdAmt. Items of any other type make
    ''' serialisation fail.
    ''' </summary>
    Private itemField As Object
    
    Private itemFieldCount As Integer
    
    '''<summary>
    '''poznámky  popisky v XML: InstructedAmount, EquivalentAmount
    '''</summary>
    <System.Xml.Serialization.XmlElementAttribute("EqvtAmt", GetType(EquivalentAmount2)),  _
     System.Xml.Serialization.XmlElementAttribute("InstdAmt", GetType(ActiveOrHistoricCurrencyAndAmount_CNB_EUR))>  _
    Public Property Item() As Object()
        Get
            Return Me.itemField
        End Get
        Set
            Me.itemField = value
        End Set
    End Property
    
#Region "COM GUIDs"
    ' These  GUIDs provide the COM identity for this class 
    ' and its COM interfaces. If you change them, existing 
    ' clients will no longer be able to access the class.
    Public Const ClassId As String = "43DD8DEC-27EA-4238-8A41-B375F07A289D"
    Public Const InterfaceId As String = "C02AA639-7DCE-475C-84F2-A8EAEFF650C4"
    Public Const EventsId As String = "92B0ED69-F3FB-4234-804B-2C380E216A0C"
#End Region
    
    '''<summary>
    '''Dynamická změna počtu položek v poli
    '''</summary>
    Public Function ItemFieldAdd(ByVal aItemField As Object) As Boolean
        Dim vOk As Boolean
        vOk = False
        ' The count is taken from the current array, so items assigned through Item are kept. For
        ' example, with 2 items the count becomes 3 and the new item goes to index 2.
        itemFieldCount = Me.GetLengthItemsField()
        itemFieldCount += 1
        Try 
            ' ReDim Preserve copies the items into a new array. An array obtained earlier from
            ' Item does not see the added element.
            ReDim Preserve Me.itemField(Me.itemFieldCount - 1)
            Me.itemField(Me.itemFieldCount - 1) = aItemField
            vOk = true
        Catch vEx As Exception 
        Throw vEx
        End Try
        ' A failure is rethrown, so this only ever returns True.
        Return vOk
    End Function
    
    '''<summary>
    '''Vrátí prvek z pole podle zadaného indexu.
    '''</summary>
    Public Function GetItemField(ByVal aIndex As Integer) As Object
        Dim vItemField As Object = Nothing
        Try 
            ' A Nothing array raises NullReferenceException here, which goes to the caller.
            ' GetLengthItemsField gives 0 in that case, but this method does not.
            itemFieldCount = Me.itemField.Length
            ' The upper bound is reported with the maximum index, so index 3 on three items
            ' reports 2. A negative index fails at the array access instead.
            If aIndex > Me.itemFieldCount - 1 Then       
                Throw New System.Exception("Dotaz na prvek " & aIndex & " ze seznamu " & "itemField" & " je mimo rozsah. Maximální index v seznamu " & "itemField" & " je " & Me.itemFieldCount - 1 & ".")
            End If
            vItemField = Me.itemField(aIndex)

        Catch vEx As Exception 
        Throw vEx
        End Try
        Return vItemField
    End Function
    
    '''<summary>
    '''Zjištění počtu prvků v poli
    '''</summary>
    Public Function GetLengthItemsField() As Integer
        Dim vPocetItems As Integer = 0
        Try 
            vPocetItems = Me.itemField.Length
        Catch vEx As NullReferenceException
            vPocetItems = 0 
        Catch vEx As Exception 
        Throw vEx
        End Try
        Return vPocetItems
    End Function
End Class
