' Wraps an array of OriginalDocumentReferenceType that serializes as repeated
' OriginalDocumentReference elements with no extra wrapper element. Besides the array property it
' offers indexed helpers for callers such as COM clients: ItemsFieldAdd grows the array by one,
' GetItemField reads an element by zero-based index, and GetLengthItemsField gives the count. Each
' helper works from the array's current length, so they stay consistent with an array assigned
' through the property.
Option Strict Off
Option Explicit On

Imports System.Xml.Serialization

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://isdoc.cz/namespace/2013"),  _
 Microsoft.VisualBasic.ComClassAttribute("5368CB57-42F2-4466-AB89-4DC75F18C906", "7E8B7BE0-C427-489C-BFCA-158594686282", "9EA616E3-C269-4670-8A85-465223B78644")>  _
Public Class OriginalDocumentReferencesType
    Public Const ClassId As String = "5368CB57-42F2-4466-AB89-4DC75F18C906"
    Public Const InterfaceId As String = "7E8B7BE0-C427-489C-BFCA-158594686282"
    Public Const EventsId As String = "9EA616E3-C269-4670-8A85-465223B78644"

    ''' <summary>
    ''' Nothing until the first add or assignment, and the helpers below treat that case separately.
    ''' </summary>
    Private originalDocumentReferenceField() As OriginalDocumentReferenceType

    ''' <summary>
    ''' Only scratch space: each helper reloads it from the array length instead of trusting a
    ''' stored count.
    ''' </summary>
    Private countOriginalDocumentReferenceField As Integer

    <System.Xml.Serialization.XmlElementAttribute("OriginalDocumentReference")> _
    Public Property OriginalDocumentReference() As OriginalDocumentReferenceType()
        Get
            Return Me.originalDocumentReferenceField
        End Get
        Set(ByVal value As OriginalDocumentReferenceType())
            Me.originalDocumentReferenceField = value
        End Set
    End Property

    ''' <summary>
    ''' Appends one reference and returns True. Any failure is rethrown, so False is never returned,
    ''' and a Nothing argument is stored as a Nothing element.
    ''' </summary>
    Public Function ItemsFieldAdd(ByVal aItemsField As OriginalDocumentReferenceType) As Boolean
        Dim result As Boolean = False
        ' The count is recomputed from the live array, so a replacement array set through the
        ' property is extended correctly. For example, an array of length 2 gives a count of 3.
        Me.countOriginalDocumentReferenceField = If(Me.originalDocumentReferenceField Is Nothing, 0, Me.originalDocumentReferenceField.Length)
        Me.countOriginalDocumentReferenceField += 1
        Try
            ' Resizes to the new count, keeping existing elements. On Nothing this creates a
            ' one-element array, and with a count of 3 the upper bound becomes 2, so the new item
            ' lands in slot 2.
            ReDim Preserve Me.originalDocumentReferenceField(Me.countOriginalDocumentReferenceField - 1)
            Me.originalDocumentReferenceField(Me.countOriginalDocumentReferenceField - 1) = aItemsField
            result = True
        Catch ex As Exception
            Throw ex
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Returns the element at a zero-based index. The array must not be Nothing, because reading
    ''' its length would then fail.
    ''' </summary>
    Public Function GetItemField(ByVal aIndex As Integer) As OriginalDocumentReferenceType
        Dim result As OriginalDocumentReferenceType = Nothing
        Try
            Me.countOriginalDocumentReferenceField = Me.originalDocumentReferenceField.Length
            ' Only the upper bound is tested here. For a length of 3, index 3 raises the described
            ' exception naming maximum index 2, while a negative index reaches the array access
            ' below.
            If aIndex > Me.countOriginalDocumentReferenceField - 1 Then
                Throw New Exception("Dotaz na prvek " & CStr(aIndex) & " ze seznamu originalDocumentReferenceField je mimo rozsah. Maximální index v seznamu itemsField je " & CStr(Me.countOriginalDocumentReferenceField - 1) & ".")
            End If
            result = Me.originalDocumentReferenceField(aIndex)
        Catch ex As Exception
            Throw ex
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Returns the number of stored references, or 0 when no array exists yet.
    ''' </summary>
    Public Function GetLengthItemsField() As Integer
        Dim result As Integer = 0
        Try
            result = Me.originalDocumentReferenceField.Length
        Catch ex As NullReferenceException
            result = 0
        Catch ex As Exception
            Throw ex
        End Try
        Return result
    End Function

End Class
