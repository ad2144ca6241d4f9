' Exception type that SendAndReceive raises for every failure, carrying the underlying error as
' its inner exception when one is given.
Public Class FWConnectorException
    Inherits Exception

    Public Sub New()

    End Sub
    Public Sub New(ByVal message As String)
        MyBase.New(message)
    End Sub
    Public Sub New(ByVal message As String, ByVal inner As Exception)
        MyBase.New(message, inner)
    End Sub
    Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)

    End Sub
End Class
