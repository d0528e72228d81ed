Option Strict On
Option Explicit On

Imports System.Xml.Serialization

''' <remarks/>
<System.SerializableAttribute(),
 System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42"),
 System.Diagnostics.DebuggerStepThroughAttribute(),
 System.ComponentModel.DesignerCategoryAttribute("code"),
 ComClass(NoteType.ClassId, NoteType.InterfaceId, NoteType.EventsId)>
Public Class NoteType

    ''' <summary>
    ''' COM clients bind to these GUIDs through ComClass. Changing them breaks clients that
    ''' registered the old values. The same holds for the GUIDs of every class in this file.
    ''' </summary>
    Public Const ClassId As String = "7AD4C40E-A828-4A83-B555-EFB3976C4CF2"
    Public Const InterfaceId As String = "FF0EF157-94B8-4D5F-AA3E-CAF081AAEF01"
    Public Const EventsId As String = "0CBF579A-E88D-4A10-86A9-B478DBF821BF"

    Private languageIDField As String

    Private valueField As String

    ''' <summary>
    ''' DataType "language" means the value is written as an xs:language tag. It is emitted as
    ''' an attribute of the note element.
    ''' </summary>
    <XmlAttributeAttribute(DataType:="language")>
    Public Property languageID() As String
        Get
            Return Me.languageIDField
        End Get
        Set(ByVal value As String)
            Me.languageIDField = value
        End Set
    End Property

    ''' <summary>
    ''' The note text is written as the element's content, not as a child element.
    ''' </summary>
    <XmlTextAttribute()>
    Public Property Value() As String
        Get
            Return Me.valueField
        End Get
        Set(ByVal value As String)
            Me.valueField = value
        End Set
    End Property
End Class

''' <remarks/>
<System.SerializableAttribute(),
 System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42"),
 System.Diagnostics.DebuggerStepThroughAttribute(),
 System.ComponentModel.DesignerCategoryAttribute("code"),
 ComClass(AlternateBankAccountType.ClassId, AlternateBankAccountType.InterfaceId, AlternateBankAccountType.EventsId)>
Public Class AlternateBankAccountType

    Public Const ClassId As String = "F691F7F1-4235-4B6F-8E1C-C6113D139504"
    Public Const InterfaceId As String = "DB42CC46-D5F4-4BB2-A6AE-59E38CCAD1C9"
    Public Const EventsId As String = "90ED3DD0-96F9-4B19-9A81-A6778A84818E"

    Private idField As String

    Private bankCodeField As String

    Private nameField As String

    Private iBANField As String

    Private bICField As String

    Public Property ID() As String
        Get
            Return Me.idField
        End Get
        Set(ByVal value As String)
            Me.idField = value
        End Set
    End Property

    Public Property BankCode() As String
        Get
            Return Me.bankCodeField
        End Get
        Set(ByVal value As String)
            Me.bankCodeField = value
        End Set
    End Property

    Public Property Name() As String
        Get
            Return Me.nameField
        End Get
        Set(ByVal value As String)
            Me.nameField = value
        End Set
    End Property

    Public Property IBAN() As String
        Get
            Return Me.iBANField
        End Get
        Set(ByVal value As String)
            Me.iBANField = value
        End Set
    End Property

    Public Property BIC() As String
        Get
            Return Me.bICField
        End Get
        Set(ByVal value As String)
            Me.bICField = value
        End Set
    End Property
End Class

''' <remarks/>
<System.SerializableAttribute(),
 System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42"),
 System.Diagnostics.DebuggerStepThroughAttribute(),
 System.ComponentModel.DesignerCategoryAttribute("code"),
 ComClass(DetailsType.ClassId, DetailsType.InterfaceId, DetailsType.EventsId)>
Public Class DetailsType

    Public Const ClassId As String = "C80936F9-00E9-41D0-9E84-CB3563BC21D3"
    Public Const InterfaceId As String = "F082B4B6-FDD0-4825-8115-4A86F59C2472"
    Public Const EventsId As String = "D8946935-CFD3-433B-AD0E-8FD592D297A4"

    ''' <summary>
    ''' Items and ItemsElementName are parallel arrays. The entry at the same index in
    ''' ItemsElementName picks which of the element names listed on Items is written, so both
    ''' arrays must always have the same length and order.
    ''' </summary>
    Private itemsField() As Object

    ''' <summary>
    ''' This array is marked XmlIgnore, so it is never written itself. It only tells the
    ''' serializer which element each Items entry becomes.
    ''' </summary>
    Private itemsElementNameField() As ItemsChoiceType1

    ''' <summary>
    ''' Index pro prvky itemsDetail
    ''' </summary>
    Private countItemsField As Integer

    Private countItemsElementNameField As Integer

    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute("BIC", GetType(String)),
    System.Xml.Serialization.XmlElementAttribute("BankCode", GetType(String)),
    System.Xml.Serialization.XmlElementAttribute("ConstantSymbol", GetType(String)),
    System.Xml.Serialization.XmlElementAttribute("DocumentID", GetType(String)),
    System.Xml.Serialization.XmlElementAttribute("IBAN", GetType(String)),
    System.Xml.Serialization.XmlElementAttribute("ID", GetType(String)),
    System.Xml.Serialization.XmlElementAttribute("IssueDate", GetType(Date), DataType:="date"),
    System.Xml.Serialization.XmlElementAttribute("Name", GetType(String)),
    System.Xml.Serialization.XmlElementAttribute("PaymentDueDate", GetType(Date), DataType:="date"),
    System.Xml.Serialization.XmlElementAttribute("SpecificSymbol", GetType(String)),
    System.Xml.Serialization.XmlElementAttribute("VariableSymbol", GetType(String)),
    System.Xml.Serialization.XmlChoiceIdentifierAttribute("ItemsElementName")>
    Public Property Items() As Object()
        Get
            Return Me.itemsField
        End Get
        Set(ByVal value() As Object)
            Me.itemsField = value
        End Set
    End Property

    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute("ItemsElementName"),
    System.Xml.Serialization.XmlIgnoreAttribute()>
    Public Property ItemsElementName() As ItemsChoiceType1()
        Get
            Return Me.itemsElementNameField
        End Get
        Set(ByVal value() As ItemsChoiceType1)
            Me.itemsElementNameField = value
        End Set
    End Property

    ''' <summary>
    ''' Přidá nový prvek do seznamu itemsFields.
    ''' </summary>
    ''' <param name="aItemsField"></param>
    ''' <returns>True pokud se podaří prvek přidat, false pokud nelze prvek do seznamu přidat. V případě, že dojde k chybě, je vyhozena vyjímka.</returns>
    ''' <remarks></remarks>
    Public Function ItemsFieldAdd(ByVal aItemsField As Object) As Boolean
        ' This function never returns False. It either returns True or throws. Call
        ' ItemsElementNameFieldAdd right after it with the matching name so the two arrays
        ' stay in step.
        ItemsFieldAdd = False
        ' countItemsField is taken from the current length of itemsField before each add,
        ' because ReDim Preserve resizes to the counter, not to the array. Entries assigned
        ' through the Items property are therefore kept.
        countItemsField = GetLengthItemsField() + 1
        Try
            ReDim Preserve itemsField(countItemsField - 1)
            itemsField(countItemsField - 1) = aItemsField

            ItemsFieldAdd = True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Přidá nový prvek do seznamu ItemsElementNameFields.
    ''' </summary>
    ''' <param name="aItemsElementNameField"></param>
    ''' <returns>True pokud se podaří prvek přidat, false pokud nelze prvek do seznamu přidat. V případě, že dojde k chybě, je vyhozena vyjímka.</returns>
    ''' <remarks></remarks>
    Public Function ItemsElementNameFieldAdd(ByVal aItemsElementNameField As ItemsChoiceType1) As Boolean
        ItemsElementNameFieldAdd = False
        ' The counter is taken from the current array length, as in ItemsFieldAdd, so the new
        ' name is appended after the last real entry.
        countItemsElementNameField = GetLengthItemsElementNameField() + 1
        Try
            ReDim Preserve itemsElementNameField(countItemsElementNameField - 1)
            itemsElementNameField(countItemsElementNameField - 1) = aItemsElementNameField

            ItemsElementNameFieldAdd = True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Vrací prvek z pole itemsFields s daným indexem.
    ''' </summary>
    ''' <param name="aIndex">Index požadovaného prvku</param>
    ''' <returns>Vrací aktuální hodnotu prvku s daným indexem. Pokud dojde k chybě, je vyhozena vyjímka.</returns>
    ''' <remarks></remarks>
    Public Function GetItemField(ByVal aIndex As Integer) As Object
        GetItemField = Nothing
        Try
            ' This resyncs the counter from the real array length. If Items is still Nothing,
            ' reading Length throws a NullReferenceException, which is rethrown.
            countItemsField = itemsField.Length
            ' Only the upper bound is checked. Example: with 3 items the highest valid index
            ' is 2, so an aIndex of 3 raises this exception. A negative index instead fails on
            ' the array access below.
            If aIndex > countItemsField - 1 Then
                Throw New Exception("Dotaz na prvek " & CStr(aIndex) & " ze seznamu itemsField je mimo rozsah. Maximální index v seznamu itemsField je " & CStr(countItemsField - 1) & ".")
            End If
            GetItemField = itemsField(aIndex)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Vrací prvek z pole ItemsElementNameFields s daným indexem.
    ''' </summary>
    ''' <param name="aIndex">Index požadovaného prvku</param>
    ''' <returns>Vrací aktuální hodnotu prvku s daným indexem. Pokud dojde k chybě, je vyhozena vyjímka.</returns>
    ''' <remarks></remarks>
    Public Function GetElementNameField(ByVal aIndex As Integer) As ItemsChoiceType1
        GetElementNameField = Nothing
        Try
            ' This also resyncs countItemsElementNameField, so a following
            ' ItemsElementNameFieldAdd appends after the last real entry. A Nothing array
            ' throws here.
            countItemsElementNameField = itemsElementNameField.Length
            If aIndex > countItemsElementNameField - 1 Then
                Throw New Exception("Dotaz na prvek " & CStr(aIndex) & " ze seznamu itemsElementNameField je mimo rozsah. Maximální index v seznamu itemsElementNameField je " & CStr(countItemsElementNameField - 1) & ".")
            End If
            GetElementNameField = itemsElementNameField(aIndex)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Vrací délku pole itemsFields
    ''' </summary>
    ''' <returns>Vrací délku pole itemsFields. Pokud dojde k chybě, je vyhozena vyjímka. Pokud pole není založeno, je vrácena nula.</returns>
    ''' <remarks></remarks>
    Public Function GetLengthItemsField() As Integer
        GetLengthItemsField = 0
        Try
            GetLengthItemsField = itemsField.Length
        Catch ex As System.NullReferenceException
            GetLengthItemsField = 0
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Vrací délku pole itemsElementNameFields
    ''' </summary>
    ''' <returns>Vrací délku pole itemsElementNameFields. Pokud dojde k chybě, je vyhozena vyjímka. Pokud pole není založeno, je vrácena nula.</returns>
    ''' <remarks></remarks>
    Public Function GetLengthItemsElementNameField() As Integer
        GetLengthItemsElementNameField = 0
        Try
            GetLengthItemsElementNameField = itemsElementNameField.Length
        Catch ex As System.NullReferenceException
            GetLengthItemsElementNameField = 0
        Catch ex As Exception
            Throw ex
        End Try
    End Function
End Class

''' <remarks/>
<System.SerializableAttribute(),
 System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42"),
 System.Diagnostics.DebuggerStepThroughAttribute(),
 System.ComponentModel.DesignerCategoryAttribute("code"),
 ComClass(PaymentType.ClassId, PaymentType.InterfaceId, PaymentType.EventsId)>
Public Class PaymentType

    Public Const ClassId As String = "6ED61EEC-C52C-4659-8F80-78F7DE27ADB1"
    Public Const InterfaceId As String = "1226A1A6-26C8-4F59-9808-23B14D4361BD"
    Public Const EventsId As String = "2ED776AE-C133-4BC1-B419-50DFC0B3A83B"

    ''' <summary>
    ''' The amount is held as a Double, so decimal amounts such as 0.1 are not stored exactly.
    ''' </summary>
    Private paidAmountField As Double

    Private paymentMeansCodeField As PaymentMeansCodeType

    Private detailsField As DetailsType

    Private partialPaymentField As Boolean

    ''' <summary>
    ''' The XmlSerializer writes the partialPayment attribute only when this flag is True. When
    ''' reading, it sets the flag to True if the attribute is present. Setting partialPayment
    ''' without also setting this flag leaves the attribute out of the XML.
    ''' </summary>
    Private partialPaymentFieldSpecified As Boolean

    ''' <remarks/>
    Public Property PaidAmount() As Double
        Get
            Return Me.paidAmountField
        End Get
        Set(ByVal value As Double)
            Me.paidAmountField = value
        End Set
    End Property

    ''' <remarks/>
    Public Property PaymentMeansCode() As PaymentMeansCodeType
        Get
            Return Me.paymentMeansCodeField
        End Get
        Set(ByVal value As PaymentMeansCodeType)
            Me.paymentMeansCodeField = value
        End Set
    End Property

    ''' <remarks/>
    Public Property Details() As DetailsType
        Get
            Return Me.detailsField
        End Get
        Set(ByVal value As DetailsType)
            Me.detailsField = value
        End Set
    End Property

    ''' <remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property partialPayment() As Boolean
        Get
            Return Me.partialPaymentField
        End Get
        Set(ByVal value As Boolean)
            Me.partialPaymentField = value
        End Set
    End Property

    ''' <remarks/>
    <System.Xml.Serialization.XmlIgnoreAttribute()>
    Public Property partialPaymentSpecified() As Boolean
        Get
            Return Me.partialPaymentFieldSpecified
        End Get
        Set(ByVal value As Boolean)
            Me.partialPaymentFieldSpecified = value
        End Set
    End Property
End Class

''' <remarks/>
<System.SerializableAttribute(),
 System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42"),
 System.Diagnostics.DebuggerStepThroughAttribute(),
 System.ComponentModel.DesignerCategoryAttribute("code"),
 ComClass(PaymentMeansType.ClassId, PaymentMeansType.InterfaceId, PaymentMeansType.EventsId)>
Public Class PaymentMeansType

    Public Const ClassId As String = "2FA526A9-4533-48EE-B4F0-4E010CC80558"
    Public Const InterfaceId As String = "6EDB06FC-2C6D-48F5-92E5-DC8C3C7233C7"
    Public Const EventsId As String = "925855CB-51D1-471D-8701-9DDFD958C101"

    ''' <summary>
    ''' Payment has no wrapper element. Each entry is written as its own Payment element
    ''' directly inside this element, in array order.
    ''' </summary>
    Private paymentField() As PaymentType

    ''' <summary>
    ''' These accounts are written inside an AlternateBankAccounts wrapper, with one
    ''' AlternateBankAccount element per entry. Because IsNullable is False, Nothing entries are
    ''' written without xsi:nil.
    ''' </summary>
    Private alternateBankAccountsField() As AlternateBankAccountType

    Private countPaymentField As Integer

    Private countAlternateBankAccountsField As Integer


    ''' <remarks/>
    <System.Xml.Serialization.XmlElementAttribute("Payment")>
    Public Property Payment() As PaymentType()
        Get
            Return Me.paymentField
        End Get
        Set(ByVal value As PaymentType())
            Me.paymentField = value
        End Set
    End Property

    ''' <remarks/>
    <System.Xml.Serialization.XmlArrayItemAttribute("AlternateBankAccount", IsNullable:=False)>
    Public Property AlternateBankAccounts() As AlternateBankAccountType()
        Get
            Return Me.alternateBankAccountsField
        End Get
        Set(ByVal value As AlternateBankAccountType())
            Me.alternateBankAccountsField = value
        End Set
    End Property

    ''' <summary>
    ''' Přidá nový prvek do seznamu paymentFields.
    ''' </summary>
    ''' <param name="aPaymentField"></param>
    ''' <returns>True pokud se podaří prvek přidat, false pokud nelze prvek do seznamu přidat. V případě, že dojde k chybě, je vyhozena vyjímka.</returns>
    ''' <remarks></remarks>
    Public Function PaymentFieldAdd(ByVal aPaymentField As PaymentType) As Boolean
        ' This function returns True or throws. False is never returned to the caller.
        PaymentFieldAdd = False
        ' The counter is set before the Try from the current paymentField length, so ReDim
        ' Preserve appends after the last real entry, also when Payment was assigned through
        ' the property.
        countPaymentField = GetLengthPaymentField() + 1
        Try
            ReDim Preserve paymentField(countPaymentField - 1)
            paymentField(countPaymentField - 1) = aPaymentField

            PaymentFieldAdd = True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Přidá nový prvek do seznamu alternateBankAccountsFields.
    ''' </summary>
    ''' <param name="aAlternateBankAccountsField"></param>
    ''' <returns>True pokud se podaří prvek přidat, false pokud nelze prvek do seznamu přidat. V případě, že dojde k chybě, je vyhozena vyjímka.</returns>
    ''' <remarks></remarks>
    Public Function AlternateBankAccountsFieldAdd(ByVal aAlternateBankAccountsField As AlternateBankAccountType) As Boolean
        AlternateBankAccountsFieldAdd = False
        ' This follows the same counter rule as PaymentFieldAdd. The counter is taken from the
        ' current array length, so entries assigned through AlternateBankAccounts are kept.
        countAlternateBankAccountsField = GetLengthAlternateBankAccountsField() + 1
        Try
            ReDim Preserve alternateBankAccountsField(countAlternateBankAccountsField - 1)
            alternateBankAccountsField(countAlternateBankAccountsField - 1) = aAlternateBankAccountsField

            AlternateBankAccountsFieldAdd = True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Vrací prvek z pole paymentFields s daným indexem.
    ''' </summary>
    ''' <param name="aIndex">Index požadovaného prvku</param>
    ''' <returns>Vrací aktuální hodnotu prvku s daným indexem. Pokud dojde k chybě, je vyhozena vyjímka.</returns>
    ''' <remarks></remarks>
    Public Function GetItemPaymentField(ByVal aIndex As Integer) As PaymentType
        GetItemPaymentField = Nothing
        Try
            ' This resyncs the counter with the actual array. A Nothing array throws here, and
            ' the exception is rethrown.
            countPaymentField = paymentField.Length
            ' Example: with 2 payments the highest valid index is 1. A negative index is not
            ' caught by this check.
            If aIndex > countPaymentField - 1 Then
                Throw New Exception("Dotaz na prvek " & CStr(aIndex) & " ze seznamu paymentField je mimo rozsah. Maximální index v seznamu paymentField je " & CStr(countPaymentField - 1) & ".")
            End If
            GetItemPaymentField = paymentField(aIndex)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Vrací prvek z pole alternateBankAccountsFields s daným indexem.
    ''' </summary>
    ''' <param name="aIndex">Index požadovaného prvku</param>
    ''' <returns>Vrací aktuální hodnotu prvku s daným indexem. Pokud dojde k chybě, je vyhozena vyjímka.</returns>
    ''' <remarks></remarks>
    Public Function GetItemAlternateBankAccountsField(ByVal aIndex As Integer) As AlternateBankAccountType
        GetItemAlternateBankAccountsField = Nothing
        Try
            ' This resyncs the counter the same way as GetItemPaymentField. Only the upper
            ' bound is checked.
            countAlternateBankAccountsField = alternateBankAccountsField.Length
            If aIndex > countAlternateBankAccountsField - 1 Then
                Throw New Exception("Dotaz na prvek " & CStr(aIndex) & " ze seznamu alternateBankAccountsField je mimo rozsah. Maximální index v seznamu alternateBankAccountsField je " & CStr(countAlternateBankAccountsField - 1) & ".")
            End If
            GetItemAlternateBankAccountsField = alternateBankAccountsField(aIndex)
        Catch ex As Exception
            Throw ex
        End Try
    End Function


    ''' <summary>
    ''' Vrací délku pole paymentFields
    ''' </summary>
    ''' <returns>Vrací délku pole paymentFields. Pokud dojde k chybě, je vyhozena vyjímka. Pokud pole není založeno, je vrácena nula.</returns>
    ''' <remarks></remarks>
    Public Function GetLengthPaymentField() As Integer
        GetLengthPaymentField = 0
        Try
            GetLengthPaymentField = paymentField.Length
        Catch ex As System.NullReferenceException
            GetLengthPaymentField = 0
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Vrací délku pole alternateBankAccountsFields
    ''' </summary>
    ''' <returns>Vrací délku pole alternateBankAccountsFields. Pokud dojde k chybě, je vyhozena vyjímka. Pokud pole není založeno, je vrácena nula.</returns>
    ''' <remarks></remarks>
    Public Function GetLengthAlternateBankAccountsField() As Integer
        GetLengthAlternateBankAccountsField = 0
        Try
            GetLengthAlternateBankAccountsField = alternateBankAccountsField.Length
        Catch ex As System.NullReferenceException
            GetLengthAlternateBankAccountsField = 0
        Catch ex As Exception
            Throw ex
        End Try
    End Function
End Class
