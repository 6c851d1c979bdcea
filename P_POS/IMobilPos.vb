''' <summary>
''' TahsilatCevap has four outcomes, and Kabul is 0, so a default value reads as Kabul.
''' </summary>
Public Enum TahsilatCevap
    Kabul = 0
    Red = 1
    Devam = 2
    Bos = 3
End Enum

Public Interface IMobilPos
    ReadOnly Property Name As String
    Function AddAsync(fis As YenidenHesapla) As Task
    Function AddAsync() As Task
    Function Remove(value As MobilIdDto) As Task(Of Boolean)
    ''' <summary>
    ''' Returns one of the four TahsilatCevap values for an id, whereas TahsilatKotrolOnline reports
    ''' only a Boolean.
    ''' </summary>
    Function TahsilatKotrol(id As Long) As TahsilatCevap
    Function TahsilatKotrolOnline(id As Long) As Boolean
End Interface
