' Loads the currencies with IDs 1, 2, 3 and 6 from DOVIZ_AD once, gives each recognized code a
' display symbol, and shares that list through one lazily created instance.
Imports DevExpress.XtraEditors
Imports IntegrationCore.Helper.Comman

Public Class TahsilatDovizEkran
    Public Dovizler As List(Of DovizAdSembol)

    ''' <summary>
    ''' The constructor, and so the database query, runs on the first GetInstance call rather than
    ''' when the type loads.
    ''' </summary>
    Private Shared ReadOnly Lazy As New Lazy(Of TahsilatDovizEkran)(Function() New TahsilatDovizEkran)
    Public Shared ReadOnly Property GetInstance() As TahsilatDovizEkran
        Get
            Return Lazy.Value
        End Get
    End Property

    Public Sub New()
        Dovizler = DataDapper.GetList(Of DovizAdSembol)("SELECT ID As Id,AD As Ad FROM DOVIZ_AD WHERE ID IN(1,2,3,6)")
        If Not IsNothing(Dovizler) Then
            For Each doviz As DovizAdSembol In Dovizler
                ' Codes other than TRY, USD, EUR and GBP keep whatever Sembol they were loaded
                ' with.
                If doviz.Ad = "TRY" Then
                    doviz.Sembol = "₺ "
                ElseIf doviz.Ad = "USD" Then
                    doviz.Sembol = "$ "
                ElseIf doviz.Ad = "EUR" Then
                    doviz.Sembol = "€ "
                ElseIf doviz.Ad = "GBP" Then
                    doviz.Sembol = "£ "
                End If
                ' Only the row with Id 1 is set active here, and the other rows keep their loaded
                ' IsActive value.
                If doviz.Id = 1 Then doviz.IsActive = True
            Next

        End If
    End Sub
End Class
