''' <summary>
''' Builds the payment buttons from Sabitler.TahsilatButonlariInfoListData. The three lists are
''' Nothing until ButonlariAl runs. Afterwards, Butons holds every button, while TahsilatCarileri
''' and Bankalar hold the same objects for meal vouchers and banks.
''' </summary>
Public Class TahsilatButonInfoList
    Public Butons As List(Of TahsilatButonInfo)
    Public TahsilatCarileri As List(Of TahsilatButonInfo)
    Public Bankalar As List(Of TahsilatButonInfo)
    Private EklenenListe As List(Of BankaPosInfo)

    Private Shared ReadOnly Lazy As Lazy(Of TahsilatButonInfoList) = New Lazy(Of TahsilatButonInfoList)(Function() New TahsilatButonInfoList)

    Public Shared ReadOnly Property GetInstance As TahsilatButonInfoList
        Get
            Return Lazy.Value
        End Get
    End Property

    Private Sub New()

    End Sub


    Public Sub ButonlariAl()
        ' Each call replaces all three lists, so references kept from an earlier call still point
        ' to the old buttons.
        Butons = New List(Of TahsilatButonInfo)
        TahsilatCarileri = New List(Of TahsilatButonInfo)
        Bankalar = New List(Of TahsilatButonInfo)

        ' fn hands out shortcut keys from F6 upwards to meal-voucher and bank buttons in list
        ' order. The increment stops once fn passes 12, so with eight such buttons the first seven
        ' get F6 to F12 and the eighth gets F13, as does every later one.
        Dim fn As Integer = 6
        ' The base entries are appended to the shared source list itself, once per list, after
        ' the entries already in it, so they are iterated last and appear at the end of Butons.
        If EklenenListe IsNot Sabitler.TahsilatButonlariInfoListData Then
            AddBaseButtond()
            EklenenListe = Sabitler.TahsilatButonlariInfoListData
        End If
        For Each item As BankaPosInfo In Sabitler.TahsilatButonlariInfoListData
            ' The button is added before its properties are set; because the list holds the same
            ' object, the settings below still show up there.
            Dim TahsilatButonInfo As New TahsilatButonInfo(item.BKM)
            Butons.Add(TahsilatButonInfo)
            With TahsilatButonInfo
                .Id = item.ID
                .Text = item.AD

                ' Cases are tested top to bottom and the first match wins, so an Id equal to an
                ' earlier case never reaches a later one. For example, KupunKartId gets the coupon
                ' settings only if it is not below -2. An Id of exactly -2 matches neither -1 nor
                ' Is < -2, so it falls through to the bank case.
                Select Case .Id
                    Case Sabitler.KullaniciKasasi
                        .BackColor = Color.Olive
                        .Image = My.Resources.cash
                        .Name = "nakitt"
                        .KisaYol = "F4"
                        .KartTipi = TahsilatButonInfo.Tip.NAKIT
                        .Font = New Font("Segoe UI Semibold", 20, FontStyle.Bold)
                        .DovizId = Sabitler.DovizAdId
                    Case Sabitler.PuanKartId
                        .BackColor = Color.MediumOrchid
                        .Image = My.Resources.p
                        .Name = "puann"
                        .KisaYol = "F3"
                        .KartTipi = TahsilatButonInfo.Tip.PUAN
                        .Font = New Font("Segoe UI Semibold", 14, FontStyle.Bold)
                        .DovizId = Sabitler.DovizAdId
                    Case -1
                        ' The Veresiye and Bakiye entries share Id -1 and are told apart by
                        ' comparing their text with the translated SabitText values. A -1 entry
                        ' with any other text keeps only its Id and Text.
                        If item.AD = Sabitler.SabitText.Veresiye Then
                            .BackColor = Color.Indigo
                            .Image = My.Resources.add_user_2_24
                            .Name = "acikhesapp"
                            .KisaYol = "F5"
                            .KartTipi = TahsilatButonInfo.Tip.ACIK_HESAP
                            .Font = New Font("Segoe UI Semibold", 17, FontStyle.Bold)
                            .DovizId = Sabitler.DovizAdId
                        ElseIf item.AD = Sabitler.SabitText.Bakiye Then
                            .BackColor = Color.DodgerBlue
                            .Image = My.Resources.b
                            .Name = "Bakiye"
                            .KartTipi = TahsilatButonInfo.Tip.BAKIYE
                            .Font = New Font("Segoe UI Semibold", 17, FontStyle.Bold)
                            .DovizId = Sabitler.DovizAdId
                        End If

                    ' Ids below -2 are meal vouchers; on this same line the shortcut is assigned
                    ' and fn is advanced before the remaining settings.
                    Case Is < -2 : .Name = "F" & fn : .KisaYol = "F" & fn : .KartTipi = TahsilatButonInfo.Tip.YEMEK_CEKI : If fn <= 12 Then fn += 1
                        .BackColor = Color.DarkBlue

                        ' A name recognised by Sabitler.TextIsTekkart is shown as Tekkart in a
                        ' larger font.
                        If Sabitler.TextIsTekkart(TahsilatButonInfo.Text) Then
                            .Font = New Font("Segoe UI Semibold", 16, FontStyle.Bold)
                            .Text = "Tekkart"
                        Else
                            .Font = New Font("Segoe UI Semibold", 12, FontStyle.Bold)
                        End If
                        .DovizId = Sabitler.DovizAdId
                        .GunlukKuponTutari = item.GUNLUK_KUPON_TUTARI
                        .HediyeCekiSorar = item.HEDIYE_CEKI_SORAR
                        TahsilatCarileri.Add(TahsilatButonInfo)

                    Case Sabitler.KupunKartId
                        .Name = "kupon"
                        .KartTipi = TahsilatButonInfo.Tip.KUPON
                        .BackColor = Color.Tomato
                        .Font = New Font("Segoe UI Semibold", 16, FontStyle.Bold)
                        .DovizId = Sabitler.DovizAdId

                    ' Anything else is a bank card POS, coloured by currency id. Id 1 uses the
                    ' record's RENK with CornflowerBlue as the fallback, id 2 is Brown, and any
                    ' other id is DarkOrchid.
                    Case Else : .DovizId = item.DOVIZ_AD
                        If .DovizId = 1 Then
                            .BackColor = Sabitler.RenkDatadan(item.RENK, Color.CornflowerBlue)
                        ElseIf .DovizId = 2 Then
                            .BackColor = Color.Brown
                        Else
                            .BackColor = Color.DarkOrchid
                        End If
                        .KartTipi = TahsilatButonInfo.Tip.BANKA
                        .Name = "F" & fn : .KisaYol = "F" & fn : If fn <= 12 Then fn += 1
                        .Font = New Font("Segoe UI Semibold", 12, FontStyle.Bold)
                        Bankalar.Add(TahsilatButonInfo)
                End Select
            End With
        Next

    End Sub

    Private Sub AddBaseButtond()
        ' Points gets the fixed label Puan rather than a translated text, unlike the other four
        ' base entries.
        Sabitler.TahsilatButonlariInfoListData.Add(New BankaPosInfo With {.ID = Sabitler.PuanKartId, .AD = "Puan"})
        Sabitler.TahsilatButonlariInfoListData.Add(New BankaPosInfo With {.ID = -1, .AD = Sabitler.SabitText.Veresiye})
        Sabitler.TahsilatButonlariInfoListData.Add(New BankaPosInfo With {.ID = -1, .AD = Sabitler.SabitText.Bakiye})
        Sabitler.TahsilatButonlariInfoListData.Add(New BankaPosInfo With {.ID = Sabitler.KupunKartId, .AD = Sabitler.SabitText.Kupon})
        Sabitler.TahsilatButonlariInfoListData.Add(New BankaPosInfo With {.ID = Sabitler.KullaniciKasasi, .AD = Sabitler.SabitText.Nakit})
    End Sub


End Class
