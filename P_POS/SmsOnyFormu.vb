''' <summary>
''' Messaging form with no code of its own; its layout lives in the designer partial.
''' </summary>
Partial Public Class SmsOnyFormu

End Class
