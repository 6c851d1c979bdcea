' A table button for a point-of-sale floor plan that keeps one table's state and renders it as
' size and bold markup in LABEL. EkranCiktisi builds the text and picks a background color from
' how long since the last item went out, whether the table is the open or last-processed one, and
' whether its receipt is printed. That color is kept in _masaRengi so mouse up can restore it
' after the pressed color. MasaBilgileriniAl loads identity, Clone copies state to another button,
' and BosaltBolumMasasi clears occupancy; EkranCiktisi must be called again for any of these to
' show.
Imports System.Drawing
Imports System.Text
Imports Extensions

Public Class masaBtn

#Region " ... Variables ... "

    ''' <summary>
    ''' Read and written only through GetId and SetId. EkranCiktisi compares it with the open and
    ''' last-processed table ids, and MasaBilgileriniAl builds the control Name from it.
    ''' </summary>
    Private _id As Long = 0
    ''' <summary>
    ''' The setter repaints at once. True shows the lock image and the receipt color, and false
    ''' clears the image and resets to the empty-table color. A later EkranCiktisi will not
    ''' overwrite the receipt color.
    ''' </summary>
    Public Property AdisyonYazildi() As Boolean
        Get
            Return _adisyonYazildi
        End Get
        Set(ByVal value As Boolean)
            _adisyonYazildi = value

            If _adisyonYazildi Then
                LABEL.Appearance.Image = My.Resources.lock
                Me.BackColor = Sabitler.MasaRenkAdisyonYazildi
            Else
                LABEL.Appearance.Image = Nothing
                Me.BackColor = Sabitler.MasaBos
            End If
        End Set
    End Property
    Private _adisyonYazildi As Boolean = False

    ''' <summary>
    ''' The color last chosen by EkranCiktisi, starting as the empty-table color. Mouse up restores
    ''' it when no receipt is printed.
    ''' </summary>
    Private _masaRengi As Color = Sabitler.MasaBos
    ''' <summary>
    ''' A table whose receipt is printed keeps the receipt color, and this setter never updates
    ''' _masaRengi, so mouse up restores the receipt color or else the last rendered color.
    ''' </summary>
    Public WriteOnly Property Renk As Color
        Set(ByVal value As Color)

            If _adisyonYazildi Then
                Me.BackColor = Sabitler.MasaRenkAdisyonYazildi
            Else
                Me.BackColor = value
            End If
        End Set
    End Property
#End Region

#Region " ... Properties ... "
    ''' <summary>
    ''' Raised from the label's click with this control as sender, so handlers receive the table and
    ''' not the inner label.
    ''' </summary>
    Public Event ClickEvent(sender As Object, e As EventArgs)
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
    Public Property SonUrunGidis As Long
    Public Property Ad As String = String.Empty
    Public Property Notu As String = String.Empty
    Public Property Toltip As String = String.Empty

    ''' <summary>
    ''' DoluMasa decides whether the section header is drawn. Dolu decides whether ask-name sections
    ''' show the table name or the empty-table text.
    ''' </summary>
    Public Property DoluMasa As Boolean = False
    Public Property Dolu As Boolean = False

    Public Property MasaKartNo As String = String.Empty
    ''' <summary>
    ''' When Sabitler.MarsVar is set, a count above zero paints the label's second background color
    ''' black.
    ''' </summary>
    Public Property MarslanmamisUrunSayisi As Integer
#End Region

#Region " ... Methods ... "

    ''' <summary>
    ''' After InitializeComponent every state field is reset, and padding and margin are zeroed so
    ''' no space is added inside or around the control.
    ''' </summary>
    Public Sub New()
        ' Bu çağrı, Windows Form Tasarımcısı için gereklidir.
        InitializeComponent()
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
        Me.DoluMasa = False
        Me.Padding = New Windows.Forms.Padding(0, 0, 0, 0)
        Me.Margin = New Windows.Forms.Padding(0, 0, 0, 0)
        Me.MasaKartNo = String.Empty
    End Sub

    Public Function GetId() As Long
        Return _id
    End Function

    Public Sub SetId(gelenId As Long)
        _id = gelenId
    End Sub

    ''' <summary>
    ''' Builds the markup in a fixed order: spacer, section header, name with age tag, amount,
    ''' people, time, waiter initials, note, tooltip, day number. Font sizes are base numbers plus
    ''' Sabitler.MasaAdiFonutuEkBuyukluk. For example, name "12" with an extra of 0 gets size 18 on
    ''' a wide screen and 16 at 1366 or below.
    ''' </summary>
    Public Sub EkranCiktisi()
        Dim masaAdiBuyukluk As Integer = 10 + Sabitler.MasaAdiFonutuEkBuyukluk
        Dim masaAdiNotBuyukluk As Integer = 11 + Sabitler.MasaAdiFonutuEkBuyukluk
        Dim masaAdiTolkBuyukluk As Integer = 12 + Sabitler.MasaAdiFonutuEkBuyukluk
        Dim masaAdiKucuk1BiytuluK As Integer = 13 + Sabitler.MasaAdiFonutuEkBuyukluk
        Dim masaAdiKucuk2BiytuluK As Integer = 14 + Sabitler.MasaAdiFonutuEkBuyukluk
        Dim masaAdiKucuk3BiytuluK As Integer = 15 + Sabitler.MasaAdiFonutuEkBuyukluk
        Dim masaAdiKucuk4BiytuluK As Integer = 16 + Sabitler.MasaAdiFonutuEkBuyukluk
        Dim masaAdiKucuk5BiytuluK As Integer = 17 + Sabitler.MasaAdiFonutuEkBuyukluk
        Dim masaAdiKucuk6BiytuluK As Integer = 18 + Sabitler.MasaAdiFonutuEkBuyukluk
        ' VB "/" yields a Double, so an extra of 3 gives 11.5 here and 10 for gunNoBuyukluk.
        Dim tutarBuyukluk As Double = 10 + Sabitler.MasaAdiFonutuEkBuyukluk / 2
        Dim gunNoBuyukluk As Double = 9 + Sabitler.MasaAdiFonutuEkBuyukluk / 3
        ' Screens at or below this width take the smaller size in every If(...) below.
        Dim ekraB41281024x768 As Integer = 1366

        Dim append As New StringBuilder

        append.Append("<size=2></size><br>")

        ' The header is shown only for occupied tables outside the sections that ask for a table
        ' name.
        If DoluMasa AndAlso Not Sabitler.MasaAdiSorulacakBolumler.Contains(UstId) Then
            append.Append("<size=").Add(If(Sabitler.ScreenW <= ekraB41281024x768, 9, 10)).Add("><b>").Add(UstAd).Add("</b></size><br>")
        End If

        ' Reset on each render so an age color from an earlier call does not survive once Saat is
        ' cleared.
        _masaRengi = Sabitler.MasaBos

        Dim saatGun As New StringBuilder

        If Not String.IsNullOrWhiteSpace(Saat) Then

            ' The first matching Case wins, so 30 falls in "-30" and 60 in "-60". Negative values
            ' reach Case Else. For example, 45 minutes gives Masa3060 and "-60".
            Select Case SonUrunGidis
                Case 0 To 30
                    _masaRengi = Sabitler.Masa030
                    saatGun.Add("<size=").Add(If(Sabitler.ScreenW <= ekraB41281024x768, 6, 7)).Add(">-30</size>")
                Case 30 To 60
                    _masaRengi = Sabitler.Masa3060
                    saatGun.Add("<size=").Add(If(Sabitler.ScreenW <= ekraB41281024x768, 6, 7)).Add(">-60</size>")
                Case 60 To 90
                    _masaRengi = Sabitler.Masa6090
                    saatGun.Add("<size=").Add(If(Sabitler.ScreenW <= ekraB41281024x768, 6, 7)).Add(">-90</size>")
                Case Else
                    _masaRengi = Sabitler.Masa90Arti
                    saatGun.Add("<size=").Add(If(Sabitler.ScreenW <= ekraB41281024x768, 6, 7)).Add(">90+</size>")
            End Select

        End If

        ' Checked after the age color, so these override it. The open table is tested first and so
        ' wins over last-processed.
        If _id = Sabitler.MasaSuAnAcikOlan Then
            _masaRengi = Color.Black
        ElseIf _id = Sabitler.MasaSonIslemGoren Then
            _masaRengi = Sabitler.MasaSonIslem
        End If

        ' The receipt and reservation colors are never replaced here. An empty-table result leaves
        ' the current BackColor as it is.
        If Me.BackColor <> Sabitler.MasaRenkAdisyonYazildi AndAlso Me.BackColor <> Sabitler.MasaRenkRezervasyon And _masaRengi <> Sabitler.MasaBos Then
            Me.BackColor = _masaRengi
        End If

        ' In ask-name sections an unoccupied table shows Sabitler.SabitText.Bos instead of its
        ' name.
        Dim seciliMasaAdi As String = (If(Not Dolu AndAlso Sabitler.MasaAdiSorulacakBolumler.Contains(UstId), Sabitler.SabitText.Bos, Ad)).Trim

        ' With a note the name uses one fixed size. Otherwise shorter names get larger fonts, for
        ' example 1 to 3 characters get +16 or +18 and 8 or more get +10 or +12. The age tag sits
        ' inside the same bold block.
        If Notu.ExNotEmpty Then
            append.Append("<size=").Add(If(Sabitler.ScreenW <= ekraB41281024x768, masaAdiNotBuyukluk, masaAdiTolkBuyukluk)).Add("><b>").Add(seciliMasaAdi).Add(saatGun).Add("</b></size><br>")
        Else
            ' An empty name has length 0 and falls to Case Else.
            Select Case seciliMasaAdi.Length
                Case 1, 2, 3
                    append.Append("<size=").Add(If(Sabitler.ScreenW <= ekraB41281024x768, masaAdiKucuk4BiytuluK, masaAdiKucuk6BiytuluK)).Add("><b>").Add(seciliMasaAdi).Add(saatGun).Add("</b></size><br>")
                Case 4
                    append.Append("<size=").Add(If(Sabitler.ScreenW <= ekraB41281024x768, masaAdiKucuk3BiytuluK, masaAdiKucuk5BiytuluK)).Add("><b>").Add(seciliMasaAdi).Add(saatGun).Add("</b></size><br>")
                Case 5
                    append.Append("<size=").Add(If(Sabitler.ScreenW <= ekraB41281024x768, masaAdiKucuk2BiytuluK, masaAdiKucuk4BiytuluK)).Add("><b>").Add(seciliMasaAdi).Add(saatGun).Add("</b></size><br>")
                Case 6
                    append.Append("<size=").Add(If(Sabitler.ScreenW <= ekraB41281024x768, masaAdiKucuk1BiytuluK, masaAdiKucuk3BiytuluK)).Add("><b>").Add(seciliMasaAdi).Add(saatGun).Add("</b></size><br>")
                Case 7
                    append.Append("<size=").Add(If(Sabitler.ScreenW <= ekraB41281024x768, masaAdiTolkBuyukluk, masaAdiKucuk2BiytuluK)).Add("><b>").Add(seciliMasaAdi).Add(saatGun).Add("</b></size><br>")
                Case Else
                    append.Append("<size=").Add(If(Sabitler.ScreenW <= ekraB41281024x768, masaAdiBuyukluk, masaAdiTolkBuyukluk)).Add("><b>").Add(seciliMasaAdi).Add(saatGun).Add("</b></size><br>")
            End Select
        End If

        ' yetki varsa goster
        If Sabitler.Yetki.MasadaTutarGozuksun AndAlso Tutar > 0 Then
            ' Shown only with permission and a positive amount, rounded by Sabitler.Yuvarla, one
            ' point larger on wide screens.
            append.Append(Sabitler.SabitText.Tutar & "<size=").Add(If(Sabitler.ScreenW <= ekraB41281024x768, tutarBuyukluk, tutarBuyukluk + 1)).Add("><b>" & Sabitler.Yuvarla(Tutar).ToString() & "</b></size><br>")
        End If

        ' yetki varsa goster
        If Sabitler.Yetki.MasadaKisiGozuksun Then
            ' More than one active person shows that count. Otherwise the chair count shows only
            ' when Tutar is 0, so a billed single-person table shows neither.
            If AktifKisiSayisi > 1 Then
                append.Append(Sabitler.SabitText.KisiSayisi).Add("<b>").Add(AktifKisiSayisi).Add("</b><br>")
            ElseIf Tutar = 0 Then
                append.Append(Sabitler.SabitText.Sandalye).Add("<b>").Add(KisiSayisi).Add("</b><br>")
            End If
        End If

        ' yetki varsa goster
        If Sabitler.Yetki.MasadaSaatGozuksun AndAlso Saat.ExNotEmpty Then
            append.Append("S<b><size=").Add(If(Sabitler.ScreenW <= ekraB41281024x768, 8, 9)).Add(">").Add(Saat).Add("</size></b><br>")
        End If

        If Not String.IsNullOrWhiteSpace(GarsonAd) Then
            ' Initials are the first character of each space-separated part joined by dots, so
            ' "Ali Veli" gives "A.V". A double space yields an empty part and "A..V".
            Dim garsonAdArray() As String = GarsonAd.Split(" "c)

            Dim garsonHarf As String = String.Empty
            For i As Integer = 0 To garsonAdArray.Length - 1
                If i = 0 Then
                    garsonHarf = Mid(garsonAdArray(i), 1, 1)
                Else
                    garsonHarf = garsonHarf & "." & Mid(garsonAdArray(i), 1, 1)
                End If
            Next

            append.Append(Sabitler.SabitText.Garson).Add("<b>").Add(garsonHarf).Add("</b><br>")

        End If

        If Sabitler.Yetki.MasadaCariGozuksun AndAlso Notu.ExNotEmpty Then
            ' A note is cut to 50 characters, so a 60-character note shows 50 characters followed
            ' by "...".
            Dim cariNot As String = Mid(Notu, 1, 50).Trim
            If cariNot.Length < Notu.Length Then cariNot &= "..."
            append.Append("<size=").Add(If(Sabitler.ScreenW <= ekraB41281024x768, 8, 9)).Add("><b>").Add(cariNot).Add("</b></size><br>")
        End If

        If Not String.IsNullOrWhiteSpace(Toltip) Then
            ' A non-empty Toltip adds a large "R" marker line above its text.
            append.Append("<size=18><b>R</b></size><br><size=").Add(If(Sabitler.ScreenW <= ekraB41281024x768, 8, 9)).Add("><b>").Add(Toltip).Add("</b></size><br>")
        End If

        If Sabitler.MasadaAdisyonNumarasi AndAlso Not String.IsNullOrWhiteSpace(GunNo) Then
            append.Append(Sabitler.SabitText.GunNo).Add("<b><size=" & CStr(gunNoBuyukluk) & ">").Add(GunNo).Add("</size></b><br>")
        End If

        Dim text As String = append.ToString.Trim

        ' Drops the final "<br>" (4 characters) after trimming so the label has no blank last
        ' line.
        If text.EndsWith("<br>") Then
            LABEL.Text = text.Substring(0, text.Length - 4)
        Else
            LABEL.Text = text
        End If

        append.Clear()

        If Sabitler.MarsVar Then
            If MarslanmamisUrunSayisi > 0 Then
                LABEL.Appearance.BackColor2 = Color.Black
            Else
                ' New Color is the empty color, clearing the black marker.
                LABEL.Appearance.BackColor2 = New Color
            End If
        End If
    End Sub

    ''' <summary>
    ''' Hides the text and shows a red, sunken button. Nothing in this class undoes it.
    ''' </summary>
    Public Sub DuzenlemeModu()
        LABEL.Visible = False
        Me.BackColor = Color.Red
        BorderStyle = BorderStyle.Fixed3D
    End Sub

    Private Sub MeClick(sender As Object, e As EventArgs) Handles LABEL.Click
        RaiseEvent ClickEvent(Me, e)
    End Sub

    ''' <summary>
    ''' Shows the pressed color. A right click also shows a BOSGECILEMEZ message at the top with a
    ''' 2000 argument.
    ''' </summary>
    Private Sub Me_MouseDown(sender As Object, e As MouseEventArgs) Handles LABEL.MouseDown
        Me.BackColor = Sabitler.MasaRenkMouseDown

        If e.Button = Windows.Forms.MouseButtons.Right Then
            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.BOSGECILEMEZ, "", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Color is a structure, so IsNothing is false and _masaRengi applies whenever no receipt is
    ''' printed.
    ''' </summary>
    Private Sub Me_MouseUp(sender As Object, e As MouseEventArgs) Handles LABEL.MouseUp
        If _adisyonYazildi Then
            Me.BackColor = Sabitler.MasaRenkAdisyonYazildi
        ElseIf Not IsNothing(_masaRengi) Then
            Me.BackColor = _masaRengi
        End If
    End Sub

    ''' <summary>
    ''' A Nothing argument changes nothing. Id 15 gives the Name "M-15".
    ''' </summary>
    Public Sub MasaBilgileriniAl(masaBilgileri As MasaInfo)
        If Not IsNothing(masaBilgileri) Then
            _id = masaBilgileri.Id
            UstId = masaBilgileri.UstId
            Ad = masaBilgileri.Ad
            UstAd = masaBilgileri.UstAd
            KisiSayisi = masaBilgileri.KisiSayisi
            MasaKartNo = masaBilgileri.MasaKartNo
            Name = "M-" & _id
        End If
    End Sub

    ''' <summary>
    ''' Returns "Section/Name", for example "Bahçe/5". The section is left out in ask-name sections,
    ''' and the result is empty unless both names are present.
    ''' </summary>
    Public Overrides Function ToString() As String
        If UstAd.ExNotEmpty AndAlso Ad.ExNotEmpty() Then
            Return If(Sabitler.MasaAdiSorulacakBolumler.Contains(UstId), String.Empty, UstAd & "/") & Ad
        Else
            Return String.Empty
        End If
    End Function

    ''' <summary>
    ''' Going through the AdisyonYazildi property repaints the target. _masaRengi is not copied, so
    ''' the target needs EkranCiktisi to get its age color.
    ''' </summary>
    Public Sub Clone(kime As masaBtn)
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
        kime.MarslanmamisUrunSayisi = MarslanmamisUrunSayisi
        kime.DoluMasa = DoluMasa
        kime.Dolu = Dolu
        kime.MasaKartNo = MasaKartNo
    End Sub

    ''' <summary>
    ''' AktifKisiSayisi becomes 1, not 0. Clearing AdisyonYazildi through the property removes the
    ''' lock and resets the color, but the text stays until EkranCiktisi runs.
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
    ''' Ad, UstAd, MasaKartNo and GarsonAd are upper-cased before matching, so only an upper-case
    ''' search term finds them. Notu, Toltip and GunNo match as-is, and Tutar matches on the start
    ''' of its text.
    ''' </summary>
    Public Function Containss(aranan As String) As Boolean
        If (Not IsNothing(Ad) AndAlso Ad.ToUpper.Contains(aranan)) Or
            (Not IsNothing(UstAd) AndAlso UstAd.ToUpper.Contains(aranan)) Or
            (Not IsNothing(Me.MasaKartNo) AndAlso Me.MasaKartNo.ToUpper.Contains(aranan)) Or
            (Not IsNothing(GarsonAd) AndAlso GarsonAd.ToUpper.Contains(aranan)) Or
            (Not IsNothing(Notu) AndAlso Notu.Contains(aranan)) Or
            (Not IsNothing(Tutar) AndAlso Tutar.ToString.StartsWith(aranan)) Or
            (Not IsNothing(Toltip) AndAlso Toltip.Contains(aranan)) Or
            (Not IsNothing(GunNo) AndAlso GunNo.Contains(aranan)) Then Return True
        Return False
    End Function


#End Region

End Class
