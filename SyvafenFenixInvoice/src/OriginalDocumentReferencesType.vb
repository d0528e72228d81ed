' Wraps the list of original document references in an array that XmlSerializer writes as repeated
' OriginalDocumentReference elements, with no wrapper element. ItemsFieldAdd appends items,
' GetItemField reads one by index, and GetLengthItemsField treats a missing array as empty. Each
' of them recomputes the shared private count from the array, because the public setter can
' replace the array at any time.
Imports System
Imports System.Xml.Serialization

<Serializable(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42"), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code"), _
 System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://isdoc.cz/namespace/invoice"), _
  ComClass(OriginalDocumentReferencesType.ClassId, OriginalDocumentReferencesType.InterfaceId, OriginalDocumentReferencesType.EventsId)>  _
Public Class OriginalDocumentReferencesType

    Public Const ClassId As String = "04878B48-9D5F-458c-B441-4D5634E98750"
    Public Const InterfaceId As String = "025C551F-B43C-4d1e-894D-3656BE3502A6"
    Public Const EventsId As String = "207F452F-7A02-49a6-BA1B-75C7A541AAF3"

    Private originalDocumentReferenceField() As OriginalDocumentReferenceType
    ''' <summary>
    ''' Private, so it is never serialized; it is only a scratch copy of the array length.
    ''' </summary>
    Private countOriginalDocumentReferenceField As Integer

    '''<comentario>
    'Datová struktura pro odkaz na původní doklady u vyúčtovacích žádostí.<br/>
    '<interval>1,n</interval>
    '</comentario>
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
    ''' Grows the array by one with ReDim Preserve, which copies it on each call. For example, with
    ''' no array the count becomes 1, ReDim creates index 0 and the item goes there; with two items
    ''' the count becomes 3 and the item lands at index 2. Nothing is accepted as an item, and
    ''' failures throw, so False is never returned.
    ''' </summary>
    Public Function ItemsFieldAdd(ByVal aItemsField As OriginalDocumentReferenceType) As Boolean
        Dim lResult As Boolean = False
        countOriginalDocumentReferenceField = GetLengthItemsField()
        countOriginalDocumentReferenceField += 1
        Try
            ReDim Preserve originalDocumentReferenceField(countOriginalDocumentReferenceField - 1)
            originalDocumentReferenceField(countOriginalDocumentReferenceField - 1) = aItemsField
            lResult = True
        Catch ex As Exception
            Throw ex
        End Try
        Return lResult
    End Function

    ''' <summary>
    ''' An index above the last one throws with a Czech message. A negative index, or a missing
    ''' array, falls through to the runtime's own exceptions.
    ''' </summary>
    Public Function GetItemField(ByVal aIndex As Integer) As OriginalDocumentReferenceType
        Dim lReturn As OriginalDocumentReferenceType = Nothing
        Try
            countOriginalDocumentReferenceField = originalDocumentReferenceField.Length
            If aIndex > countOriginalDocumentReferenceField - 1 Then Throw New Exception("Dotaz na prvek " & aIndex & " ze seznamu originalDocumentReferenceField je mimo rozsah. Maximální index v seznamu itemsField je " & countOriginalDocumentReferenceField - 1 & ".")
            lReturn = originalDocumentReferenceField(aIndex)
        Catch ex As Exception
            Throw ex
        End Try
        Return lReturn
    End Function

    Public Function GetLengthItemsField() As Integer
        Dim lReturn As Integer = 0
        Try
            lReturn = originalDocumentReferenceField.Length
        Catch exs As NullReferenceException
            lReturn = 0
        Catch ex As Exception
            Throw ex
        End Try
        Return lReturn
    End Function

End Class
