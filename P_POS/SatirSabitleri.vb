''' <summary>
''' Shared drawing constants and colour names for sale lines, plus brace-wrapped labels built from
''' SabitText values. The colours are kept as colour-name strings instead of Color values, and the
''' labels come out as, for example, "{" &amp; SabitText.Paket &amp; "}".
''' </summary>
Class SatirConst
    Public Shared SatirFont As New Font("Tahoma", 8.25, FontStyle.Regular, GraphicsUnit.Point, CType(162, Byte))
    Public Shared PointZero As New Point(0, 0)
    Public Shared PaddingZero As New Padding(0)
    Public Shared Padding5 As New Padding(5, 0, 5, 0)
End Class

Public Class SatirConstRenk
    Public Shared urumRenk As String = Color.DarkBlue.Name
    Public Shared fiyatRenk As String = Color.Indigo.Name
    Public Shared miktarRenk As String = Color.Crimson.Name
    Public Shared tutarRenk As String = Color.Navy.Name
    Public Shared promasyonRenk As String = Color.OrangeRed.Name
    Public Shared iskoktoRenk As String = Color.Chocolate.Name
    Public Shared birlikteSatilanRenk As String = Color.DarkGreen.Name
    ''' <summary>
    ''' Shares its colour with birlikteSatilanRenk, so these two line kinds look the same.
    ''' </summary>
    Public Shared tahsilEdilmisRenk As String = Color.DarkGreen.Name
End Class

Module SatirSabitleri

    Public PaketText As String = "{" & SabitText.Paket & "}"

    Public ZayiText As String = "{" & SabitText.Zayi & "}"

    Public IadeText As String = "{" & SabitText.Iade & "}"

    Public ikramText As String = "{" & SabitText.Ikram & "}"

End Module
