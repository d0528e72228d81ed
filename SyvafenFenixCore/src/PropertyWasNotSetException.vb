' Exception reporting that a named property was not set. The name is kept in PropertyName and
' inserted into a message formatted from the PropertyWasNotSetExceptionMessage resource. The name
' survives serialization: GetObjectData writes a presence flag and then the name, and the
' serialization constructor reads them back in that order.
Imports System.Globalization
Imports System.Runtime.Serialization

<Serializable()>
Public Class PropertyWasNotSetException
    Inherits ApplicationCoreException

    ''' <summary>
    ''' GetObjectData and the serialization constructor must use these same keys.
    ''' </summary>
    Private Const _containsPropertyInfoName As String = "containsPropertyInfo"
    Private Const _propertyInfoName As String = "_argumentName"

    Private _propertyName As String

    Public ReadOnly Property PropertyName As String
        Get
            Return _propertyName
        End Get
    End Property

    Private Shared Function buildMessage(ByVal propertyName As String) As String
        Dim result As String = My.Resources.PropertyWasNotSetExceptionMessage
        Dim propertyNameText As String = BuildNullObjectValueText(propertyName)
        result = String.Format(CultureInfo.InvariantCulture, result, propertyNameText)
        Return result
    End Function

    ''' <summary>
    ''' Appends the extra message after one space. For example, name "Port" and message "Use 80."
    ''' give the resource text for Port followed by " Use 80.".
    ''' </summary>
    Private Shared Function buildMessage(ByVal propertyName As String, ByVal message As String) As String
        Dim result As String = buildMessage(propertyName)

        If message IsNot Nothing Then
            result &= Space(1) & message
        End If

        Return result
    End Function

    <System.Security.Permissions.SecurityPermission(System.Security.Permissions.SecurityAction.Demand, SerializationFormatter:=True)>
    Public Overrides Sub GetObjectData(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        If info Is Nothing Then
            Throw New ArgumentNullException("info")
        End If

        ' An empty name counts as absent, so a name of "" comes back as Nothing after a round
        ' trip.
        Dim containsPropertyInfo As Boolean = Not String.IsNullOrEmpty(_propertyName)
        info.AddValue(_containsPropertyInfoName, containsPropertyInfo, Type.GetType("System.Boolean"))

        If containsPropertyInfo Then
            Dim propType As Type = GetType(String)
            info.AddValue(_propertyInfoName, _propertyName, propType)
        End If

        MyBase.GetObjectData(info, context)
    End Sub

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal propertyName As String)
        MyBase.New(buildMessage(propertyName))

        _propertyName = propertyName
    End Sub

    Public Sub New(ByVal propertyName As String, ByVal message As String)
        MyBase.New(buildMessage(propertyName, message))

        _propertyName = propertyName
    End Sub

    Public Sub New(ByVal message As String, ByVal innerException As Exception)
        MyBase.New(message, innerException)
    End Sub

    Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)

        If info Is Nothing Then
            Throw New ArgumentNullException("info")
        End If

        Dim containsPropertyInfo As Boolean = info.GetBoolean(_containsPropertyInfoName)

        ' When the flag is False the name key was never written, so reading it would fail; the
        ' field stays Nothing.
        If containsPropertyInfo Then
            _propertyName = info.GetString(_propertyInfoName)
        End If
    End Sub
End Class
