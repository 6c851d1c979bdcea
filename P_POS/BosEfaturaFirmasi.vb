''' <summary>
''' Every member returns Nothing, or 0 for GetStatus, without any network or database work, so
''' callers have to handle Nothing results from this provider.
''' </summary>
Public Class BosEfaturaFirmasi
    Implements IEfatura

    ''' <summary>HResult of the exception that made FactoryEFatura.InstanceKotrol fall back to this provider.</summary>
    Public ErrorMessage As Integer

    Public Function SendFatura(fis As Long, firmaAlias As String) As EbelgeDonus Implements IEfatura.SendFatura
        Return Nothing
    End Function

    Public Function SendArsiv(fis As Long, belgeBasimTipi As Integer) As EbelgeDonus Implements IEfatura.SendArsiv
        Return Nothing
    End Function

    Public Function EfaturaMuklefimi(vegiNumarasi As String) As ResultEfaturaMukellefimi Implements IEfatura.EfaturaMuklefimi
        Return Nothing
    End Function

    Public Function SendAdisyon(fis As Long, belgeBasimTipi As Integer) As EbelgeDonus Implements IEfatura.SendAdisyon
        Return Nothing
    End Function

    ''' <summary>
    ''' Reports 0, the same value Bien.GetStatus returns when it has no connection or nothing to
    ''' query.
    ''' </summary>
    Private Function GetStatus(value As StatusList) As Integer Implements IEfatura.GetStatus
        Return 0
    End Function

    Public Function SendIrsaliye(fis As Long, firmaAlias As String) As EbelgeDonus Implements IEfatura.SendIrsaliye
        Return Nothing
    End Function
End Class
