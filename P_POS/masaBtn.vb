Imports DevExpress.Utils
Imports System.Text
Imports P_POS.My.Resources
Imports Extensions

''' <summary>
''' Tile for one table. Its whole face is the docked LABEL: EkranCiktisi builds an HTML-style text
''' from the public properties and writes it to LABEL. The tile's background is set by EkranCiktisi,
''' AdisyonYazildi, Renk and the mouse handlers. Clicks on the label are raised again as ClickEvent.
''' </summary>
Public Class masaBtn

    'Event declaration
    Public Shadows Event ClickEvent(ByVal sender As Object, ByVal e As System.EventArgs)

    Public Property GunNo As String = String.Empty
    Public Property AktifKisiSayisi As Long = 0
    Public Property Tutar As Decimal = 0
    Public Property GarsonAd As String = String.Empty
    Public Property Saat As String = String.Empty
    Public Property Tarih As Date = Sabitler.IlkTarih
    Public Property KisiSayisi As Integer
    Public Property UstId As Long = 0
    Public Property UstAd As String = String.Empty
    Public Property GarsonId As Long
    ''' <summary>
    ''' Compared in EkranCiktisi against the ranges 0–30, 30–60 and 60–90 to pick the tile colour
    ''' and a small band marker after the name.
    ''' </summary>
    Public Property SonUrunGidis As Long
    Public Property Ad As String = String.Empty
    Public Property Notu As String = String.Empty
    ''' <summary>
    ''' Shown under a large "R" marker in EkranCiktisi and searched by Containss.
    ''' </summary>
    Public Property Toltip As String = String.Empty
    ''' <summary>
    ''' DoluMasa only controls the section-name header. Dolu shows the table name even in sections
    ''' listed in Sabitler.MasaAdiSorulacakBolumler.
    ''' </summary>
    Public Property DoluMasa As Boolean = False
    Public Property Dolu As Boolean = False
    Public Property MasaKartNo As String = String.Empty
    Public Property MarslanmamisUrunSayisi As Integer
    ''' <summary>
    ''' Backing field for AdisyonYazildi. While it is true, Renk cannot replace the bill-printed
    ''' colour.
    ''' </summary>
    Private _adisyonYazildi As Boolean = False
    ''' <summary>
    ''' Set through SetId or MasaBilgileriniAl and compared with Sabitler.MasaSuAnAcikOlan and
    ''' Sabitler.MasaSonIslemGoren.
    ''' </summary>
    Private _id As Long = 0
    ''' <summary>
    ''' Last colour worked out by EkranCiktisi. Me_MouseUp puts it back after the pressed highlight.
    ''' </summary>
    Private _masaRengi As Color = Sabitler.MasaBos
    ''' <summary>
    ''' Background the tile had when Me_MouseDown ran.
    ''' </summary>
    Private _basmaOncesiRenk As Color = Sabitler.MasaBos

    ''' <summary>
    ''' After the designer sets up the control, every property is reset to its empty default.
    ''' Padding and margin become zero, replacing the designer margin of 1.
    ''' </summary>
    Public Sub New()
        ' Bu çağrı, Windows Form Tasarımcısı için gereklidir.
        InitializeComponent()

        ' InitializeComponent() çağrısından sonra eklenen her şeyi yapın.
        GunNo = String.Empty
        AktifKisiSayisi = 0
        Tutar = 0
        GarsonAd = String.Empty
        Saat = String.Empty
        Tarih = Sabitler.IlkTarih
        KisiSayisi = 0
        _id = 0
        UstId = 0
        UstAd = String.Empty
        GarsonId = 0
        SonUrunGidis = 0
        Ad = String.Empty
        Notu = String.Empty
        Toltip = String.Empty
        DoluMasa = False

        '''01.11.2021
        Padding = New System.Windows.Forms.Padding(0, 0, 0, 0)
        Margin = New System.Windows.Forms.Padding(0, 0, 0, 0)
        MasaKartNo = String.Empty
        '''01.11.2021
    End Sub

    Public Function GetId() As Long
        Return _id
    End Function

    ''' <summary>
    ''' Unlike MasaBilgileriniAl, this does not update Name.
    ''' </summary>
    Public Sub SetId(gelenId As Long)
        _id = gelenId
    End Sub

    ''' <summary>
    ''' Rebuilds the label text and colour from the current properties, so call it after changing
    ''' them. Each size is a base of 10 to 18 plus Sabitler.MasaAdiFonutuEkBuyukluk.
    ''' </summary>
    Public Sub EkranCiktisi()
        Dim boyutBuyuk1 As Integer = 10 + Sabitler.MasaAdiFonutuEkBuyukluk
        Dim boyutBuyuk2 As Integer = 11 + Sabitler.MasaAdiFonutuEkBuyukluk
        Dim boyutBuyuk3 As Integer = 12 + Sabitler.MasaAdiFonutuEkBuyukluk
        Dim boyutBuyuk4 As Integer = 13 + Sabitler.MasaAdiFonutuEkBuyukluk
        Dim boyutBuyuk5 As Integer = 14 + Sabitler.MasaAdiFonutuEkBuyukluk
        Dim boyutBuyuk6 As Integer = 15 + Sabitler.MasaAdiFonutuEkBuyukluk
        Dim boyutBuyuk7 As Integer = 16 + Sabitler.MasaAdiFonutuEkBuyukluk
        Dim boyutBuyuk8 As Integer = 17 + Sabitler.MasaAdiFonutuEkBuyukluk
        Dim boyutBuyuk9 As Integer = 18 + Sabitler.MasaAdiFonutuEkBuyukluk
        ' The / operator gives a Double. For example, an extra size of 3 gives a bill-amount size
        ' of 11.5.
        Dim boyutBuyukTutar As Double = 10 + Sabitler.MasaAdiFonutuEkBuyukluk / 2
        Dim boyutBuyukGunNo As Double = 9 + Sabitler.MasaAdiFonutuEkBuyukluk / 3

        ' Screens no wider than this get the smaller size of each pair.
        Dim genislik As Integer = 1366
        Dim sb As New System.Text.StringBuilder

        ' A size-2 empty line that acts as a small spacer above the text.
        sb.Append("<size=" & 2 & "></size>" & "<br>")

        '###Tepedeki Ust Adi
        If DoluMasa Then
            ' The section-name header is added only for occupied tables whose section is not
            ' listed in MasaAdiSorulacakBolumler.
            If Not Sabitler.MasaAdiSorulacakBolumler.Contains(UstId) AndAlso DoluMasa Then
                sb.Append("<size=").Add(If(Sabitler.ScreenW <= genislik, 9, 10)).Add("><b>").Add(UstAd).Add("</b></size><br>")
            End If
        End If
        '###Tepedeki Ust Adi

        '25.09.2020
        _masaRengi = Sabitler.MasaBos

        '###Saat Icin Renk
        Dim sbOrta As New System.Text.StringBuilder

        If Not String.IsNullOrWhiteSpace(Saat) Then
            ' Select Case takes the first range that matches. So 30 falls in the first band and 60
            ' in the second. For example, 45 gives Masa3060 and "-60", and a negative value falls
            ' to Case Else.
            Select Case SonUrunGidis
                Case 0 To 30
                    _masaRengi = Sabitler.Masa030
                    sbOrta.Add("<size=").Add(If(Sabitler.ScreenW <= genislik, 6, 7)).Add(">-30</size>")
                Case 30 To 60
                    _masaRengi = Sabitler.Masa3060
                    sbOrta.Add("<size=").Add(If(Sabitler.ScreenW <= genislik, 6, 7)).Add(">-60</size>")
                Case 60 To 90
                    _masaRengi = Sabitler.Masa6090
                    sbOrta.Add("<size=").Add(If(Sabitler.ScreenW <= genislik, 6, 7)).Add(">-90</size>")
                Case Else
                    _masaRengi = Sabitler.Masa90Arti
                    sbOrta.Add("<size=").Add(If(Sabitler.ScreenW <= genislik, 6, 7)).Add(">90+</size>")
            End Select
        End If

        ' The table open right now overrides the band colour; the last processed table comes next.
        If _id = Sabitler.MasaSuAnAcikOlan Then
            _masaRengi = Color.Black
        ElseIf _id = Sabitler.MasaSonIslemGoren Then
            _masaRengi = Sabitler.MasaSonIslem
        End If

        ' The background keeps the bill-printed or reservation colour. It is also left unchanged
        ' when the worked-out colour is the empty colour.
        If Me.BackColor <> Sabitler.MasaRenkAdisyonYazildi AndAlso Me.BackColor <> Sabitler.MasaRenkRezervasyon AndAlso _masaRengi <> Sabitler.MasaBos Then Me.BackColor = _masaRengi

        ' Tables in a listed section show SabitText.Bos unless Dolu is set.
        Dim seciliMasaAdi = If(Dolu OrElse Not Sabitler.MasaAdiSorulacakBolumler.Contains(UstId), Ad, Sabitler.SabitText.Bos).Trim

        ' With a note, the name uses the second or third size whatever its length, to leave room.
        If Notu.ExNotEmpty Then
            sb.Append("<size=").Add(If(Sabitler.ScreenW <= genislik, boyutBuyuk2, boyutBuyuk3)).Add("><b>").Add(seciliMasaAdi).Add(sbOrta).Add("</b></size><br>")
        Else
            ' Shorter names are drawn larger. For example, with an extra size of 0, a 4-character
            ' name gets 15 on a narrow screen and 17 on a wider one. An empty name falls to Case
            ' Else, the smallest pair.
            Select Case seciliMasaAdi.Length
                Case 1, 2, 3
                    sb.Append("<size=").Add(If(Sabitler.ScreenW <= genislik, boyutBuyuk7, boyutBuyuk9)).Add("><b>").Add(seciliMasaAdi).Add(sbOrta).Add("</b></size><br>")
                Case 4
                    sb.Append("<size=").Add(If(Sabitler.ScreenW <= genislik, boyutBuyuk6, boyutBuyuk8)).Add("><b>").Add(seciliMasaAdi).Add(sbOrta).Add("</b></size><br>")
                Case 5
                    sb.Append("<size=").Add(If(Sabitler.ScreenW <= genislik, boyutBuyuk5, boyutBuyuk7)).Add("><b>").Add(seciliMasaAdi).Add(sbOrta).Add("</b></size><br>")
                Case 6
                    sb.Append("<size=").Add(If(Sabitler.ScreenW <= genislik, boyutBuyuk4, boyutBuyuk6)).Add("><b>").Add(seciliMasaAdi).Add(sbOrta).Add("</b></size><br>")
                Case 7
                    sb.Append("<size=").Add(If(Sabitler.ScreenW <= genislik, boyutBuyuk3, boyutBuyuk5)).Add("><b>").Add(seciliMasaAdi).Add(sbOrta).Add("</b></size><br>")
                Case Else
                    sb.Append("<size=").Add(If(Sabitler.ScreenW <= genislik, boyutBuyuk1, boyutBuyuk3)).Add("><b>").Add(seciliMasaAdi).Add(sbOrta).Add("</b></size><br>")
            End Select
        End If

        If Sabitler.Yetki.MasadaTutarGozuksun Then
            ' Shown only when it is above zero, rounded by Sabitler.Yuvarla.
            If Tutar > 0 Then sb.Append(Sabitler.SabitText.Tutar & "<size=").Add(If(Sabitler.ScreenW <= genislik, boyutBuyukTutar, boyutBuyukTutar + 1)).Add("><b>" & Sabitler.Yuvarla(Tutar).ToString & "</b></size><br>")
        End If

        If Sabitler.Yetki.MasadaKisiGozuksun Then
            ' When more than one guest is active, the active guest count is shown.
            If AktifKisiSayisi > 1 Then
                sb.Append(Sabitler.SabitText.KisiSayisi).Add("<b>").Add(AktifKisiSayisi).Add("</b>" & "<br>")
            Else
                If Tutar = 0 Then sb.Append(Sabitler.SabitText.Sandalye).Add("<b>").Add(KisiSayisi).Add("</b>" & "<br>")
            End If
        End If

        If Sabitler.Yetki.MasadaSaatGozuksun Then
            If Saat.ExNotEmpty Then
                ' The time line starts with the letter S.
                sb.Append("S<b><size=").Add(If(Sabitler.ScreenW <= genislik, 8, 9)).Add(">").Add(Saat).Add("</size></b><br>")
            End If
        End If

        If Not String.IsNullOrWhiteSpace(GarsonAd) Then
            ' Builds initials from space-separated parts, so "Ali Veli Can" gives "A.V.C". A
            ' double space makes an empty part, giving "A..V".
            Dim gws As String() = GarsonAd.Split(" "c)
            Dim gw As String = String.Empty
            For i As Integer = 0 To gws.Length - 1
                If i = 0 Then
                    gw = Mid(gws(i), 1, 1)
                Else
                    gw &= "." & Mid(gws(i), 1, 1)
                End If
            Next
            sb.Append(Sabitler.SabitText.Garson).Add("<b>").Add(gw).Add("</b><br>")
        End If

        If Sabitler.Yetki.MasadaCariGozuksun Then
            If Notu.ExNotEmpty Then
                ' Cut to 50 characters and trimmed, with "..." added when the result is shorter
                ' than the note. For example, a 60-character note shows its first 50 plus "...".
                Dim kisaltilmisNot As String = Mid(Notu, 1, 50).Trim
                If kisaltilmisNot.Length < Notu.Length Then kisaltilmisNot &= "..."

                sb.Append("<size=").Add(If(Sabitler.ScreenW <= genislik, 8, 9)).Add("><b>").Add(kisaltilmisNot).Add("</b></size><br>")
            End If
        End If

        If Not String.IsNullOrWhiteSpace(Toltip) Then
            sb.Append("<size=18><b>R</b></size><br><size=").Add(If(Sabitler.ScreenW <= genislik, 8, 9)).Add("><b>").Add(Toltip).Add("</b></size><br>")
        End If

        ' The day order number is shown only when Sabitler.MasadaAdisyonNumarasi is on.
        If Sabitler.MasadaAdisyonNumarasi AndAlso Not String.IsNullOrWhiteSpace(GunNo) Then
            sb.Append(Sabitler.SabitText.GunNo).Add("<b><size=" & boyutBuyukGunNo & ">").Add(GunNo).Add("</size></b><br>")
        End If

        Dim orgText = sb.ToString.Trim
        ' Drops the final <br> so the label does not end with an empty line.
        If orgText.EndsWith("<br>") Then orgText = orgText.Substring(0, orgText.Length - 4)
        ' The text is assigned only when it differs from what the label already shows.
        If LABEL.Text <> orgText Then LABEL.Text = orgText
        sb.Clear()

        If Sabitler.MarsVar Then
            If MarslanmamisUrunSayisi > 0 Then
                ' A black second background colour marks items counted in MarslanmamisUrunSayisi.
                ' Assigning Nothing to a Color gives the default empty colour, which removes the
                ' mark.
                LABEL.Appearance.BackColor2 = Color.Black
            Else
                LABEL.Appearance.BackColor2 = Nothing
            End If
        End If

    End Sub

    ''' <summary>
    ''' Setting true adds the lock image and the bill-printed colour. Setting false clears the image
    ''' and always resets the background to MasaBos.
    ''' </summary>
    Public Property AdisyonYazildi() As Boolean
        Get
            Return _adisyonYazildi
        End Get
        Set(ByVal deg As Boolean)
            _adisyonYazildi = deg

            If _adisyonYazildi Then
                If Not LABEL.Appearance.Image Is PosResimleri.Kilit Then
                    LABEL.Appearance.Image = PosResimleri.Kilit
                End If
                Me.BackColor = Sabitler.MasaRenkAdisyonYazildi
            Else
                If LABEL.Appearance.Image IsNot Nothing Then LABEL.Appearance.Image = Nothing
                Me.BackColor = Sabitler.MasaBos
            End If
        End Set
    End Property

    '20210924
    Public WriteOnly Property Renk As Color
        Set(value As Color)
            If _adisyonYazildi Then
                Me.BackColor = Sabitler.MasaRenkAdisyonYazildi
            Else
                Me.BackColor = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Hides the label, so clicks no longer reach MeClick or ClickEvent. The tile turns red with a
    ''' 3D border; this class has no step that undoes it.
    ''' </summary>
    Public Sub DuzenlemeModu()
        Me.LABEL.Visible = False 'MENU BUTON SAKINCA AKLIMIZA GELDI ONCE O GIZLENIYOR GEREKIRSE DA BURAYI AC
        Me.BackColor = Color.Red
        '25.09.2020
        Me.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    End Sub

    Private Sub MeClick(sender As Object, e As EventArgs) Handles LABEL.Click
        ' The tile itself is passed as the sender, not the label.
        RaiseEvent ClickEvent(Me, e)
    End Sub

    Private Sub Me_MouseDown(sender As Object, e As MouseEventArgs) Handles LABEL.MouseDown 'mouse down click olayinda secili gosterge ekliyoruz
        ' Shows the pressed colour until Me_MouseUp.
        _basmaOncesiRenk = Me.BackColor
        Me.BackColor = Sabitler.MasaRenkMouseDown
        If e.Button = MouseButtons.Right Then
            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.BOSGECILEMEZ, "", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
        End If
    End Sub

    Private Sub Me_MouseUp(sender As Object, e As MouseEventArgs) Handles LABEL.MouseUp 'Mouse up olayinda secili gosterilen gostergeyi gerikaldiriyoruz
        ' Restores the colour from the last EkranCiktisi call, not the colour the tile had before
        ' the press, unless that colour was the bill-printed or reservation colour.
        If _basmaOncesiRenk = Sabitler.MasaRenkAdisyonYazildi OrElse _basmaOncesiRenk = Sabitler.MasaRenkRezervasyon Then
            Me.BackColor = _basmaOncesiRenk
        ElseIf Not IsNothing(_masaRengi) Then
            Me.BackColor = _masaRengi
        End If

    End Sub

    ''' <summary>
    ''' Copies only the table's identity and seat count. A Nothing argument changes nothing. Name
    ''' becomes, for example, "M-12" for id 12.
    ''' </summary>
    Public Sub MasaBilgileriniAl(masaBilgileri As MasaInfo)
        If Not IsNothing(masaBilgileri) Then
            _id = masaBilgileri.Id
            UstId = masaBilgileri.UstId
            Ad = masaBilgileri.Ad
            UstAd = masaBilgileri.UstAd
            KisiSayisi = masaBilgileri.KisiSayisi
            MasaKartNo = masaBilgileri.MasaKartNo
            Me.Name = "M-" & _id
        End If
    End Sub

    Public Overrides Function ToString() As String
        ' Returns for example "Bahçe/5", just the name in listed sections, or empty if either name
        ' is empty.
        If UstAd.ExNotEmpty AndAlso Ad.ExNotEmpty Then
            Return If(Sabitler.MasaAdiSorulacakBolumler.Contains(UstId), String.Empty, UstAd & "/") & Ad
        Else
            Return String.Empty
        End If
    End Function


    ''' <summary>
    ''' Copies state into kime. AdisyonYazildi goes through its setter, so kime also gets the lock
    ''' image and colour. kime's text is not rebuilt until its EkranCiktisi runs.
    ''' </summary>
    Public Sub Clone(kime As P_POS.masaBtn)
        kime.SetId(_id)
        kime.UstId = UstId
        kime.GunNo = GunNo
        kime.AktifKisiSayisi = AktifKisiSayisi
        kime.Tutar = Tutar
        kime.GarsonAd = GarsonAd
        kime.Saat = Saat
        kime.Tarih = Tarih
        kime.KisiSayisi = KisiSayisi
        kime.UstAd = UstAd
        kime.GarsonId = GarsonId
        kime.SonUrunGidis = SonUrunGidis
        kime.Ad = Ad
        kime.Notu = Notu
        kime.Toltip = Toltip
        kime.AdisyonYazildi = AdisyonYazildi
        kime.MarslanmamisUrunSayisi = MarslanmamisUrunSayisi '20.09.2021
        kime.DoluMasa = DoluMasa '20.09.2021
        kime.Dolu = Dolu '05.10.2021
        kime.MasaKartNo = MasaKartNo '01.11.2021
    End Sub

    ''' <summary>
    ''' Clears the order state but keeps identity, Toltip and DoluMasa. AktifKisiSayisi becomes 1,
    ''' and setting AdisyonYazildi to False resets the background.
    ''' </summary>
    Public Sub BosaltBolumMasasi()
        GarsonId = 0
        AktifKisiSayisi = 1
        GarsonAd = String.Empty
        Tutar = 0
        AdisyonYazildi = False
        Notu = String.Empty
        SonUrunGidis = 0
        Saat = String.Empty
        GunNo = String.Empty
        MarslanmamisUrunSayisi = 0
        Dolu = False
    End Sub

    ''' <summary>
    ''' Ad, UstAd, MasaKartNo and GarsonAd are upper-cased before matching, so only upper-case
    ''' search text can match them. Notu, Toltip and GunNo are matched as they are. Tutar matches by
    ''' prefix, so 125.50 matches "12".
    ''' </summary>
    Public Function Containss(aranan As String) As Boolean
        If (Not IsNothing(Ad) AndAlso Ad.ToUpper.Contains(aranan)) _
        Or (Not IsNothing(UstAd) AndAlso UstAd.ToUpper.Contains(aranan)) _
        Or (Not IsNothing(MasaKartNo) AndAlso MasaKartNo.ToUpper.Contains(aranan)) _
        Or (Not IsNothing(GarsonAd) AndAlso GarsonAd.ToUpper.Contains(aranan)) _
        Or (Not IsNothing(Notu) AndAlso Notu.Contains(aranan)) _
        Or (Not IsNothing(Tutar) AndAlso Tutar.ToString.StartsWith(aranan)) _
        Or (Not IsNothing(Toltip) AndAlso Toltip.Contains(aranan)) _
        Or (Not IsNothing(GunNo) AndAlso GunNo.Contains(aranan)) Then Return True Else Return False
    End Function

End Class
