' Abstract base for the library's exceptions, built on ApplicationException. Derived types format
' their messages with BuildNullObjectValueText, and the constructors, including the serialization
' one, pass straight through to the base.
Imports System.Runtime.Serialization

<Serializable()>
Public MustInherit Class ApplicationCoreException
    Inherits ApplicationException

    Protected Const NullObjectValueText As String = "{null}"

    ''' <summary>
    ''' Returns the value's ToString text, or "{null}" when the value is Nothing, so a formatted
    ''' message never has an empty gap.
    ''' </summary>
    Protected Shared Function BuildNullObjectValueText(ByVal value As Object) As String
        If value IsNot Nothing Then
            Return value.ToString()
        Else
            Return NullObjectValueText
        End If
    End Function

    Protected Sub New(ByVal message As String, ByVal innerException As Exception)
        MyBase.New(message, innerException)
    End Sub

    Protected Sub New(ByVal message As String)
        MyBase.New(message)
    End Sub

    Protected Sub New()
        MyBase.New()
    End Sub

    Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)
    End Sub
End Class
