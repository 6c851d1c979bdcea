Imports Extensions

Public Class DovizSembol

    ''' <summary>
    ''' Currencies with IDs 1, 2, 3 and 6, shown on the payment screen; stays Nothing when the query
    ''' returns Nothing.
    ''' </summary>
    Public TahsilatEkraniDovizleri As List(Of DovizAdSembol)

    Private ReadOnly _dovizler As List(Of DovizAdSembol)

    Private Shared ReadOnly Lazy As Lazy(Of DovizSembol) = New Lazy(Of DovizSembol)(Function() New DovizSembol)

    Public Shared ReadOnly Property GetInstance() As DovizSembol
        Get
            Return Lazy.Value
        End Get
    End Property


    Sub New()

        ' Runs once per process because the instance comes from the shared Lazy, so DOVIZ_AD
        ' changes made later are not picked up.
        _dovizler = DataDapper.GetList(Of DovizAdSembol)("SELECT ID As Id,AD As Ad FROM DOVIZ_AD")

        If Not IsNothing(_dovizler) Then
            TahsilatEkraniDovizleri = New List(Of DovizAdSembol)
            For Each s As DovizAdSembol In _dovizler
                If s.Id.In(1, 2, 3, 6) Then TahsilatEkraniDovizleri.Add(s)

                ' The four known codes get a symbol with a trailing space so it can precede an
                ' amount; any other currency shows its code with no space.
                If s.Ad = "TRY" Then
                    s.Sembol = "₺ "
                ElseIf s.Ad = "USD" Then
                    s.Sembol = "$ "
                ElseIf s.Ad = "EUR" Then
                    s.Sembol = "€ "
                ElseIf s.Ad = "GBP" Then
                    s.Sembol = "£ "
                Else
                    s.Sembol = s.Ad
                End If

                ' ID 1 starts active; all others start inactive.
                If s.Id = 1 Then s.IsActive = True

            Next

        End If

    End Sub

    ''' <summary>
    ''' Linear search over every loaded currency, not just the payment-screen list; returns an empty
    ''' string when the ID is absent.
    ''' </summary>
    Public Function GetSembol(id As Long) As String
        For Each s As DovizAdSembol In _dovizler
            If s.Id = id Then
                Return s.Sembol
            End If
        Next
        Return ""
    End Function

End Class

Public Class DovizAdSembol
    Public Id As Long
    Public Ad As String
    Public Sembol As String = ""
    Public IsActive As Boolean = False
End Class
