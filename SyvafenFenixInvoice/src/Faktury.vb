' Defines XML-serializable payment data for an invoice and exposes each class to COM through
' ComClass with fixed GUIDs. PaymentMeansType holds arrays of PaymentType and
' AlternateBankAccountType. Each PaymentType carries an amount, a means code and a DetailsType,
' whose Items and ItemsElementName are parallel arrays that the serializer pairs by index. The Add
' helpers grow an array by one slot and the Get helpers read by index. The counter fields are
' recomputed from the array lengths on every call, so the arrays themselves are the only lasting
' state.
Imports System.Xml.Serialization
Imports System.ComponentModel

<System.Serializable(),
 System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42"),
 System.Diagnostics.DebuggerStepThrough(),
 System.ComponentModel.DesignerCategoryAttribute("code"),
 ComClass(NoteType.ClassId, NoteType.InterfaceId, NoteType.EventsId)>
Public Class NoteType
  ''' <summary>
  ''' These GUIDs give the class its COM identity through the ComClass attribute, so changing any of
  ''' them makes COM clients see a different class and interface.
  ''' </summary>
  Public Const ClassId As String = "D8441D06-FC4E-4d0c-912E-7B97BCAA0847"
  Public Const InterfaceId As String = "2F5FC759-0B2A-4d6d-B5D6-1C040E5CAB78"
  Public Const EventsId As String = "BA646663-AD5A-4d09-A1F7-819F34487418"

  ''' <summary>
  ''' XmlSerializer and COM creation both need a public parameterless constructor.
  ''' </summary>
  Public Sub New()
  End Sub 

  Private languageIDField As String
''' <summary>
''' DataType "language" makes the serializer write and read this value as an xs:language attribute
''' rather than a plain string.
''' </summary>
<System.Xml.Serialization.XmlAttributeAttribute(DataType:="language")>
Public Property languageID() As String
    Get
        Return Me.languageIDField
    End Get
    Set(value As String)
        Me.languageIDField = value
    End Set
End Property

  Private valueField As String
  ''' <summary>
  ''' XmlText writes Value as the text content of the element itself, so the note has no child
  ''' element, only the languageID attribute and its text.
  ''' </summary>
  <System.Xml.Serialization.XmlTextAttribute()>
  Public Property Value As String
    Get
      Return Me.valueField
    End Get
    Set(Value As String)
      Me.valueField = Value
    End Set
  End Property 
End Class

#Region " Třída AlternateBankAccountType "
<System.Serializable(),
 System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42"),
 System.Diagnostics.DebuggerStepThrough(),
 System.ComponentModel.DesignerCategoryAttribute("code"),
 ComClass(AlternateBankAccountType.ClassId, AlternateBankAccountType.InterfaceId, AlternateBankAccountType.EventsId)>
Public Class AlternateBankAccountType
  Public Const ClassId As String = "F0B13535-FCFF-46b0-BE2B-580667FA8A92"
  Public Const InterfaceId As String = "A1E53976-4DC7-4f2e-8910-0279F1DC9CC8"
  Public Const EventsId As String = "92502D6A-C8F6-470d-B810-CEEE7B0E5C71"

  ''' <summary>
  ''' These properties carry no XML attributes, so the serializer uses the property names (ID,
  ''' BankCode, Name, IBAN, BIC) as child element names.
  ''' </summary>
  Private idField As String
  Private bankCodeField As String
  Private nameField As String
  Private iBANField As String
  Private bICField As String

  Public Sub New()
MyBase.New 
End Sub

Public Property ID As String
    Get
      Return Me.idField
    End Get
    Set(value As String)
      Me.idField = value
    End Set
  End Property

Public Property BankCode As String
    Get
      Return Me.bankCodeField
    End Get
    Set(value As String)
      Me.bankCodeField = value
    End Set
  End Property

Public Property Name As String
    Get
      Return Me.nameField
    End Get
    Set(value As String)
      Me.nameField = value
    End Set
  End Property

Public Property IBAN As String
    Get
      Return Me.iBANField
    End Get
    Set(value As String)
      Me.iBANField = value
    End Set
  End Property

Public Property BIC As String
    Get
      Return Me.bICField
    End Get
    Set(value As String)
      Me.bICField = value
    End Set
  End Property
End Class
#End Region

#Region " Třída DetailsType "
<System.Serializable(),
 System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42"),
 System.Diagnostics.DebuggerStepThrough(),
 System.ComponentModel.DesignerCategoryAttribute("code"),
 ComClass(DetailsType.ClassId, DetailsType.InterfaceId, DetailsType.EventsId)>
Public Class DetailsType
  Public Const ClassId As String = "2CDA649D-FB78-4298-A3BA-B6FEB3451555"
  Public Const InterfaceId As String = "67202582-625F-4cc7-ACE0-5B23ACB4F4E8"
  Public Const EventsId As String = "67ED4A56-E505-4ce4-A46A-8215A9B7CBFE"

  ''' <summary>
  ''' Items holds the values and itemsElementNameField holds, at the same index, which element name
  ''' each value is written under.
  ''' </summary>
  Private itemsField() As Object
  Private itemsElementNameField() As ItemsChoiceType1

Public Sub New()
MyBase.New 
 End Sub

  ''' <summary>
  ''' Several element names map to String, so the type alone cannot choose the name.
  ''' XmlChoiceIdentifier makes the serializer take the name from ItemsElementName at the same
  ''' index. IssueDate and PaymentDueDate are written as xs:date, so any time part of the Date is
  ''' dropped.
  ''' </summary>
  <System.Xml.Serialization.XmlElement("BIC", GetType(String)),  
   System.Xml.Serialization.XmlElement("BankCode", GetType(String)),  
   System.Xml.Serialization.XmlElement("ConstantSymbol", GetType(String)), 
   System.Xml.Serialization.XmlElement("DocumentID", GetType(String)), 
   System.Xml.Serialization.XmlElement("IBAN", GetType(String)), 
   System.Xml.Serialization.XmlElement("ID", GetType(String)), 
   System.Xml.Serialization.XmlElement("IssueDate", GetType(Date), DataType:="date"), 
   System.Xml.Serialization.XmlElement("Name", GetType(String)), 
   System.Xml.Serialization.XmlElement("PaymentDueDate", GetType(Date), DataType:="date"), 
   System.Xml.Serialization.XmlElement("SpecificSymbol", GetType(String)), 
   System.Xml.Serialization.XmlElement("VariableSymbol", GetType(String)), 
   System.Xml.Serialization.XmlChoiceIdentifier("ItemsElementName")> 
  Public Property Items As Object()
    Get
      Return Me.itemsField
    End Get
    Set(value As Object())
      Me.itemsField = value
    End Set
  End Property

  ''' <summary>
  ''' XmlIgnore keeps the name array out of the XML output, because it only steers how Items is
  ''' named.
  ''' </summary>
  <System.Xml.Serialization.XmlElement("ItemsElementName"),      
   System.Xml.Serialization.XmlIgnoreAttribute()>            
  Public Property ItemsElementName As ItemsChoiceType1()
    Get
      Return Me.itemsElementNameField
    End Get
    Set(value As ItemsChoiceType1())
      Me.itemsElementNameField = value
    End Set
  End Property

  Private countItemsField As Integer
  ''' <summary>
  ''' Example: with two items the counter becomes 3, the array is resized to upper bound 2 and the
  ''' new item goes to index 2. With no array yet, the length reads as 0 and a one-slot array is
  ''' created. Exceptions propagate, so the result is True whenever the call returns.
  ''' </summary>
  Public Function ItemsFieldAdd(aItemsField As Object) As Boolean
    Dim lResult As Boolean = False
    ' The counter is first resynced to the real array length, so entries assigned through the
    ' Items setter or the deserializer are kept.
    countItemsField = GetLengthItemsField() + 1
    Try
      ' ReDim Preserve allocates a new array and copies the old entries, so an array reference
      ' taken earlier through Items does not see the new item.
      ReDim Preserve itemsField(countItemsField - 1) 
      itemsField(countItemsField - 1)=aItemsField 
      lResult = True
    Catch e As Exception
      Throw e
    End Try
    Return lResult
  End Function 

  Private countItemsElementNameField As Integer
  ''' <summary>
  ''' Call this together with ItemsFieldAdd, in the same order, so each value and its element name
  ''' end up at the same index.
  ''' </summary>
  Public Function ItemsElementNameFieldAdd(aItemsElementNameField As ItemsChoiceType1) As Boolean
    Dim lResult As Boolean = False
    countItemsElementNameField = GetLengthItemsElementNameField() + 1
    Try
      ReDim Preserve itemsElementNameField(countItemsElementNameField - 1) 
      itemsElementNameField(countItemsElementNameField - 1)=aItemsElementNameField 
      lResult = True
    Catch e As Exception
      Throw e
    End Try
    Return lResult
  End Function 

  ''' <summary>
  ''' Example: with three items, aIndex 3 exceeds the maximum index 2 and raises an exception whose
  ''' message states that maximum. Only the upper bound is checked here, so a negative index is
  ''' rejected by the array access itself. The array must already exist, or the Length read throws.
  ''' </summary>
  Public Function GetItemField(aIndex As Integer) As Object
    Dim lResult As Object = Nothing
    Try
      countItemsField = itemsField.Length
      If aIndex > (countItemsField - 1) Then
        Throw New Exception("Dotaz na prvek " & aIndex & " ze seznamu itemsField je mimo rozsah. Maximální index v seznamu itemsField je " & (countItemsField - 1) & ".")
      End If
      lResult = itemsField(aIndex)
    Catch e As Exception
      Throw e
    End Try
    Return lResult    
  End Function

  ''' <summary>
  ''' Same upper-bound check as GetItemField, applied to the element-name array.
  ''' </summary>
  Public Function GetElementNameField(aIndex As Integer) As ItemsChoiceType1
    Dim lResult As ItemsChoiceType1
    Try
      countItemsElementNameField = itemsElementNameField.Length
      If aIndex > (countItemsElementNameField - 1) Then
        Throw New Exception("Dotaz na prvek " & aIndex & " ze seznamu itemsElementNameField je mimo rozsah. Maximální index v seznamu itemsElementNameField je " & (countItemsElementNameField - 1) & ".")
      End If
      lResult = itemsElementNameField(aIndex)
    Catch e As Exception
      Throw e
    End Try
    Return lResult    
  End Function

  ''' <summary>
  ''' Reading Length on an array that was never created throws NullReferenceException, which is
  ''' mapped to 0. This is what lets the Add helpers start from a fresh instance.
  ''' </summary>
  Public Function GetLengthItemsField() As Integer
    Dim lResult As Integer = 0
    Try
      lResult = itemsField.Length
    Catch noe As NullReferenceException
      lResult = 0
    Catch e As Exception
      Throw e
    End Try 
    Return lResult
  End Function

  ''' <summary>
  ''' Returns 0 when no name array exists yet, the same as GetLengthItemsField.
  ''' </summary>
  Public Function GetLengthItemsElementNameField() As Integer
    Dim lResult As Integer = 0
    Try
      lResult = itemsElementNameField.Length
    Catch noe As NullReferenceException
      lResult = 0
    Catch e As Exception
      Throw e
    End Try 
    Return lResult
  End Function

End Class
#End Region

#Region " Třída PaymentType "
<System.Serializable(),
 System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42"),
 System.Diagnostics.DebuggerStepThrough(),
 System.ComponentModel.DesignerCategoryAttribute("code"),
 ComClass(PaymentType.ClassId, PaymentType.InterfaceId, PaymentType.EventsId)>
Public Class PaymentType
  Public Const ClassId As String = "BBCA5018-8837-4aeb-BFD1-3371AA4A3D7D"
  Public Const InterfaceId As String = "2F6EC83B-0B8C-43a8-AA1A-26B31383968D"
  Public Const EventsId As String = "CEEEF9C5-F095-427b-8834-F12624C556C7"

  ''' <summary>
  ''' detailsField stays Nothing until it is assigned, and the serializer then omits the Details
  ''' element.
  ''' </summary>
  Private paidAmountField As Double
  Private paymentMeansCodeField As PaymentMeansCodeType
  Private detailsField As DetailsType

  Public Sub New()
MyBase.New 
End Sub

Public Property PaidAmount As Double
    Get
      Return Me.paidAmountField
    End Get
    Set(value As Double)
      Me.paidAmountField = value
    End Set
  End Property

Public Property PaymentMeansCode As PaymentMeansCodeType
    Get
      Return Me.paymentMeansCodeField
    End Get
    Set(value As PaymentMeansCodeType)
      Me.paymentMeansCodeField = value
    End Set
  End Property

Public Property Details As DetailsType
    Get
      Return Me.detailsField
    End Get
    Set(value As DetailsType)
      Me.detailsField = value
    End Set
  End Property
End Class
#End Region

#Region " Třída PaymentMeansType "
<System.Serializable(),
 System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42"),
 System.Diagnostics.DebuggerStepThrough(),
 System.ComponentModel.DesignerCategoryAttribute("code"),
 ComClass(PaymentMeansType.ClassId, PaymentMeansType.InterfaceId, PaymentMeansType.EventsId)>
Public Class PaymentMeansType
  Public Const ClassId As String = "0973F0C1-D1F7-4bc6-8035-723EE065D990"
  Public Const InterfaceId As String = "7DDAD884-AAF1-40f2-AD29-D928578BFEE8"
  Public Const EventsId As String = "DF51BBCA-1EA2-475b-AF5D-1A073D12214B"

  Private paymentField() As PaymentType
  Private alternateBankAccountsField() As AlternateBankAccountType

  Public Sub New()
MyBase.New 
End Sub

  ''' <summary>
  ''' With XmlElement, each payment is written as a repeated Payment element directly under the
  ''' parent, with no wrapping element.
  ''' </summary>
  <System.Xml.Serialization.XmlElement("Payment")>        
  Public Property Payment As PaymentType()
    Get
      Return Me.paymentField
    End Get
    Set(value As PaymentType())
      Me.paymentField = value
    End Set
  End Property

  ''' <summary>
  ''' Without XmlElement, the array is written inside an AlternateBankAccounts wrapper with one
  ''' AlternateBankAccount element per entry. IsNullable false means Nothing entries are left out
  ''' instead of written as nil elements.
  ''' </summary>
  <System.Xml.Serialization.XmlArrayItemAttribute("AlternateBankAccount", IsNullable:=false)>
  Public Property AlternateBankAccounts As AlternateBankAccountType()
    Get
      Return Me.alternateBankAccountsField
    End Get
    Set(value As AlternateBankAccountType())
      Me.alternateBankAccountsField = value
    End Set
  End Property

  Private countPaymentField As Integer
  ''' <summary>
  ''' Grows paymentField by one slot: it reads the current length (0 when there is no array),
  ''' resizes with ReDim Preserve and stores the payment in the last slot. For example, one existing
  ''' payment gives a new array of length 2 with the new payment at index 1.
  ''' </summary>
  Public Function PaymentFieldAdd(aPaymentField As PaymentType) As Boolean
    Dim lResult As Boolean = False
    countPaymentField = GetLengthPaymentField() + 1
    Try
      ReDim Preserve paymentField(countPaymentField - 1) 
      paymentField(countPaymentField - 1)=aPaymentField 
      lResult = True
    Catch e As Exception
      Throw e
    End Try
    Return lResult
  End Function 

  Private countAlternateBankAccountsField As Integer
  ''' <summary>
  ''' Same growth rule as PaymentFieldAdd, with its own counter. The counter is resynced to the
  ''' real array length first, so arrays assigned through the property are kept.
  ''' </summary>
  Public Function AlternateBankAccountsFieldAdd(aAlternateBankAccountsField As AlternateBankAccountType) As Boolean
    Dim lResult As Boolean = False
    countAlternateBankAccountsField = GetLengthAlternateBankAccountsField() + 1
    Try
      ' The resize replaces the array object, so a caller holding the old AlternateBankAccounts
      ' array keeps the shorter copy.
      ReDim Preserve alternateBankAccountsField(countAlternateBankAccountsField - 1) 
      alternateBankAccountsField(countAlternateBankAccountsField - 1)=aAlternateBankAccountsField 
      lResult = True
    Catch e As Exception
      Throw e
    End Try
    Return lResult
  End Function 

  ''' <summary>
  ''' Example: with two payments, valid indices are 0 and 1, and aIndex 2 raises an exception naming
  ''' 1 as the maximum index.
  ''' </summary>
  Public Function GetItemPaymentField(aIndex As Integer) As PaymentType
    Dim lResult As PaymentType = Nothing
    Try
      ' Reading resets the counter to the real length.
      countPaymentField = paymentField.Length
      If aIndex > (countPaymentField - 1) Then
        Throw New Exception("Dotaz na prvek " & aIndex & " ze seznamu paymentField je mimo rozsah. Maximální index v seznamu paymentField je " & (countPaymentField - 1) & ".")
      End If
      lResult = paymentField(aIndex)
    Catch e As Exception
      Throw e
    End Try
    Return lResult    
  End Function

  Public Function GetItemAlternateBankAccountsField(aIndex As Integer) As AlternateBankAccountType
    Dim lResult As AlternateBankAccountType = Nothing
    Try
      ' Resyncs the counter to the real array length.
      countAlternateBankAccountsField = alternateBankAccountsField.Length
      ' Only indices above the last one are reported here. A negative index fails on the array
      ' access, and there is no array to read until one is assigned or added.
      If aIndex > (countAlternateBankAccountsField - 1) Then
        Throw New Exception("Dotaz na prvek " & aIndex & " ze seznamu alternateBankAccountsField je mimo rozsah. Maximální index v seznamu alternateBankAccountsField je " & (countAlternateBankAccountsField - 1) & ".")
      End If
      lResult = alternateBankAccountsField(aIndex)
    Catch e As Exception
      Throw e
    End Try
    Return lResult    
  End Function

  ''' <summary>
  ''' Returns 0 instead of throwing when paymentField was never created, which PaymentFieldAdd
  ''' relies on to start a new array.
  ''' </summary>
  Public Function GetLengthPaymentField() As Integer
    Dim lResult As Integer = 0
    Try
      lResult = paymentField.Length
    Catch noe As NullReferenceException
      lResult = 0
    Catch e As Exception
      Throw e
    End Try 
    Return lResult
  End Function

  ''' <summary>
  ''' Returns 0 when no alternate accounts exist yet, so AlternateBankAccountsFieldAdd can start
  ''' from an empty instance.
  ''' </summary>
  Public Function GetLengthAlternateBankAccountsField() As Integer
    Dim lResult As Integer = 0
    Try
      lResult = alternateBankAccountsField.Length
    Catch noe As NullReferenceException
      lResult = 0
    Catch e As Exception
      Throw e
    End Try 
    Return lResult
  End Function

End Class


#End Region
