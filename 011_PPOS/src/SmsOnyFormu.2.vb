''' <summary>
''' Empty form; only the designer sets its size and title.
''' </summary>
Public Class SmsOnyFormu

End Class
