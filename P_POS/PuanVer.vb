''' <summary>
''' Turns a sale amount into loyalty points using a rate table that is read once per process from
''' the local database and kept in a shared list. PuanTutariVer loads the list on its first call,
''' then takes the first matching row for the card whose threshold the amount reaches and applies
''' that row's percentage.
''' </summary>
Public Class PuanVer

    Public Class PuanKart
        Public Id As Long
        Public Tutar As Decimal
        Public PuanYuzdesi As Decimal
    End Class

    ''' <summary>
    ''' Nothing until the first PuanTutariVer call. Once filled, even if empty, it is never
    ''' reloaded.
    ''' </summary>
    Private Shared PuanKartlar As List(Of PuanKart)

    ''' <summary>
    ''' Belirtilen tutar ve puan kart kodundan verilecek puan tutarını hesaplar
    ''' </summary>
    ''' <param name="tutar">Puan hesaplanacak tutar</param>
    ''' <param name="puanKart">Puan kartı Id</param>
    ''' <returns>Verilecek puan tutarı</returns>
    Public Shared Function PuanTutariVer(ByVal tutar As Decimal, ByVal puanKart As Long) As Decimal

        Dim puanTutari As Decimal = 0

        If IsNothing(PuanKartlar) Then
            DoldurPuanKartlar()
        End If

        ' The first row in query order with the given Id and a threshold not above the amount is
        ' used, which is not necessarily the highest threshold reached.
        If PuanKartlar.Count > 0 Then
            'Toplam tutar puan orana göre puana çevrilir.
            Dim puanKartToplam As PuanKart = PuanKartlar.Where(Function(item) item.Id = puanKart AndAlso item.Tutar <= tutar).FirstOrDefault

            If (Not IsNothing(puanKartToplam) AndAlso puanKartToplam.PuanYuzdesi > 0) Then
                ' For example, an amount of 250 with a 5 percent row gives 250 / 100 * 5 = 12.5. A
                ' missing row, or a rate of zero or below, returns 0.
                puanTutari = (tutar / 100) * puanKartToplam.PuanYuzdesi
            End If
        End If

        Return puanTutari
    End Function

    Private Shared Sub DoldurPuanKartlar()
        ' AL VE DOLDUR
        PuanKartlar = New List(Of PuanKart)()
        Using dt As Utility.ResultDataTable = Sabitler.DblLocal.GetDataTable("EXEC POS_PUAN_ORANLARI")
            ' When dt.NotNothing is false the list stays empty, and every later call returns 0
            ' without querying again.
            If dt.NotNothing Then
                For Each row As DataRow In dt.Value.Rows
                    PuanKartlar.Add(New PuanKart() With {
                                   .Id = Sabitler.Clng_(row("ID"), 0),
                                    .Tutar = Sabitler.CDec_(row("TUTAR"), 0),
                                    .PuanYuzdesi = Sabitler.CDec_(row("PUAN_YUZDESI"), 0)
                                 })
                Next
            End If
        End Using
    End Sub
End Class
