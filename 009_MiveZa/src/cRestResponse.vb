' Holds an HTTP reply's status code, description and body as strings.
Imports RestSharp

Public Class cRestResponse

    Public Property StatusCode As String
    Public Property Content As String
    Public Property StatusDescription As String

End Class
