' Dogrumu checks an email case-insensitively against a fixed pattern that allows only listed
' top-level domains, plus an optional two-letter suffix.
Imports System.Text.RegularExpressions

Public Class EmailValidator
    Private Shared ReadOnly EmailPattern As String = "^[A-Z0-9._%+-]+@[A-Z0-9.-]+\.(com|org|net|edu|gov|mil|biz|info|mobi)(\.[A-Z]{2})?$"
    Public Function Dogrumu(ByVal emailInput As String) As Boolean
        Dim _regex As New Regex(EmailPattern, RegexOptions.IgnoreCase)
        Return _regex.IsMatch(emailInput)
    End Function

End Class
