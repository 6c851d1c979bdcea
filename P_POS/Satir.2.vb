' Represents one sale line of the POS screen as a user control. It holds the line's stock, price,
' quantity, discount, promotion, add-on and bundled-item state, renders that state as DevExpress
' HTML-style markup into two labels, and stores it in the local POS_GECICI_DETAY table and its
' child tables. Yeni builds a new line from a SatirYeniParameter and DatadanOkuSatir restores one
' from a PosSatir row; both recalculate with TutarHesapla and render with Ekran, and Yeni then
' saves with KaydetSatir. Many setters have side effects: Iskonto recomputes the discount amount
' from the current quantity, price, multiplier and add-on totals, the list setters recompute
' totals and labels, and Kab, Paket, Ikram, Iade and Zayi rewrite the name prefix. Callers
' therefore set quantity, price and lists before the discount, then recalculate and redraw.
' Selection is shown by background color and counted in the parent MyUrunlerPanel.
Imports System.Text
Imports Extensions
Imports Utility

Partial Public Class Satir
    Inherits System.Windows.Forms.UserControl

    Public Property Garsoniye As Boolean
    Public Property SeriNo As String
    Public Property Zaman As DateTime
    ''' <summary>
    ''' When True the line is priced by elapsed time: Miktar holds hours derived from minutes since
    ''' Saat, MiktarLabel is prefixed with the minutes, and BirimLabel shows them.
    ''' </summary>
    Public Property PostaTutarSuredenHesaplanir As Boolean
    Public Property Sira As Int32 = 0
    ''' <summary>
    ''' Reference price with VAT included and converted to local currency. Yenifiyat compares new
    ''' prices against it for products or price lists that may not be discounted. FiyatiUygula
    ''' resets it to the new list price before reapplying any Arttirim.
    ''' </summary>
    Public Property ListeFiyati As Decimal
    Public Property PosGeciciId As Int64
    Public Property Yazildi As Boolean
    ''' <summary>
    ''' Holds the unit price while the line is in the Ikram state (IslemDurumu 1) or the Zayi state
    ''' (7), with Fiyat set to zero. Ikram and Zayi copy it back when toggled off, and IkramHesapla
    ''' and ZayiHesapla compute from it.
    ''' </summary>
    Public Property IkramOncesiFiyat As Decimal = 0
    Public Property Saat As DateTime
    ''' <summary>
    ''' Line state as this code uses it: 0 normal, 1 after Ikram, 2 after Iade, 7 after Zayi.
    ''' SetRowProperty picks the name prefix from it, Azalt allows stepping toward -1 only for 2,
    ''' and TutarHesapla forces the total to zero for 7.
    ''' </summary>
    Public Property IslemDurumu As Int64 = 0
    Public Property StokBirimId As Int64
    ''' <summary>
    ''' Carpan is sent to ISKONTO_GETIR as Miktar × Carpan and is stored, but it does not enter the
    ''' line total. FiyatCarpani does: it multiplies the unit price in TutarHesapla, in FiyatLabel
    ''' and in the discount, and AdLabel shows it as a "{x}" prefix.
    ''' </summary>
    Public Property Carpan As Decimal
    Public Property FiyatCarpani As Decimal
    ''' <summary>
    ''' Defaults to the current user from Sabitler when the control is created; SetRowProperty
    ''' overwrites both values for stored lines.
    ''' </summary>
    Public Property Garson As Int64 = Sabitler.Kullanici
    Public Property GarsonAd As String = Sabitler.KullaniciAd
    ''' <summary>
    ''' Signed discount amount, recomputed by the Iskonto setter and made negative when Miktar is
    ''' negative, so TutarHesapla and KayitSetiVerIptal work with signed values.
    ''' </summary>
    Public Property IskontoTutar As Decimal

    Public Property Id As Int64
    Public Property Stok As Int64
    ''' <summary>
    ''' Only copied from the parameter or stored row and written back in KaydetSatir; nothing here
    ''' calculates with it.
    ''' </summary>
    Private Property Dara As Decimal

    ''' <summary>
    ''' The getter trims on every read, so saved rows, SQL lookups and contract matching all see the
    ''' trimmed barcode.
    ''' </summary>
    Public Property Barkod As String
        Get
            Return _barkod.Trim
        End Get
        Set(ByVal value As String)
            _barkod = value
        End Set
    End Property

    Public Property Yazici As Int32
    Public Property Yazici2 As Int32
    Public Property Yazici3 As Int32
    Public Property SerinoZorunlu As Boolean
    Public Property KdvParekende As Decimal
    Public Property DovizAd As Int64
    Public Property KdvDahilmi As Boolean
    Public Property SonAlisFiyat As Decimal
    Public Property Departman As Int64
    ''' <summary>
    ''' Sum of the bundled items' unit prices, set by the UrunekleriBirlikteSatilanlar setter;
    ''' KaydetSatir stores it inside EK_FIYAT together with UrunEklerininFiyati.
    ''' </summary>
    Public Property BirlikteSatilanlarinFiyati As Decimal
    ''' <summary>
    ''' Sum of Fiyat × Miktar over the bundled items, set by the same setter; TutarHesapla, the
    ''' discount and Ekran's "+" part use it.
    ''' </summary>
    Public Property BirliketeSatilanlatTutari As Decimal
    ''' <summary>
    ''' Sum of the add-ons' unit prices, set by the Urunekleri setter and stored inside EK_FIYAT.
    ''' </summary>
    Public Property UrunEklerininFiyati As Decimal = 0
    ''' <summary>
    ''' Sum of Fiyat × |quantity| × FiyatCarpani over the add-ons, set by the Urunekleri setter and
    ''' added to the line total and the discount base.
    ''' </summary>
    Public Property UruneklerininTutari As Decimal = 0
    ''' <summary>
    ''' Price list id. It decides whether Happy Hours applies (HapyHours.FiyatId must match),
    ''' whether discounts are blocked (Sabitler.IndirimYapilamazFiyatlar), and whether FiyatiUygula
    ''' may change the price (Sabitler.FixFiyatlar).
    ''' </summary>
    Public Property FiyatId As Int64

    ''' <summary>
    ''' Points earned by the line: Puan × Miktar, or zero when PuanVeremez is set. Any exception
    ''' while reading is turned into zero.
    ''' </summary>
    Public ReadOnly Property PuanToplam() As Decimal
        Get
            Try
                If (PuanVeremez = False) Then
                    Return (Puan * Miktar)
                Else
                    Return 0
                End If
            Catch ex As Exception
                Return 0
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Writes the combined percentage of the line discount and a receipt-level rate straight into
    ''' ISKONTO_HESAP of the stored row. The two are joined as "line+value" and passed through
    ''' Util.IndirimYuzdesi, so Iskonto "10" and value 5 go in as "10+5". In-memory fields are left
    ''' unchanged.
    ''' </summary>
    Public WriteOnly Property FisIskontoOran() As Decimal
        Set(ByVal value As Decimal)
            DblLocal.SaveRow("UPDATE POS_GECICI_DETAY SET ISKONTO_HESAP =" & BolgeselSayi(Util.IndirimYuzdesi(Iskonto & "+" & value).ToString) & " WHERE ID=" & Id, True)
        End Set
    End Property

    ''' <summary>
    ''' Happy-hour settings for the line. Iskonto adds HapyHours.Oran when it is active and its
    ''' FiyatId matches, KaydetSatir serializes it to JSON, and SetRowProperty restores it.
    ''' </summary>
    Public Property HapyHours As HapyHouse
    Public Property TahsilEdildi As Boolean
    Public Property Puan As Decimal

    ''' <summary>
    ''' Builds the two labels in code: _text on the left or top for the name block, _rakam on the
    ''' right or bottom for quantity, price and total. The layout is chosen once here from
    ''' Sabitler.SatirYatay.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'Bu çağrı, UserControl Tasarımcısı için gereklidir.
        InitializeComponent()

        'InitializeComponent() çağrısından sonra her türlü başlatmayı ekleyin.
        SuspendLayout()
        ' The lists are created here so DatadanOkuSatir, Ikram and the note methods can clear and
        ' fill them directly without null checks.
        _urunekleri = New List(Of UrunEki)
        _birlikteSatilanlar = New List(Of BirlikteSatilan)
        _rakam = New DevExpress.XtraEditors.LabelControl
        _text = New DevExpress.XtraEditors.LabelControl

        Me.Controls.Add(_text)
        Me.Controls.Add(_rakam)

        ' AllowHtmlString lets Ekran use size, color, backcolor, bold and line-break tags.
        ' Vertical auto-size makes the label grow with wrapped text, and Ekran then reads the
        ' label height to size the row.
        _text.AllowHtmlString = True
        _text.Appearance.BackColor = Color.White
        _text.Appearance.Font = SatirConst.SatirFont
        _text.Appearance.Options.UseBackColor = True
        _text.Appearance.Options.UseFont = True
        _text.Appearance.Options.UseTextOptions = True
        _text.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        _text.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical

        _text.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        _text.Location = SatirConst.PointZero
        _text.Margin = SatirConst.PaddingZero

        _text.TabIndex = 0
        _text.TabStop = False


        ' Same styling as _text, but right-aligned, so the quantity × price = total block lines up
        ' at the far edge.
        _rakam.AllowHtmlString = True
        _rakam.Appearance.BackColor = Color.White
        _rakam.Appearance.Font = SatirConst.SatirFont
        _rakam.Appearance.Options.UseBackColor = True
        _rakam.Appearance.Options.UseFont = True
        _rakam.Appearance.Options.UseTextOptions = True
        _rakam.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        _rakam.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        _rakam.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder

        _rakam.Margin = SatirConst.PaddingZero
        _rakam.TabIndex = 1
        _rakam.TabStop = False
        ' In the horizontal layout the ReadOnly font-size fields, which default to 7–12, are
        ' raised to 10–14 in this constructor. The labels sit side by side, and _rakam gets a
        ' fixed width that Ekran assigns.
        If Sabitler.SatirYatay Then
            _yedi = 10
            _sekiz = 11
            _dokuz = 12
            _on = 13
            _oniki = 14


            _text.Dock = DockStyle.Left
            _rakam.Dock = DockStyle.Right
            _rakam.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Else
            ' In the vertical layout both labels auto-size in height and are stacked, and Ekran
            ' sets the row height to their sum plus one.
            _rakam.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical

            _text.Dock = DockStyle.Top
            _rakam.Dock = DockStyle.Bottom
        End If

        ResumeLayout()
    End Sub


    ''' <summary>
    ''' Starts swipe tracking: the start and current X are both set to the press position, and
    ''' _basSon allows MouseMove to update the current X.
    ''' </summary>
    Private Sub NENSE_down(ByVal sender As Object, ByVal e As MouseEventArgs) Handles _rakam.MouseDown, _text.MouseDown
        _bas = e.X
        _son = e.X
        _basSon = True

    End Sub
    ''' <summary>
    ''' Stops MouseMove from updating _son after the button is released.
    ''' </summary>
    Private Sub NESNE_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles _rakam.MouseUp, _text.MouseUp
        _basSon = False
    End Sub
    ''' <summary>
    ''' Treats a horizontal drag of more than 50 pixels in either direction as a swipe. For example,
    ''' a press at X 10 and movement to X 70 gives 60, so the line's selection is toggled, Tag is
    ''' set to "T" and MouseCaptureChanged is raised from the control itself. Smaller drags do
    ''' nothing here.
    ''' </summary>
    Private Sub Txt_MouseCaptureChanged(ByVal sender As Object, ByVal e As EventArgs) Handles _rakam.MouseCaptureChanged, _text.MouseCaptureChanged
        If _bas - _son > 50 Then
            Sec(2)
            Me.Tag = "T"
            RaiseEvent MouseCaptureChanged(Me, e)
        ElseIf _son - _bas > 50 Then
            Sec(2)
            Me.Tag = "T"
            RaiseEvent MouseCaptureChanged(Me, e)
        End If
    End Sub
    ''' <summary>
    ''' Re-raises a double click on either label as the control's DoubleClickEvent so the owner
    ''' handles both labels as one line.
    ''' </summary>
    Private Sub Bilgi_DoubleClick(sender As Object, e As System.EventArgs) Handles _rakam.DoubleClick, _text.DoubleClick
        RaiseEvent DoubleClickEvent(Me, e)
    End Sub
    ''' <summary>
    ''' Only moves with the left button held and after a press on one of the labels update the swipe
    ''' end point.
    ''' </summary>
    Private Sub Nesne_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles _rakam.MouseMove, _text.MouseMove
        If e.Button = Windows.Forms.MouseButtons.Left Then
            If _basSon = True Then
                _son = e.X
            End If
        End If
    End Sub
    ''' <summary>
    ''' A plain click toggles selection through Sec(2), the same path the swipe uses.
    ''' </summary>
    Private Sub NESNE_Click(ByVal sender As Object, e As EventArgs) Handles _rakam.Click, _text.Click
        Sec(2)
    End Sub
    ''' <summary>
    ''' Records whether this line is currently counted in the parent's SeciliUrunSayisi, so Sec
    ''' changes the counter only when the selection actually changes.
    ''' </summary>
    Private _sayilanSecili As Boolean

    ''' <summary>
    ''' 2 toggles selection from the current color, and does nothing for collected lines. 1 paints
    ''' the selected color and anything else paints white; these two only recolor, because the
    ''' Secilimi setter has already stored _secilimi. Afterwards the parent MyUrunlerPanel counter
    ''' is moved by one when _secilimi differs from what was last counted.
    ''' </summary>
    Private Sub Sec(seceyimmi As Int64)

        If seceyimmi = 2 Then
            If Not Me.TahsilEdildi Then
                ' LightSkyBlue is the "last added" color set by Buyuk, so a line in that color
                ' counts as unselected and the toggle selects it.
                If _text.BackColor = Color.White Or _text.BackColor = Color.LightSkyBlue Then
                    _text.BackColor = Sabitler.SeciliUrunRenk
                    _rakam.BackColor = Sabitler.SeciliUrunRenk
                    _secilimi = True
                Else
                    _text.BackColor = Color.White
                    _rakam.BackColor = Color.White
                    _secilimi = False
                End If
            End If

        ElseIf seceyimmi = 1 Then
            _text.BackColor = Sabitler.SeciliUrunRenk
            _rakam.BackColor = Sabitler.SeciliUrunRenk
        Else
            _text.BackColor = Color.White
            _rakam.BackColor = Color.White
        End If

        ' Each line adds or removes itself once. Selecting twice in a row changes the counter only
        ' once because _sayilanSecili then already equals _secilimi.
        If Not IsNothing(Me.Parent) AndAlso _secilimi <> _sayilanSecili Then


            If _secilimi Then
                Dim kont As MyUrunlerPanel = TryCast(Me.Parent, MyUrunlerPanel)
                kont.SeciliUrunSayisi += 1
            Else
                Dim kont As MyUrunlerPanel = TryCast(Me.Parent, MyUrunlerPanel)
                kont.SeciliUrunSayisi -= 1
            End If
            _sayilanSecili = _secilimi


        End If

    End Sub

    ''' <summary>
    ''' Rebuilds both label texts from the current state. _text gets barcode, VAT and unit, chair
    ''' badge, discount, promotion, add-ons, bundled items, the name and a foreign-table marker, in
    ''' that order. _rakam gets time, Garson initials and quantity × price + extras − discount =
    ''' total. The row is then resized and a second-screen event may be raised. It only reads state,
    ''' so TutarHesapla must run first for the total and labels to be current.
    ''' </summary>
    Public Sub Ekran()

        Me.SuspendLayout()
        ' Collected lines are grayed here, and R turns every markup color gray for them as well.
        If TahsilEdildi Then
            _text.ForeColor = Color.DarkGray
            _rakam.ForeColor = Color.DarkGray
        End If

        ' Each optional block starts with its own size tag. Later blocks add "<br>" only when
        ' something is already in the builder, so an empty prefix does not produce a leading blank
        ' line.
        Dim _nesneAdi As New System.Text.StringBuilder

        'barkod
        If (Sabitler.PosSatirBarkod = True) Then
            _nesneAdi.
                Add("<size=").
                Add(_sekiz).
                Add("><color=").
                Add(R(SatirConstRenk.miktarRenk)).
                Add(">#</color>").
                Add(Barkod).
                Add("<color=").
                Add(R(SatirConstRenk.miktarRenk)).
                Add(">#</color></size>")
        End If
        If (Sabitler.PosSatirKdvBirim = True) Then
            _nesneAdi.
                Add("<size=").
                Add(_sekiz).
                Add(">").
                Add("%").
                Add(Sabitler.Yuvarla(KdvParekende)).
                Add(BirimLabel).
                Add("</size>")
        End If
        ' The chair badge needs restaurant mode and a chair number. With a chair name it is a
        ' colored box whose color comes from Sabitler.SandalyeRenkleri, or DarkKhaki when the
        ' chair has no entry, and gray on collected lines.
        If (Sabitler.IsRestorant = True AndAlso Me._sandalye > 0) Then


            If (Not String.IsNullOrWhiteSpace(SandalyeAd)) Then
                If (Not TahsilEdildi) Then
                    _nesneAdi.
                        Add("<color=White><backcolor=").
                        Add(If(Sabitler.SandalyeRenkleri.ContainsKey(_sandalye) = True, Sabitler.SandalyeRenkleri(_sandalye).Name, "DarkKhaki")).
                        Add("><b>").
                        Add("<size=").
                        Add(_on).
                        Add("> ").
                        Add((CStr(_sandalye) & " " & SandalyeAd).Trim).
                        Add("</size></b></backcolor></color>")
                Else
                    _nesneAdi.
                        Add("<color=White><backcolor=").
                        Add(Color.Gray.Name).
                        Add("><b>").
                        Add("<size=").
                        Add(_on).
                        Add("> ").
                        Add((CStr(_sandalye) & " " & SandalyeAd).Trim).
                        Add("</size></b></backcolor></color>")
                End If

            ElseIf _sandalye > 1 Then
                ' Without a chair name only chairs above 1 get a small "{n}" marker, so
                ' single-chair lines stay unmarked.
                _nesneAdi.
                    Add("<b>").
                    Add(" {<size=8>").
                    Add(_sandalye).
                    Add("}")
            End If

        End If
        ' The discount block shows only when the Iskonto setter produced an amount label, so a
        ' zero discount leaves no text.
        If Not String.IsNullOrWhiteSpace(IskontoTutarLabel) Then
            _nesneAdi.
                Add("<size=").
                Add(_sekiz).
                Add("><color=").
                Add(R(SatirConstRenk.iskoktoRenk)).
                Add("> ").
                Add(IskontoLabel).
                Add(" ").
                Add(IskontoTutarLabel).
                Add("</size></color>")

        End If
        If Not String.IsNullOrWhiteSpace(PromasyonTutarLabel) Then
            _nesneAdi.
                Add("<size=").
                Add(_sekiz).
                Add("><color=").
                Add(R(SatirConstRenk.promasyonRenk)).
                Add("> ").
                Add(SabitText.Promasyon).
                Add(":").
                Add(PromasyonTutarLabel).
                Add("</size></color>")
        End If
        ' Add-on names and bundled-item names each go on their own line, with their money total in
        ' a second line below when it is positive.
        If Not String.IsNullOrWhiteSpace(UrunEkleriLabel) Then
            If _nesneAdi.ToString.Length > 0 Then
                _nesneAdi.
                Add("<br>")
            End If

            _nesneAdi.
            Add("<size=").
            Add(_sekiz).
            Add(">").
            Add(UrunEkleriLabel).
            Add("</size>")

            If UruneklerininTutari > 0 Then
                _nesneAdi.
                    Add("<br> <size=").
                    Add(_sekiz).
                    Add("><color=").
                    Add(R(SatirConstRenk.birlikteSatilanRenk)).
                    Add("> ").
                    Add(SabitText.Tutar).
                    Add(" : ").
                    Add(Sabitler.YuvarlaSatir(UruneklerininTutari)).
                    Add("</color></size>")

            End If
        End If

        If Not String.IsNullOrWhiteSpace(BirlikteSatilanlarLabel) Then
            If _nesneAdi.ToString.Length > 0 Then
                _nesneAdi.
                Add("<br>")
            End If
            _nesneAdi.
            Add("<size=").
            Add(_sekiz).
            Add(">").
            Add(BirlikteSatilanlarLabel).
            Add("</size>")

            If BirliketeSatilanlatTutari > 0 Then
                _nesneAdi.
                    Add("<br> <size=").
                    Add(_sekiz).
                    Add("><color=").
                    Add(R(SatirConstRenk.birlikteSatilanRenk)).
                    Add("> ").
                    Add(SabitText.Tutar).
                    Add(" : ").
                    Add(Sabitler.YuvarlaSatir(BirliketeSatilanlatTutari)).
                    Add("</color></size>")
            End If
        End If


        ' The name is assembled separately in _degerLabel so it can be word-wrapped and then
        ' wrapped in bold or gray markup depending on TahsilEdildi.
        Dim _degerLabel As New StringBuilder

        Dim _miktarVe_Fiyat_Dest As StringBuilder
        Dim _SaatVe_ServisYapan_Dest As StringBuilder
        Dim _ServisYapan_Dest As StringBuilder
        Dim _sagYatay As StringBuilder

        Dim distance = 0
        ' Only the vertical layout wraps long names, because the horizontal label uses the label's
        ' own word wrap within its fixed width.
        If Sabitler.SatirYatay = False AndAlso AdLabel.Length > 38 Then
            Dim kelimeler() As String = Split(AdLabel, " ")

            Dim sinir As Int32 = 38


            For d As Int32 = 0 To kelimeler.Count - 1
                ' distance is the builder's whole length, earlier lines and "<br>" tags included,
                ' and the limit doubles at each break. For example, with 35 characters on the
                ' first line and a 6-letter next word, 35+6 is not below 38, so "<br>" is added,
                ' distance becomes 0 and the limit 76. The second line then breaks once the whole
                ' text reaches 76.
                If distance + kelimeler(d).ToString.Length < sinir Then
                    _degerLabel.Add(kelimeler(d) & " ")
                    distance = _degerLabel.ToString.Length
                Else
                    _degerLabel.Add("<br>")
                    _degerLabel.Add(kelimeler(d) & " ")
                    distance = 0
                    sinir = sinir + sinir
                End If
            Next
        Else
            _degerLabel.Add(AdLabel)
        End If

        ' When Sabitler.Re is set and both terminal cancel fields are filled, the reason and the
        ' name are appended in red under the product name until GarsonIstegiIptal clears them.
        If Sabitler.Re = True AndAlso TerminalIptalSepep.ExNotEmpty AndAlso TerminalIptalGarsonAd.ExNotEmpty Then

            _degerLabel.Add("<br><size=12><color=red>" & TerminalIptalSepep & "</size></color>")

            _degerLabel.Add("<br><size=12><color=red>" & TerminalIptalGarsonAd & "</size></color>")
        End If

        ' Collected lines show the name in normal weight and gray. Other lines show it bold in the
        ' product color.
        If TahsilEdildi Then
            Dim _s As String = _nesneAdi.ToString
            _nesneAdi.Clear()
            _nesneAdi.
                Add(_s).
                Add("<br><size=").
                Add(_on).
                Add("><color=").
                Add(R(SatirConstRenk.urumRenk)).
                Add(">").
                Add(_degerLabel.ToString.Trim).
                Add("</color></size>")

        Else
            If _nesneAdi.ToString.Length > 0 Then
                _nesneAdi.
                Add("<br>")
            End If
            _nesneAdi.
                Add("<size=").
                Add(_on).
                Add("><color=").
                Add(R(SatirConstRenk.urumRenk)).
                Add("><b>").
                Add(_degerLabel.ToString.Trim).
                Add("</b></color></size>")
        End If
        ' Lines whose table differs from the table returned by Pos_Ekrani.GetMasaId get a "T"
        ' badge and that table's name, read from the local database on every redraw.
        If Me.Masa > 0 AndAlso Me.Masa <> Pos_Ekrani.GetMasaId() Then
            If _nesneAdi.ToString.Length > 0 Then
                _nesneAdi.
                Add("<br>")
            End If

            _nesneAdi.
                Add("<backcolor=").
                Add(R(SatirConstRenk.promasyonRenk)).
                Add("><color=#ffffff><size=").
                Add(_yedi).
                Add("><b> T </b></size></color></backcolor>&nbsp;&nbsp;&nbsp;<size=").
                Add(_yedi).
                Add(">").
                Add(DblLocal.GetString("POS_MASA_ADI_VER @ID=" & Masa)).
                Add("</size>")
        End If

        ' The right-hand block reads like "2 x 10.00 +3.00 -1.00 = 12.00". The "+" part is the
        ' add-on and bundled totals, the "-" part is discount plus promotion, and each part
        ' appears only when positive.
        _miktarVe_Fiyat_Dest = New StringBuilder
        _miktarVe_Fiyat_Dest.
            Add("<size=").
            Add(_oniki).
            Add("><b><color=").
            Add(R(SatirConstRenk.miktarRenk)).
            Add(">").
            Add(MiktarLabel).
            Add("</color></b></size>")
        _miktarVe_Fiyat_Dest.
            Add("<size=").
            Add(_yedi).
            Add("> x </size><size=").
            Add(_sekiz).
            Add("><b><color=").
            Add(R(SatirConstRenk.fiyatRenk)).
            Add(">").
            Add(FiyatLabel).
            Add("</color></b></size>")


        If BirliketeSatilanlatTutari + UruneklerininTutari > 0 Then
            _miktarVe_Fiyat_Dest.
            Add("<size=").
            Add(_yedi).
            Add("> +</size><size=").
            Add(_sekiz).
            Add("><b><color=").
            Add(R(SatirConstRenk.birlikteSatilanRenk)).
            Add(">").
            Add(Sabitler.YuvarlaSatir(BirliketeSatilanlatTutari + UruneklerininTutari)).
            Add("</color></b></size>")
        End If
        ' For return lines IskontoTutar is negative, so this sum can fall to zero or below and the
        ' "-" part is then left out.
        If (IskontoTutar + Promasyon > 0) Then
            _miktarVe_Fiyat_Dest.
                Add("<size=").
                Add(_yedi).
                Add("> -</size><size=").
                Add(_sekiz).
                Add("><b><color=").
                Add(R(SatirConstRenk.iskoktoRenk)).
                Add(">").
                Add(Sabitler.YuvarlaSatir(IskontoTutar + Promasyon)).
                Add("</color></b></size>")
        End If
        _miktarVe_Fiyat_Dest.
            Add("<size=").
            Add(_yedi).
            Add("> = </size><size=").
            Add(_oniki).
            Add("><b><color=").
            Add(R(SatirConstRenk.tutarRenk)).
            Add(">").
            Add(TutarLabel).
            Add("</color></b></size>")

        ' Time of the line from Saat as zero-padded HH:mm, for example 9:05 shows as "09:05".
        _SaatVe_ServisYapan_Dest = New StringBuilder
        If (Sabitler.PosSatirSaat = True) Then
            _SaatVe_ServisYapan_Dest.
                Add("<size=").
                Add(_dokuz).
                Add("><b><color=").
                Add(R(SatirConstRenk.fiyatRenk)).
                Add(">").
                Add(Saat.Hour.ToString.PadLeft(2, "0"c)).
                Add(":").
                Add(Saat.Minute.ToString.PadLeft(2, "0"c)).
                Add("</color></b></size>")
        End If
        _ServisYapan_Dest = New StringBuilder
        ' Builds initials from GarsonAd. Double spaces are collapsed and a space appended so a
        ' second element always exists: "ali  veli" gives "Ali" & "V" = "AliV", and "ali" alone
        ' gives "Ali" because the second element is empty.
        If (Sabitler.PosSatirGarson = True) AndAlso Not IsNothing(GarsonAd) Then
            Dim _arr() As String = Strings.Split(GarsonAd.Replace("  ", " ") & " ", " ")
            _ServisYapan_Dest.
                Add(StrConv(_arr(0), VbStrConv.ProperCase) & Mid(_arr(1), 1, 1).ToUpper)
        End If

        ' In restaurant mode a "Y" badge follows the initials once the line is printed (Yazildi).
        ' Outside restaurant mode the initials are shown only when Sabitler.SaticiSecmekMecburmu
        ' requires choosing a seller.
        If Sabitler.IsRestorant Then
            If Yazildi Then


                _SaatVe_ServisYapan_Dest.
                    Add(_ServisYapan_Dest).
                    Add(" <backcolor=").
                    Add(R(SatirConstRenk.birlikteSatilanRenk)).
                    Add("><color=#ffffff><size=").
                    Add(_yedi).
                    Add("><b> Y </b></size></color></backcolor>").
                    Add("&nbsp;&nbsp;&nbsp;")

            Else

                _SaatVe_ServisYapan_Dest.
                    Add(_ServisYapan_Dest).
                    Add("&nbsp;&nbsp;&nbsp;")

            End If
        Else
            If Sabitler.SaticiSecmekMecburmu = True Then


                _SaatVe_ServisYapan_Dest.
                    Add(_ServisYapan_Dest).
                    Add("&nbsp;&nbsp;&nbsp;")
            Else
                _SaatVe_ServisYapan_Dest.
                    Add("")

            End If
        End If


        _sagYatay = New StringBuilder
        ' When Yetki.PosEkranindaTutarVeFiyatGorunmez hides money for the user, only the time and
        ' initials are shown. Collected lines are wrapped in strike-through in both cases.
        If Yetki.PosEkranindaTutarVeFiyatGorunmez = False Then
            If TahsilEdildi Then
                _sagYatay.
                Add("<s><size=").
                Add(_sekiz).
                Add(">").
                Add(_SaatVe_ServisYapan_Dest.ToString).
                Add(" <size>").
                Add(_miktarVe_Fiyat_Dest).
                Add("</s>")

            Else
                _sagYatay.
                Add("<size=").
                Add(_sekiz).
                Add(">").
                Add(_SaatVe_ServisYapan_Dest).
                Add(" <size>").
                Add(_miktarVe_Fiyat_Dest)

            End If
        Else
            If TahsilEdildi Then

                _sagYatay.
                Add("<s><size=").
                Add(_sekiz).
                Add(">").
                Add(_SaatVe_ServisYapan_Dest.ToString).
                Add(" <size>").
                Add("</s>")

            Else
                _sagYatay.
                Add("<size=").
                Add(_sekiz).
                Add(">").
                Add(_SaatVe_ServisYapan_Dest).
                Add(" <size>")

            End If
        End If
        ' The labels re-render from these strings. The builders are cleared afterwards because the
        ' label has already taken its own string.
        _text.Text = _nesneAdi.ToString
        _rakam.Text = _sagYatay.ToString


        _nesneAdi.Clear()
        _sagYatay.Clear()
        _miktarVe_Fiyat_Dest.Clear()
        _degerLabel.Clear()

        ' The extra pixel of height leaves a strip where the control's own back color shows
        ' between the stacked labels.
        If Not Sabitler.SatirYatay Then
            Me.Height = _text.Height + _rakam.Height + 1
            If _ekranIlklezOlusturuldu Then
                Me.Width = Sabitler.SatirWidth
            End If
        Else

            Me.Height = _text.Height + 1
            If _ekranIlklezOlusturuldu Then
                Me.Width = Sabitler.SatirWidth
                ' _ekranIlklezOlusturuldu lets the first layout split the width 3:2. For example,
                ' width 500 gives _p 100, so _text gets 295 and _rakam 210. The flag is then
                ' cleared so later redraws keep the widths.
                Dim _p As Int32 = Sabitler.SatirWidth \ 5
                _text.Width = (_p * 3) - 5
                _rakam.Width = (_p * 2) + 10
                _ekranIlklezOlusturuldu = False
            End If


        End If

        ' The event is raised only with more than one monitor and the second-screen option on; the
        ' listener can use GetTextTxt and GetTextRakam for enlarged copies.
        If Screen.AllScreens.Count > 1 Then
            If Sabitler.IkinciEkranIslemiYapilirmi Then
                RaiseEvent TextChangedEvent(Me, Nothing)
            End If
        End If

        Me.ResumeLayout()

    End Sub


    ''' <summary>
    ''' Every color placed in the markup passes through here, so a collected line is gray everywhere
    ''' regardless of the configured color.
    ''' </summary>
    Private Function R(renk As String) As Object
        If TahsilEdildi Then
            Return "DarkGray"
        Else
            Return renk
        End If
    End Function

    ''' <summary>
    ''' Surcharge percentage applied to Fiyat. The setter first removes the previous surcharge and
    ''' then applies the new one. For example, Fiyat 100 with Arttirim 10 becomes 110; setting 20
    ''' turns 110 back into 100 and then into 120; setting 0 returns it to 100.
    ''' </summary>
    Public Property Arttirim As Decimal
        Get
            Return _arttirim
        End Get
        Set(value As Decimal)
            ' This undo step assumes Fiyat currently contains the old surcharge, which is why
            ' FiyatiUygula and SetRowProperty set _arttirim directly when the price comes from
            ' outside.
            If _arttirim > 0 Then Fiyat = (Fiyat / (100 + _arttirim)) * 100
            _arttirim = value
            If _arttirim > 0 Then
                Fiyat = (Fiyat / 100) * (100 + _arttirim)
            End If


        End Set
    End Property
    ''' <summary>
    ''' Promotion amount subtracted from the line total. Assignments accumulate: setting 5 twice
    ''' gives 10. The result is capped at the total before promotion, which is computed as Tutar +
    ''' Promasyon because Tutar already subtracts it.
    ''' </summary>
    Public Property Promasyon As Decimal
        Get
            Return _promasyon
        End Get
        Set(value As Decimal)
            _promasyon = _promasyon + value
            ' Worked case: total 50 and a promotion set to 60. Tutar becomes 50 − 60 = −10, −10 +
            ' 60 = 50 is below 60, so the promotion is cut to 50 and the line total becomes zero.
            If _promasyon <> 0 AndAlso _promasyon > (Tutar + Promasyon) Then
                _promasyon = _tutar + Promasyon
            End If
            If _promasyon <> 0 Then
                PromasyonTutarLabel = Sabitler.YuvarlaSatir(_promasyon).ToString
            Else
                PromasyonTutarLabel = String.Empty
            End If

        End Set
    End Property
    ''' <summary>
    ''' Clears the promotion and its label only when it is positive; the negative value left by Iade
    ''' stays.
    ''' </summary>
    Public Sub RemovePromosyon()
        If _promasyon > 0 Then
            _promasyon = 0
            PromasyonTutarLabel = String.Empty
        End If
    End Sub

    ''' <summary>
    ''' The value is kept only when Sabitler.MarsVar is on and the line has a table; otherwise it is
    ''' forced to 0. Masa must therefore be set before Mars.
    ''' </summary>
    Public Property Mars() As Int32
        Get
            Return _mars
        End Get
        Set(ByVal value As Int32)
            If IsMars() Then
                _mars = value
            Else
                _mars = 0
            End If
        End Set
    End Property
    Private Function IsMars() As Boolean
        Return Sabitler.MarsVar AndAlso _masa > 0
    End Function

    ''' <summary>
    ''' The table can only be set once: later assignments are ignored while _masa is non-zero.
    ''' </summary>
    Public Property Masa() As Int64
        Get
            Return _masa
        End Get
        Set(ByVal value As Int64)
            ' If the stock was marked Mars at creation (_marsInit 1) while the line still had no
            ' table, assigning the first table sets Mars to 1 now and redraws.
            If _masa = 0 Then
                _masa = value
                If _mars = 0 AndAlso _marsInit = 1 Then
                    Mars = 1
                    Ekran()
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Toggles the PaketText prefix on the name and deselects the line. The prefix is touched only
    ''' after a name exists, which is why SetRowProperty sets _paket and adds the prefix itself.
    ''' </summary>
    Public Property Paket() As Boolean
        Get
            Return _paket
        End Get
        Set(ByVal value As Boolean)
            _paket = value
            If Not IsNothing(Ad) Then
                If Not _paket Then
                    RemovePaket()


                Else
                    AddPaket()

                End If
            End If
            Secilimi = False
        End Set
    End Property

    ''' <summary>
    ''' Strips the old "[n]" marker from the name and prefixes a new one for values above 1. For
    ''' example, Kab 3 turns "Ad" into "[3]Ad", and setting it back to 1 removes "[3]".
    ''' </summary>
    Public Property Kab() As Int32
        Get
            Return _kab
        End Get
        Set(ByVal value As Int32)
            Ad = Strings.Replace(Ad, "[" & CStr(_kab) & "]", "")
            _kab = value
            If _kab > 1 Then
                Ad = "[" & _kab & "]" & Ad
            End If
        End Set
    End Property

    ''' <summary>
    ''' Removes all add-on and bundled rows of this line from the database, zeroes EK_FIYAT, and
    ''' resets both lists through their setters so totals and labels drop to zero in memory too.
    ''' </summary>
    Public Sub UrunEkiSil()
        DblLocal.SaveRow("DELETE FROM POS_GECICI_DETAY_URUN_EKLERI WHERE POS_GECICI_DETAY =" & Id, True)
        DblLocal.SaveRow("UPDATE POS_GECICI_DETAY SET  EK_FIYAT =0 WHERE ID=" & Id, True)
        DblLocal.SaveRow("DELETE FROM POS_GECICI_DETAY_BIRLIKTE_SATILANLAR WHERE POS_GECICI_DETAY =" & Id, True)

        Urunekleri = New List(Of UrunEki)
        UrunekleriBirlikteSatilanlar = New List(Of BirlikteSatilan)
    End Sub

    ''' <summary>
    ''' A True value is kept in memory; the database is asked through POS_YAZILDIMI only while the
    ''' line is still unprinted.
    ''' </summary>
    Public Function YazilmisMi() As Boolean
        If Yazildi Then Return True

        Yazildi = DblLocal.GetBoolean("EXEC POS_YAZILDIMI @ID=" & Id)
        Return Yazildi
    End Function

    ''' <summary>
    ''' Deletes the stored line and returns whether the row is gone. Lines never saved (Id 0) count
    ''' as deleted.
    ''' </summary>
    Public Function Sil(deleteInfo As DeleteInfo) As Boolean
        If Id = Nothing Then Return True

        ' Restaurant lines that were already printed get a kitchen cancel print with the deletion
        ' reason when deleteInfo.Yaz asks for it; this happens before the row is deleted.
        If Sabitler.IsRestorant AndAlso deleteInfo.Yaz AndAlso YazilmisMi() Then
            PrintFastReport.MutfagaYazIptal(Id, deleteInfo.SilmeSebebi)
        End If
        Zaman = DblLocal.GetDate("SELECT ZAMAN FROM POS_GECICI_DETAY WHERE ID=" & Id)
        ' One retry: if the first delete reports failure but the row still exists, the delete runs
        ' once more. The log entry is written only after a delete call that reports success.
        If _deleteData() Then
            _deleteWriteLog(deleteInfo)
        ElseIf _hasData() Then
            If _deleteData() Then
                _deleteWriteLog(deleteInfo)
            End If
        End If

        ' The result comes from checking that the row is absent, not from the delete calls' own
        ' results.
        Return _hasData() = False
    End Function

    Private Function _deleteData() As Boolean
        Return DblLocal.SaveRow("EXEC POS_SATIR_SIL @ID=" & Id, True)
    End Function
    ''' <summary>
    ''' The deletion record is written through the log's WriteError under the Satir type name, using
    ''' the fields built by DeleteLog.
    ''' </summary>
    Private Sub _deleteWriteLog(deleteInfo As DeleteInfo)
        GetLog(GetType(Satir).ToString).WriteError(DeleteLog(deleteInfo))
    End Sub
    Private Function _hasData() As Boolean
        Return DblLocal.HasResult("SELECT ID FROM POS_GECICI_DETAY WHERE ID=" & Id).Value
    End Function
    ''' <summary>
    ''' Flattens the deletion reason, source and the line's key values into one string for the log;
    ''' Saat is written with milliseconds.
    ''' </summary>
    Private Function DeleteLog(deleteInfo As DeleteInfo) As String
        Return ListToString((New List(Of String) From {"SilmeSebebi:" & deleteInfo.SilmeSebebi, "NerdenSilindi:" & deleteInfo.NerdenSilindi, "ID:" & Id, "POS_GECICI:" & PosGeciciId, "STOK:" & Stok, "BARKOD:" & Barkod, "FIYAT:" & Fiyat, "FIYAT_CARPANI:" & FiyatCarpani, "ISKONTO:" & Iskonto, "MIKTAR:" & Miktar, "CARPAN:" & Carpan, "YAZILDI:" & Yazildi, "GARSON:" & Garson, "MASA:" & Masa, "SAAT:" & Saat.ToString("yyyy-MM-dd HH:mm:ss.fff")}))
    End Function

    ''' <summary>
    ''' Builds the record for POS_GECICI_DETAY_IPTAL for the whole line with its stored Zaman. When
    ''' an amount discount or promotion exists, the price is the effective unit price Tutar / Miktar
    ''' and the discount text is blanked, so the cancelled record is not discounted twice. For
    ''' example, Tutar 90 and Miktar 2 give 45.
    ''' </summary>
    Public Function KayitSetiVerIptal() As Hashtable

        Dim iskontoluFiyat As Decimal = Fiyat
        Dim iskontostr As String = Iskonto
        If IskontoTutar > 0 OrElse _promasyon > 0 Then
            iskontoluFiyat = Tutar / Miktar
            iskontostr = String.Empty
        End If
        Return New Hashtable From {
        {"ID", 0},
        {"POS_GECICI_IPTAL", "FOREGEN_KEY"},
        {"STOK", Stok},
        {"BARKOD", Barkod},
        {"FIYAT_CARPANI", FiyatCarpani},
        {"ISKONTO", iskontostr},
        {"KDV_PAREKENDE", KdvParekende},
        {"DOVIZ_AD", DovizAd},
        {"FIYAT", iskontoluFiyat},
        {"KDV_DAHILMI", KdvDahilmi},
        {"DEPARTMAN", Departman},
        {"MIKTAR", Miktar},
        {"YAZILDI", Yazildi},
        {"IKRAM_ONCESI_FIYAT", IkramOncesiFiyat},
        {"ISLEM_DURUMU", IslemDurumu},
        {"GARSON", Garson},
        {"SAAT", Saat.ToString("yyyy-MM-dd HH:mm:ss.fff")},
        {"CARPAN", Carpan},
        {"STOK_BIRIM", StokBirimId},
        {"MARS", Mars},
        {"KAB", Kab},
        {"MASA", Masa},
        {"SERI_NO", SeriNo},
        {"ZAMAN", Zaman.ToString("yyyy-MM-dd HH:mm:ss.fff")},
        {"POS_GECICI", PosGeciciId},
        {"TABLO", "POS_GECICI_DETAY_IPTAL"},
        {"IS", "S"}}
    End Function

    ''' <summary>
    ''' Same record for a partial cancel of iptalMiktari units, stamped with the current time. The
    ''' cancelled money value is returned through byrefTutar: with an effective unit price of 45 and
    ''' 1 unit it is 45.
    ''' </summary>
    Public Function KayitSetiVerIptal(iptalMiktari As Decimal, ByRef byrefTutar As Decimal) As Hashtable

        Dim iskontoluFiyat As Decimal = Fiyat
        Dim iskontostr As String = Iskonto
        If IskontoTutar > 0 OrElse _promasyon > 0 Then
            iskontoluFiyat = Tutar / Miktar
            iskontostr = String.Empty
        End If

        byrefTutar = iskontoluFiyat * iptalMiktari

        Return New Hashtable From {
        {"ID", 0},
        {"POS_GECICI_IPTAL", "FOREGEN_KEY"},
        {"STOK", Stok},
        {"BARKOD", Barkod},
        {"FIYAT_CARPANI", FiyatCarpani},
        {"ISKONTO", iskontostr},
        {"KDV_PAREKENDE", KdvParekende},
        {"DOVIZ_AD", DovizAd},
        {"FIYAT", iskontoluFiyat},
        {"KDV_DAHILMI", KdvDahilmi},
        {"DEPARTMAN", Departman},
        {"MIKTAR", iptalMiktari},
        {"YAZILDI", Yazildi},
        {"IKRAM_ONCESI_FIYAT", IkramOncesiFiyat},
        {"ISLEM_DURUMU", IslemDurumu},
        {"GARSON", Garson},
        {"SAAT", Saat.ToString("yyyy-MM-dd HH:mm:ss.fff")},
        {"CARPAN", Carpan},
        {"STOK_BIRIM", StokBirimId},
        {"MARS", Mars},
        {"KAB", Kab},
        {"MASA", Masa},
        {"SERI_NO", SeriNo},
        {"ZAMAN", DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss.fff")},
        {"POS_GECICI", PosGeciciId},
        {"TABLO", "POS_GECICI_DETAY_IPTAL"},
        {"IS", "S"}}
    End Function

    ''' <summary>
    ''' Fills a brand-new line from the parameter and saves it; returns False with a message for
    ''' rejected input. The order matters: table before Mars, multiplier before price, name before
    ''' Kab, quantity and price before the discounts, and the total before rendering and saving. Any
    ''' exception is logged and gives False.
    ''' </summary>
    Public Function Yeni(p As SatirYeniParameter, Optional ByRef errorMessage As String = "") As Boolean
        Try
            If IsNothing(p.StokInfo) Then
                Return False
            End If
            ' For units that do not accept fractions, a quantity that differs from its integer
            ' conversion is refused with the NOKTASIZ_BIRIM text, so 1.5 of such a unit is
            ' refused.
            If Not NoktasizBirim.GetInstance.IsContinue(p.StokInfo.StokBirimId, p.StokInfo.Barkod) Then
                If p.Miktar <> CInt_(p.Miktar, 0) Then
                    errorMessage = Dil.Cevir("NOKTASIZ_BIRIM", False)
                    Return False
                End If
            End If
            Dara = p.Dara

            Masa = p.Masa
            PosGeciciId = p.PosGecici

            Dim row As StokArama = p.StokInfo

            ' Units listed in Sabitler.FiyatSorulacakBirim ask the cashier for the price; FiyatSor
            ' writes it into the row and marks it VAT-inclusive.
            If Sabitler.FiyatSorulacakBirim.Contains(row.StokBirimId) Then
                FiyatSor(row)
            End If
            FiyatId = row.FiyatAd


            ' Happy Hours comes from the parameter when given; otherwise the existing object is
            ' kept, and a new empty one is created only when there is none.
            If Not IsNothing(p.HapyHours) Then HapyHours = p.HapyHours Else If IsNothing(HapyHours) Then HapyHours = New HapyHouse


            Me.PostaTutarSuredenHesaplanir = row.TutarSuredenHesaplanir
            ' A zero multiplier in the parameter means 1, so the price is never multiplied by
            ' zero.
            FiyatCarpani = If(p.FiyatCarpani <> Nothing, p.FiyatCarpani, 1)
            Stok = row.Id

            ' _marsInit records that the stock wants Mars, so the Masa setter can switch it on
            ' later if the table arrives after this point.
            If row.Mars Then
                Me.Mars = 1
                _marsInit = 1
            Else
                Me.Mars = 0
            End If

            Saat = Date.Now()
            ' Sandalye only takes the value in restaurant mode. There the chair name for this
            ' receipt and chair is read from the local database.
            Sandalye = p.Sandalye
            If Sabitler.IsRestorant Then
                SandalyeAd = DblLocal.GetString("POS_SATIR_YENI_SANDALYE_ADI @POS_GECICI=" & p.PosGecici & ",@SANDALYE=" & p.Sandalye)
            End If
            Barkod = row.Barkod
            Ad = row.Ad

            Puan = row.Puan

            ' A printer chosen for this sale replaces the stock's main printer and clears the
            ' second and third.
            If p.SecilmisYazici = 0 Then
                Yazici = row.Yazici
                Yazici2 = row.Yazici2
                Yazici3 = row.Yazici3
            Else
                Yazici = p.SecilmisYazici
                Yazici2 = 0
                Yazici3 = 0
            End If


            SerinoZorunlu = row.SerinoZorunlu

            ' Stocks flagged PosSatistaKdvToptan use the wholesale VAT rate at the POS instead of
            ' the retail one.
            If row.PosSatistaKdvToptan = True Then
                KdvParekende = row.KdvToptan
            Else
                KdvParekende = row.KdvParekende
            End If
            DovizAd = row.DovizAd
            Sira = row.Sira
            Carpan = row.Carpan

            PuanVeremez = row.PuanVermez

            KdvDahilmi = True
            ' A list price stored without VAT gets it added, for example 100 at 20 becomes 120.
            ' ListeFiyati is always VAT-inclusive, and KdvDahilmi is set True first to match.
            If row.KdvDahilmi = False Then
                ListeFiyati = CDec_(Sabitler.YuvarlaSatir((CDec_(row.Fiyat, 0) / 100) * (100 + CDec_(KdvParekende, 0))), 0)
            Else
                ListeFiyati = row.Fiyat
            End If

            ' Foreign-currency prices are multiplied by the rate from DblLocal.GetKur. DovizAd is
            ' then set to 1, the value this check treats as needing no conversion.
            If Not DovizAd = 1 Then
                ListeFiyati = Sabitler.YuvarlaSatir((DblLocal.GetKur(DovizAd, 0)) * ListeFiyati)
                DovizAd = 1
            End If


            ' A zero parameter price means "use the list price" unless FiyatiSifirOlabilir allows
            ' a zero price.
            If p.Fiyat = Nothing AndAlso Not p.FiyatiSifirOlabilir Then
                Fiyat = ListeFiyati
            Else
                Fiyat = p.Fiyat
            End If
            SonAlisFiyat = row.SonAlisFiyati
            Departman = row.Depaertman
            StokBirim = row.StokBirimAd
            ' For time-priced stock the start quantity is the minimum minutes from
            ' CheckTutardanSureDakika, in hours. A minimum of 30 gives 0.5. BirimLabel is
            ' overwritten with the minutes after the StokBirim setter has set the unit name.
            If PostaTutarSuredenHesaplanir Then
                Dim _dakika As Decimal = CheckTutardanSureDakika(0)
                p.Miktar = Sabitler.YuvarlaSatir(CDec_((_dakika / 60), 0))
                BirimLabel = SabitText.SureliDakika & _dakika
            End If
            Miktar = p.Miktar

            ' With e-receipts active, a positive price and VAT rate whose rounded VAT amount is
            ' zero, as with a tiny price, is refused with a message, because the VAT could not be
            ' computed.
            If (KdvParekende > 0) Then
                If (FactoryFatura.GetInstance.Gonderici.EFis) Then
                    If (Fiyat > 0) Then
                        If (Sabitler.YuvarlaSatir(((Miktar * Fiyat) / 100) * KdvParekende) = 0) Then
                            errorMessage = Ad & "<size=20><color=blue><br> için kdv hesaplanamıyor</color></size>"
                            Return False
                        End If
                    End If
                End If
            End If

            StokBirimId = row.StokBirimId

            Yazildi = False
            Garsoniye = row.Garsoniye
            ' Without discount definitions the stock's own discount text is used, unless the price
            ' list is in IndirimYapilamazFiyatlar. Line discounts from definitions are handled
            ' later in IskontolarKontrol.
            If Not Sabitler.IskontoTanimlariKullanilirmi Then
                If Not Sabitler.IndirimYapilamazFiyatlar.Contains(FiyatId) Then
                    Iskonto = row.Iskonto
                Else
                    Iskonto = ""
                End If
                ' A fixed discount amount is turned into a percentage and appended. For example,
                ' Fiyat 50 and IskontoTutar 10 give 40, and 100 − 40 × 100 / 50 = 20, so the text
                ' becomes "20", or "5+20" if "5" was there. This is skipped for asked-price units
                ' and when the amount would wipe out the price.
                If row.IskontoTutar > 0 Then
                    If Not Sabitler.FiyatSorulacakBirim.Contains(row.StokBirimId) Then
                        Dim iskontoluTutar As Decimal = Fiyat - row.IskontoTutar
                        If iskontoluTutar > 0 Then
                            Dim iskontoYuzde As Decimal = Sabitler.Yuvarla15(100 - (iskontoluTutar * 100 / Fiyat))
                            If Util.IndirimYuzdesi(Iskonto) = 0 Then
                                Iskonto = iskontoYuzde.ToString
                            Else
                                Iskonto = Iskonto & "+" & iskontoYuzde.ToString
                            End If
                        End If
                    End If

                End If
            End If

            ' Runs after price, quantity and multiplier are final, because a customer contract may
            ' replace both the price and the discount text.
            IskontolariAl()

            ' Kab is applied after the name so its "[n]" prefix lands on the final name.
            Kab = p.Kap
            SeriNo = p.SeriNo

            ' Computes the total, which also recomputes the discount amount. Ekran draws it, Buyuk
            ' highlights the new line, and KaydetSatir stores it; the save result is what Yeni
            ' returns.
            TutarHesapla()

            Ekran()
            Buyuk()
            Return KaydetSatir(p.DegisecekYazicilar)
        Catch ex As Exception
            GetLog(Me.GetType.Name).WriteError(ex)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Shows a modal dialog for the price and writes the entered amount into the stock row.
    ''' Unreadable input becomes 0 through CDec_, and a zero amount triggers SesVerEnt.SesVer.
    ''' </summary>
    Private Sub FiyatSor(row As StokArama)
        ' When Pos_Ekrani_Method.ExGarsoniyeUrunuEski is True for the barcode, SayiGirisiFrm asks
        ' only for the amount. Otherwise SorulanFiyat also offers a currency, which replaces the
        ' row's currency when it is non-zero.
        If Pos_Ekrani_Method.ExGarsoniyeUrunuEski(row.Barkod) Then
            Using gir As New SayiGirisiFrm
                gir.Barkod = row.Barkod
                gir.ACIKLAMA_LBL.Text = row.Ad
                gir.BASLIK_LBL.Name = "FIYAT_GRISI"
                gir.ShowDialog()
                Dim deger As Decimal = CDec_(gir.girilenDeger.Text, 0)
                row.Fiyat = deger
                row.KdvDahilmi = True
                If deger = 0 Then
                    SesVerEnt.GetInstance.SesVer("")
                End If
            End Using
        Else
            Using gir As New SorulanFiyat
                gir.Barkod = row.Barkod
                gir.ACIKLAMA_LBL.Text = row.Ad
                gir.ShowDialog()

                Dim deger As Decimal = CDec_(gir.girilenDeger.Text, 0)
                Dim para As Int64 = Clng_(gir.Doviz.EditValue, 0)
                row.Fiyat = deger
                If Not para = Nothing Then
                    row.DovizAd = para
                End If
                row.KdvDahilmi = True
                If deger = 0 Then
                    SesVerEnt.GetInstance.SesVer("")
                End If
            End Using
        End If

    End Sub

    ''' <summary>
    ''' A customer contract overrides everything else. The contract entry must match the barcode and
    ''' either have no address or the customer's current address. Its price is used when positive
    ''' and its discount text always. Without a matching contract, discount definitions are
    ''' consulted.
    ''' </summary>
    Private Sub IskontolariAl()
        If Not IsNothing(Pos_Ekrani.Carii.AnlasmaliUrunler) AndAlso Pos_Ekrani.Carii.AnlasmaliUrunler.Count > 0 Then
            Dim cariAdresId As Int64 = Pos_Ekrani.Carii.CariAdresId
            Dim sonuc As AnlasmaliUrun = Pos_Ekrani.Carii.AnlasmaliUrunler.Find(Function(x) x.Barkod = Barkod AndAlso (x.CariAdres = Nothing OrElse x.CariAdres = cariAdresId))

            If Not IsNothing(sonuc) Then
                If sonuc.Fiyat > 0 Then
                    Fiyat = sonuc.Fiyat
                End If
                Iskonto = sonuc.Iskonto
            Else
                IskontolarKontrol()
            End If
        Else
            IskontolarKontrol()
        End If
    End Sub

    ''' <summary>
    ''' Discount definitions are fetched only when the product may be discounted, Happy Hours allows
    ''' defined discounts, definitions are enabled, the product is not a Garsoniye product, and the
    ''' document is not a Gider Pusulası. A zero result leaves the current discount unchanged.
    ''' </summary>
    Private Sub IskontolarKontrol()
        If Not Sabitler.IndirimYapilamazUrunler.Contains(Stok) Then
            If HapyHours.IsTanimliIndirimleriAlirmi Then
                If Sabitler.IskontoTanimlariKullanilirmi Then
                    If Pos_Ekrani_Method.ExGarsoniyeUrunuDegil(Barkod) AndAlso Not Pos_Ekrani.GeciciBelgeTipiGiderPusulasimi() Then

                        ' The ISKONTO_GETIR procedure gets the customer, stock, price list,
                        ' location, the current time and the quantity in base units (Miktar ×
                        ' Carpan). The result is normalized with Util.IskontoDuzenle.
                        Dim iskontoStr As String = DblLocal.GetStringProcedure("ISKONTO_GETIR", New Hashtable From {
                                                                    {"BELGE_YONU", 2},
                                                                    {"TARIH", DateTime.Now},
                                                                    {"CARI", Pos_Ekrani.Carii.Id},
                                                                    {"STOK", Stok},
                                                                    {"FIYAT_AD", FiyatId},
                                                                    {"MIKTAR", Miktar * Carpan},
                                                                    {"LOKASYON", Sabitler.Lokasyon}})
                        If Util.IndirimYuzdesi(iskontoStr) <> 0 Then
                            Iskonto = Util.IskontoDuzenle(iskontoStr)
                        End If
                    End If
                End If
            End If
        End If
    End Sub


    ''' <summary>
    ''' Writes the line to POS_GECICI_DETAY through LocalDataLayer, takes the returned Id, then
    ''' rewrites the add-on and bundled child rows. It returns False and shows a message box when a
    ''' child save fails, and False on any save error or exception, which is logged.
    ''' </summary>
    Private Function KaydetSatir(Optional degisecekYazicilar As Hashtable = Nothing) As Boolean

        Try

            Dim ht = New Hashtable From {
                {"ID", Id},
                {"SANDALYE", Sandalye},
                {"TAHSIL_EDILDI", TahsilEdildi},
                {"POS_GECICI", PosGeciciId},
                {"STOK", Stok},
                {"BARKOD", Barkod},
                {"FIYAT_CARPANI", FiyatCarpani},
                {"ISKONTO", _iskonto},
                {"PUAN", Puan}}
            ' Printer columns are added only for lines not yet saved. Existing lines keep their
            ' stored printers unless SaveMasaAndYazici or YaziciDegisti change them.
            SetYazici(degisecekYazicilar, ht)

            ' ISKONTO stores the raw text without Happy Hours, while ISKONTO_HESAP stores the
            ' percentage of the effective discount including Happy Hours.
            ht.Add("ISKONTO_HESAP", Util.IndirimYuzdesi(Iskonto))
            ht.Add("SERINO_ZORUNLU", SerinoZorunlu)

            ht.Add("KDV_PAREKENDE", KdvParekende)
            ht.Add("DOVIZ_AD", DovizAd)
            ht.Add("FIYAT", Fiyat)
            ht.Add("EK_FIYAT", UrunEklerininFiyati + BirlikteSatilanlarinFiyati)

            ht.Add("KDV_DAHILMI", KdvDahilmi)

            ht.Add("SON_ALIS_FIYAT", SonAlisFiyat)
            ht.Add("DEPARTMAN", Departman)
            ht.Add("STOK_BIRIM_AD", StokBirim)


            ht.Add("MIKTAR", Miktar)
            ht.Add("YAZILDI", Yazildi)
            ht.Add("IKRAM_ONCESI_FIYAT", IkramOncesiFiyat)
            ht.Add("ISLEM_DURUMU", IslemDurumu)
            ht.Add("GARSON", Garson)
            ht.Add("SAAT", Saat.ToString("yyyy-MM-dd HH:mm:ss.fff"))
            ht.Add("CARPAN", Carpan)
            ht.Add("STOK_BIRIM", StokBirimId)
            ht.Add("TUTAR", Tutar)
            ht.Add("ISKONTO_TUTAR", IskontoTutar)
            ht.Add("LISTE_FIYATI", ListeFiyati)
            ht.Add("SIRA", Sira)
            ht.Add("PAKET", Paket)
            ht.Add("MARS", Mars)
            ht.Add("MASA", Masa)
            ht.Add("KAB", Kab)
            ht.Add("SERI_NO", SeriNo)
            ht.Add("POSTA_TUTAR_SUREDEN_HESAPLANIR", PostaTutarSuredenHesaplanir)
            ht.Add("SURE_DURDUR", SureDurdur)
            ht.Add("PROMASYON", Promasyon)
            ht.Add("ARTTIRIM", Arttirim)
            ht.Add("GARSONIYE", Garsoniye)

            ht.Add("FIYAT_ID", FiyatId)
            ht.Add("PUAN_VEREMEZ", PuanVeremez)
            ht.Add("LOKASYON", Lokasyon)
            ht.Add("DARA", Dara)
            ht.Add("AD", Ad)
            ' Happy Hours is stored as a one-element JSON list, the shape SetRowProperty expects
            ' when it reads element 0. A serialization error stores an empty string.
            Try
                Dim zz As New Generic.List(Of HapyHouse)
                zz.Add(HapyHours)
                ht.Add("HAYP_HOURS", (New System.Web.Script.Serialization.JavaScriptSerializer).Serialize(zz))
            Catch ex As Exception
                ht.Add("HAYP_HOURS", "")
            End Try


            ' The child-table flags are sent only when a list has items; KaydetUrunEkleri and
            ' KaydetBirlikteSatilanlar reset and set them again anyway.
            If Not IsNothing(Urunekleri) AndAlso Urunekleri.Count > 0 Then ht.Add("URUN_EKLERI_VAR_MI", 1)
            If Not IsNothing(UrunekleriBirlikteSatilanlar) AndAlso UrunekleriBirlikteSatilanlar.Count > 0 Then ht.Add("BIRLIKTE_SATILANLAR_MI", 1)


            ht.Add("TABLO", "POS_GECICI_DETAY")
            ht.Add("IS", "S")

            Using dt As New LocalDataLayer
                dt.Save(New ArrayList From {ht}, "SATIR", Nothing)
                If Not dt.KayitDurumu.Hatavarmi Then
                    ' The children need the parent Id, so they are saved only after the line
                    ' itself succeeded.
                    Id = dt.KayitDurumu.Id
                    If Not KaydetUrunEkleri() Then
                        MsgBox("Bize bildirin - 1")
                        Return False
                    End If
                    If Not KaydetBirlikteSatilanlar() Then
                        MsgBox("Bize bildirin - 2")
                        Return False
                    End If

                    Return True
                Else
                    Return False
                End If
            End Using


        Catch ex As Exception
            GetLog(Me.GetType.Name).WriteError(ex)
            Return False
        End Try

    End Function


    ''' <summary>
    ''' For a new line, degisecekYazicilar maps an old printer number to a replacement. For example,
    ''' a map {3 → 5} and Yazici 3 make Yazici 5. Unmapped printers stay, and all three are added to
    ''' the record.
    ''' </summary>
    Private Sub SetYazici(degisecekYazicilar As Hashtable, value As Hashtable)
        If Id = Nothing Then
            If Not IsNothing(degisecekYazicilar) Then
                If degisecekYazicilar.Contains(Yazici) Then Yazici = Conv.CInt_(degisecekYazicilar(Yazici), 0)
                If degisecekYazicilar.Contains(Yazici2) Then Yazici2 = Conv.CInt_(degisecekYazicilar(Yazici2), 0)
                If degisecekYazicilar.Contains(Yazici3) Then Yazici3 = Conv.CInt_(degisecekYazicilar(Yazici3), 0)
            End If
            value.Add("YAZICI", Yazici)
            value.Add("YAZICI_2", Yazici2)
            value.Add("YAZICI_3", Yazici3)
        End If
    End Sub


    ''' <summary>
    ''' Writes Mars, table and the three printers of an already saved line directly, without
    ''' rebuilding the whole record.
    ''' </summary>
    Public Sub SaveMasaAndYazici()
        DblLocal.SaveRow("UPDATE POS_GECICI_DETAY SET MARS = " & Mars & ", MASA=" & Masa & ", YAZICI = " & Yazici & " , YAZICI_2 = " & Yazici2 & " ,YAZICI_3 = " & Yazici3 & " WHERE ID= " & Id, True)
    End Sub
    ''' <summary>
    ''' Replaces the stored add-ons: all existing rows are deleted and the flag reset, then each
    ''' item is saved and its new Id written back. If any item fails, all rows just written are
    ''' deleted again and False is returned. A Nothing list counts as success.
    ''' </summary>
    Private Function KaydetUrunEkleri() As Boolean

        Using _localDb As New LocalDataLayer
            _localDb.SaveRow("DELETE FROM POS_GECICI_DETAY_URUN_EKLERI WHERE POS_GECICI_DETAY=" & Id(), True)
            _localDb.SaveRow("UPDATE POS_GECICI_DETAY SET URUN_EKLERI_VAR_MI=0 WHERE ID=" & Id(), True)

            If Not IsNothing(Urunekleri) Then


                Dim hepsisi As Boolean = True

                For Each urun As UrunEki In Urunekleri

                    ' Items with no positive quantity are stored with MiktarInt, which is the line
                    ' quantity, or 1 when that quantity has a positive fraction.
                    Dim ht = New Hashtable From {
                        {"ID", 0},
                        {"POS_GECICI_DETAY", Id},
                        {"IND", urun.Ind},
                        {"FIYAT", urun.Fiyat},
                        {"IKRAM_ONCESI_FIYAT", urun.IkramOncesiFiyat},
                        {"AD", urun.Ad},
                        {"MIKTAR", If(urun.Miktar <= 0, MiktarInt, urun.Miktar)},
                        {"TABLO", "POS_GECICI_DETAY_URUN_EKLERI"},
                        {"IS", "S"}}
                    ' Each item registers the flag update with AddSql before its own Save, so the
                    ' parent flag is set again once items exist.
                    _localDb.AddSql("UPDATE POS_GECICI_DETAY SET URUN_EKLERI_VAR_MI=1 WHERE ID=" & Id())
                    _localDb.Save(New ArrayList From {ht}, "POS_GECICI_DETAY_URUN_EKLERI", Nothing)
                    If Not _localDb.KayitDurumu.Hatavarmi Then
                        urun.Id = _localDb.KayitDurumu.Id
                    Else
                        hepsisi = False
                    End If
                Next
                If Not hepsisi Then _localDb.SaveRow("DELETE FROM POS_GECICI_DETAY_URUN_EKLERI WHERE POS_GECICI_DETAY=" & Id(), True)
                Return hepsisi
            End If
            Return True
        End Using

    End Function

    ''' <summary>
    ''' Same replace-all pattern as KaydetUrunEkleri for bundled items, with the selection group
    ''' stored and the quantity taken as given.
    ''' </summary>
    Private Function KaydetBirlikteSatilanlar() As Boolean

        Using _localDb As New LocalDataLayer
            _localDb.SaveRow("DELETE FROM POS_GECICI_DETAY_BIRLIKTE_SATILANLAR WHERE POS_GECICI_DETAY=" & Id(), True)
            _localDb.SaveRow("UPDATE POS_GECICI_DETAY SET BIRLIKTE_SATILANLAR_MI=0 WHERE ID=" & Id(), True)

            If Not IsNothing(UrunekleriBirlikteSatilanlar) Then


                Dim hepsisi As Boolean = True

                For Each urun As BirlikteSatilan In UrunekleriBirlikteSatilanlar

                    Dim ht = New Hashtable From {
                        {"ID", 0},
                        {"POS_GECICI_DETAY", Id},
                        {"IND", urun.Ind},
                        {"FIYAT", urun.Fiyat},
                        {"IKRAM_ONCESI_FIYAT", urun.IkramOncesiFiyat},
                        {"MIKTAR", urun.Miktar},
                        {"SECIM_GRUBU", urun.SecimGrubu},
                        {"TABLO", "POS_GECICI_DETAY_BIRLIKTE_SATILANLAR"},
                        {"IS", "S"}}
                    _localDb.AddSql("UPDATE POS_GECICI_DETAY SET BIRLIKTE_SATILANLAR_MI=1 WHERE ID=" & Id())
                    _localDb.Save(New ArrayList From {ht}, "POS_GECICI_DETAY_BIRLIKTE_SATILANLAR", Nothing)
                    If Not _localDb.KayitDurumu.Hatavarmi Then
                        urun.Id = _localDb.KayitDurumu.Id
                    Else
                        hepsisi = False
                    End If
                Next
                If Not hepsisi Then _localDb.SaveRow("DELETE FROM POS_GECICI_DETAY_BIRLIKTE_SATILANLAR WHERE POS_GECICI_DETAY=" & Id(), True)
                Return hepsisi
            End If
            Return True
        End Using

    End Function

    ''' <summary>
    ''' Adds m units, with the sign following the line: Miktar −2 with Artir(1) becomes −3. The
    ''' discount and both lists are reassigned so their amounts follow the new quantity, the time is
    ''' refreshed, and the line is deselected. Nothing is saved or redrawn here.
    ''' </summary>
    Public Sub Artir(Optional m As Decimal = 1, Optional kabGelen As Int32 = 0)
        If Miktar < 0 Then m = m * -1
        Miktar = Miktar + m

        Kab = Kab + kabGelen


        ' Reassigning the raw discount text reruns the Iskonto setter, which recomputes
        ' IskontoTutar from the new Miktar.
        Iskonto = _iskonto
        Urunekleri = _urunekleri
        UrunekleriBirlikteSatilanlar = _birlikteSatilanlar
        Saat = Date.Now
        If Secilimi Then Secilimi = False
    End Sub

    ''' <summary>
    ''' Sets the quantity to m with the line's sign; Saat is refreshed only when the new value is
    ''' larger. For example, Miktar −2 and Duzelt(3) give m −3, which is not larger, so the time is
    ''' kept.
    ''' </summary>
    Public Sub Duzelt(Optional m As Decimal = 1)
        If Miktar < 0 Then m = m * -1
        If m > Miktar Then
            Saat = Date.Now
        End If
        Miktar = m

        Iskonto = _iskonto
        Urunekleri = _urunekleri
        UrunekleriBirlikteSatilanlar = _birlikteSatilanlar
        If Secilimi Then Secilimi = False
    End Sub

    ''' <summary>
    ''' Removes one unit but never goes below 1, and for Iade lines never above −1. Quantity
    ''' therefore never reaches zero through this method.
    ''' </summary>
    Public Sub Azalt()
        If Miktar > 1 Then
            Miktar = Miktar - 1

            Iskonto = _iskonto
            Urunekleri = _urunekleri
            UrunekleriBirlikteSatilanlar = _birlikteSatilanlar

        ElseIf IslemDurumu = 2 AndAlso Miktar < -1 Then
            ' For Iade lines adding 1 moves toward zero, for example −3 becomes −2.
            Miktar = Miktar + 1
            Iskonto = _iskonto
            Urunekleri = _urunekleri
            UrunekleriBirlikteSatilanlar = _birlikteSatilanlar
        End If


        If Secilimi Then Secilimi = False
    End Sub

    ''' <summary>
    ''' Money value given away on an Ikram line: Miktar × IkramOncesiFiyat × FiyatCarpani − discount
    ''' + add-on and bundled totals, with VAT added when prices are net. For example, 2 × 30 with
    ''' nothing else is 60, or 66 at 10% VAT on a net price. Other states give 0.
    ''' </summary>
    Private Function IkramHesapla() As Decimal
        If IslemDurumu = 1 Then
            If KdvDahilmi Then
                Return Sabitler.YuvarlaSatir(((((((_miktar * IkramOncesiFiyat) * FiyatCarpani) - IskontoTutar) + UruneklerininTutari) + BirliketeSatilanlatTutari)))
            Else
                Return Sabitler.YuvarlaSatir(((((((_miktar * IkramOncesiFiyat) * FiyatCarpani) - IskontoTutar) + UruneklerininTutari) + BirliketeSatilanlatTutari) / 100) * (100 + KdvParekende))
            End If
        Else
            Return 0
        End If
    End Function

    Public ReadOnly Property IkramHesap As Decimal
        Get
            Return IkramHesapla()
        End Get
    End Property

    ''' <summary>
    ''' Toggles the Ikram state by whether the price is currently zero. Toggling on saves the price,
    ''' zeroes it, prefixes the name and does the same for every add-on and bundled item. Toggling
    ''' off restores all of them. Reassigning the lists makes their totals follow the new prices.
    ''' </summary>
    Public Sub Ikram()


        If _fiyat = 0 Then
            Fiyat = IkramOncesiFiyat

            IkramOncesiFiyat = 0
            IslemDurumu = 0
            RemoveIkram()

            For Each _item As UrunEki In _urunekleri
                _item.Fiyat = _item.IkramOncesiFiyat
                _item.IkramOncesiFiyat = 0
            Next
            Urunekleri = Me._urunekleri


            For Each _item As BirlikteSatilan In UrunekleriBirlikteSatilanlar
                _item.Fiyat = _item.IkramOncesiFiyat
                _item.IkramOncesiFiyat = 0
            Next

            UrunekleriBirlikteSatilanlar = Me._birlikteSatilanlar

        Else
            ' The prefix is added before the state changes; AddIkram removes any existing prefix
            ' first, so repeated calls do not stack it.
            AddIkram()
            IkramOncesiFiyat = _fiyat
            Fiyat = 0
            IslemDurumu = 1


            For Each _item As UrunEki In _urunekleri
                _item.IkramOncesiFiyat = _item.Fiyat
                _item.Fiyat = 0
            Next

            Urunekleri = Me._urunekleri

            For Each _item As BirlikteSatilan In UrunekleriBirlikteSatilanlar
                _item.IkramOncesiFiyat = _item.Fiyat
                _item.Fiyat = 0
            Next
            UrunekleriBirlikteSatilanlar = Me._birlikteSatilanlar
        End If
        Secilimi = False
    End Sub

    ''' <summary>
    ''' Toggles the Zayi state the same way as Ikram, but only for the line's own price. Add-ons and
    ''' bundled items keep their prices, and TutarHesapla forces the total to zero for state 7
    ''' anyway.
    ''' </summary>
    Public Sub Zayi(sebep As String)
        If _fiyat = 0 Then
            Fiyat = IkramOncesiFiyat

            IkramOncesiFiyat = 0
            IslemDurumu = 0
            RemoveZayi()

        Else
            AddZayi()
            IkramOncesiFiyat = _fiyat
            Fiyat = 0
            IslemDurumu = 7

            ' Turning Zayi on sends a kitchen cancel print with the Zayi text and the given
            ' reason.
            PrintFastReport.MutfagaYazIptal(Id, SabitText.Zayi & "  " & sebep)
        End If
        Secilimi = False
    End Sub

    ''' <summary>
    ''' Value recorded for a Zayi line, computed like IkramHesapla but only in state 7.
    ''' </summary>
    Private Function ZayiHesapla() As Decimal
        If IslemDurumu = 7 Then
            If KdvDahilmi Then
                Return Sabitler.YuvarlaSatir(((((((_miktar * IkramOncesiFiyat) * FiyatCarpani) - IskontoTutar) + UruneklerininTutari) + BirliketeSatilanlatTutari)))
            Else
                Return Sabitler.YuvarlaSatir(((((((_miktar * IkramOncesiFiyat) * FiyatCarpani) - IskontoTutar) + UruneklerininTutari) + BirliketeSatilanlatTutari) / 100) * (100 + KdvParekende))
            End If
        Else
            Return 0
        End If
    End Function

    Public ReadOnly Property ZayiHesap As Decimal
        Get
            Return ZayiHesapla()
        End Get
    End Property


    ''' <summary>
    ''' Flips the line between sale and Iade by negating quantity, discount amount and promotion
    ''' together, so TutarHesapla produces the mirrored total. A negative result sets state 2 and
    ''' adds the prefix; a positive one returns to state 0 and removes it.
    ''' </summary>
    Public Sub Iade()


        Miktar = Miktar * -1
        IskontoTutar = IskontoTutar * -1
        _promasyon = _promasyon * -1
        If Miktar < 0 Then
            IslemDurumu = 2
            AddIade()
        Else
            IslemDurumu = 0
            RemoveIade()
        End If
        Secilimi = False
    End Sub

    ''' <summary>
    ''' Manual price entry. Products in IndirimYapilamazUrunler silently accept only prices at or
    ''' above ListeFiyati. Price lists in IndirimYapilamazFiyatlar also require that, and show a
    ''' restriction message for lower values. Any other line accepts any value.
    ''' </summary>
    Public WriteOnly Property Yenifiyat As Decimal
        Set(ByVal value As Decimal)
            If Sabitler.IndirimYapilamazUrunler.Contains(Stok) Then
                If value >= ListeFiyati Then
                    Fiyat = value
                End If
            ElseIf Sabitler.IndirimYapilamazFiyatlar.Contains(FiyatId) Then
                If value >= ListeFiyati Then
                    Fiyat = value
                Else
                    Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "BU_FIYATA_INDIRIM_KISITI_TANIMLI", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                End If
            Else
                Fiyat = value
            End If

            Secilimi = False
        End Set
    End Property

    ''' <summary>
    ''' Doubles single quotes so a barcode can sit inside the quoted SQL literal; O'Neil becomes
    ''' O''Neil. Nothing becomes empty.
    ''' </summary>
    Private Shared Function SqlMetni(deger As String) As String
        If deger Is Nothing Then Return String.Empty
        Return deger.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Switches the line to another price list: it looks up the price, converts it to VAT-inclusive
    ''' local currency, takes the list's discount, refreshes bundled prices if configured, and
    ''' records the new list. Nothing changes when the lookup returns no row or a non-positive
    ''' price.
    ''' </summary>
    Public WriteOnly Property FiyatiUygula As Int64
        Set(ByVal value As Int64)
            ' Lines on a fixed price list and a zero value are left untouched.
            If Not IsNothing(Sabitler.FixFiyatlar) AndAlso Sabitler.FixFiyatlar.Contains(FiyatId) Then Exit Property
            If value = Nothing Then Exit Property

            ' With discount definitions enabled, or a target list that may not be discounted, the
            ' current discount is cleared before the lookup.
            If Sabitler.IskontoTanimlariKullanilirmi OrElse Sabitler.IndirimYapilamazFiyatlar.Contains(value) Then Iskonto = ""

            Dim bulunanFiyat As FiyatGor = DataDapper.GetValue(Of FiyatGor)("EXEC POS_STOK_FIYAT_GOR @FIYAT_AD=" & value & ",@BARKOD='" & SqlMetni(Barkod) & "'", False, 120, "LOCAL")
            If Not IsNothing(bulunanFiyat) Then
                If bulunanFiyat.Fiyat > 0 Then
                    If bulunanFiyat.PosSatistaKdvToptan Then
                        KdvParekende = bulunanFiyat.KdvToptan
                    Else
                        KdvParekende = bulunanFiyat.KdvParekende
                    End If

                    If bulunanFiyat.KdvDahilmi = False Then
                        Fiyat = YuvarlaSatir((bulunanFiyat.Fiyat / 100) * (100 + KdvParekende))
                    Else
                        Fiyat = bulunanFiyat.Fiyat
                    End If

                    ' The surcharge is parked and zeroed so the Arttirim setter below does not
                    ' divide the freshly loaded list price by (100 + old surcharge) as if it
                    ' already contained it.
                    Dim _a As Decimal = _arttirim
                    _arttirim = 0
                    DovizAd = bulunanFiyat.DovizId
                    If Not DovizAd = 1 Then
                        Fiyat = YuvarlaSatir(Fiyat * DblLocal.GetKur(DovizAd, 0))
                        DovizAd = 1
                    End If


                    Iskonto = bulunanFiyat.Iskonto

                    ' Bundled items with a non-zero price are re-priced from the same list when
                    ' Sabitler.BirlikteSatilanlarinFiyatlariniDatadanAl is on, using each item's
                    ' own wholesale or retail VAT rule. The list is reassigned only if at least
                    ' one price was found, so its totals are recomputed.
                    If Sabitler.BirlikteSatilanlarinFiyatlariniDatadanAl AndAlso Not IsNothing(_birlikteSatilanlar) AndAlso _birlikteSatilanlar.Count > 0 Then
                        Dim bsGuncel As Boolean = False
                        For Each item As BirlikteSatilan In _birlikteSatilanlar
                            If item.Fiyat <> 0 Then
                                Dim fiyatGorBirlikte As FiyatGor = DataDapper.GetValue(Of FiyatGor)("EXEC POS_STOK_FIYAT_GOR @FIYAT_AD=" & value & ",@BARKOD='" & SqlMetni(item.Barkod) & "'", False, 120, "LOCAL")
                                If Not IsNothing(fiyatGorBirlikte) AndAlso fiyatGorBirlikte.Fiyat > 0 Then
                                    bsGuncel = True

                                    If fiyatGorBirlikte.PosSatistaKdvToptan Then
                                        If fiyatGorBirlikte.KdvDahilmi = False Then
                                            item.Fiyat = YuvarlaSatir((fiyatGorBirlikte.Fiyat / 100) * (100 + fiyatGorBirlikte.KdvToptan))
                                        Else
                                            item.Fiyat = fiyatGorBirlikte.Fiyat
                                        End If
                                    Else
                                        If fiyatGorBirlikte.KdvDahilmi = False Then
                                            item.Fiyat = YuvarlaSatir((fiyatGorBirlikte.Fiyat / 100) * (100 + fiyatGorBirlikte.KdvParekende))
                                        Else
                                            item.Fiyat = fiyatGorBirlikte.Fiyat
                                        End If
                                    End If
                                End If
                            End If
                        Next

                        If bsGuncel Then
                            UrunekleriBirlikteSatilanlar = _birlikteSatilanlar
                        End If

                    End If
                    ' ListeFiyati takes the plain list price before the surcharge is reapplied.
                    ' For example, a price of 100 with a parked surcharge of 10 leaves ListeFiyati
                    ' 100 and Fiyat 110.
                    ListeFiyati = Fiyat
                    Arttirim = _a
                    KdvDahilmi = True
                    FiyatId = value
                End If
            End If

            Secilimi = False
        End Set
    End Property

    ''' <summary>
    ''' Loads the pre-Ikram price from another price list together with its currency and VAT flag,
    ''' without conversion or rounding. Nothing changes when no price row is found.
    ''' </summary>
    Public WriteOnly Property IkramOncesiFiyatiUygula As Int64
        Set(ByVal value As Int64)

            Dim bulunanFiyat As FiyatGor = DataDapper.GetValue(Of FiyatGor)("EXEC POS_STOK_FIYAT_GOR @FIYAT_AD=" & value & ",@BARKOD='" & SqlMetni(Barkod) & "'", False, 120, "LOCAL")
            If Not IsNothing(bulunanFiyat) Then
                DovizAd = bulunanFiyat.DovizId
                IkramOncesiFiyat = bulunanFiyat.Fiyat
                KdvDahilmi = bulunanFiyat.KdvDahilmi
                Secilimi = False

            End If
        End Set
    End Property

    ''' <summary>
    ''' Defaults to 1; the getter also reports 1 whenever the field is 0.
    ''' </summary>
    Private _sandalye As Int32 = 1

    ''' <summary>
    ''' The setter ignores values outside restaurant mode, so lines there always report chair 1.
    ''' </summary>
    Public Property Sandalye() As Int32
        Get
            If Not _sandalye = Nothing Then Return _sandalye Else Return 1
        End Get
        Set(ByVal value As Int32)
            If Sabitler.IsRestorant Then _sandalye = value
        End Set
    End Property

    ''' <summary>
    ''' Multiplier as a whole number: 3 gives 3, and any positive fraction such as 2.5 gives 1. For
    ''' negative non-integers Mod 1 is negative, so they go through CInt_ instead.
    ''' </summary>
    Public ReadOnly Property CarpanInt As Int32
        Get
            If Carpan Mod 1 > 0 Then Return 1 Else Return CInt_(Carpan, 0)
        End Get
    End Property

    ''' <summary>
    ''' Replacing the list recomputes the unit-price sum, the money total and the multi-line label.
    ''' Reassigning the same list is how other methods refresh those values after changing items or
    ''' the line quantity.
    ''' </summary>
    Public Property Urunekleri() As List(Of UrunEki)
        Get
            Return _urunekleri
        End Get
        Set(ByVal value As List(Of UrunEki))
            _urunekleri = value
            If Not IsNothing(value) Then
                UrunEklerininFiyati = 0
                UruneklerininTutari = 0

                UrunEkleriLabel = String.Empty
                For Each item As UrunEki In value
                    ' Items without a quantity are given the line quantity inside the shared list
                    ' itself. For example, two add-ons of 5 with Miktar 2 and multiplier 1 give
                    ' UrunEklerininFiyati 10 and UruneklerininTutari 20.
                    If item.Miktar = 0 Then item.Miktar = Miktar

                    If String.IsNullOrWhiteSpace(UrunEkleriLabel) Then
                        UrunEkleriLabel = "  " & item.Text
                    Else
                        UrunEkleriLabel &= "<br>  " & item.Text
                    End If
                    UrunEklerininFiyati = UrunEklerininFiyati + item.Fiyat
                    UruneklerininTutari = UruneklerininTutari + (item.Fiyat * Math.Abs(If(item.Miktar > 0, item.Miktar, Miktar)) * FiyatCarpani)
                Next
            End If
            If Secilimi Then Secilimi = False
        End Set
    End Property

    ''' <summary>
    ''' Same recomputation for bundled items. Here the total is Fiyat × Miktar of each item, without
    ''' the line multiplier or absolute value, and positive quantities are shown in crimson after
    ''' the name.
    ''' </summary>
    Public Property UrunekleriBirlikteSatilanlar() As List(Of BirlikteSatilan)
        Get
            Return _birlikteSatilanlar
        End Get
        Set(ByVal value As List(Of BirlikteSatilan))
            _birlikteSatilanlar = value
            If Not IsNothing(value) Then
                BirlikteSatilanlarinFiyati = 0
                BirliketeSatilanlatTutari = 0

                BirlikteSatilanlarLabel = String.Empty
                For Each item As BirlikteSatilan In value
                    Dim miktarText As String = EkranRakam(item.Miktar)

                    If BirlikteSatilanlarLabel.ExEmpty Then
                        BirlikteSatilanlarLabel = item.Text & If(item.Miktar > 0, "<color=Crimson>(" & miktarText & ")</color>", "")
                    Else
                        BirlikteSatilanlarLabel &= "<br>" & item.Text & If(item.Miktar > 0, "<color=Crimson>(" & miktarText & ")</color>", "")
                    End If
                    BirlikteSatilanlarinFiyati = BirlikteSatilanlarinFiyati + (item.Fiyat)
                    BirliketeSatilanlatTutari = BirliketeSatilanlatTutari + (item.Fiyat * item.Miktar)
                Next
            End If
            If Secilimi Then Secilimi = False
        End Set
    End Property

    ''' <summary>
    ''' Quantity as a whole number with the same rule as CarpanInt; KaydetUrunEkleri uses it for
    ''' add-ons without their own quantity.
    ''' </summary>
    Public ReadOnly Property MiktarInt As Int32
        Get
            If Miktar Mod 1 > 0 Then Return 1 Else Return CInt_(Miktar, 0)
        End Get
    End Property

    ''' <summary>
    ''' Only stores the value and builds MiktarLabel; totals and discounts are not recomputed here,
    ''' which is why callers reassign Iskonto or call TutarHesapla.
    ''' </summary>
    Public Property Miktar() As Decimal
        Get
            Return _miktar
        End Get
        Set(ByVal value As Decimal)


            _miktar = value
            If _miktar Mod 1 = 0 Then
                MiktarLabel = CInt_(value, 0).ToString
            Else
                MiktarLabel = value.ToString
            End If
            ' Time-priced lines show minutes in front of the hours; 1.5 becomes " {90} 1.5".
            If PostaTutarSuredenHesaplanir Then MiktarLabel = " {" & CInt_(value * 60, 0).ToString & "} " & MiktarLabel
        End Set
    End Property

    ''' <summary>
    ''' Setting the flag repaints through Sec(1) or Sec(0), and Sec then updates the parent's
    ''' selected count.
    ''' </summary>
    Public Property Secilimi() As Boolean
        Get
            Return _secilimi
        End Get
        Set(ByVal value As Boolean)
            _secilimi = value
            If value Then Sec(1) Else Sec(0)
        End Set
    End Property

    ''' <summary>
    ''' Recomputes _tutar and TutarLabel. Zayi lines are always zero. Otherwise it takes quantity ×
    ''' price × multiplier, applies discount and extras with the sign of the quantity, adds VAT for
    ''' net prices, subtracts the promotion, and rounds.
    ''' </summary>
    Private Sub TutarHesapla()
        If IslemDurumu = 7 Then
            _tutar = 0
            TutarLabel = "0.00".ToString

            Exit Sub
        End If

        ' Reassigning the discount text recomputes IskontoTutar from the current quantity, price
        ' and add-on totals before it is used below.
        Iskonto = _iskonto


        If Not IsNothing(_fiyat) AndAlso Not IsNothing(_miktar) Then
            ' Example for a sale: 2 × 50 × 1 − 10 discount + 6 add-ons = 96. With net prices at
            ' 10% VAT that becomes 105.6, and a promotion of 5 leaves 100.6 before rounding.
            If _miktar >= 0 Then
                If KdvDahilmi Then
                    _tutar = _miktar * _fiyat * FiyatCarpani - IskontoTutar + UruneklerininTutari + BirliketeSatilanlatTutari
                Else
                    _tutar = _miktar * _fiyat * FiyatCarpani - IskontoTutar + UruneklerininTutari + BirliketeSatilanlatTutari

                    _tutar = (_tutar / 100) * (100 + KdvParekende)
                End If
            Else
                ' For Iade the extras are subtracted while the already negative discount is added
                ' back. For example, −2 × 10 with a 10% discount (IskontoTutar −2) gives −20 + 2 =
                ' −18, the mirror of a discounted sale of 18.
                If KdvDahilmi Then
                    _tutar = (_miktar * _fiyat * FiyatCarpani) + ((IskontoTutar + UruneklerininTutari + BirliketeSatilanlatTutari) * -1)
                Else
                    _tutar = (_miktar * _fiyat * FiyatCarpani) + ((IskontoTutar + UruneklerininTutari + BirliketeSatilanlatTutari) * -1)

                    _tutar = (_tutar / 100) * (100 + KdvParekende)
                End If

            End If


            ' Promotion is applied after VAT, so it is a gross amount; Iade has negated it, so it
            ' increases a negative total back toward zero.
            _tutar -= Promasyon

            _tutar = Sabitler.YuvarlaSatir(_tutar)
            TutarLabel = Sabitler.YuvarlaSatir(_tutar).ToString
        Else
            _tutar = 0
            TutarLabel = "0.00".ToString
        End If
    End Sub


    ''' <summary>
    ''' Every read recalculates, so reading Tutar also refreshes IskontoTutar, TutarLabel and the
    ''' discount labels.
    ''' </summary>
    Public ReadOnly Property Tutar As Decimal
        Get
            Me.TutarHesapla()
            Return _tutar
        End Get
    End Property

    ''' <summary>
    ''' Collapses double spaces once and trims; Nothing becomes an empty string, so the prefix
    ''' methods can always call Replace on it.
    ''' </summary>
    Public Property Ad() As String
        Get
            Return _ad
        End Get
        Set(ByVal value As String)
            If Not IsNothing(value) Then
                _ad = value.Replace("  ", " ").Trim
            Else
                _ad = String.Empty
            End If
        End Set
    End Property

    ''' <summary>
    ''' Display name: a "{multiplier}" prefix when the multiplier is not 1 (for example "{2}Ad" or
    ''' "{0.75}Ad"), then a Mars marker "|| ", "&gt; " or "&lt;&gt; " for Mars 0, 1 or 2 on table
    ''' lines when Mars is enabled and the product is not a Garsoniye product.
    ''' </summary>
    Public ReadOnly Property AdLabel() As String
        Get
            Dim _deger As String

            ' Whole multipliers and 0.5 or 1.5 are formatted through Double, so trailing decimal
            ' zeros of the Decimal value are not shown.
            Select Case FiyatCarpani
                Case 1
                    _deger = _ad
                Case CDec_(0.5, 0), CDec_(1.5, 0)
                    _deger = "{".ToString & CDbl(FiyatCarpani) & "}".ToString & _ad
                Case Else
                    If FiyatCarpani Mod 1 = 0 Then
                        _deger = "{".ToString & CDbl(FiyatCarpani) & "}".ToString & _ad
                    Else
                        _deger = "{".ToString & FiyatCarpani & "}".ToString & _ad
                    End If
            End Select

            If IsMars() Then
                If Pos_Ekrani_Method.ExGarsoniyeUrunuDegil(Barkod) Then
                    Select Case Mars
                        Case 0 : _deger = ("|| ").ToString & _deger
                        Case 1 : _deger = ("> ").ToString & _deger
                        Case 2 : _deger = ("<> ").ToString & _deger
                    End Select
                End If
            End If
            Return _deger
        End Get
    End Property

    ''' <summary>
    ''' The getter returns the stored text, plus the Happy Hours rate when that is active with a
    ''' positive rate and the line's price list matches. For example, "10" with a rate of 5 becomes
    ''' IskontoDuzenle("10+5").
    ''' </summary>
    Public Property Iskonto() As String
        Get
            If Not IsNothing(HapyHours) Then
                If HapyHours.IsVarmi AndAlso HapyHours.FiyatId = FiyatId AndAlso HapyHours.Oran > 0 Then
                    Return Util.IskontoDuzenle(_iskonto & "+" & HapyHours.Oran.ToString)
                Else
                    Return _iskonto
                End If
            Else
                Return _iskonto
            End If

        End Get
        Set(ByVal value As String)
            ' Products that may not be discounted drop any positive discount text before it is
            ' stored.
            If Sabitler.IndirimYapilamazUrunler.Contains(Stok) Then
                If Util.IndirimYuzdesi(value) > 0 Then
                    value = String.Empty

                End If
            End If
            If IsNothing(value) Then
                value = String.Empty
            End If
            _iskonto = Util.IskontoDuzenle(value)
            ' AndAlso binds tighter than OrElse: the amount is computed when the text is
            ' non-empty, or when Happy Hours is active with a positive rate. The inner check below
            ' also requires a matching price list before adding that rate.
            If Not String.IsNullOrWhiteSpace(value) OrElse Not IsNothing(HapyHours) AndAlso HapyHours.IsVarmi AndAlso HapyHours.Oran > 0 Then
                Dim _iskonto As String
                If Not IsNothing(HapyHours) AndAlso HapyHours.IsVarmi AndAlso HapyHours.FiyatId = FiyatId AndAlso HapyHours.Oran > 0 Then
                    _iskonto = Util.IskontoDuzenle(Me._iskonto & "+" & HapyHours.Oran.ToString)
                Else
                    _iskonto = Me._iskonto
                End If

                Dim buIskonto As Decimal = Util.IndirimYuzdesi(_iskonto)

                ' IskontoLabel shows at most the first six characters of the discount text.
                If buIskonto <> Nothing Then
                    IskontoLabel = SabitText.Iskonto & "%".ToString & Mid(_iskonto, 1, 6) & ":"
                    Dim _isaret As Int32 = 1
                    If Miktar < 0 Then _isaret = -1
                    If KdvDahilmi Then
                        ' The base is |quantity| × price × multiplier plus the add-on and bundled
                        ' totals, with VAT added for net prices, and the percentage is taken from
                        ' it. For example, 2 × 50 + 6 at 10% gives 10.6.
                        IskontoTutar = CDec_(Sabitler.YuvarlaSatir(((System.Math.Abs(_miktar) * _fiyat * FiyatCarpani) + UruneklerininTutari + BirliketeSatilanlatTutari) / 100 * buIskonto), 0)
                    Else
                        IskontoTutar = CDec_(Sabitler.YuvarlaSatir(((((System.Math.Abs(_miktar) * _fiyat * FiyatCarpani) + UruneklerininTutari + BirliketeSatilanlatTutari) / 100) * (100 + KdvParekende)) / 100 * buIskonto), 0)
                    End If

                    IskontoTutarLabel = IskontoTutar.ToString
                    ' The label keeps the positive amount while the stored amount takes the
                    ' quantity's sign, which is what TutarHesapla's return branch expects.
                    IskontoTutar = IskontoTutar * _isaret
                Else
                    IskontoTutarLabel = String.Empty
                    IskontoLabel = String.Empty
                    IskontoTutar = 0

                End If
            Else
                IskontoTutarLabel = String.Empty
                IskontoLabel = String.Empty
                IskontoTutar = 0
            End If

        End Set
    End Property

    ''' <summary>
    ''' Every price is rounded with Sabitler.YuvarlaSatir. FiyatLabel shows the price multiplied by
    ''' FiyatCarpani as it is at this moment, so the multiplier must be set before the price.
    ''' </summary>
    Public Property Fiyat() As Decimal
        Get
            Return _fiyat
        End Get
        Set(ByVal value As Decimal)

            _fiyat = Sabitler.YuvarlaSatir(value)

            FiyatLabel = Sabitler.YuvarlaSatir((_fiyat * Me.FiyatCarpani)).ToString
        End Set
    End Property


    ''' <summary>
    ''' Repaints the control's own background light blue on every paint; in the vertical layout this
    ''' shows in the one-pixel strip Ekran leaves between rows.
    ''' </summary>
    Private Sub MePaint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        Me.BackColor = Color.LightBlue
    End Sub

    ''' <summary>
    ''' The unit name also becomes BirimLabel, which Ekran shows next to the VAT rate; time-priced
    ''' lines overwrite it with minutes afterwards.
    ''' </summary>
    Public Property StokBirim() As String
        Get
            Return _stokBirim
        End Get
        Set(ByVal value As String)
            _stokBirim = value
            BirimLabel = value
        End Set
    End Property

    ''' <summary>
    ''' Marks a freshly added line light blue unless it is collected or a Garsoniye product. Sec
    ''' treats this color as unselected, so one click selects it.
    ''' </summary>
    Public Sub Buyuk()
        If TahsilEdildi = False AndAlso Pos_Ekrani_Method.ExGarsoniyeUrunuDegil(Barkod) Then
            _text.BackColor = Color.LightSkyBlue
            _rakam.BackColor = Color.LightSkyBlue
        End If
    End Sub
    ''' <summary>
    ''' Returns an open line to white; collected lines keep their color.
    ''' </summary>
    Public Sub Normal()
        If TahsilEdildi = False Then
            _text.BackColor = Color.White
            _rakam.BackColor = Color.White
        End If
    End Sub

    ''' <summary>
    ''' Restores a saved line: scalar fields first, then add-ons and bundled items from the local
    ''' procedures, then recalculation and rendering. Always returns True.
    ''' </summary>
    Public Function DatadanOkuSatir(row As PosSatir) As Boolean
        SetRowProperty(row)
        If row.UrunEkleriVarMi Then
            _urunekleri.Clear()
            Dim d As List(Of PosSatirUrunEkleri) = DataDapper.GetList(Of PosSatirUrunEkleri)("EXEC PosSatirUrunEkleri @POS_GECICI_DETAY=" & row.Id)
            SetUrunEkleri(d)
            If _urunekleri.Count > 0 Then
                Urunekleri = _urunekleri
            End If

        End If
        If row.BirlikteSatilanlarMi Then
            _birlikteSatilanlar.Clear()
            Dim d As List(Of PosSatirBirlikteSatilanlar) = DataDapper.GetList(Of PosSatirBirlikteSatilanlar)("EXEC PosSatirBirlikteSatilanlar @POS_GECICI_DETAY=" & row.Id)
            SetBirlikteSatilanlar(d)
            If _birlikteSatilanlar.Count > 0 Then
                UrunekleriBirlikteSatilanlar = _birlikteSatilanlar
            End If
        End If

        TutarHesapla()

        ' Open time-priced lines are saved again, because SetRowProperty recalculated their
        ' quantity from the time elapsed since Saat.
        If PostaTutarSuredenHesaplanir AndAlso Not TahsilEdildi Then
            If PostaTutarSuredenHesaplanir Then KaydetSatir()
        End If

        Ekran()
        Return True
    End Function

    ''' <summary>
    ''' Appends rows to the existing list without clearing it; callers clear _birlikteSatilanlar
    ''' first. Nothing or an empty list adds nothing.
    ''' </summary>
    Private Sub SetBirlikteSatilanlar(dt As List(Of PosSatirBirlikteSatilanlar))
        If Not IsNothing(dt) AndAlso dt.Count > 0 Then
            For Each _row As PosSatirBirlikteSatilanlar In dt
                _birlikteSatilanlar.Add(New BirlikteSatilan With {
                                        .Id = _row.Id,
                                        .Ind = _row.Ind,
                                        .Ad = _row.Ad,
                                        .Fiyat = _row.Fiyat,
                                        .IkramOncesiFiyat = _row.IkramOncesiFiyat,
                                        .Barkod = _row.Barkod,
                                        .Miktar = _row.Miktar,
                                        .SecimGrubu = _row.SecimGrubu
                                        })
            Next
        End If
    End Sub

    ''' <summary>
    ''' Appends add-ons the same way; callers clear _urunekleri first.
    ''' </summary>
    Private Sub SetUrunEkleri(dt As List(Of PosSatirUrunEkleri))
        If Not IsNothing(dt) AndAlso dt.Count > 0 Then
            For Each _row As PosSatirUrunEkleri In dt
                _urunekleri.Add(New UrunEki With {
                                        .Id = _row.Id,
                                        .Ind = _row.Ind,
                                        .Ad = _row.Ad,
                                        .Fiyat = _row.Fiyat,
                                        .IkramOncesiFiyat = _row.IkramOncesiFiyat,
                                        .Miktar = _row.Miktar
                                        })
            Next
        End If
    End Sub


    ''' <summary>
    ''' Copies every stored column into the control. Masa is set before Mars, FiyatCarpani before
    ''' Fiyat, and Fiyat and Miktar before Iskonto, because each setter reads the earlier values.
    ''' Surcharge, Paket and Kab go straight into fields because the stored name and price already
    ''' contain their effect.
    ''' </summary>
    Private Sub SetRowProperty(row As PosSatir)
        Id = row.Id
        Saat = row.Saat
        PostaTutarSuredenHesaplanir = row.PostaTutarSuredenHesaplanir


        Masa = row.Masa
        Mars = row.Mars
        TahsilEdildi = row.TahsilEdildi


        Sandalye = row.Sandalye
        SandalyeAd = row.SandalyeAd
        Stok = row.Stok
        Barkod = row.Barkod
        FiyatCarpani = row.FiyatCarpani
        Ad = row.Ad
        Puan = row.Puan

        Yazici = row.Yazici
        Yazici2 = row.Yazici2


        Yazici3 = row.Yazici3


        SerinoZorunlu = row.SerinoZorunlu
        KdvParekende = row.KdvParekende
        DovizAd = row.DovizAd

        Fiyat = row.Fiyat

        KdvDahilmi = row.KdvDahilmi
        SonAlisFiyat = row.SonAlisFiyat
        Departman = row.Departman
        StokBirim = row.StokBirimAd
        Miktar = row.Miktar
        PosGeciciId = row.PosGecici
        Carpan = row.Carpan
        StokBirimId = row.StokBirim
        IkramOncesiFiyat = row.IkramOncesiFiyat
        IslemDurumu = row.IslemDurumu
        Garson = row.Garson
        GarsonAd = row.GarsonAd

        ListeFiyati = row.ListeFiyati
        ' The discount is computed here without add-ons, which are loaded later; DatadanOkuSatir's
        ' TutarHesapla reruns the setter once they are in place.
        Iskonto = row.Iskonto
        Sira = row.Sira
        _paket = row.Paket
        Me.Yazildi = row.Yazildi

        SureDurdur = row.SureDurdur
        ' The setter adds to the current promotion, so this equals the stored amount only when the
        ' control starts at zero.
        Promasyon = row.Promasyon
        ' Stored directly because the stored Fiyat already includes the surcharge; going through
        ' Arttirim would apply it a second time.
        _arttirim = row.Arttirim
        IslemDurumu = row.IslemDurumu

        Masa = row.Masa

        SeriNo = row.SeriNo

        Garsoniye = row.Garsoniye
        FiyatId = row.FiyatId
        PuanVeremez = row.PuanVeremez
        If Me.TahsilEdildi Then
            TahsilattanSiralandi = True
        End If
        TerminalIptalSepep = row.TerminalIptalSebep
        TerminalIptalGarsonAd = row.TerminalIptalGarson

        Dara = row.Dara

        Try
            ' Reads the one-element JSON list written by KaydetSatir. A missing, empty or
            ' unreadable value falls back to an empty HapyHouse when none exists yet.
            Dim sonuc As List(Of HapyHouse) = (New System.Web.Script.Serialization.JavaScriptSerializer).Deserialize(Of List(Of HapyHouse))(row.HaypHours)
            If Not IsNothing(sonuc) AndAlso sonuc.Count > 0 Then
                HapyHours = sonuc(0)
            Else
                If IsNothing(HapyHours) Then HapyHours = New HapyHouse
            End If

        Catch ex As Exception
            If IsNothing(HapyHours) Then HapyHours = New HapyHouse
        End Try


        ' The state prefix is reapplied from IslemDurumu. Each Add method strips an existing
        ' prefix first, so a stored name that already carries it is not prefixed twice.
        If IslemDurumu = 1 Then
            AddIkram()
        ElseIf IslemDurumu = 2 Then
            AddIade()
        ElseIf IslemDurumu = 7 Then
            AddZayi()
        End If

        ' Paket is prefixed after the state prefix, so it ends up in front of it.
        If _paket Then
            AddPaket()
        End If

        ' For running time-priced lines the elapsed minutes since Saat are clamped by the stock's
        ' minimum and turned into hours; 90 minutes give 1.5. If rounding leaves zero, one
        ' minute's worth is used instead.
        If (PostaTutarSuredenHesaplanir) Then

            If SureDurdur = False Then
                If Not TahsilEdildi Then

                    Dim _tutardanDakika As Decimal = Sabitler.TarihCikar(Date.Now(), Saat, Enumlar.ZamanAd.Dk)
                    _tutardanDakika = CheckTutardanSureDakika(_tutardanDakika)
                    BirimLabel = SabitText.SureliDakika & _tutardanDakika
                    Miktar = Sabitler.YuvarlaSatir(CDec_(_tutardanDakika * 0.016666666666666666, 0))
                    If Miktar = Nothing Then
                        Miktar = Sabitler.YuvarlaSatir(CDec_(0.016666666666666666, 0))
                    End If
                End If
            ElseIf SureDurdur = True Then
                ' A stopped timer keeps its stored hours and only rebuilds the minute label from
                ' them, so 1.5 hours shows 90 minutes, with at least 1.
                Dim _dakika As Int64 = Clng_(Miktar / 0.016666666666666666, 0)
                If _dakika = Nothing Then _dakika = 1
                BirimLabel = SabitText.SureliDakika & _dakika
            End If
        End If

        ' Set directly because the stored name already holds the "[n]" marker that the Kab setter
        ' would otherwise add again.
        _kab = row.Kab


    End Sub

    ''' <summary>
    ''' The prefix helpers edit Ad by plain text replacement, so any occurrence of the prefix text
    ''' inside the name is removed too.
    ''' </summary>
    Private Sub RemoveIkram()
        Ad = Replace(Ad, SatirSabitleri.ikramText, "")
    End Sub

    Private Sub AddIkram()
        RemoveIkram()
        Ad = SatirSabitleri.ikramText & Ad
    End Sub

    Private Sub RemoveIade()
        Ad = Replace(Ad, SatirSabitleri.IadeText, "")
    End Sub

    Private Sub AddIade()
        RemoveIade()

        Ad = SatirSabitleri.IadeText & Ad
    End Sub

    Private Sub RemoveZayi()
        Ad = Replace(Ad, SatirSabitleri.ZayiText, "")
    End Sub

    Private Sub AddZayi()
        RemoveZayi()

        Ad = SatirSabitleri.ZayiText & Ad
    End Sub

    Private Sub RemovePaket()
        Ad = Replace(Ad, SatirSabitleri.PaketText, "")
    End Sub

    Private Sub AddPaket()
        RemovePaket()
        Ad = SatirSabitleri.PaketText & Ad
    End Sub

    ''' <summary>
    ''' Clamps minutes to the stock's POSTA_MIN_SURE, which counts as 1 when NULL, and never returns
    ''' zero. For example, 12 minutes with a minimum of 30 gives 30.
    ''' </summary>
    Private Function CheckTutardanSureDakika(dakika As Decimal) As Decimal
        Dim _min As Int32 = DataDapper.GetValue(Of Int32)("SELECT ISNULL(POSTA_MIN_SURE,1) FROM STOK WHERE ID=" & Stok, True, 120, "LOCAL")
        If dakika < _min Then dakika = _min
        If dakika = Nothing Then dakika = 1

        Return dakika
    End Function

    ''' <summary>
    ''' Adds a priced note as a new add-on with its quantity converted to an integer. Reassigning
    ''' the list recomputes totals and labels; saving is left to the caller.
    ''' </summary>
    Public Sub BurdabiUrunNotuEkle(miktari As Decimal, urunNotu As RowNotlar)

        _urunekleri.Add(New UrunEki() With {
                                        .Id = 0,
                                        .Ind = 0,
                                        .Ad = urunNotu.adi,
                                        .Fiyat = urunNotu.fiyat,
                                        .IkramOncesiFiyat = 0,
                                        .Miktar = CInt_(miktari, 0)
                                        })

        If _urunekleri.Count > 0 Then
            Urunekleri = _urunekleri
        End If


    End Sub

    ''' <summary>
    ''' Adds a free-text note as a zero-priced add-on of quantity 1, so it appears in the label
    ''' without changing the total.
    ''' </summary>
    Public Sub BurdabiUrunNotuText(notu As String)

        _urunekleri.Add(New UrunEki() With {
                                        .Id = 0,
                                        .Ind = 0,
                                        .Ad = notu,
                                        .Fiyat = 0,
                                        .IkramOncesiFiyat = 0,
                                        .Miktar = 1
                                        })

        If _urunekleri.Count > 0 Then
            Urunekleri = _urunekleri
        End If


    End Sub
    ''' <summary>
    ''' Recalculates, redraws and saves after notes were attached.
    ''' </summary>
    Public Sub NorsatiaPaketNotEklendi()
        TutarHesapla()
        Ekran()
        KaydetSatir()
    End Sub
    ''' <summary>
    ''' After a change, contract and defined discounts are fetched again, the total recalculated and
    ''' the line redrawn, unless IsExit is set. The line is saved in both cases.
    ''' </summary>
    Public Sub Degisti(Optional IsExit As Boolean = False)
        If IsExit = False Then
            IskontolariAl()
            TutarHesapla()
            Ekran()
        End If

        KaydetSatir()
    End Sub

    ''' <summary>
    ''' Same refresh as Degisti without saving, for selections made during collection.
    ''' </summary>
    Public Sub DegistiTahsilatIcinSecim(Optional IsExit As Boolean = False)
        If IsExit = False Then
            IskontolariAl()
            TutarHesapla()
            Ekran()
        End If
    End Sub


    ''' <summary>
    ''' Clears the terminal cancel request in memory and in the stored row, then redraws so the red
    ''' lines disappear.
    ''' </summary>
    Public Sub GarsonIstegiIptal()
        TerminalIptalSepep = ""
        TerminalIptalGarsonAd = ""
        DblLocal.SaveRow("UPDATE POS_GECICI_DETAY SET TER_IPTAL_SEBEP ='' , TER_IPTAL_GARSON ='' WHERE ID=" & Id, True)
        Ekran()
    End Sub

    ''' <summary>
    ''' Changes the main printer; the stored row is updated only when the line has already been
    ''' saved.
    ''' </summary>
    Public Sub YaziciDegisti(yeniYazici As Int32)
        Yazici = yeniYazici
        If Id > 0 Then
            DblLocal.SaveRow("UPDATE POS_GECICI_DETAY SET YAZICI=" & Yazici & " WHERE ID=" & Me.Id, True)

        End If

    End Sub

    ''' <summary>
    ''' Returns the stored discount text without the Happy Hours rate that the Iskonto getter would
    ''' add.
    ''' </summary>
    Public Function KapyaIcinIskonto() As String
        Return _iskonto
    End Function

    ''' <summary>
    ''' Key identifying values as one string for logs, in the same format as the deletion log.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return ListToString((New List(Of String) From {"ID:" & Id, "POS_GECICI:" & PosGeciciId, "STOK:" & Stok, "BARKOD:" & Barkod, "FIYAT:" & Fiyat, "FIYAT_CARPANI:" & FiyatCarpani, "ISKONTO:" & Iskonto, "MIKTAR:" & Miktar, "CARPAN:" & Carpan, "YAZILDI:" & Yazildi, "GARSON:" & Garson, "MASA:" & Masa, "SAAT:" & Saat.ToString("yyyy-MM-dd HH:mm:ss.fff")}))
    End Function

    ''' <summary>
    ''' Font sizes used in the markup. The constructor raises them for the horizontal layout, and
    ''' GetTextTxt and GetTextRakam search the markup for these exact sizes.
    ''' </summary>
    Private ReadOnly _yedi As Int32 = 7
    Private ReadOnly _sekiz As Int32 = 8
    Private ReadOnly _dokuz As Int32 = 9
    Private ReadOnly _on As Int32 = 10
    Private ReadOnly _oniki As Int32 = 12

    ''' <summary>
    ''' The getters copy colors and texts for the second-screen listener raised by Ekran.
    ''' </summary>
    Public Function GetBackColorTxt() As Color
        Return _text.BackColor
    End Function
    Public Function GetBackColorRakam() As Color
        Return _rakam.BackColor
    End Function
    ''' <summary>
    ''' Enlarges the name size by Sabitler.IkinciEkranArtiFont for the second screen by replacing
    ''' the exact size tag; other sizes keep their value.
    ''' </summary>
    Public Function GetTextTxt() As String
        Return _text.Text.Replace("<size=" & _on & ">", "<size=" & _on + Sabitler.IkinciEkranArtiFont & ">")
    End Function
    ''' <summary>
    ''' Enlarges the quantity, total and small-text sizes of the right-hand block in the same way.
    ''' </summary>
    Public Function GetTextRakam() As String
        Return _rakam.Text.Replace("<size=" & _oniki & ">", "<size=" & _oniki + Sabitler.IkinciEkranArtiFont & ">").Replace("<size=" & _sekiz & ">", "<size=" & _sekiz + Sabitler.IkinciEkranArtiFont & ">")
    End Function

    ''' <summary>
    ''' Copies a stored line into another receipt. Row values are taken over, and the line and its
    ''' children lose their Ids so they become new records on the next save. It neither
    ''' recalculates, redraws nor saves.
    ''' </summary>
    Public Function DatadanOkuPaketTekrarSatir(row As PosSatir, posGecici As Int64, Optional isTekrar As Boolean = False) As Boolean
        SetRowProperty(row)
        ' A cleared Id also makes SetYazici include the printer columns on the next KaydetSatir,
        ' and Yazildi is reset so the copy counts as unprinted.
        Id = Nothing
        PosGeciciId = posGecici
        Yazildi = False
        If row.UrunEkleriVarMi Then
            _urunekleri.Clear()
            If isTekrar = False Then
                ' Children are read from the server when isTekrar is False and from the local
                ' database when it is True.
                Dim d As List(Of PosSatirUrunEkleri) = DataDapper.GetListServer(Of PosSatirUrunEkleri)("EXEC PosSatirUrunEkleri @POS_GECICI_DETAY=" & row.Id, False, 120, "SERVER")
                SetUrunEkleri(d)
            Else

                Dim d As List(Of PosSatirUrunEkleri) = DataDapper.GetList(Of PosSatirUrunEkleri)("EXEC PosSatirUrunEkleri @POS_GECICI_DETAY=" & row.Id)
                SetUrunEkleri(d)
            End If
            If _urunekleri.Count > 0 Then
                For Each urunEk As UrunEki In _urunekleri
                    ' Child Ids are cleared so the copies are saved as new child rows instead of
                    ' pointing at the source line's rows.
                    urunEk.Id = Nothing
                Next
                Urunekleri = _urunekleri
            End If

        End If
        If row.BirlikteSatilanlarMi Then
            _birlikteSatilanlar.Clear()
            If isTekrar = False Then
                Dim d As List(Of PosSatirBirlikteSatilanlar) = DataDapper.GetListServer(Of PosSatirBirlikteSatilanlar)("EXEC PosSatirBirlikteSatilanlar @POS_GECICI_DETAY=" & row.Id, False, 120, "SERVER")
                SetBirlikteSatilanlar(d)
            Else
                Dim d As List(Of PosSatirBirlikteSatilanlar) = DataDapper.GetList(Of PosSatirBirlikteSatilanlar)("EXEC PosSatirBirlikteSatilanlar @POS_GECICI_DETAY=" & row.Id)
                SetBirlikteSatilanlar(d)
            End If
            If _birlikteSatilanlar.Count > 0 Then
                For Each urunEk As BirlikteSatilan In _birlikteSatilanlar
                    urunEk.Id = Nothing
                Next
                UrunekleriBirlikteSatilanlar = _birlikteSatilanlar
            End If
        End If


        Return True
    End Function

End Class
