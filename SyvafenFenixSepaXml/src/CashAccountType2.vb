' Holds an account type choice as an object array. XmlSerializer writes each element as Cd when
' its runtime type is CashAccountType4Code and as Prtry when it is a String. ItemFieldAdd appends
' one element by growing the array, GetLengthItemsField reports the current size and treats an
' unset array as size zero, and GetItemField reads by index with an upper-bound check.
' ItemFieldAdd and GetItemField each reset the shared itemFieldCount from the live array before
' using it, so the array itself decides the count.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic
imports System
imports System.Xml.Serialization

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.33440"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:iso:std:iso:20022:tech:xsd:pain.001.001.03"), _
 ComClass(CashAccountType2.ClassId, CashAccountType2.InterfaceId, CashAccountType2.EventsId)> _
Public Class CashAccountType2

    Public Const ClassId As String = "F0B02A1C-F851-43D3-90EB-78EE5A5A7471"
    Public Const InterfaceId As String = "9ACE8CA3-8E56-4ADD-B6ED-A9DC9B0C636B"
    Public Const EventsId As String = "A7F3713C-16B0-4549-88A4-4A271D90721D"
    
    ''' <summary>
    ''' Declared as Object but used as an array; with Option Strict Off, the Item property and the
    ''' methods below reach it through late binding.
    ''' </summary>
    Private itemField As Object
    Private itemFieldCount As Integer
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute("Cd", GetType(CashAccountType4Code)),  _
     System.Xml.Serialization.XmlElementAttribute("Prtry", GetType(String))> _
    Public Property Item() As Object()
        Get
            Return Me.itemField
        End Get
        Set
            Me.itemField = value
        End Set
    End Property
    
    Public Function ItemFieldAdd(ByVal aItemField As Object) As Boolean
        Dim flag As Boolean = False

        ' For example, with no items yet the length is 0, so the count becomes 1, the array is
        ' resized to index 0 and the new item is stored at index 0. A second call makes the count
        ' 2 and writes to index 1.
        Me.itemFieldCount = Me.GetLengthItemsField() + 1
        Try
            ReDim Preserve itemField(Me.itemFieldCount - 1)
            itemField(Me.itemFieldCount - 1) = aItemField
            flag = True
        Catch exception1 As Exception
            Throw exception1
        End Try
        ' True is returned only once the store has succeeded; any failure leaves through the Throw
        ' instead of returning False.
        Return flag
    End Function
    
    Public Function GetItemField(ByVal aIndex As Integer) As Object
        Dim obj2 As Object = Nothing

        Try
            ' Unlike GetLengthItemsField, this Length read is not guarded, so an unset array
            ' raises an exception to the caller instead of counting as empty.
            Me.itemFieldCount = itemField.Length
            ' Only the upper bound is checked here; a negative index fails at the array access
            ' below, and that exception is rethrown.
            If (aIndex > (Me.itemFieldCount - 1)) Then
                Throw New Exception(("Dotaz na prvek " & aIndex & " ze seznamu itemField je mimo rozsah. Maximální index v seznamu itemField je " & (Me.itemFieldCount - 1) & "."))
            End If
            obj2 = itemField(aIndex)
        Catch exception1 As Exception
            Throw exception1
        End Try
        Return obj2
    End Function
    
    Public Function GetLengthItemsField() As Integer
        Dim num As Integer = 0

        Try
            num = itemField.Length
        Catch exception1 As NullReferenceException
            num = 0
        Catch exception2 As Exception
            Throw exception2
        End Try
        Return num
    End Function
End Class
