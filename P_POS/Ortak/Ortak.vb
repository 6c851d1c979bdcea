Namespace Global.Ortak

    ''' <summary>
    ''' A pause of the data pull set at the centre (POS_SON_ALINAN, POS_LOKASYON_DURDURULAN): when
    ''' it was set and for how many minutes; no minutes means eight hours.
    ''' </summary>
    Public Class PosSonAlinanDto
        Public Property Durdur As Date?
        Public Property Sure As Integer

        ''' <summary>Minutes left of the pause; 0 or less once it is over or when none is set.</summary>
        Public Function GetKalanSure() As Integer
            If Not Durdur.HasValue Then Return 0
            Dim dakika As Integer = If(Sure = 0, 8 * 60, Sure)
            Return dakika - CInt(DateDiff(DateInterval.Minute, Durdur.Value, Date.Now))
        End Function
    End Class

End Namespace

Namespace Global.Ortak.Enums

    ''' <summary>A yes/no answer that may not have been asked yet.</summary>
    Public Enum EBoolean
        Not_Set = 0
        Has = 1
        Not_Has = 2
    End Enum

End Namespace
