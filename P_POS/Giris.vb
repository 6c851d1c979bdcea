Imports System.Reflection
Imports System.Windows.Forms

Module Giris

#Region "Declare"

    Public Sub GirisKontrol()
        Dim sabitleri As New SabitleriDatadanOku
        ' Both fonts are built from the values Sabitler holds before SabitleriDatadanAl runs.
        ' Values that call loads afterwards are not applied to these already created Font objects.
        Sabitler.Font = New Font(Sabitler.VarsayilanFont, Sabitler.VarsayilanFontSize, FontStyle.Bold)
        Sabitler.FontBuyuk = New Font(Sabitler.VarsayilanFont, Sabitler.VarsayilanFontSizeBuyuk, FontStyle.Bold)
        sabitleri.SabitleriDatadanAl()
    End Sub
#End Region

End Module
