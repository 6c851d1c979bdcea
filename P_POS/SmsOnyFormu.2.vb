''' <summary>
''' Empty form; only the designer sets its size and title.
''' </summary>
Partial Public Class SmsOnyFormu

End Class
