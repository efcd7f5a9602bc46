' Stand-in for the one class of ServiceStack's v3 client that the control panel uses: the error
' answer of the service, with its HTTP status and message.
Namespace ServiceStack.ServiceClient.Web
    Public Class WebServiceException
        Inherits Exception

        Public Sub New(ByVal statusCode As Integer, ByVal message As String)
            MyBase.New(message)
            Me.StatusCode = statusCode
        End Sub

        Public Property StatusCode As Integer
    End Class
End Namespace
