''' <summary>
''' Splits a pipe-delimited string assigned to Al into Hata, Mesaj and the semicolon-separated
''' Odemeler list, clearing all three first.
''' </summary>
Public Class SybenoKasaDonus
    Public Hata As Boolean = False
    Public Mesaj As String = String.Empty
    Public Odemeler As New List(Of String)
    Public WriteOnly Property Al As String
        Set(ByVal value As String)
            ' Resetting first means a blank value leaves no previous result behind.
            Hata = False
            Mesaj = String.Empty
            Odemeler.Clear()

            If Not String.IsNullOrWhiteSpace(value) Then
                ' Needs at least three fields, or indexing itemler(2) throws.
                Dim itemler() As String = value.Split("|")
                Hata = Sabitler.CBool_(itemler(0))
                Mesaj = itemler(1).ToString
                If Not IsNothing(itemler(2)) AndAlso Not String.IsNullOrWhiteSpace(itemler(2)) Then
                    ' Blank entries are dropped, so "a;;b;" gives two items.
                    Odemeler = itemler(2).Split(";").Where(Function(item) Not String.IsNullOrWhiteSpace(item)).ToList
                End If
            End If
        End Set
    End Property

End Class
