' Holds an item's id, group, index, name, price, barcode and quantity, and builds an indented
' display label from its name and price.
Imports Newtonsoft.Json
Imports P_POS.Sabitler
Public Class BirlikteSatilan
    Public Property Id As Int64 = 0
    Public Property SecimGrubu As Int64 = 0
    Public Property Ind As Int64
    Public Property Ad As String
    Public Property Fiyat As Decimal
    Public Property IkramOncesiFiyat As Decimal = 0
    Public ReadOnly Property Text As String
        Get
            Dim sev As String
            Dim Fiyat_StrAyrac As String = ""
            ' The price is rounded and turned to text only when it is positive, so zero or
            ' negative prices leave the label without a bracket.
            If Fiyat > 0 Then Fiyat_StrAyrac = YuvarlaSatir(Fiyat).ToString

            If Fiyat > 0 Then
                ' The name is cut to its first 40 characters and then trimmed.
                sev = "  " + Mid(Ad, 1, 40).Trim + " <size=7><color=Crimson>(" + Fiyat_StrAyrac.ToString + ")</color></size>"
            Else
                sev = "  " + Mid(Ad, 1, 40).Trim
            End If
            Return sev
        End Get
    End Property
    Public Property Barkod As String
    Public Property Miktar As Decimal
End Class
