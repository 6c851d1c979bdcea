Public Class Ertele
    Public Id As Long
    Public Zaman As Date
    Public ErtelemeSebebi As String
End Class
''' <summary>
''' Turns each row of the payment table into a MyTahsilatButon whose look, shortcut and card type
''' depend on the row's ID. It also sorts the buttons into the lists below.
''' </summary>
Public Class TahsilatButtons
    ''' <summary>
    ''' Holds every button in row order. TahsilatCarileri gets only the meal-coupon rows and
    ''' Bankalar only the bank rows.
    ''' </summary>
    Public Butons As New List(Of MyTahsilatButon)
    Public TahsilatCarileri As New List(Of MyTahsilatButon)
    Public Bankalar As New List(Of MyTahsilatButon)
    Public Sub New(dt As DataTable)
        ' l is the next function-key number, shared by coupon and bank rows, so they take keys in
        ' row order. Example: the rows that get F6 through F12 raise l to 13. Every later row then
        ' gets "F13", because 13 <= 12 is false and l stops rising.
        Dim l As Integer = 6
        For i As Integer = 0 To dt.Rows.Count - 1
            Dim newBtn As New MyTahsilatButon()
            Butons.Add(newBtn)
            With newBtn
                .Id = Sabitler.Conv.Clng_(dt.Rows(i)("ID"), 0L)
                .Text = dt.Rows(i)("AD").ToString()
                ' The Id picks the branch, and Select Case runs only the first case that matches.
                ' So the user-cash, points-card and -1 cases are tested before the "< -2" range,
                ' and a KupunKartId below -2 would land in the coupon branch. Ids of -2, 0 or any
                ' other value that matches no named id fall to the bank branch.
                Select Case .Id
                    Case KullaniciKasasi
                        .BackColor = Color.Olive
                        .Image = My.Resources.nakit
                        .Name = "nakitt"
                        .KisaYol = "F4"
                        .KartTipi = MyTahsilatButon.Tip.NAKIT
                        .Font = New System.Drawing.Font("Segoe UI Semibold", 20.0!, System.Drawing.FontStyle.Bold)
                        .DovizId = Sabitler.DovizAdId
                    Case PuanKartId
                        .BackColor = Color.MediumOrchid
                        .Image = My.Resources.puan
                        .Name = "puann"
                        .KisaYol = "F3"
                        .KartTipi = MyTahsilatButon.Tip.PUAN
                        .DovizId = Sabitler.DovizAdId
                    Case -1
                        .BackColor = Color.Indigo
                        .Image = My.Resources.add_user_2_24
                        .Name = "acikhesapp"
                        .KisaYol = "F5"
                        .KartTipi = MyTahsilatButon.Tip.ACIK_HESAP
                        .Font = New System.Drawing.Font("Segoe UI Semibold", 14.0!, System.Drawing.FontStyle.Bold)
                        .DovizId = Sabitler.DovizAdId
                    Case Is < -2 'yemek kuponu olanlar
                        .Name = "F" & l
                        .KisaYol = "F" & l
                        .KartTipi = MyTahsilatButon.Tip.YEMEK_CEKI
                        If l <= 12 Then l += 1
                        .BackColor = Color.DarkBlue
                        ' The check uses the row's original AD text before it is replaced with
                        ' "Tekkart".
                        If Sabitler.TextIsTekkart(newBtn.Text) Then
                            .Font = New System.Drawing.Font("Segoe UI Semibold", 18.0!, System.Drawing.FontStyle.Bold)
                            .Text = "Tekkart"
                        End If
                        .DovizId = Sabitler.DovizAdId
                        .GunlukKuponTutari = Sabitler.CDec_(dt.Rows(i)("GUNLUK_KUPON_TUTARI"), 0D)
                        ' The column is optional, so when it is absent HediyeCekiSorar keeps its
                        ' default value.
                        If dt.Columns.Contains("HEDIYE_CEKI_SORAR") Then .HediyeCekiSorar = Sabitler.CBool_(dt.Rows(i)("HEDIYE_CEKI_SORAR"), False)
                        TahsilatCarileri.Add(newBtn)
                    Case KupunKartId
                        .Name = "kupon"
                        .KartTipi = MyTahsilatButon.Tip.KUPON
                        .BackColor = Color.Tomato
                        .Font = New System.Drawing.Font("Segoe UI Semibold", 18.0!, System.Drawing.FontStyle.Bold)
                        .DovizId = Sabitler.DovizAdId
                    Case Else 'banka kartlari
                        ' The currency comes from the row's DOVIZ_AD, not the fixed
                        ' Sabitler.DovizAdId used by the other branches.
                        .DovizId = Sabitler.Clng_(dt.Rows(i)("DOVIZ_AD"), 0L)
                        ' Mobile styling wins over the currency colours. It needs a nonzero
                        ' YazarkasaMarkasi, at least one entry in MobilPoslar and a true MOBIL
                        ' value, and it adds "{Mobil}" on a new line of the text.
                        If YazarkasaMarkasi <> 0 AndAlso MobilPoslar.Count > 0 AndAlso CBool_(dt.Rows(i)("MOBIL"), False) Then
                            .BackColor = Color.BlueViolet
                            .Text &= vbNewLine & "{Mobil}"

                        ' Currency ids 1 and 2 get their own colours; every other id gets
                        ' DarkOrchid.
                        ElseIf .DovizId = 1 Then
                            .BackColor = Color.CornflowerBlue
                        ElseIf .DovizId = 2 Then
                            .BackColor = Color.Brown
                        Else
                            .BackColor = Color.DarkOrchid
                        End If
                        .KartTipi = MyTahsilatButon.Tip.BANKA
                        .Name = "F" & l
                        .KisaYol = "F" & l
                        If l <= 12 Then l += 1
                        .Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold)
                        Bankalar.Add(newBtn)
                End Select
                ' This runs after the Select, so a RENK value overrides the colour of any button
                ' type. A DBNull value is not Nothing, but its ToString is empty, so the
                ' whitespace test skips it.
                If Not IsNothing(dt.Rows(i)("RENK")) AndAlso Not String.IsNullOrWhiteSpace(dt.Rows(i)("RENK").ToString()) Then
                    ButonRenklendir(newBtn, dt.Rows(i)("RENK").ToString())
                End If
            End With
        Next
    End Sub
End Class
