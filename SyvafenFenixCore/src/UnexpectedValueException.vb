' Exception that records an unexpected value and the name of the item it came from. Message is
' rebuilt on every read. If a name or value was supplied, the text is formatted from the
' UnexpectedValueExceptionMessage resource; otherwise the base message is returned. Serialization
' stores a presence flag, the name, and a flag for a Nothing value. For a value that is not
' Nothing, it also stores the runtime type and the value, and the serialization constructor reads
' all of these back in the same order.
#Region "Imports"

Imports System.Globalization
Imports System.Runtime.Serialization

#End Region

<Serializable()> _
Public Class UnexpectedValueException
    Inherits ApplicationCoreException

#Region "Private Fields"

    Private Const containsArgumentInfoSerializationName As String = "containsArgumentInfo"
    Private Const _itemValueSerializationName As String = "_itemValue"
    Private Const _itemValueTypeSerializationName As String = "_itemValueType"
    Private Const _itemValueIsNothigSerializationName As String = "_itemValueIsNothig"
    Private Const _itemNameSerializationName As String = "_itemName"

    ''' <summary>
    ''' Runtime type of the value, captured at construction so the value can be serialized and read
    ''' back as that type; it is Nothing when the value is Nothing.
    ''' </summary>
    Private _valueType As Type

#End Region

#Region "Public Properties"

    Private _itemName As String
    Public ReadOnly Property ItemName() As String
        Get
            Return _itemName
        End Get
    End Property

    Private _ItemValue As Object
    Public ReadOnly Property ItemValue() As Object
        Get
            Return _ItemValue
        End Get
    End Property

    Public Overrides ReadOnly Property Message() As String
        Get
            Return buildMessage()
        End Get
    End Property

#End Region

#Region "Private Properties"

    ''' <summary>
    ''' True when either the name or the value is set. The (value, name) constructor always makes it
    ''' True because it rejects a Nothing name.
    ''' </summary>
    Private ReadOnly Property containsArgumentInfo() As Boolean
        Get
            Return Not (_itemName Is Nothing And _ItemValue Is Nothing)
        End Get
    End Property

#End Region

#Region "Public Methods"

    <System.Security.Permissions.SecurityPermission(System.Security.Permissions.SecurityAction.Demand, SerializationFormatter:=True)> _
    Public Overrides Sub GetObjectData(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        With info
            .AddValue(containsArgumentInfoSerializationName, containsArgumentInfo, GetType(Boolean))

            If containsArgumentInfo Then
                .AddValue(_itemNameSerializationName, _itemName, GetType(String))
                ' The Nothing flag tells the reader to skip the type and value keys, which are
                ' written only when the value is not Nothing.
                .AddValue(_itemValueIsNothigSerializationName, _ItemValue Is Nothing, GetType(Boolean))

                If Not _ItemValue Is Nothing Then
                    .AddValue(_itemValueTypeSerializationName, _valueType, GetType(Type))
                    .AddValue(_itemValueSerializationName, _ItemValue, _valueType)
                End If
            End If
        End With

        MyBase.GetObjectData(info, context)
    End Sub

#End Region

#Region "Public Constructors"

    ''' <summary>
    ''' Example: New UnexpectedValueException(Nothing, "count") yields a message with "{null}" as
    ''' the value text and "count" as the name text.
    ''' </summary>
    Public Sub New(ByVal itemValue As Object, ByVal itemName As String)
        If itemName Is Nothing Then
            Throw New ArgumentNullException("itemName")
        End If

        _itemName = itemName
        _ItemValue = itemValue

        If _ItemValue IsNot Nothing Then
            _valueType = _ItemValue.GetType()
        End If
    End Sub

    ''' <summary>
    ''' Both arguments are required; passing Nothing for either throws ArgumentNullException.
    ''' </summary>
    Public Sub New(ByVal message As String, ByVal innerException As Exception)
        MyBase.New(message, innerException)

        If message Is Nothing Then
            Throw New ArgumentNullException("message")
        End If

        If innerException Is Nothing Then
            Throw New ArgumentNullException("innerException")
        End If
    End Sub

    ''' <summary>
    ''' Name and value stay Nothing, so Message returns this text unchanged.
    ''' </summary>
    Public Sub New(ByVal message As String)
        MyBase.New(message)
    End Sub

    Public Sub New()
        MyBase.New()
    End Sub

    Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)

        If info.GetBoolean(containsArgumentInfoSerializationName) Then
            _itemName = info.GetString(_itemNameSerializationName)

            If Not info.GetBoolean(_itemValueIsNothigSerializationName) Then
                _valueType = CType(info.GetValue(_itemValueTypeSerializationName, Type.GetType("System.Type")), Type)
                _ItemValue = info.GetValue(_itemValueSerializationName, _valueType)
            End If
        End If
    End Sub

#End Region

#Region "Private Methods"

    ''' <summary>
    ''' The value text fills the first placeholder and the name text the second;
    ''' BuildNullObjectValueText shows either one as "{null}" when it is Nothing.
    ''' </summary>
    Private Function buildMessage() As String
        If containsArgumentInfo Then
            Dim itemValueText As String = BuildNullObjectValueText(_ItemValue)
            Dim itemNameText As String = BuildNullObjectValueText(_itemName)

            Return String.Format(CultureInfo.InvariantCulture, My.Resources.UnexpectedValueExceptionMessage, _
                                 itemValueText, itemNameText)
        Else
            Return MyBase.Message
        End If
    End Function

#End Region
End Class
