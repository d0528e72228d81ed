' Reports that an argument had a type other than the one expected, carrying the argument name and
' the offending Type. The two-argument constructor requires both values. The other constructors
' leave both as Nothing, and then Message falls back to the base message. GetObjectData writes a
' containsArgumentInfo flag ahead of the optional fields. The protected deserialization
' constructor reads that flag first to decide whether to read them, so both sides must use the
' same keys.
Option Explicit On
Option Strict On
Option Infer Off

Imports System.Runtime.Serialization
Imports System.Security.Permissions
Imports System.Globalization

<Serializable()> Public Class ArgumentTypeException

    Inherits ApplicationCoreException

    Private _argumentName As String
    Private _unexpectedArgumentType As Type

    Public ReadOnly Property ArgumentName() As String
        Get
            Return _argumentName
        End Get
    End Property

    Public ReadOnly Property UnexpectedArgumentType() As Type
        Get
            Return _unexpectedArgumentType
        End Get
    End Property

    ''' <summary>
    ''' True when either field is set; the only constructor that sets them sets both, so in practice
    ''' both or neither are present.
    ''' </summary>
    Private ReadOnly Property containsArgumentInfo() As Boolean
        Get
            Return Not (_argumentName Is Nothing And _unexpectedArgumentType Is Nothing)
        End Get
    End Property

    Public Overrides ReadOnly Property Message() As String
        Get
            Dim result As String
            ' With argument info, the resource format string receives the name text and type text
            ' as its two arguments and is formatted with the invariant culture, so the text does
            ' not vary with the current culture.
            If Me.containsArgumentInfo Then
                Dim argNameText As String = ApplicationCoreException.BuildNullObjectValueText(_argumentName)
                Dim argTypeText As String = ApplicationCoreException.BuildNullObjectValueText(_unexpectedArgumentType)
                result = String.Format(CultureInfo.InvariantCulture, _
                                       My.Resources.ArgumentIsNotOfExpectedType, _
                                       argNameText, argTypeText)
            Else
                result = MyBase.Message
            End If
            Return result
        End Get
    End Property

    ' Override ISerializable GetObjectData (base class checks for permissions).
    <SecurityPermission(SecurityAction.Demand, SerializationFormatter:=True)> _
    Public Overrides Sub GetObjectData(ByVal info As SerializationInfo, _
                                       ByVal context As StreamingContext)
        If info Is Nothing Then Throw New ArgumentNullException("info")
        ' Are we serialising argument info?
        info.AddValue("containsArgumentInfo", _
                      Me.containsArgumentInfo, _
                      System.Type.GetType("System.Boolean"))
        If Me.containsArgumentInfo Then
            ' helps decide deserialization
            info.AddValue("_argumentName", _
                          _argumentName, _
                          System.Type.GetType("System.String"))
            info.AddValue("_unexpectedArgumentType", _
                          _unexpectedArgumentType, _
                          System.Type.GetType("System.Type"))
        End If
        MyBase.GetObjectData(info, context)
    End Sub

    Public Sub New(ByVal argumentName As String, ByVal unexpectedArgumentType As Type)
        MyBase.New()
        ' Both values are required here, so an instance built this way always produces the
        ' formatted message.
        If argumentName Is Nothing Then Throw New ArgumentNullException("argumentName")
        If unexpectedArgumentType Is Nothing Then Throw New ArgumentNullException("unexpectedArgumentType")
        _argumentName = argumentName
        _unexpectedArgumentType = unexpectedArgumentType
    End Sub

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal message As String)
        MyBase.New(message)
    End Sub

    Public Sub New(ByVal message As String, ByVal inner As Exception)
        MyBase.New(message, inner)
    End Sub

    ' Required for serialization.
    Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)
        ' Reads the flag written by GetObjectData; the field keys below must match the ones used
        ' there.
        Dim deserialiseArgInfo As Boolean = info.GetBoolean("containsArgumentInfo")
        If deserialiseArgInfo Then
            _argumentName = info.GetString("_argumentName")
            Dim o As Object = info.GetValue("_unexpectedArgumentType", System.Type.GetType("System.Type"))
            _unexpectedArgumentType = DirectCast(o, Type)
        End If
    End Sub

End Class
