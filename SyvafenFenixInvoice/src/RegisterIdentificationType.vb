' Records registration details as an XML choice list. Items holds the values, and ItemsElementName
' holds, at the same positions, which element each value comes from or is written as:
' Preformatted, RegisterDate, RegisterFileRef or RegisterKeptAt. The Add helpers grow one array by
' one slot, and the Get helpers read by index with a range check. The length helpers report 0 for
' an array that was never set. Callers must append to both arrays in step so that item i and name
' i stay matched.
Option Strict Off
Option Explicit On

Imports System.Xml.Serialization

<ComClass(RegisterIdentificationType.ClassId, RegisterIdentificationType.InterfaceId, RegisterIdentificationType.EventsId), _
 System.SerializableAttribute(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42"), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code")> _
Public Class RegisterIdentificationType

    ''' <summary>
    ''' These identifiers fix the COM registration of the class, its interface and its events, so
    ''' they must stay unchanged for existing COM clients.
    ''' </summary>
    Public Const ClassId As String = "30AAA5D9-F9DD-4bdd-B366-4F655BF54041"
    Public Const InterfaceId As String = "31F9FFA5-A8CA-48aa-A3F8-E69F9DF4461E"
    Public Const EventsId As String = "4FAD6FE3-5C6A-4260-9EDB-542C4A6775DD"

    ''' <summary>
    ''' Per the XmlElement mapping on Items, RegisterDate values are Date and the other three
    ''' choices are String.
    ''' </summary>
    Private itemsField() As Object

    ''' <summary>
    ''' Parallel to itemsField. The ItemsElementName property is XmlIgnore, so it is never written
    ''' itself; XmlChoiceIdentifier on Items reads it to choose each item's element name.
    ''' </summary>
    Private itemsElementNameField() As ItemsChoiceType

    ''' <summary>
    ''' A cached length that ItemsFieldAdd and GetItemField recompute from the array before use
    ''' instead of trusting it.
    ''' </summary>
    Private countItemsField As Integer

    ''' <summary>
    ''' A cached length recomputed from itemsElementNameField by ItemsElementNameFieldAdd and
    ''' GetElementNameField.
    ''' </summary>
    Private countItemsElementNameField As Integer

    ''' <remarks/>
    <XmlElement("Preformatted", GetType(String)), XmlElement("RegisterDate", GetType(Date), DataType:="date"), XmlElement("RegisterFileRef", GetType(String)), XmlElement("RegisterKeptAt", GetType(String)), XmlChoiceIdentifier("ItemsElementName")> _
    Public Property Items() As Object()
        Get
            Return Me.itemsField
        End Get
        Set(ByVal value As Object())
            Me.itemsField = value
        End Set
    End Property

    ''' <remarks/>
    <XmlElement("ItemsElementName"), XmlIgnore()> _
    Public Property ItemsElementName() As ItemsChoiceType()
        Get
            Return Me.itemsElementNameField
        End Get
        Set(ByVal value As ItemsChoiceType())
            Me.itemsElementNameField = value
        End Set
    End Property

    ''' <summary>
    ''' Reads the current length, using 0 when the array is unset, and adds one. It then grows the
    ''' array with ReDim Preserve and stores the value in the new last slot. For example, with 2
    ''' items the count becomes 3 and the value lands at index 2. It returns True on success;
    ''' exceptions are rethrown.
    ''' </summary>
    Public Function ItemsFieldAdd(ByVal aItemsField As Object) As Boolean
        Dim returnValue As Boolean = False
        Me.countItemsField = Me.GetLengthItemsField()
        Me.countItemsField += 1
        Try
            ' ReDim Preserve copies the existing elements into a new array, so each call costs
            ' time in proportion to the current length.
            ReDim Preserve Me.itemsField(Me.countItemsField - 1)
            Me.itemsField(Me.countItemsField - 1) = aItemsField
            returnValue = True
        Catch e As Exception
            Throw e
        End Try
        Return returnValue
    End Function

    ''' <summary>
    ''' Follows the same append pattern as ItemsFieldAdd for the element-name array. Call it once
    ''' per ItemsFieldAdd to keep the two arrays aligned.
    ''' </summary>
    Public Function ItemsElementNameFieldAdd(ByVal aItemsElementNameField As ItemsChoiceType) As Boolean
        Dim returnValue As Boolean = False
        Me.countItemsElementNameField = Me.GetLengthItemsElementNameField()
        Me.countItemsElementNameField += 1
        Try
            ReDim Preserve Me.itemsElementNameField(Me.countItemsElementNameField - 1)
            Me.itemsElementNameField(Me.countItemsElementNameField - 1) = aItemsElementNameField
            returnValue = True
        Catch e As Exception
            Throw e
        End Try
        Return returnValue
    End Function

    ''' <summary>
    ''' Takes the current length, then rejects an index above the last position with an Exception
    ''' that names both. For example, 3 items and aIndex 5 reports a maximum index of 2. Unlike
    ''' GetLengthItemsField, an unset array is not treated as empty here: the NullReferenceException
    ''' from Length propagates.
    ''' </summary>
    Public Function GetItemField(ByVal aIndex As Integer) As Object
        Dim returnValue As Object = Nothing
        Try
            Me.countItemsField = Me.itemsField.Length
            If (aIndex > Me.countItemsField - 1) Then
                Throw New Exception("Dotaz na prvek " & aIndex & " ze seznamu itemsField je mimo rozsah. Maximální index v seznamu itemsField je " & Me.countItemsField - 1 & ".")
            End If
            returnValue = Me.itemsField(aIndex)
        Catch e As Exception
            Throw e
        End Try
        Return returnValue
    End Function

    ''' <summary>
    ''' Uses the same range check as GetItemField for the name array. The Preformatted start value
    ''' is never returned as a fallback, because every path either assigns a value or throws.
    ''' </summary>
    Public Function GetElementNameField(ByVal aIndex As Integer) As ItemsChoiceType
        Dim returnValue As ItemsChoiceType = ItemsChoiceType.Preformatted
        Try
            Me.countItemsElementNameField = Me.itemsElementNameField.Length
            If (aIndex > Me.countItemsElementNameField - 1) Then
                Throw New Exception("Dotaz na prvek " & aIndex & " ze seznamu itemsElementNameField je mimo rozsah. Maximální index v seznamu itemsElementNameField je " & Me.countItemsElementNameField - 1 & ".")
            End If
            returnValue = Me.itemsElementNameField(aIndex)
        Catch e As Exception
            Throw e
        End Try
        Return returnValue
    End Function

    ''' <summary>
    ''' Turns the NullReferenceException raised by an unset array into a length of 0, so the first
    ''' ItemsFieldAdd on a new object starts from an empty list. Other exceptions are rethrown.
    ''' </summary>
    Public Function GetLengthItemsField() As Integer
        Dim returnValue As Integer = 0
        Try
            returnValue = Me.itemsField.Length
        Catch enull As NullReferenceException
            returnValue = 0
        Catch e As Exception
            Throw e
        End Try
        Return returnValue
    End Function

    ''' <summary>
    ''' Returns 0 for an unset name array in the same way, which ItemsElementNameFieldAdd relies on
    ''' for its first append.
    ''' </summary>
    Public Function GetLengthItemsElementNameField() As Integer
        Dim returnValue As Integer = 0
        Try
            returnValue = Me.itemsElementNameField.Length
        Catch enull As NullReferenceException
            returnValue = 0
        Catch e As Exception
            Throw e
        End Try
        Return returnValue
    End Function

End Class
