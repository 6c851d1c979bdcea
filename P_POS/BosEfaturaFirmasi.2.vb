' An IEfatura that contacts no service: every send and the tax number check return Nothing, and
' the status query returns 0, so callers must accept Nothing results.
Imports EFaturaUtil

Public Class BosEfaturaFirmasi
    Implements IEfatura

    Public Function SendFatura(fis As Long, firmaAlias As String) As EbelgeDonus Implements IEfatura.SendFatura
        Return Nothing
    End Function

    Public Function SendArsiv(fis As Long, belgeBasimTipi As Integer) As EbelgeDonus Implements IEfatura.SendArsiv
        Return Nothing
    End Function

    Public Function EfaturaMuklefimi(vegiNumarasi As String) As ResultEfaturaMukellefimi Implements IEfatura.EfaturaMuklefimi
        Return Nothing
    End Function

#Region "ADISYON"
    Public Function SendAdisyon(fis As Long, belgeBasimTipi As Integer) As EbelgeDonus Implements IEfatura.SendAdisyon
        Return Nothing
    End Function
#End Region

    Private Function IEfatura_GetStatus(value As StatusList) As Integer Implements IEfatura.GetStatus
        Return 0
    End Function


End Class
