''' <summary>
''' Holds a three-state answer that reads KOTROL_EDILEMEDI until a caller sets Sonuc.
''' </summary>
Public Class ResultEfaturaMukellefimi
    Public Sonuc As Status = Status.KOTROL_EDILEMEDI

    Public Enum Status As Integer
        EVET = 0
        HAYIR = 1
        KOTROL_EDILEMEDI = 2
    End Enum
End Class
