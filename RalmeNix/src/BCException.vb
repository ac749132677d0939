''' <summary>
''' The wizard's own exception. Every failure is wrapped in one and handed to Publisher.Publish,
''' which serializes it with SoapFormatter, so it must stay serializable.
''' </summary>
<Serializable()> _
Public Class BCException
    Inherits System.Exception

    Public Sub New(ByVal message As String, ByVal innerException As System.Exception)
        MyBase.New(message, innerException)
    End Sub

End Class
