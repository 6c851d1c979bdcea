' A flat button with white text, a black hover and press background, and the image above its text.
' It fills its layout cell, and the one-pixel right and bottom margin leaves a gap between
' neighbouring buttons. It also carries a payment type (KartTipi, which starts as Nakit) and a
' shortcut string that callers fill in.
Partial Public Class MyTahsilatButon
    Inherits Button
    Public KartTipi As Tip = Tip.Nakit
    Public KisaYol As String = String.Empty
    ''' <summary>
    ''' Integer-backed, so members take the values 0 through 6 in the order they are declared.
    ''' </summary>
    Public Enum Tip As Integer
        Nakit
        Puan
        Banka
        YemekCeki
        AcikHesap
        Kupon
        OnTahsilat
    End Enum
    Sub New()
        MyBase.New()
        Me.FlatStyle = FlatStyle.Flat
        Me.ForeColor = Color.White
        Me.FlatAppearance.BorderSize = 0
        Me.FlatAppearance.MouseOverBackColor = Color.Black
        Me.FlatAppearance.MouseDownBackColor = Color.Black
        Me.Dock = DockStyle.Fill
        Me.TabStop = False
        Me.ImageAlign = ContentAlignment.MiddleCenter
        Me.TextImageRelation = TextImageRelation.ImageAboveText
        Me.Margin = New Padding(0, 0, 1, 1)
    End Sub

End Class
