''' <summary>
''' Three send methods take a Long fis and return EbelgeDonus, EfaturaMuklefimi takes a string, and
''' GetStatus maps a StatusList to an Integer.
''' </summary>
Public Interface IEfatura
    Function SendFatura(fis As Long, firmaAlias As String) As EbelgeDonus
    Function SendArsiv(fis As Long, belgeBasimTipi As Integer) As EbelgeDonus
	Function SendAdisyon(fis As Long, belgeBasimTipi As Integer) As EbelgeDonus
	Function EfaturaMuklefimi(vegiNumarasi As String) As ResultEfaturaMukellefimi
	Function GetStatus(values As StatusList) As Integer
End Interface
