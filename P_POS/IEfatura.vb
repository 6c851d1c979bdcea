Public Interface IEfatura
    ''' <summary>
    ''' SendFatura and SendIrsaliye take a firmaAlias, while SendArsiv and SendAdisyon take a
    ''' belgeBasimTipi integer instead; all four return EbelgeDonus.
    ''' </summary>
    Function SendFatura(fis As Long, firmaAlias As String) As EbelgeDonus
    Function SendArsiv(fis As Long, belgeBasimTipi As Integer) As EbelgeDonus
    Function SendIrsaliye(fis As Long, firmaAlias As String) As EbelgeDonus
    Function SendAdisyon(fis As Long, belgeBasimTipi As Integer) As EbelgeDonus
    Function EfaturaMuklefimi(vegiNumarasi As String) As ResultEfaturaMukellefimi

    Function GetStatus(values As StatusList) As Integer
End Interface
