' Maps the login response; an empty AccessToken makes LoginCheck return a connection error.
Imports Newtonsoft.Json

Public Class OmniLoginInfo

    <JsonProperty("access_token")>
    Public Property AccessToken As String
    <JsonProperty("code")>
    Public Property Code As Integer
    <JsonProperty("message")>
    Public Property Message As String

End Class
