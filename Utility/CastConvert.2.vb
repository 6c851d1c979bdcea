Partial Public Class CastConvert

    ''' <summary>
    ''' Nothing and DBNull give rval; other values convert with CDec only when IsNumeric accepts
    ''' them.
    ''' </summary>
    Public Function CDec_(ByVal data As Object, Optional ByVal rval As Decimal = 0) As Decimal
        If data Is Nothing OrElse data Is DBNull.Value Then Return rval
        Return Cevirme.CDec_(data, rval)
    End Function

    ''' <summary>
    ''' Unlike CLong_, fractional values that IsNumeric accepts are converted with CLng rather than
    ''' rejected.
    ''' </summary>
    Public Function Clng_(ByVal data As Object, Optional ByVal rval As Long = 0) As Long
        If data Is Nothing OrElse data Is DBNull.Value Then Return rval
        Return Cevirme.Clng_(data, rval)
    End Function

    ''' <summary>
    ''' Only numeric 0 or 1, and True or False text in any case, convert; the rest gives rval.
    ''' </summary>
    Public Function CBool_(ByVal data As Object, Optional ByVal rval As Boolean = False) As Boolean
        If data Is Nothing OrElse data Is DBNull.Value Then Return rval
        Return Cevirme.CBool_(data, rval)
    End Function

    ''' <summary>A date written in the current culture; Util.IlkTarih when it is not a date.</summary>
    Public Function StringToDate(ByVal s As String) As Date
        Return CDate_(s, Util.IlkTarih)
    End Function

End Class
