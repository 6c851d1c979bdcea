' Loads the currency rows (Id, Ad) from DOVIZ_AD once, gives each a display symbol and answers
' symbol lookups by id. The single shared instance is built lazily on the first read of
' GetInstance. The constructor also fills TahsilatEkraniDovizleri with the rows whose Id is 1, 2,
' 3 or 6, and marks Id 1 active. GetSembol then scans the loaded list.
Imports Extensions
Imports P_POS.DataDapper
Public Class DovizSembol

    Public TahsilatEkraniDovizleri As List(Of DovizAdSembol)

    Private ReadOnly _dovizler As List(Of DovizAdSembol)


    Private Shared ReadOnly Lazy As Lazy(Of DovizSembol) = New Lazy(Of DovizSembol)(Function() New DovizSembol())

    Public Shared ReadOnly Property GetInstance As DovizSembol
        Get
            Return Lazy.Value
        End Get
    End Property

    Public Sub New()
        _dovizler = GetList(Of DovizAdSembol)("SELECT ID As Id,AD As Ad FROM DOVIZ_AD")
        ' When the query yields Nothing, construction stops here and TahsilatEkraniDovizleri is
        ' also left as Nothing.
        If IsNothing(_dovizler) Then Return
        TahsilatEkraniDovizleri = New List(Of DovizAdSembol)

        For Each doviz In _dovizler
            If doviz.Id.In(New Long() {1, 2, 3, 6}) Then
                TahsilatEkraniDovizleri.Add(doviz)
            End If
            ' Known codes get a symbol with a trailing space so it can sit before an amount. Any
            ' other code shows its name unchanged, e.g. Ad "XYZ" gives Sembol "XYZ".
            If doviz.Ad = "TRY" Then
                doviz.Sembol = "₺ "
            ElseIf doviz.Ad = "USD" Then
                doviz.Sembol = "$ "
            ElseIf doviz.Ad = "EUR" Then
                doviz.Sembol = "€ "
            ElseIf doviz.Ad = "GBP" Then
                doviz.Sembol = "£ "
            Else
                doviz.Sembol = doviz.Ad
            End If

            If doviz.Id = 1 Then
                doviz.IsActive = True
            End If

        Next
    End Sub


    Public Function GetSembol(ByVal id As Long) As String

        For Each doviz In _dovizler
            If doviz.Id = id Then
                Return doviz.Sembol
            End If
        Next
        ' An id that matches no row gives an empty symbol.
        Return ""
    End Function

End Class


Public Class DovizAdSembol
    Public Id As Long
    Public Ad As String
    Public Sembol As String = ""
    Public IsActive As Boolean = False
End Class
