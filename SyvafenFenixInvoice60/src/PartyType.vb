' Describes one business party by joining identification, name, postal address, register and
' contact objects with a growable array of tax-scheme entries. The object properties only hold
' references that callers create and assign. The tax-scheme array is shared by its property and
' three helpers: additions grow it by one slot, length queries treat a Nothing array as zero, and
' item reads check the upper bound. Assigning a new array through PartyTaxScheme therefore changes
' what the helpers see on their next call.
Option Explicit On

Imports System.Xml.Serialization

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 Microsoft.VisualBasic.ComClass(PartyType.ClassId, PartyType.InterfaceId, PartyType.EventsId)> Partial Public Class PartyType

    ''' <summary>
    ''' These are the COM class, interface and events identifiers consumed by the ComClass
    ''' attribute.
    ''' </summary>
    Public Const ClassId As String = "25F54185-CA08-4124-925F-05CDE670FE66"
    Public Const InterfaceId As String = "2099BA2F-170C-4469-8E3D-2F55BF2F6B02"
    Public Const EventsId As String = "FB9AA798-4F86-4E36-9446-67108BBEB6B0"

    Private partyIdentificationField As PartyIdentificationType

    Private partyNameField As PartyNameType

    Private postalAddressField As PostalAddressType

    ''' <summary>
    ''' Stays Nothing until the first add or a direct assignment. XmlElement on its property writes
    ''' each entry as a repeated PartyTaxScheme element directly under the party, with no wrapping
    ''' array element.
    ''' </summary>
    Private partyTaxSchemeField() As PartyTaxSchemeType

    Private registerIdentificationField As RegisterIdentificationType

    Private contactField As ContactType

    ''' <summary>
    ''' Only PartyTaxSchemeFieldAdd and GetItemPartyTaxSchemeField write this counter. Add first
    ''' resets it to the current array length, then sizes the array from it.
    ''' </summary>
    Private countPartyTaxSchemeField As Int32

    '''<remarks/>
    Public Property PartyIdentification() As PartyIdentificationType
        Get
            Return Me.partyIdentificationField
        End Get
        Set(ByVal value As PartyIdentificationType)
            Me.partyIdentificationField = value
        End Set
    End Property

    '''<remarks/>
    Public Property PartyName() As PartyNameType
        Get
            Return Me.partyNameField
        End Get
        Set(ByVal value As PartyNameType)
            Me.partyNameField = value
        End Set
    End Property

    '''<remarks/>
    Public Property PostalAddress() As PostalAddressType
        Get
            Return Me.postalAddressField
        End Get
        Set(ByVal value As PostalAddressType)
            Me.postalAddressField = value
        End Set
    End Property

    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute("PartyTaxScheme")> _
    Public Property PartyTaxScheme() As PartyTaxSchemeType()
        Get
            Return Me.partyTaxSchemeField
        End Get
        Set(ByVal value() As PartyTaxSchemeType)
            Me.partyTaxSchemeField = value
        End Set
    End Property

    '''<remarks/>
    Public Property RegisterIdentification() As RegisterIdentificationType
        Get
            Return Me.registerIdentificationField
        End Get
        Set(ByVal value As RegisterIdentificationType)
            Me.registerIdentificationField = value
        End Set
    End Property

    '''<remarks/>
    Public Property Contact() As ContactType
        Get
            Return Me.contactField
        End Get
        Set(ByVal value As ContactType)
            Me.contactField = value
        End Set
    End Property

    ''' <summary>
    ''' Appends one entry and returns True once it is stored. A failure surfaces as an exception
    ''' instead of a False result, and a Nothing argument is stored as a null slot.
    ''' </summary>
    Public Function PartyTaxSchemeFieldAdd(ByVal aPartyTaxSchemeField As PartyTaxSchemeType) As Boolean
        Dim vysledek As Boolean = False

        ' Re-reading the real array length, instead of trusting the counter, keeps appends correct
        ' after PartyTaxScheme was replaced directly. Example: with two entries the count becomes
        ' 3, the array grows to upper bound 2, and the new item lands at index 2.
        countPartyTaxSchemeField = Me.GetLengthPartyTaxSchemeField()
        countPartyTaxSchemeField += 1
        Try
            ' ReDim Preserve copies the existing entries into a new array, so each append costs
            ' time in proportion to the current length. On a Nothing array it creates a
            ' one-element array.
            ReDim Preserve Me.partyTaxSchemeField(countPartyTaxSchemeField - 1)
            Me.partyTaxSchemeField(countPartyTaxSchemeField - 1) = aPartyTaxSchemeField
            vysledek = True

        Catch ex As Exception
            Throw ex
        End Try
        Return vysledek
    End Function

    Public Function GetItemPartyTaxSchemeField(ByVal aIndex As Int32) As PartyTaxSchemeType
        Dim vysledek As PartyTaxSchemeType = Nothing

        Try
            ' Reading Length on a Nothing array throws NullReferenceException, which the catch
            ' rethrows. Unlike GetLengthPartyTaxSchemeField, this method does not treat a missing
            ' array as empty.
            countPartyTaxSchemeField = Me.partyTaxSchemeField.Length
            ' Only the upper bound is tested. With three entries, index 3 raises an exception
            ' whose message names index 3 and maximum index 2. A negative index passes this test,
            ' and the array access below throws IndexOutOfRangeException.
            If aIndex > (countPartyTaxSchemeField - 1) Then _
                Throw New Exception("Dotaz na prvek " & aIndex & " ze seznamu partyTaxSchemeField je mimo rozsah. " &
                                    "Maximální index v seznamu partyTaxSchemeField je " & countPartyTaxSchemeField - 1 & ".")

            vysledek = Me.partyTaxSchemeField(aIndex)
        Catch ex As Exception
            Throw ex
        End Try
        Return vysledek
    End Function

    Public Function GetLengthPartyTaxSchemeField() As Int32
        Dim vysledek As Int32 = 0

        Try
            ' A Nothing array throws NullReferenceException here, which is caught below and
            ' reported as 0. This lets the first PartyTaxSchemeFieldAdd start from an empty list.
            vysledek = Me.partyTaxSchemeField.Length
        Catch ex As System.NullReferenceException
            vysledek = 0
        Catch ex As Exception
            Throw ex
        End Try
        Return vysledek
    End Function

End Class
