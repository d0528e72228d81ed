' Holds a party's register entry as two parallel arrays: Items carries the values, and
' ItemsElementName carries, at the same index, an ItemsChoiceType saying which element each value
' is (Preformatted, RegisterDate, RegisterFileRef or RegisterKeptAt). XmlSerializer reads the
' second array through XmlChoiceIdentifier to pick each item's element name. Callers must
' therefore keep both arrays the same length and in step, calling ItemsFieldAdd and
' ItemsElementNameFieldAdd in pairs. The length and item helpers follow PartyType: a Nothing array
' counts as length zero, and item reads check only the upper bound.
Option Explicit On

Imports System.Xml.Serialization

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 Microsoft.VisualBasic.ComClass(RegisterIdentificationType.ClassId, RegisterIdentificationType.InterfaceId, RegisterIdentificationType.EventsId)> Partial Public Class RegisterIdentificationType

    Public Const ClassId As String = "80198309-0FDA-4753-9160-B6D133D407FB"
    Public Const InterfaceId As String = "BDA32E60-40B6-479B-971B-1C1E2F1AF4B8"
    Public Const EventsId As String = "701F8867-D877-462D-91DB-0D891B7AC155"

    ''' <summary>
    ''' Entry type follows its choice: RegisterDate entries are Date values, serialized as a date
    ''' only because of DataType date, while the other three choices hold String values.
    ''' </summary>
    Private itemsField() As Object

    ''' <summary>
    ''' XmlIgnore on its property keeps this array from being written as its own element. It only
    ''' tells the serializer which name to use for the Items entry at the same index.
    ''' </summary>
    Private itemsElementNameField() As ItemsChoiceType

    ''' <summary>
    ''' These are working counters. Every add and get method overwrites them from the current array
    ''' length before use, so no call depends on a value left by an earlier one.
    ''' </summary>
    Private countItemsField As Int32
    Private countItemsElementNameField As Int32

    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute("Preformatted", GetType(String)), _
     System.Xml.Serialization.XmlElementAttribute("RegisterDate", GetType(Date), DataType:="date"), _
     System.Xml.Serialization.XmlElementAttribute("RegisterFileRef", GetType(String)), _
     System.Xml.Serialization.XmlElementAttribute("RegisterKeptAt", GetType(String)), _
     System.Xml.Serialization.XmlChoiceIdentifierAttribute("ItemsElementName")> _
    Public Property Items() As Object()
        Get
            Return Me.itemsField
        End Get
        Set(ByVal value() As Object)
            Me.itemsField = value
        End Set
    End Property

    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute("ItemsElementName"), _
     System.Xml.Serialization.XmlIgnoreAttribute()> _
    Public Property ItemsElementName() As ItemsChoiceType()
        Get
            Return Me.itemsElementNameField
        End Get
        Set(ByVal value() As ItemsChoiceType)
            Me.itemsElementNameField = value
        End Set
    End Property

    ''' <summary>
    ''' Appends one value without touching the names array. For example, after adding a Date here,
    ''' the matching choice must be added through ItemsElementNameFieldAdd so both arrays reach the
    ''' same length.
    ''' </summary>
    Public Function ItemsFieldAdd(ByVal aItemsField As Object) As Boolean
        Dim vysledek As Boolean = False

        ' With a Nothing or empty array this yields 1, so ReDim Preserve creates index 0 and the
        ' value is stored there. With three items it yields 4, and the value goes to index 3.
        countItemsField = GetLengthItemsField() + 1
        Try
            ReDim Preserve Me.itemsField(countItemsField - 1)
            Me.itemsField(countItemsField - 1) = aItemsField
            vysledek = True

        Catch ex As Exception
            Throw ex
        End Try
        Return vysledek
    End Function

    Public Function ItemsElementNameFieldAdd(ByVal aItemsElementNameField As ItemsChoiceType) As Boolean
        Dim vysledek As Boolean = False

        ' This uses the same growth rule as ItemsFieldAdd but applies it to the names array on its
        ' own. If only one of the two add methods is called, the arrays drift apart in length.
        countItemsElementNameField = GetLengthItemsElementNameField() + 1
        Try
            ReDim Preserve Me.itemsElementNameField(countItemsElementNameField - 1)
            Me.itemsElementNameField(countItemsElementNameField - 1) = aItemsElementNameField
            vysledek = True

        Catch ex As Exception
            Throw ex
        End Try
        Return vysledek
    End Function

    Public Function GetItemField(ByVal aIndex As Int32) As Object
        Dim vysledek As Object = Nothing

        Try
            ' A Nothing array makes Length throw NullReferenceException, which is rethrown to the
            ' caller rather than treated as an empty list.
            countItemsField = Me.itemsField.Length
            If aIndex > (countItemsField - 1) Then _
                Throw New Exception("Dotaz na prvek " & aIndex & " ze seznamu itemsField je mimo rozsah. " &
                                    "Maximální index v seznamu itemsField je " & countItemsField - 1 & ".")

            vysledek = Me.itemsField(aIndex)
        Catch ex As Exception
            Throw ex
        End Try
        Return vysledek
    End Function

    Public Function GetElementNameField(ByVal aIndex As Int32) As ItemsChoiceType
        Dim vysledek As ItemsChoiceType = Nothing

        Try
            countItemsElementNameField = Me.itemsElementNameField.Length
            ' With four names, index 4 is rejected with a message naming maximum index 3. A
            ' negative index passes this test and raises IndexOutOfRangeException at the array
            ' access.
            If aIndex > (countItemsElementNameField - 1) Then _
                Throw New Exception("Dotaz na prvek " & aIndex & " ze seznamu itemsElementNameField je mimo rozsah. " &
                                    "Maximální index v seznamu itemsElementNameField je " & countItemsElementNameField - 1 & ".")

            vysledek = Me.itemsElementNameField(aIndex)
        Catch ex As Exception
            Throw ex
        End Try
        Return vysledek
    End Function

    Public Function GetLengthItemsField() As Int32
        Dim vysledek As Int32 = 0

        Try
            ' A Nothing items array throws NullReferenceException here; the catch turns that into
            ' 0, which ItemsFieldAdd relies on for the first append.
            vysledek = Me.itemsField.Length
        Catch ex As System.NullReferenceException
            vysledek = 0
        Catch ex As Exception
            Throw ex
        End Try
        Return vysledek
    End Function

    Public Function GetLengthItemsElementNameField() As Int32
        Dim vysledek As Int32 = 0

        Try
            ' The names array gets the same null-as-zero handling. Comparing this length with
            ' GetLengthItemsField is how a caller can confirm the two arrays are still in step.
            vysledek = Me.itemsElementNameField.Length
        Catch ex As System.NullReferenceException
            vysledek = 0
        Catch ex As Exception
            Throw ex
        End Try
        Return vysledek
    End Function

End Class
