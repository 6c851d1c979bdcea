''' <summary>
''' Named implementations offer two asynchronous AddAsync overloads, a Remove for a
''' PelnovanOrSybenoMobilDto, and TahsilatKotrol, which returns a TahsilatCevap for a Long id.
''' </summary>
Public Interface IMobilPos
    ReadOnly Property Name As String
    Function AddAsync(fis As YenidenHesapla) As System.Threading.Tasks.Task
    Function AddAsync() As System.Threading.Tasks.Task
    Sub Remove(value As PelnovanOrSybenoMobilDto)
    Function TahsilatKotrol(id As Long) As TahsilatCevap
End Interface
