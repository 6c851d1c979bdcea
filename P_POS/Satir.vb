Imports System.Text
Imports System.Web.Script.Serialization
Imports DevExpress.XtraEditors
Imports Extensions

''' <summary>
''' Represents one sales line as a control made of two DevExpress labels: _text for descriptive
''' markup and _rakam for the figures. Its setters keep derived amounts and label fragments in step.
''' TutarHesapla turns them into a total, Ekran renders them, and KaydetSatir persists the line with
''' its add-ons. Callers build a line either with Yeni or from stored rows with DatadanOkuSatir.
''' </summary>
Partial Public Class Satir
#Region "Variables"

    ''' <summary>
    ''' Saved as SURE_DURDUR. When a stored time-based line has it set, SetRowProperty does not
    ''' recompute the quantity from elapsed time; it only derives the shown duration back from the
    ''' stored quantity.
    ''' </summary>
    Public SureDurdur As Boolean = False
    ''' <summary>
    ''' These label strings are markup fragments that the property setters fill and Ekran reads.
    ''' Changing a value has no visible effect until Ekran runs again. An empty string means Ekran
    ''' leaves that segment out.
    ''' </summary>
    Public PromasyonTutarLabel As String = String.Empty
    Public BirimLabel As String = String.Empty
    Public MiktarLabel As String = String.Empty

    ''' <summary>
    ''' Set by the Iskonto setter to the discount caption, a percent sign, up to six characters of
    ''' the discount text and a colon. It is cleared whenever the effective rate is zero.
    ''' </summary>
    Public IskontoLabel As String = String.Empty
    Public IskontoTutarLabel As String = String.Empty
    Public BirlikteSatilanlarLabel As String = String.Empty
    Public UrunEkleriLabel As String = String.Empty
    Public TutarLabel As String = String.Empty
    Public FiyatLabel As String = String.Empty


#End Region
#Region "Properties"

    Public Property Garsoniye As Boolean
    Public Property SeriNo As String
    Public Property PartiNo As String = String.Empty
    Public Property Zaman As Date
    Public Property PostaTutarSuredenHesaplanir As Boolean
    Public Property Sira As Integer = 0
    ''' <summary>
    ''' The list price, always stored VAT-inclusive and in currency 1 once Yeni or FiyatiUygula has
    ''' set it. Yenifiyat uses it as the floor when a manual price is restricted.
    ''' </summary>
    Public Property ListeFiyati As Decimal
    Public Property PosGeciciId As Long
    Public Property Yazildi As Boolean
    ''' <summary>
    ''' Holds the price that Ikram or Zayi moved aside when they set Fiyat to 0. Toggling back
    ''' restores Fiyat from it and resets it to 0.
    ''' </summary>
    Public Property IkramOncesiFiyat As Decimal = 0
    Public Property Saat As DateTime
    ''' <summary>
    ''' The code uses 1 for a line made free by Ikram, 2 for a return set by Iade, 7 for waste set
    ''' by Zayi, and 0 otherwise. TutarHesapla, IkramHesapla and ZayiHesapla branch on these values.
    ''' </summary>
    Public Property IslemDurumu As Long = 0
    ''' <summary>The IslemDurumu values Ikram, Iade and Zayi set on the line (0 is a plain sale).</summary>
    Public Enum SatirdakiIslem
        Ikram = 1
        Iade = 2
        Zayi = 7
    End Enum
    Public Property StokBirimId As Long
    Public Property Carpan As Decimal
    ''' <summary>
    ''' Multiplies quantity times price in TutarHesapla, in the discount base and in FiyatLabel.
    ''' Yeni replaces 0 with 1. It must be set before Fiyat so that FiyatLabel uses the right
    ''' factor.
    ''' </summary>
    Public Property FiyatCarpani As Decimal
    ''' <summary>
    ''' Defaults to the logged-in user when the control is created. SetRowProperty overwrites it for
    ''' stored lines.
    ''' </summary>
    Public Property Garson As Long = Sabitler.Kullanici
    Public Property GarsonAd As String = Sabitler.KullaniciAd
    ''' <summary>
    ''' Computed by the Iskonto setter and carries the sign of Miktar, so a return line holds a
    ''' negative amount. Iade also negates it directly.
    ''' </summary>
    Public Property IskontoTutar As Decimal
    ''' <summary>
    ''' Stays 0 until the first successful KaydetSatir takes the new key from the data layer. While
    ''' it is 0, SetYazici sends printer columns, Sil returns True at once, and YaziciDegisti skips
    ''' the database.
    ''' </summary>
    Public Property Id As Long
    Public Property Stok As Long

    Private _barkod As String = String.Empty

    ''' <summary>
    ''' Only carried through: copied from the Yeni parameters or the stored row and saved as DARA.
    ''' </summary>
    Private Property Dara As Decimal

    ''' <summary>
    ''' Trims on read but stores the raw value, so _barkod can still hold padding.
    ''' </summary>
    Public Property Barkod As String
        Get
            Return _barkod.Trim()
        End Get
        Set(value As String)
            _barkod = value
        End Set
    End Property

    ''' <summary>
    ''' Up to three printer numbers. Yeni takes them from the stock row unless a printer was chosen.
    ''' On the first save SetYazici may remap them through the degisecekYazicilar table.
    ''' </summary>
    Public Property Yazici As Integer
    Public Property Yazici2 As Integer
    Public Property Yazici3 As Integer
    Public Property SerinoZorunlu As Boolean
    Public Property PartiNoZorunlu As Boolean
    Public Property KdvParekende As Decimal
    Public Property DovizAd As Long
    Public Property KdvDahilmi As Boolean
    Public Property SonAlisFiyat As Decimal
    Public Property Departman As Long
    ''' <summary>
    ''' BirlikteSatilanlarinFiyati sums unit prices and is saved inside EK_FIYAT.
    ''' BirliketeSatilanlatTutari sums price times quantity and is added into Tutar. Both are
    ''' rebuilt by the UrunekleriBirlikteSatilanlar setter.
    ''' </summary>
    Public Property BirlikteSatilanlarinFiyati As Decimal
    Public Property BirliketeSatilanlatTutari As Decimal
    ''' <summary>
    ''' Same split for add-ons: the unit price sum goes into EK_FIYAT, and the quantity-weighted
    ''' total goes into Tutar and the discount base. The Urunekleri setter rebuilds both.
    ''' </summary>
    Public Property UrunEklerininFiyati As Decimal = 0
    Public Property UruneklerininTutari As Decimal = 0
    Public Property FiyatId As Long
    ''' <summary>
    ''' The Iskonto getter and setter read this. When it is active for this line's FiyatId with a
    ''' positive rate, the rate is chained after the line's own discount. It is saved as a JSON list
    ''' holding this one element.
    ''' </summary>
    Public Property HapyHours As HapyHouse
    ''' <summary>
    ''' SetRowProperty sets it for lines loaded as already collected. Nothing else in this class
    ''' reads it.
    ''' </summary>
    Public TahsilattanSiralandi As Boolean = False
    ''' <summary>
    ''' When set, PuanToplam returns 0 for this line.
    ''' </summary>
    Public PuanVeremez As Boolean = False
#End Region
#Region "Properties User Inteface"
    ''' <summary>
    ''' Collected lines are drawn in DarkGray with the figures struck through. Sec(2) does not
    ''' toggle them, and Buyuk and Normal leave their colors alone.
    ''' </summary>
    Public Property TahsilEdildi As Boolean
    Public Property Puan As Decimal
#End Region
#Region "Constraction and initialize"

    ''' <summary>
    ''' Builds the two labels in code rather than in the designer. The font-size fields are ReadOnly
    ''' but may still be assigned here: horizontal layout raises 7, 8, 9, 10 and 12 to 10, 11, 12,
    ''' 13 and 14.
    ''' </summary>
    Public Sub New()
        InitializeComponent()

        Me.BackColor = Color.LightBlue
        ' Layout is suspended until the end so that both labels are configured and docked before
        ' the first layout pass.
        SuspendLayout()

        ' The lists are created up front. DatadanOkuSatir, the note methods and Ikram call Clear,
        ' Add or For Each on the backing fields without checking for Nothing.
        _urunekleri = New List(Of UrunEki)
        _birlikteSatilanlar = New List(Of BirlikteSatilan)
        _rakam = New DevExpress.XtraEditors.LabelControl()
        _text = New DevExpress.XtraEditors.LabelControl()

        Controls.Add(_text)
        Controls.Add(_rakam)
        _text.AllowHtmlString = True
        _text.Appearance.BackColor = Color.White
        _text.Appearance.Font = SatirConst.SatirFont
        _text.Appearance.Options.UseBackColor = True
        _text.Appearance.Options.UseFont = True
        _text.Appearance.Options.UseTextOptions = True
        _text.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        ' The vertical auto-size lets the text label grow with wrapped content. Ekran then reads
        ' its Height to size the whole row.
        _text.AutoSizeMode = LabelAutoSizeMode.Vertical
        _text.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        _text.Location = SatirConst.PointZero
        _text.Margin = SatirConst.PaddingZero
        _text.TabIndex = 0
        _text.TabStop = False

        _rakam.AllowHtmlString = True
        _rakam.Appearance.BackColor = Color.White
        _rakam.Appearance.Font = SatirConst.SatirFont
        _rakam.Appearance.Options.UseBackColor = True
        _rakam.Appearance.Options.UseFont = True
        _rakam.Appearance.Options.UseTextOptions = True
        ' Right-aligns the figures so that totals line up across rows.
        _rakam.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        _rakam.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap

        _rakam.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        _rakam.Margin = SatirConst.PaddingZero
        _rakam.TabIndex = 1
        _rakam.TabStop = False

        ' With SatirYatay, the text sits on the left and the figures on the right, and the figures
        ' label grows horizontally. Ekran sets the actual widths on its first call. Otherwise the
        ' two labels stack, text on top.
        If Sabitler.SatirYatay Then
            _yedi = 10
            _sekiz = 11
            _dokuz = 12
            _on = 13
            _oniki = 14

            _text.Dock = DockStyle.Left
            _rakam.Dock = DockStyle.Right
            _rakam.AutoSizeMode = LabelAutoSizeMode.Horizontal
        Else
            _rakam.AutoSizeMode = LabelAutoSizeMode.Vertical
            _text.Dock = DockStyle.Top
            _rakam.Dock = DockStyle.Bottom
        End If


        ResumeLayout()
    End Sub

    Dim WithEvents _rakam As LabelControl
    Dim WithEvents _text As LabelControl

    ''' <summary>
    ''' Swipe tracking. _bas is the X where the mouse went down, and _son follows the pointer only
    ''' while _basSon is True and the left button is held.
    ''' </summary>
    Private _bas As Decimal = 0
    Private _son As Decimal = 0
    Private _basSon As Boolean

    ''' <summary>
    ''' Start and end begin equal, so a press without movement gives a difference of 0 and never
    ''' counts as a swipe.
    ''' </summary>
    Private Sub NENSE_down(sender As Object, e As MouseEventArgs) Handles _rakam.MouseDown, _text.MouseDown
        _bas = e.X
        _son = e.X
        _basSon = True
    End Sub
    Private Sub NESNE_MouseUp(sender As Object, e As MouseEventArgs) Handles _rakam.MouseUp, _text.MouseUp
        _basSon = False
    End Sub

    Public Event TextChangedEvent(sender As Object, e As System.EventArgs)
    Public Event MouseCaptureChanged(sender As Object, e As System.EventArgs)
    Public Event DoubleClickEvent(sender As Object, e As System.EventArgs)

    ''' <summary>
    ''' When either label loses mouse capture, a horizontal drag of more than 50 pixels in either
    ''' direction toggles selection, tags the control "T" and raises MouseCaptureChanged. For
    ''' example, down at X 200 and released at X 120 gives 80, which triggers. A drag from 200 to
    ''' 170 does not.
    ''' </summary>
    Private Sub Txt_MouseCaptureChanged(sender As Object, e As System.EventArgs) Handles _rakam.MouseCaptureChanged, _text.MouseCaptureChanged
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
    ''' Re-raises a double-click on either label as coming from the Satir itself, so listeners need
    ''' not know about the inner labels.
    ''' </summary>
    Private Sub Bilgi_DoubleClick(sender As Object, e As EventArgs) Handles _text.DoubleClick, _rakam.DoubleClick
        RaiseEvent DoubleClickEvent(Me, e)
    End Sub

    Private Sub Nesne_MouseMove(sender As Object, e As MouseEventArgs) Handles _text.MouseMove, _rakam.MouseMove
        If (e.Button = Windows.Forms.MouseButtons.Left) Then
            If _basSon Then
                _son = e.X
            End If
        End If
    End Sub

    ''' <summary>
    ''' A plain click on either label goes through the same toggle as a swipe.
    ''' </summary>
    Private Sub NESNE_Click(sender As Object, e As EventArgs) Handles _text.Click, _rakam.Click
        Sec(2)
    End Sub

    ''' <summary>
    ''' Mode 2 toggles selection unless the line is collected. It reads the current back color:
    ''' white and Buyuk's LightSkyBlue count as unselected. Mode 1 paints the selected color and
    ''' mode 0 paints white; in those modes the Secilimi setter has already set _secilimi. The
    ''' parent's SeciliUrunSayisi then moves up or down only when _secilimi differs from the state
    ''' last counted. The parent is assumed to be a MyUrunlerPanel.
    ''' </summary>
    Private Sub Sec(seceyimmi As Long)

        'SONRADAN DENK--------------------
        If seceyimmi = 2 Then
            If Not Me.TahsilEdildi Then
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

        If Not IsNothing(Me.Parent) AndAlso _sayilanSecili <> _secilimi Then
            If _secilimi Then
                TryCast(Me.Parent, MyUrunlerPanel).SeciliUrunSayisi += 1
            Else
                TryCast(Me.Parent, MyUrunlerPanel).SeciliUrunSayisi -= 1
            End If
            _sayilanSecili = _secilimi
        End If
        'SONRADAN DENK--------------------

    End Sub


    ''' <summary>
    ''' Rebuilds both labels' markup from the current label fields and properties. The text label
    ''' gets barcode, VAT and unit, seat badge, discount, promotion, add-ons, items sold together,
    ''' the name and a table marker. The figures label gets time, waiter and quantity times price,
    ''' plus extras, minus discounts, equals total. The row is then resized. Call it after any
    ''' change that must show.
    ''' </summary>
    Public Sub Ekran()
        SuspendLayout()
        ' Only the fore color is set here. For collected lines, R also swaps every markup color
        ' for DarkGray.
        If Me.TahsilEdildi Then
            _text.ForeColor = Color.DarkGray
            _rakam.ForeColor = Color.DarkGray
        End If

        Dim sayfa_ As New StringBuilder

        If Sabitler.PosSatirBarkod Then
            ' The barcode is wrapped between two # markers in the quantity color.
            sayfa_.Add("<size=").Add(_sekiz).Add("><color=").Add(R(SatirConstRenk.miktarRenk)).Add(">#</color>").Add(Barkod).Add("<color=").Add(R(SatirConstRenk.miktarRenk)).Add(">#</color></size>")
        End If

        If Sabitler.PosSatirKdvBirim Then
            ' Renders the VAT rate after a percent sign, followed by the unit text, for example
            ' "%18" and the unit name.
            sayfa_.Add("<size=").Add(_sekiz).Add(">").Add("%").Add(Sabitler.Yuvarla(KdvParekende)).Add(BirimLabel).Add("</size>")
        End If


        ' The seat badge appears only in restaurant mode with a seat above 0. With a seat name it
        ' is a colored block whose color comes from SandalyeRenkleri, DarkKhaki when the seat has
        ' no color, or Gray once collected. Without a name, only seats above 1 show as {n}.
        If Sabitler.IsRestorant AndAlso _sandalye > 0 Then
            If Not String.IsNullOrWhiteSpace(SandalyeAd) Then
                If Not Me.TahsilEdildi Then
                    sayfa_.Add("<color=White><backcolor=").Add(If(Sabitler.SandalyeRenkleri.ContainsKey(_sandalye), Sabitler.SandalyeRenkleri(_sandalye).Name, "DarkKhaki")).Add("><b>").Add("<size=").Add(_on).Add("> ").Add((_sandalye & " " & SandalyeAd).Trim()).Add("</size></b></backcolor></color>")
                Else
                    sayfa_.Add("<color=White><backcolor=").Add(Color.Gray.Name).Add("><b>").Add("<size=").Add(_on).Add("> ").Add((_sandalye & " " & SandalyeAd).Trim()).Add("</size></b></backcolor></color>")
                End If
            Else

                If _sandalye > 1 Then
                    sayfa_.Add("<b>").Add(" {<size=8>").Add(_sandalye).Add("}")
                End If
            End If
        End If

        'iskonto yapilamayacak urunlerde  iskonto tutari gosterilmiyor
        If Not String.IsNullOrWhiteSpace(IskontoTutarLabel) Then
            ' IskontoTutarLabel is empty whenever the Iskonto setter found a zero effective rate,
            ' so this segment appears only when a real discount exists.
            sayfa_.Add("<size=").Add(_sekiz).Add("><color=").Add(R(SatirConstRenk.iskoktoRenk)).Add("> ").Add(IskontoLabel).Add(" ").Add(IskontoTutarLabel).Add("</size></color>")
        End If

        'iskonto yapilamayacak urunlerde  PROMASYONTUTARI tutari gosterilmiyor
        If Not String.IsNullOrWhiteSpace(PromasyonTutarLabel) Then
            sayfa_.Add("<size=").Add(_sekiz).Add("><color=").Add(R(SatirConstRenk.promasyonRenk)).Add("> ").Add(Sabitler.SabitText.Promasyon).Add(":").Add(PromasyonTutarLabel).Add("</size></color>")
        End If

        If Not String.IsNullOrWhiteSpace(UrunEkleriLabel) Then
            ' The line break is added only when something precedes it, so the markup never starts
            ' with an empty line.
            If sayfa_.ToString().Length > 0 Then sayfa_.Add("<br>")
            sayfa_.Add("<size=").Add(_sekiz).Add(">").Add(UrunEkleriLabel).Add("</size>")

            ' The add-ons total line appears only when positive, so free or noted add-ons show
            ' just their text.
            If UruneklerininTutari > 0 Then
                sayfa_.Add("<br> " & "<size=").Add(_sekiz).Add("><color=").Add(R(SatirConstRenk.birlikteSatilanRenk)).Add("> ").Add(Sabitler.SabitText.Tutar).Add(" : ").Add(Sabitler.YuvarlaSatir(UruneklerininTutari)).Add("</color></size>")
            End If
        End If

        If Not String.IsNullOrWhiteSpace(BirlikteSatilanlarLabel) Then
            If sayfa_.ToString().Length > 0 Then sayfa_.Add("<br>")
            sayfa_.Add("<size=").Add(_sekiz).Add(">").Add(BirlikteSatilanlarLabel).Add("</size>")

            If BirliketeSatilanlatTutari > 0 Then
                sayfa_.Add("<br> " & "<size=").Add(_sekiz).Add("><color=").Add(R(SatirConstRenk.birlikteSatilanRenk)).Add("> ").Add(Sabitler.SabitText.Tutar).Add(" : ").Add(Sabitler.YuvarlaSatir(BirliketeSatilanlatTutari)).Add("</color></size>")
            End If
        End If

        'urunadi
        Dim urun_ As New StringBuilder
        ' In the vertical layout, names longer than 38 characters are wrapped at word boundaries.
        ' After the first break, sayac holds the whole builder length, including earlier lines and
        ' the <br> tag, while the limit doubles to 76, 152 and so on. With 10-letter words, the
        ' first line takes three words (33 characters) and the fourth word starts the next line.
        If Not Sabitler.SatirYatay AndAlso AdLabel.Length > 38 Then
            Dim sa As String() = Split(AdLabel, " ")
            Dim sayac As Integer = 0
            Dim kucuk As Integer = 38

            For i As Integer = 0 To sa.Count - 1
                If (sayac + sa(i).ToString().Length) < kucuk Then
                    urun_.Add(sa(i) & " ")
                    sayac = urun_.ToString().Length
                Else
                    urun_.Add("<br>")
                    urun_.Add(sa(i) & " ")
                    sayac = 0
                    kucuk += kucuk
                End If
            Next
        Else
            urun_.Add(AdLabel)
        End If


        'terminalden iptal eilen urunler gosteriliyor
        If Sabitler.Re AndAlso Me.TerminalIptalSepep.ExNotEmpty AndAlso Me.TerminalIptalGarsonAd.ExNotEmpty Then
            urun_.Add("<br><size=12><color=red>" & Me.TerminalIptalSepep & "</size></color>")
            urun_.Add("<br><size=12><color=red>" & Me.TerminalIptalGarsonAd & "</size></color>")
        End If

        ' A collected line keeps its name unbolded. An open line gets a bold name preceded by a
        ' break when other segments exist.
        If TahsilEdildi Then
            Dim dt As String = sayfa_.ToString()
            sayfa_.Clear()
            sayfa_.Add(dt).Add("<br><size=").Add(_on).Add("><color=").Add(R(SatirConstRenk.urumRenk)).Add(">").Add(urun_.ToString().Trim()).Add("</color></size>")
        Else
            If sayfa_.ToString().Length > 0 Then sayfa_.Add("<br>")
            sayfa_.Add("<size=").Add(_on).Add("><color=").Add(R(SatirConstRenk.urumRenk)).Add("><b>").Add(urun_.ToString().Trim()).Add("</b></color></size>")
        End If


        ' The "T" badge and table name appear only when the line belongs to a table other than the
        ' one currently open on the screen. The name is looked up with POS_MASA_ADI_VER.
        If Masa > 0 AndAlso Masa <> Pos_ekrani.GetMasaId Then
            If sayfa_.ToString().Length > 0 Then sayfa_.Add("<br>")
            sayfa_.Add("<backcolor=").Add(R(SatirConstRenk.promasyonRenk)).Add("><color=#ffffff><size=").Add(_yedi).Add("><b> T </b></size></color></backcolor>" & "&nbsp;&nbsp;&nbsp;" & "<size=").Add(_yedi).Add(">").Add(Sabitler.DblLocal.GetString("POS_MASA_ADI_VER @ID=" & Masa)).Add("</size>")
        End If


        Dim rakam_ As New StringBuilder
        ' For example, 2 of 15.00 with 3.00 of extras and 1.50 of discount renders as "2 x 15.00 +
        ' 3.00 - 1.50 = 31.50". TutarLabel supplies the last figure.
        rakam_.Add("<size=").Add(_oniki).Add("><b><color=").Add(R(SatirConstRenk.miktarRenk)).Add(">").Add(MiktarLabel).Add("</color></b></size>")
        rakam_.Add("<size=").Add(_yedi).Add("> x </size><size=").Add(_sekiz).Add("><b><color=").Add(R(SatirConstRenk.fiyatRenk)).Add(">").Add(FiyatLabel).Add("</color></b></size>")
        If BirliketeSatilanlatTutari + UruneklerininTutari > 0 Then
            rakam_.Add("<size=").Add(_yedi).Add("> +</size><size=").Add(_sekiz).Add("><b><color=").Add(R(SatirConstRenk.birlikteSatilanRenk)).Add(">").Add(Sabitler.YuvarlaSatir(BirliketeSatilanlatTutari + UruneklerininTutari)).Add("</color></b></size>")
        End If
        ' Iade negates both the discount amount and the promotion, so on a return this sum is not
        ' above 0 and the minus segment is hidden.
        If (IskontoTutar + Promasyon > 0) Then rakam_.Add("<size=").Add(_yedi).Add("> -</size><size=").Add(_sekiz).Add("><b><color=").Add(R(SatirConstRenk.iskoktoRenk)).Add(">").Add(Sabitler.YuvarlaSatir(IskontoTutar + Promasyon)).Add("</color></b></size>")
        rakam_.Add("<size=").Add(_yedi).Add("> = </size><size=").Add(_oniki).Add("><b><color=").Add(R(SatirConstRenk.tutarRenk)).Add(">").Add(TutarLabel).Add("</color></b></size>")

        Dim rakamtututar As New StringBuilder

        ' The time is shown as HH:mm with zero padding, for example 09:05.
        If Sabitler.PosSatirSaat Then

            'saat
            rakamtututar.Add("<size=").Add(Me._dokuz).Add("><b><color=").Add(R(SatirConstRenk.fiyatRenk)).Add(">").Add(Saat.Hour.ToString.PadLeft(2, "0"c)).Add(":").Add(Saat.Minute.ToString.PadLeft(2, "0"c)).Add("</color></b></size>")
        End If

        Dim sa_ As New StringBuilder
        If Sabitler.PosSatirGarson Then
            'olaylarin garsonlari

            If Not IsNothing(GarsonAd) Then
                ' Abbreviates the waiter as the first word in proper case plus the initial of the
                ' second. "ali veli" becomes "AliV". The appended space guarantees a second
                ' element, so a single name such as "ali" becomes "Ali".
                Dim ss As String() = Split(GarsonAd.Replace("  ", " ") & " ", " ")
                sa_.Add(StrConv(ss(0), VbStrConv.ProperCase) & Mid(ss(1), 1, 1).ToUpper())
            End If
        End If

        ' In restaurant mode, a "Y" badge marks lines whose Yazildi flag is set. Outside
        ' restaurant mode, the waiter is shown only when choosing a seller is mandatory.
        If Sabitler.IsRestorant Then
            'terminalde garson kaiti var
            If Me.Yazildi Then
                rakamtututar.Add(sa_).Add(" <backcolor=").Add(R(SatirConstRenk.birlikteSatilanRenk)).Add("><color=#ffffff><size=").Add(_yedi).Add("><b> Y </b></size></color></backcolor>").Add("&nbsp;&nbsp;&nbsp;")
            Else
                rakamtututar.Add(sa_).Add("&nbsp;&nbsp;&nbsp;")
            End If
        Else
            If Sabitler.SaticiSecmekMecburmu Then
                rakamtututar.Add(sa_).Add("&nbsp;&nbsp;&nbsp;")
            Else
                rakamtututar.Add("")
            End If
        End If

        Dim sayfasaat_ As New StringBuilder
        ' Users whose permission hides amounts see only time and waiter. Collected lines are
        ' wrapped in a strike-through in both cases.
        If Not Sabitler.Yetki.PosEkranindaTutarVeFiyatGorunmez Then


            If Me.TahsilEdildi Then
                sayfasaat_.Add("<s><size=").Add(Me._sekiz).Add(">").Add(rakamtututar.ToString).Add(" <size>").Add(rakam_).Add("</s>")
            Else
                sayfasaat_.Add("<size=").Add(Me._sekiz).Add(">").Add(rakamtututar).Add(" <size>").Add(rakam_)
            End If
        Else
            If Me.TahsilEdildi Then
                sayfasaat_.Add("<s><size=").Add(Me._sekiz).Add(">").Add(rakamtututar.ToString).Add(" <size>").Add("</s>")
            Else
                sayfasaat_.Add("<size=").Add(Me._sekiz).Add(">").Add(rakamtututar).Add(" <size>")
            End If


        End If

        _text.Text = sayfa_.ToString()
        _rakam.Text = sayfasaat_.ToString()

        sayfa_.Clear()
        sayfasaat_.Clear()
        rakam_.Clear()
        urun_.Clear()

        ' The vertical layout sums both label heights and reapplies the width on every call, since
        ' the flag is never cleared on this branch. The horizontal layout sets widths once, in
        ' fifths: with SatirWidth 340 the fifth is 68, so the text label gets 199 and the figures
        ' label 146.
        If Not Sabitler.SatirYatay Then
            Me.Height = _text.Height + _rakam.Height + 1
            If _ekranIlklezOlusturuldu Then
                Me.Width = Sabitler.SatirWidth
            End If
        Else
            Me.Height = _text.Height + 1
            If _ekranIlklezOlusturuldu Then
                Me.Width = Sabitler.SatirWidth
                Dim dildGenisligi As Integer = Sabitler.SatirWidth \ 5
                _text.Width = (dildGenisligi * 3) - 5
                _rakam.Width = (dildGenisligi * 2) + 10
                _ekranIlklezOlusturuldu = False
            End If
        End If

        ' TextChangedEvent fires only when more than one screen exists and second-screen handling
        ' is enabled. Listeners can then read GetTextTxt and GetTextRakam.
        If System.Windows.Forms.Screen.AllScreens.Count > 1 AndAlso Sabitler.IkinciEkranIslemiYapilirmi Then
            RaiseEvent TextChangedEvent(Me, Nothing)
        End If

        ResumeLayout()
    End Sub

    ''' <summary>
    ''' Used for every markup color in Ekran, so a collected line renders entirely in DarkGray
    ''' regardless of the color constants.
    ''' </summary>
    Private Function R(renk As String)
        If TahsilEdildi Then Return "DarkGray"
        Return renk
    End Function

#End Region
#Region "Properties"
    Private _arttirim As Decimal = 0
    ''' <summary>
    ''' A percentage markup on Fiyat. The setter first divides out the old markup and then applies
    ''' the new one. Price 100 with markup 10 becomes 110; changing the markup to 20 takes it back
    ''' to 100 and then to 120. Each step rounds through the Fiyat setter.
    ''' </summary>
    Public Property Arttirim As Decimal
        Get
            Return _arttirim
        End Get
        Set(value As Decimal)
            'eski arttirimi diuzelt
            If (_arttirim > 0) Then
                Fiyat = (Fiyat / (100 + _arttirim)) * 100
            End If
            _arttirim = value

            If (_arttirim > 0) Then
                Fiyat = (Fiyat / 100) * (100 + _arttirim)
            End If

        End Set
    End Property

    Private _promasyon As Decimal = 0
    ''' <summary>
    ''' Assigning adds to the stored promotion instead of replacing it; RemovePromosyon is the way
    ''' to reset it. Tutar + Promasyon is the total before promotion, so the sum is capped there.
    ''' For example, with a total of 50 and no prior promotion, assigning 60 makes Tutar −10, and
    ''' the cap brings the promotion back to 50.
    ''' </summary>
    Public Property Promasyon As Decimal
        Get
            Return _promasyon
        End Get
        Set(value As Decimal)
            _promasyon += value

            If _promasyon > 0 Then
                If _promasyon > (Tutar + Promasyon) Then
                    _promasyon = _tutar + Promasyon
                End If
            End If

            ' An empty label hides the promotion segment in Ekran. A non-zero amount, negative
            ' after Iade included, is shown rounded.
            If Not _promasyon = 0 Then PromasyonTutarLabel = Sabitler.YuvarlaSatir(_promasyon).ToString() Else PromasyonTutarLabel = String.Empty

        End Set
    End Property

    ''' <summary>
    ''' Clears only a positive promotion. A negative one, left by Iade, stays.
    ''' </summary>
    Public Sub RemovePromosyon()
        If Promasyon > 0 Then
            _promasyon = 0
            PromasyonTutarLabel = String.Empty
        End If
    End Sub

    Private _mars As Integer = 0
    Private _marsInit As Integer = 0 'hep mars geliyor 1 oldu
    ''' <summary>
    ''' A non-zero value is kept only when IsMars holds, that is with Mars enabled and a table set.
    ''' Masa must therefore be assigned before Mars, as Yeni and SetRowProperty do. AdLabel shows
    ''' values 0, 1 and 2 as the prefixes "|| ", "&gt; " and "&lt;&gt; ".
    ''' </summary>
    Public Property Mars As Integer
        Get
            Return _mars
        End Get
        Set(value As Integer)
            If IsMars() Then
                _mars = value
            Else
                _mars = 0
            End If
        End Set
    End Property

    Private _masa As Long = 0
    ''' <summary>
    ''' Write-once: assignments after the first non-zero table are ignored. On that first
    ''' assignment, a product that Yeni flagged through _marsInit but that got Mars 0 because no
    ''' table existed yet receives Mars 1, and the line is redrawn.
    ''' </summary>
    Public Property Masa As Long
        Get
            Return _masa
        End Get
        Set(value As Long)
            If _masa = 0 Then
                _masa = value
                If _mars = 0 Then
                    If _marsInit = 1 Then
                        Mars = 1
                        Ekran()
                    End If
                End If
            End If
        End Set
    End Property

    Private Function IsMars() As Boolean
        Return Sabitler.MarsVar AndAlso _masa > 0
    End Function

    Private _paket As Boolean = False
    ''' <summary>
    ''' Adds or removes the package prefix on Ad. This is skipped while _ad is still Nothing, which
    ''' holds only before Ad is first assigned. Setting it always clears selection.
    ''' </summary>
    Public Property Paket As Boolean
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

    Private _kab As Integer
    ''' <summary>
    ''' Keeps a "[n]" prefix on Ad for counts above 1. The old "[n]" text is removed wherever it
    ''' occurs in the name. For example, Kab 3 makes "Pizza" "[3]Pizza", Kab 2 then gives
    ''' "[2]Pizza", and Kab 1 removes the prefix.
    ''' </summary>
    Public Property Kab As Integer
        Get
            Return _kab
        End Get
        Set(value As Integer)
            Ad = Replace(Ad, "[" & _kab & "]", "")
            _kab = value
            If _kab > 1 Then
                Ad = "[" & _kab & "]" & Ad
            End If
        End Set
    End Property


#End Region
#Region "other"

    ''' <summary>
    ''' Deletes the add-on and sold-together rows and zeroes EK_FIYAT in the database. It then
    ''' assigns empty lists through the setters so that totals and labels drop to zero. Tutar and
    ''' the display are not refreshed here.
    ''' </summary>
    Public Sub UrunEkiSil()
        Sabitler.DblLocal.SaveRow("DELETE FROM POS_GECICI_DETAY_URUN_EKLERI WHERE POS_GECICI_DETAY =" & Id, True)
        Sabitler.DblLocal.SaveRow("UPDATE POS_GECICI_DETAY SET  EK_FIYAT =0 WHERE ID=" & Id, True)
        Sabitler.DblLocal.SaveRow("DELETE FROM POS_GECICI_DETAY_BIRLIKTE_SATILANLAR WHERE POS_GECICI_DETAY =" & Id, True)
        Urunekleri = New List(Of UrunEki)
        UrunekleriBirlikteSatilanlar = New List(Of BirlikteSatilan)
    End Sub

    ''' <summary>
    ''' A True flag is trusted without a query. Otherwise POS_YAZILDIMI is asked and its answer
    ''' cached in Yazildi.
    ''' </summary>
    Public Function YazilmisMi() As Boolean
        If Me.Yazildi Then
            Return True
        End If

        Yazildi = Sabitler.DblLocal.GetBoolean("EXEC POS_YAZILDIMI @ID=" & Me.Id)
        Return Yazildi
    End Function

    ''' <summary>
    ''' A line that was never saved (Id 0) counts as deleted. Otherwise a written restaurant line
    ''' first sends a cancel to the kitchen when the caller asks for it. POS_SATIR_SIL is tried, and
    ''' tried once more if it failed while the row still exists. The log is written only after a
    ''' delete call reports success. The result is whether the row is now gone.
    ''' </summary>
    Public Function Sil(silmeBilgisi As DeleteInfo) As Boolean
        If Id <> 0 Then
            If Sabitler.IsRestorant AndAlso silmeBilgisi.Yaz AndAlso YazilmisMi() Then
                Sabitler.PrintFastReport.MutfagaYazIptal(Me.Id, silmeBilgisi.SilmeSebebi)
            End If

            ' ZAMAN must be read before the row is deleted. It is kept in Zaman, which the
            ' parameterless KayitSetiVerIptal writes into the cancel record.
            Zaman = Sabitler.DblLocal.GetDate("SELECT ZAMAN FROM POS_GECICI_DETAY WHERE ID=" & Id)

            If _deleteData() Then
                _deleteWriteLog(silmeBilgisi)
            Else
                If _hasData() Then
                    If _deleteData() Then
                        _deleteWriteLog(silmeBilgisi)
                    End If
                End If
            End If

            Return Not _hasData()
        End If
        Return True
    End Function
    Private Function _deleteData() As Boolean
        Return Sabitler.DblLocal.SaveRow("EXEC POS_SATIR_SIL @ID=" & Id, True)
    End Function
    Private Sub _deleteWriteLog(silmeBilgisi As DeleteInfo)
        Sabitler.GetLog(GetType(Satir).ToString).WriteError(DeleteLog(silmeBilgisi))
    End Sub
    Private Function _hasData() As Boolean
        ' HasResult returns a nullable value here, and .Value reads it directly.
        Return Sabitler.DblLocal.HasResult("SELECT ID FROM POS_GECICI_DETAY WHERE ID=" & Id).Value
    End Function

    ''' <summary>
    ''' Builds the deletion log entry as key:value pairs joined by ListToString. It carries the
    ''' deletion reason and source along with the same fields as ToString.
    ''' </summary>
    Private Function DeleteLog(silmeBilgisi As DeleteInfo) As String
        Dim ll As New List(Of String)
        ll.Add("SilmeSebebi:" & silmeBilgisi.SilmeSebebi)
        ll.Add("NerdenSilindi:" & silmeBilgisi.NerdenSilindi)
        ll.Add("ID:" & Id)
        ll.Add("POS_GECICI:" & PosGeciciId)
        ll.Add("STOK:" & Stok)
        ll.Add("BARKOD:" & Barkod)
        ll.Add("FIYAT:" & Fiyat)
        ll.Add("FIYAT_CARPANI:" & FiyatCarpani)
        ll.Add("ISKONTO:" & Iskonto)
        ll.Add("MIKTAR:" & Miktar)
        ll.Add("CARPAN:" & Carpan)
        ll.Add("YAZILDI:" & Yazildi)
        ll.Add("GARSON:" & Garson)
        ll.Add("MASA:" & Masa)
        ll.Add("SAAT:" & Saat.ToString("yyyy-MM-dd HH:mm:ss.fff"))
        Return Sabitler.ListToString(ll)
    End Function

    'urun iptal islemini ayni urunde farki miktar girilerek iptal edilme isteniyor bu yuzden dbl
    Public Function KayitSetiVerIptal() As Hashtable
        'sunu demek istiyor eger sadece miktar degistirilmisse, yazildi degerine bakarak karar veriliyor
        Dim f As Decimal = Fiyat
        ' Builds a cancel record for the whole line. When a discount amount or promotion exists,
        ' the record carries the net unit price and an empty discount. For example, 3 at 20.00
        ' with 10% off gives Tutar 54.00, so FIYAT is 18.00 and ISKONTO is empty.
        Dim i As String = Iskonto

        'iskonto tutar var
        If IskontoTutar > 0 OrElse _promasyon > 0 Then
            f = Tutar / Miktar
            i = String.Empty
        End If

        ' TABLO names the target table for the data layer. The remaining keys mirror the line's
        ' own columns so that the cancel row describes the same product.
        Dim kayitDatasi As New Hashtable
        With kayitDatasi
            .Add("ID", 0)
            .Add("POS_GECICI_IPTAL", "FOREGEN_KEY")
            .Add("STOK", Stok)
            .Add("BARKOD", Barkod)
            .Add("FIYAT_CARPANI", FiyatCarpani)
            .Add("ISKONTO", i) 'iskonto degil. yeni olacak. iskontolu fiyattir
            .Add("KDV_PAREKENDE", KdvParekende)
            .Add("DOVIZ_AD", DovizAd)
            .Add("FIYAT", f) 'iskonto degil. yeni olacak. iskontolu fiyattir
            .Add("KDV_DAHILMI", KdvDahilmi)
            .Add("DEPARTMAN", Departman)
            .Add("MIKTAR", Miktar)
            .Add("YAZILDI", Yazildi)
            .Add("IKRAM_ONCESI_FIYAT", IkramOncesiFiyat)
            .Add("ISLEM_DURUMU", IslemDurumu)
            .Add("GARSON", Garson)
            .Add("SAAT", Saat.ToString("yyyy-MM-dd HH:mm:ss.fff"))
            .Add("CARPAN", Carpan)
            .Add("STOK_BIRIM", StokBirimId)
            .Add("MARS", Mars) 'yoksa mars iptal dusuyo
            .Add("KAB", Kab)
            .Add("MASA", Masa)
            .Add("SERI_NO", Me.SeriNo)
            .Add("PARTI_NO", Me.PartiNo) 'lot sirket icin geciyor
            ' Uses Zaman as read from the database in Sil. The partial overload stamps the current
            ' time instead.
            .Add("ZAMAN", Zaman.ToString("yyyy-MM-dd HH:mm:ss.fff"))
            .Add("POS_GECICI", Me.PosGeciciId)
            .Add("TABLO", "POS_GECICI_DETAY_IPTAL")
            .Add("IS", "S")
        End With

        Return kayitDatasi
    End Function

    ''' <summary>
    ''' Partial cancel: same net-price rule as above, with MIKTAR set to iptalMiktari. byrefTutar
    ''' returns the cancelled amount. With the 18.00 net price above, cancelling 1 reports 18.00.
    ''' </summary>
    Public Function KayitSetiVerIptal(iptalMiktari As Decimal, ByRef byrefTutar As Decimal) As Hashtable
        'sunu demek istiyor eger sadece miktar degistirilmisse, yazildi degerine bakarak karar veriliyor
        Dim f As Decimal = Fiyat
        Dim i As String = Iskonto

        'iskonto tutar var
        If IskontoTutar > 0 OrElse _promasyon > 0 Then
            f = Tutar / Miktar
            i = String.Empty
        End If

        byrefTutar = f * iptalMiktari

        Dim kayitDatasi As New Hashtable
        With kayitDatasi
            .Add("ID", 0)
            .Add("POS_GECICI_IPTAL", "FOREGEN_KEY")
            .Add("STOK", Stok)
            .Add("BARKOD", Barkod)
            .Add("FIYAT_CARPANI", FiyatCarpani)
            .Add("ISKONTO", i) 'iskonto degil. yeni olacak. iskontolu fiyattir
            .Add("KDV_PAREKENDE", KdvParekende)
            .Add("DOVIZ_AD", DovizAd)
            .Add("FIYAT", f) 'iskonto degil. yeni olacak. iskontolu fiyattir
            .Add("KDV_DAHILMI", KdvDahilmi)
            .Add("DEPARTMAN", Departman)
            .Add("MIKTAR", iptalMiktari)
            .Add("YAZILDI", Yazildi)
            .Add("IKRAM_ONCESI_FIYAT", IkramOncesiFiyat)
            .Add("ISLEM_DURUMU", IslemDurumu)
            .Add("GARSON", Garson)
            .Add("SAAT", Saat.ToString("yyyy-MM-dd HH:mm:ss.fff"))
            .Add("CARPAN", Carpan)
            .Add("STOK_BIRIM", StokBirimId)
            .Add("MARS", Mars) 'yoksa mars iptal dusuyo
            .Add("KAB", Kab)
            .Add("MASA", Masa)
            .Add("SERI_NO", Me.SeriNo)
            .Add("PARTI_NO", Me.PartiNo) 'lot sirket icin geciyor
            .Add("ZAMAN", Date.Now.ToString("yyyy-MM-dd HH:mm:ss.fff"))
            .Add("POS_GECICI", Me.PosGeciciId)
            .Add("TABLO", "POS_GECICI_DETAY_IPTAL")
            .Add("IS", "S")
        End With

        Return kayitDatasi
    End Function
    'yeni satir
    Public Function Yeni(p As SatirYeniParameter, Optional ByRef errorMessage As String = "") As Boolean
        ' Any exception is logged under this type's name and reported as False. errorMessage is
        ' filled only for the validation failures below.
        Try
            ' Without stock information nothing is set, and the method falls through to False.
            If Not IsNothing(p.StokInfo) Then

                ' For units that do not allow fractions, the quantity must equal its integer
                ' conversion. A quantity of 2 passes, while 1.5 is rejected with the
                ' NOKTASIZ_BIRIM message.
                If Not NoktasizBirim.GetInstance.IsContinue(p.StokInfo.StokBirimId, p.StokInfo.Barkod) Then
                    If Not p.Miktar = Sabitler.CInt_(p.Miktar, 0) Then
                        errorMessage = Sabitler.Dil.Cevir("NOKTASIZ_BIRIM", False)
                        Return False
                    End If
                End If

                ' A priced product whose rounded total is not above zero, such as a tiny price
                ' times a tiny quantity, is rejected before any field changes.
                If p.StokInfo.Fiyat > 0 Then
                    Dim tutar_ As Decimal = Sabitler.YuvarlaSatir(p.StokInfo.Fiyat * p.Miktar)

                    If Not tutar_ > 0 Then
                        errorMessage = Sabitler.Dil.Cevir("TUTAR_SIFIR_OLAMAZ", False)
                        Return False
                    End If
                End If

                Dara = p.Dara
                ' Masa is assigned before Mars below, so that the Mars setter already sees the
                ' table.
                Masa = p.Masa
                PosGeciciId = p.PosGecici

                Dim row As StokArama = p.StokInfo
                ' For price-asked units, FiyatSor opens a dialog and overwrites row.Fiyat and
                ' row.KdvDahilmi before the list price is derived from them.
                If Sabitler.FiyatSorulacakBirim.Contains(row.StokBirimId) Then
                    FiyatSor(row)
                End If

                FiyatId = row.FiyatAd
                ' A HapyHours object from an earlier call is kept if none is passed. A fresh one
                ' is created only when none exists, because the Iskonto getter and setter
                ' dereference it.
                If Not IsNothing(p.HapyHours) Then
                    HapyHours = p.HapyHours
                Else
                    If IsNothing(HapyHours) Then
                        HapyHours = New HapyHouse
                    End If
                End If

                PostaTutarSuredenHesaplanir = row.TutarSuredenHesaplanir
                FiyatCarpani = If(p.FiyatCarpani <> 0, p.FiyatCarpani, 1)
                Stok = row.Id

                ' _marsInit remembers the product flag, so the Masa setter can apply Mars 1 once a
                ' table arrives.
                If row.Mars Then
                    Mars = 1
                    _marsInit = 1
                Else
                    Mars = 0
                End If
                Saat = Date.Now
                Sandalye = p.Sandalye
                If Sabitler.IsRestorant Then
                    ' In restaurant mode the seat name is fetched from the database for this
                    ' receipt and seat.
                    SandalyeAd = Sabitler.DblLocal.GetString("POS_SATIR_YENI_SANDALYE_ADI @POS_GECICI=" & p.PosGecici & ",@SANDALYE=" & p.Sandalye)
                End If

                Barkod = row.Barkod
                Ad = row.Ad
                Puan = row.Puan

                ' A printer chosen by the caller replaces all three product printers, and the
                ' other two are cleared.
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
                PartiNoZorunlu = row.PartiNoZorunlu

                If row.PosSatistaKdvToptan Then KdvParekende = row.KdvToptan Else KdvParekende = row.KdvParekende
                DovizAd = row.DovizAd
                Sira = row.Sira
                Carpan = row.Carpan
                PuanVeremez = row.PuanVermez

                KdvDahilmi = True 'OLD restormat alinan fiyatlar her zaman kdvli
                ' Net list prices are grossed up by the VAT rate. For example, 100.00 at 18
                ' becomes 118.00. The line always stores VAT-inclusive prices, since KdvDahilmi is
                ' forced to True above.
                If Not row.KdvDahilmi Then
                    ListeFiyati = Sabitler.CDec_(Sabitler.YuvarlaSatir((Sabitler.CDec_(row.Fiyat, 0) / 100) * (100 + Sabitler.CDec_(KdvParekende, 0))), 0)
                Else
                    ListeFiyati = row.Fiyat
                End If

                ' Foreign-currency prices are multiplied by the exchange rate, and the currency is
                ' reset to 1, so the line is always kept in currency 1.
                If Not DovizAd = 1 Then
                    ListeFiyati = Sabitler.YuvarlaSatir(Sabitler.DblLocal.GetKur(DovizAd, 0) * ListeFiyati)
                    DovizAd = 1
                End If

                ' A zero requested price falls back to the list price unless the caller allows a
                ' zero price.
                If p.Fiyat = 0 AndAlso Not p.FiyatiSifirOlabilir Then
                    Fiyat = ListeFiyati
                Else
                    Fiyat = p.Fiyat
                End If

                SonAlisFiyat = row.SonAlisFiyati
                Departman = row.Depaertman
                StokBirim = row.StokBirimAd
                ' Time-based products start at the stock's minimum duration in minutes, and the
                ' quantity is that value in hours. For example, a 30-minute minimum gives 0.5.
                ' PostaTutarSuredenHesaplanir is already set, so the Miktar setter below adds the
                ' {minutes} prefix to the label.
                If PostaTutarSuredenHesaplanir Then
                    Dim sure As Decimal = CheckTutardanSureDakika(0)
                    p.Miktar = Sabitler.YuvarlaSatir(Sabitler.CDec_(sure / 60, 0))
                    BirimLabel = Sabitler.SabitText.SureliDakika & CStr(sure)
                End If
                Miktar = p.Miktar

                ' For electronic receipts, a taxed line whose VAT amount rounds to zero is
                ' rejected with an error that names the product.
                If KdvParekende > 0 AndAlso FactoryFatura.GetInstance.Gonderici.EFis AndAlso Fiyat > 0 Then
                    Dim exKdvTutar As Decimal = Sabitler.YuvarlaSatir((Miktar * Fiyat / 100) * KdvParekende)
                    If exKdvTutar = 0 Then
                        errorMessage = Ad & "<size=20><color=blue><br> için kdv hesaplanamıyor</color></size>"
                        Return False
                    End If
                End If

                StokBirimId = row.StokBirimId

                Yazildi = False
                Garsoniye = row.Garsoniye
                ' The product's own discount and fixed discount amount apply only when discount
                ' definitions are off or the receipt is an ENT order. The fixed amount becomes a
                ' percentage of the unit price: price 50.00 with amount 5.00 gives t_ 45.00 and a
                ' rate of 10, appended as "+10" after any existing discount. Price-asked units,
                ' and amounts at or above the price, are skipped.
                If Not Sabitler.IskontoTanimlariKullanilirmi OrElse isEntSiparis() Then
                    If Not Sabitler.IndirimYapilamazFiyatlar.Contains(FiyatId) Then
                        Iskonto = row.Iskonto
                    Else
                        Iskonto = ""
                    End If

                    If row.IskontoTutar > 0 Then
                        If Not Sabitler.FiyatSorulacakBirim.Contains(row.StokBirimId) Then
                            Dim t_ As Decimal = Fiyat - row.IskontoTutar 'miktar carpilmadan

                            If t_ > 0 Then
                                Dim iskontoOran As Decimal = Sabitler.Yuvarla15(100 - ((t_ * 100) / Fiyat))
                                If Utility.Util.IndirimYuzdesi(Iskonto) = 0 Then
                                    Iskonto = iskontoOran.ToString()
                                Else
                                    Iskonto = Iskonto & "+" & iskontoOran.ToString
                                End If
                            End If
                        End If
                    End If
                End If

                ' May replace the price or discount with a customer agreement or a defined
                ' discount. Kab comes after Ad so its prefix wraps the final name.
                IskontolariAl()

                Kab = p.Kap
                Me.SeriNo = p.SeriNo
                PartiNo = If(p.PartiNo, String.Empty)
                ' Computes the total, renders, highlights the new line through Buyuk, and returns
                ' whether the save succeeded.
                TutarHesapla()
                Ekran()
                Buyuk()

                Return KaydetSatir(p.DegisecekYazicilar)
            End If
        Catch ex As Exception
            Sabitler.GetLog(Me.GetType.Name).WriteError(ex)
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Asks for a price in one of two dialogs, chosen by ExGarsoniyeUrunuEski. Unparseable input
    ''' becomes 0, and the second dialog may also change the currency. The entered price is treated
    ''' as VAT-inclusive. A zero price plays a sound but is still applied.
    ''' </summary>
    Private Sub FiyatSor(row As StokArama)
        If Pos_Ekrani_Method.ExGarsoniyeUrunuEski(row.Barkod) Then
            Using f As New SayiGirisiFrm
                f.Barkod = row.Barkod
                f.ACIKLAMA_LBL.Text = row.Ad
                f.BASLIK_LBL.Name = "FIYAT_GRISI"
                f.ShowDialog()
                Dim fi As Decimal = Sabitler.CDec_(f.girilenDeger.Text, 0)
                row.Fiyat = fi
                row.KdvDahilmi = True
                If fi = 0 Then
                    SesVerEnt.GetInstance.SesVer("")
                End If
            End Using
        Else
            Using formFiyat As New SorulanFiyat
                formFiyat.Barkod = row.Barkod
                formFiyat.ACIKLAMA_LBL.Text = row.Ad
                formFiyat.ShowDialog()
                Dim fiyat_ As Decimal = Sabitler.CDec_(formFiyat.girilenDeger.Text, 0)
                Dim fId As Long = Sabitler.Clng_(formFiyat.Doviz.EditValue, 0)
                row.Fiyat = fiyat_
                If Not fId = 0 Then row.DovizAd = fId
                row.KdvDahilmi = True
                If fiyat_ = 0 Then
                    SesVerEnt.GetInstance.SesVer("")
                End If
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Skipped for ENT orders. Otherwise the customer's agreements are searched by barcode, for an
    ''' address of 0 or the customer's own address. A matching agreement's price is used only when
    ''' positive, but its discount always replaces the line discount. Without a match, defined
    ''' discounts are checked.
    ''' </summary>
    Private Sub IskontolariAl()
        If isEntSiparis() Then Return
        If Not IsNothing(Pos_Ekrani.Carii.AnlasmaliUrunler) AndAlso Pos_Ekrani.Carii.AnlasmaliUrunler.Count > 0 Then
            Dim cariAdresId As Long = Pos_Ekrani.Carii.CariAdresId
            Dim anlasma As AnlasmaliUrun = Pos_Ekrani.Carii.AnlasmaliUrunler.Find(Function(urun As AnlasmaliUrun) urun.Barkod = Me.Barkod AndAlso (urun.CariAdres = 0 OrElse urun.CariAdres = cariAdresId))
            If anlasma IsNot Nothing Then
                If anlasma.Fiyat > 0 Then
                    Fiyat = anlasma.Fiyat
                End If
                Iskonto = anlasma.Iskonto
            Else
                IskontolarKontrol()
            End If
        Else
            IskontolarKontrol()
        End If
    End Sub

    ''' <summary>
    ''' True when this receipt's POS_GECICI row has an ENT_FIRMA_ID above 0.
    ''' </summary>
    Private Function isEntSiparis() As Boolean
        Return Sabitler.DblLocal.Has("SELECT ENT_FIRMA_ID FROM POS_GECICI WHERE ID= " & PosGeciciId & " AND ENT_FIRMA_ID > 0", True, 120, "LOCAL")
    End Function

    ''' <summary>
    ''' Stock marked as not discountable is left alone. Otherwise defined discounts are fetched only
    ''' when happy hours allow them, definitions are enabled, the product is not a garsoniye product
    ''' and the receipt is not an expense voucher. The lookup passes quantity times Carpan. A result
    ''' with a zero rate leaves the current discount unchanged.
    ''' </summary>
    Private Sub IskontolarKontrol()
        If Sabitler.IndirimYapilamazUrunler.Contains(Stok) Then Exit Sub
        If HapyHours.IsTanimliIndirimleriAlirmi AndAlso Sabitler.IskontoTanimlariKullanilirmi AndAlso Pos_Ekrani_Method.ExGarsoniyeUrunuDegil(Barkod) AndAlso Not Pos_Ekrani.GeciciBelgeTipiGiderPusulasimi Then
            Dim iskontoDegeri As String = Sabitler.DblLocal.GetStringProcedure("ISKONTO_GETIR", New Hashtable From {
                                        {"BELGE_YONU", 2},
                                        {"TARIH", Date.Now},
                                        {"CARI", Pos_Ekrani.Carii.Id},
                                        {"STOK", Stok},
                                        {"FIYAT_AD", FiyatId},
                                        {"MIKTAR", Miktar * Carpan},
                                        {"LOKASYON", Sabitler.Lokasyon}
                                    })
            If Utility.Util.IndirimYuzdesi(iskontoDegeri) = 0 Then

            Else
                Iskonto = Utility.Util.IskontoDuzenle(iskontoDegeri)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Writes the line discount chained with the receipt-level rate into ISKONTO_HESAP for the
    ''' saved row only. The in-memory discount and totals stay as they are.
    ''' </summary>
    Public WriteOnly Property FisIskontoOran As Decimal
        Set(value As Decimal)
            Sabitler.DblLocal.SaveRow("UPDATE POS_GECICI_DETAY SET ISKONTO_HESAP =" & Sabitler.BolgeselSayi(Utility.Util.IndirimYuzdesi(Iskonto & "+" & value).ToString()) & " WHERE ID=" & Id, True)
        End Set
    End Property

    'satir kayit
    Private Function KaydetSatir(Optional degisecekYazicilar As Hashtable = Nothing) As Boolean

        ' Saves the line row through LocalDataLayer and takes Id from the result. The add-ons and
        ' items sold together are then rewritten under that Id. If either fails, a message box
        ' appears and False is returned, while the line row itself stays saved.
        Try
            'OLD bu metoda, yeni olan bu sekilde isminde yazyici degisecekse bir
            'degisken eklendi. Bunu sonraki asamalarda yazicilarin degistirilcegini onemsiz 
            'mesela restarauntta bir urunn yazicisi degistiginde kategorisi degisinjor mesela bu yazici isaminin
            'degitikinde o kategoriye ait diger urunleri de degistirmek istersek eski yazici ile butun urunleri bullup yeni yaziciyla degistirebilir anlamina gelmiyor bu sadece
            'kullanilisna bagli

            Dim kayitDatasi As New Hashtable
            With kayitDatasi
                .Add("ID", Id)
                .Add("SANDALYE", Sandalye)
                .Add("TAHSIL_EDILDI", Me.TahsilEdildi)
                .Add("POS_GECICI", PosGeciciId)
                .Add("STOK", Stok)
                .Add("BARKOD", Barkod)
                .Add("FIYAT_CARPANI", FiyatCarpani)
                ' Stores the raw discount without the happy-hours rate. ISKONTO_HESAP below uses
                ' the getter, which includes that rate.
                .Add("ISKONTO", _iskonto) 'iskonto degil. yeni olacak. iskontolu fiyattir
                .Add("PUAN", Me.Puan)

                ' Printer columns are added only for a line not yet saved. After that, printers
                ' change through SaveMasaAndYazici or YaziciDegisti.
                SetYazici(degisecekYazicilar, kayitDatasi)

                .Add("ISKONTO_HESAP", Utility.Util.IndirimYuzdesi(Iskonto))
                .Add("SERINO_ZORUNLU", SerinoZorunlu)
                .Add("PARTI_NO_ZORUNLU", PartiNoZorunlu)
                .Add("KDV_PAREKENDE", KdvParekende)
                .Add("DOVIZ_AD", DovizAd)
                .Add("FIYAT", Fiyat)
                .Add("EK_FIYAT", UrunEklerininFiyati + BirlikteSatilanlarinFiyati)
                .Add("KDV_DAHILMI", KdvDahilmi)
                .Add("SON_ALIS_FIYAT", SonAlisFiyat)
                .Add("DEPARTMAN", Departman)
                .Add("STOK_BIRIM_AD", StokBirim)
                .Add("MIKTAR", Miktar)
                .Add("YAZILDI", Yazildi)
                .Add("IKRAM_ONCESI_FIYAT", IkramOncesiFiyat)
                .Add("ISLEM_DURUMU", IslemDurumu)
                .Add("GARSON", Garson)
                .Add("SAAT", Saat.ToString("yyyy-MM-dd HH:mm:ss.fff"))
                .Add("CARPAN", Carpan)
                .Add("STOK_BIRIM", StokBirimId)
                .Add("TUTAR", Tutar)
                .Add("ISKONTO_TUTAR", IskontoTutar)
                .Add("LISTE_FIYATI", ListeFiyati)
                .Add("SIRA", Sira)
                .Add("PAKET", Paket)
                .Add("MARS", Mars)
                .Add("MASA", Masa)
                .Add("KAB", Kab)
                .Add("SERI_NO", Me.SeriNo)
                .Add("PARTI_NO", PartiNo) 'lot sirket icin geciyor
                .Add("POSTA_TUTAR_SUREDEN_HESAPLANIR", PostaTutarSuredenHesaplanir)
                .Add("SURE_DURDUR", SureDurdur)
                .Add("PROMASYON", Promasyon)
                .Add("ARTTIRIM", Arttirim)
                .Add("GARSONIYE", Garsoniye)
                .Add("FIYAT_ID", FiyatId)
                .Add("PUAN_VEREMEZ", PuanVeremez)
                .Add("LOKASYON", Sabitler.Lokasyon)
                .Add("DARA", Dara)
                .Add("AD", Ad)

                ' Stored as a one-element JSON list, the shape SetRowProperty reads back as
                ' element 0. A serialization failure stores an empty string instead of aborting
                ' the save.
                Try
                    .Add("HAYP_HOURS", New JavaScriptSerializer().Serialize(New List(Of HapyHouse) From {HapyHours}))
                Catch exp As Exception
                    .Add("HAYP_HOURS", "")
                End Try

                'kaydte gostermez
                'degil buyuk olcaktan bizim
                If Not IsNothing(Urunekleri) AndAlso Urunekleri.Count > 0 Then .Add("URUN_EKLERI_VAR_MI", 1)
                If Not IsNothing(UrunekleriBirlikteSatilanlar) AndAlso UrunekleriBirlikteSatilanlar.Count > 0 Then .Add("BIRLIKTE_SATILANLAR_MI", 1)

                .Add("TABLO", "POS_GECICI_DETAY")
                .Add("IS", "S")
            End With

            Using cc2 As New LocalDataLayer
                cc2.Save(New ArrayList From {kayitDatasi}, "SATIR", Nothing)
                If Not cc2.KayitDurumu.Hatavarmi Then
                    Id = cc2.KayitDurumu.Id

                    If Not KaydetUrunEkleri() Then
                        MsgBox("Bize bildirin - 1")
                        Return False
                    End If

                    If Not KaydetBirlikteSatilanlar() Then
                        MsgBox("Bize bildirin - 2")
                        Return False
                    End If

                    Return True
                End If
            End Using
        Catch exp As Exception
            Sabitler.GetLog(Me.GetType.Name).WriteError(exp)
        End Try

        Return False


    End Function

    ''' <summary>
    ''' Only on the first save, remaps each printer number through degisecekYazicilar, with old
    ''' numbers as keys and new ones as values, then adds the three columns. Hashtable lookups
    ''' compare boxed keys, so the keys must be Integer: a Long key 5 does not match printer 5.
    ''' </summary>
    Private Sub SetYazici(degisecekYazicilar As Hashtable, value As Hashtable)
        If Id = 0 Then
            'yazicilarin farkli bir yola sapilabiliyor. mesela sandalye urun takip programi degistirdigi icin
            If Not IsNothing(degisecekYazicilar) Then
                If degisecekYazicilar.Contains(Yazici) Then
                    Yazici = Sabitler.Conv.CInt_(degisecekYazicilar(Yazici), 0)
                End If

                If degisecekYazicilar.Contains(Yazici2) Then
                    Yazici2 = Sabitler.Conv.CInt_(degisecekYazicilar(Yazici2), 0)
                End If

                If degisecekYazicilar.Contains(Yazici3) Then
                    Yazici3 = Sabitler.Conv.CInt_(degisecekYazicilar(Yazici3), 0)
                End If
            End If

            value.Add("YAZICI", Yazici)
            value.Add("YAZICI_2", Yazici2)
            value.Add("YAZICI_3", Yazici3)
        End If
    End Sub

    ''' <summary>
    ''' Writes the current Mars, table and printers directly to the saved row, without the rest of
    ''' the line.
    ''' </summary>
    Public Sub SaveMasaAndYazici()
        Sabitler.DblLocal.SaveRow("UPDATE POS_GECICI_DETAY SET MARS = " & Mars & ", MASA=" & Masa & ", YAZICI = " & Yazici & " , YAZICI_2 = " & Yazici2 & " ,YAZICI_3 = " & Yazici3 & " WHERE ID= " & Id, True)
    End Sub

    ''' <summary>
    ''' Rewrites all add-ons. Existing rows are deleted and the flag reset to 0, then each add-on is
    ''' inserted with a queued update that sets the flag to 1, and its new Id is stored. If any
    ''' insert fails, all rows are deleted again and False is returned. An add-on with quantity 0
    ''' takes MiktarInt, so a line of 2.5 records 1.
    ''' </summary>
    Private Function KaydetUrunEkleri() As Boolean
        Using cc As New LocalDataLayer
            'URUN_EKLERI_VAR_MI bilgisini gecici de saklamaliyiz. urun ekleri kaydederken guncelleme yapiyoruz. onu teyid icin
            cc.SaveRow("DELETE FROM POS_GECICI_DETAY_URUN_EKLERI WHERE POS_GECICI_DETAY=" & Id, True)
            cc.SaveRow("UPDATE POS_GECICI_DETAY SET URUN_EKLERI_VAR_MI=0 WHERE ID=" & Me.Id, True)

            If Not IsNothing(Urunekleri) Then
                Dim sonuc As Boolean = True

                For Each ek As UrunEki In Urunekleri
                    Dim kayitDatasi As New Hashtable
                    With kayitDatasi
                        .Add("ID", 0)
                        .Add("POS_GECICI_DETAY", Me.Id)
                        .Add("IND", ek.Ind)
                        .Add("FIYAT", ek.Fiyat)
                        .Add("IKRAM_ONCESI_FIYAT", ek.IkramOncesiFiyat)
                        .Add("AD", ek.Ad)
                        .Add("MIKTAR", If(ek.Miktar > 0, ek.Miktar, MiktarInt))
                        .Add("TABLO", "POS_GECICI_DETAY_URUN_EKLERI")
                        .Add("IS", "S")
                    End With
                    cc.AddSql("UPDATE POS_GECICI_DETAY SET URUN_EKLERI_VAR_MI=1 WHERE ID=" & Me.Id)
                    cc.Save(New ArrayList From {kayitDatasi}, "POS_GECICI_DETAY_URUN_EKLERI", Nothing)
                    If cc.KayitDurumu.Hatavarmi Then sonuc = False Else ek.Id = cc.KayitDurumu.Id
                Next

                If Not sonuc Then cc.SaveRow("DELETE FROM POS_GECICI_DETAY_URUN_EKLERI WHERE POS_GECICI_DETAY=" & Me.Id, True)

                Return sonuc
            End If

            Return True
        End Using
    End Function

    ''' <summary>
    ''' Same rewrite scheme as KaydetUrunEkleri for items sold together. Their quantities are stored
    ''' as they are, with no fallback.
    ''' </summary>
    Private Function KaydetBirlikteSatilanlar() As Boolean
        Using cc As New LocalDataLayer
            cc.SaveRow("DELETE FROM POS_GECICI_DETAY_BIRLIKTE_SATILANLAR WHERE POS_GECICI_DETAY=" & Id, True)
            cc.SaveRow("UPDATE POS_GECICI_DETAY SET BIRLIKTE_SATILANLAR_MI=0 WHERE ID=" & Me.Id, True)
            If Not IsNothing(UrunekleriBirlikteSatilanlar) Then
                Dim sonuc As Boolean = True
                For Each bs As BirlikteSatilan In UrunekleriBirlikteSatilanlar
                    Dim kayitDatasi As New Hashtable
                    With kayitDatasi
                        .Add("ID", 0)
                        .Add("POS_GECICI_DETAY", Me.Id)
                        .Add("IND", bs.Ind)
                        .Add("FIYAT", bs.Fiyat)
                        .Add("IKRAM_ONCESI_FIYAT", bs.IkramOncesiFiyat)
                        .Add("MIKTAR", bs.Miktar)
                        .Add("SECIM_GRUBU", bs.SecimGrubu)
                        .Add("FIYATI_DATADAN_ALIR", bs.FiyatDatadanAlir)
                        .Add("TABLO", "POS_GECICI_DETAY_BIRLIKTE_SATILANLAR")
                        .Add("IS", "S")
                    End With
                    cc.AddSql("UPDATE POS_GECICI_DETAY SET BIRLIKTE_SATILANLAR_MI=1 WHERE ID=" & Me.Id)
                    cc.Save(New ArrayList From {kayitDatasi}, "POS_GECICI_DETAY_BIRLIKTE_SATILANLAR", Nothing)
                    If cc.KayitDurumu.Hatavarmi Then sonuc = False Else bs.Id = cc.KayitDurumu.Id
                Next

                If Not sonuc Then cc.SaveRow("DELETE FROM POS_GECICI_DETAY_BIRLIKTE_SATILANLAR WHERE POS_GECICI_DETAY=" & Me.Id, True)

                Return sonuc
            End If

            Return True
        End Using
    End Function

    ''' <summary>
    ''' Adds m to the quantity in the direction of its sign, so a return line of −2 plus 1 becomes
    ''' −3. The discount and extras are re-assigned so their setters recompute for the new quantity.
    ''' The method neither saves nor calls Ekran; it only refreshes the second screen.
    ''' </summary>
    Public Sub Artir(Optional m As Decimal = 1, Optional kabGelen As Integer = 0)
        'miktarlar negatif
        If Miktar < 0 Then m *= -1
        Miktar += m
        Kab = Kab + kabGelen
        Iskonto = _iskonto
        Urunekleri = _urunekleri
        UrunekleriBirlikteSatilanlar = _birlikteSatilanlar

        Saat = Date.Now()


        Pos_Ekrani.XIkinciEkraniYenile(Me)
        If (_secilimi) Then Secilimi = False
    End Sub

    ''' <summary>
    ''' Sets the quantity outright with the line's sign preserved. The time stamp is refreshed only
    ''' when the new value exceeds the current one: going from 2 to 5 updates Saat, while going from
    ''' 5 to 3 keeps it.
    ''' </summary>
    Public Sub Duzelt(Optional m As Decimal = 1)
        'miktarlar negatif
        If Miktar < 0 Then m *= -1
        'miktar degisiyorsa
        If (m > Miktar) Then Saat = Date.Now()
        Miktar = m
        Iskonto = _iskonto
        Urunekleri = _urunekleri
        UrunekleriBirlikteSatilanlar = _birlikteSatilanlar

        Pos_Ekrani.XIkinciEkraniYenile(Me)
        If (_secilimi) Then Secilimi = False
    End Sub

    'POS_TEST_1009 - ZAYI DURUM DUZELTILMELI
    Public Sub Azalt()
        If Miktar > 1 Then
            Miktar -= 1
            Iskonto = _iskonto
            Urunekleri = _urunekleri
            UrunekleriBirlikteSatilanlar = _birlikteSatilanlar
        Else
            If Me.IslemDurumu = 2 AndAlso Miktar < -1 Then
                Miktar += 1
                Iskonto = _iskonto
                Urunekleri = _urunekleri
                UrunekleriBirlikteSatilanlar = _birlikteSatilanlar
            End If
        End If
        Pos_Ekrani.XIkinciEkraniYenile(Me)
        If (_secilimi) Then Secilimi = False
    End Sub

    ''' <summary>
    ''' For a free line (state 1), values what it would have cost: quantity times the pre-free price
    ''' times the multiplier, minus the discount, plus the add-ons total and the items sold together
    ''' at their pre-free prices. For example, 2 at 15.00 with nothing else gives 30.00, or 33.00
    ''' for a net line at 10% VAT. Any other state gives 0.
    ''' </summary>
    Private Function IkramHesapla() As Decimal
        If IslemDurumu = 1 Then
            Dim uruneklerininTutariIkramOncesiFiyat As Decimal = 0

            If Not UrunekleriBirlikteSatilanlar.ExEmptyList Then
                For Each bs As BirlikteSatilan In UrunekleriBirlikteSatilanlar
                    uruneklerininTutariIkramOncesiFiyat += bs.IkramOncesiFiyat * bs.Miktar
                Next
            End If

            If KdvDahilmi Then
                Return Sabitler.YuvarlaSatir((Me._miktar * Me.IkramOncesiFiyat * Me.FiyatCarpani) - Me.IskontoTutar + Me.UruneklerininTutari + uruneklerininTutariIkramOncesiFiyat)
            Else
                Return Sabitler.YuvarlaSatir((((Me._miktar * Me.IkramOncesiFiyat * Me.FiyatCarpani) - Me.IskontoTutar + Me.UruneklerininTutari + uruneklerininTutariIkramOncesiFiyat) / 100) * (100 + Me.KdvParekende))
            End If

        End If

        Return 0
    End Function

    Public ReadOnly Property IkramHesap As Decimal
        Get
            Return IkramHesapla()
        End Get
    End Property


    ''' <summary>
    ''' A toggle that uses a zero price as its state. A line at price 0 gets its main, add-on and
    ''' sold-together prices restored from their pre-free values. Any other line has those prices
    ''' moved aside and zeroed. The lists are re-assigned in both cases so their totals follow.
    ''' </summary>
    Public Sub Ikram()
        If _fiyat = 0 Then
            Fiyat = IkramOncesiFiyat
            IkramOncesiFiyat = 0
            IslemDurumu = 0
            RemoveIkram()
            For Each ur As UrunEki In _urunekleri
                ur.Fiyat = ur.IkramOncesiFiyat
                ur.IkramOncesiFiyat = 0
            Next
            Urunekleri = _urunekleri

            For Each bl As BirlikteSatilan In UrunekleriBirlikteSatilanlar
                bl.Fiyat = bl.IkramOncesiFiyat
                bl.IkramOncesiFiyat = 0
            Next
            UrunekleriBirlikteSatilanlar = _birlikteSatilanlar

        Else
            AddIkram()
            IkramOncesiFiyat = _fiyat
            Fiyat = 0 ' Ikram yapilmisssa fiyat her zaman sifir
            IslemDurumu = 1
            For Each ur As UrunEki In _urunekleri
                ur.IkramOncesiFiyat = ur.Fiyat
                ur.Fiyat = 0
            Next
            Urunekleri = _urunekleri

            For Each bl As BirlikteSatilan In UrunekleriBirlikteSatilanlar
                bl.IkramOncesiFiyat = bl.Fiyat
                bl.Fiyat = 0
            Next
            UrunekleriBirlikteSatilanlar = _birlikteSatilanlar
        End If
        Secilimi = False
    End Sub

    ''' <summary>
    ''' The same price-based toggle as Ikram, but with state 7 and only the main price moved.
    ''' Marking a line as waste also prints a kitchen cancel carrying the waste reason. Unmarking
    ''' prints nothing.
    ''' </summary>
    Public Sub Zayi(ByVal sebep As String)
        If _fiyat = 0 Then
            Fiyat = IkramOncesiFiyat
            IkramOncesiFiyat = 0
            IslemDurumu = 0
            RemoveZayi()
        Else
            AddZayi()
            IkramOncesiFiyat = _fiyat
            Fiyat = 0 'Zayi yapilmisssa fiyat her zaman sifir
            IslemDurumu = 7
            Sabitler.PrintFastReport.MutfagaYazIptal(Me.Id, Sabitler.SabitText.Zayi & "  " & sebep)
        End If
        Secilimi = False
    End Sub

    ''' <summary>
    ''' For a waste line (state 7), values it at the pre-waste price, plus the current add-on and
    ''' sold-together totals. Any other state gives 0.
    ''' </summary>
    Private Function ZayiHesapla() As Decimal
        If IslemDurumu = 7 Then
            If KdvDahilmi Then
                Return Sabitler.YuvarlaSatir((Me._miktar * Me.IkramOncesiFiyat * Me.FiyatCarpani) - Me.IskontoTutar + Me.UruneklerininTutari + Me.BirliketeSatilanlatTutari)
            Else
                Return Sabitler.YuvarlaSatir((((Me._miktar * Me.IkramOncesiFiyat * Me.FiyatCarpani) - Me.IskontoTutar + Me.UruneklerininTutari + Me.BirliketeSatilanlatTutari) / 100) * (100 + Me.KdvParekende))
            End If
        End If

        Return 0
    End Function

    Public ReadOnly Property ZayiHesap As Decimal
        Get
            Return ZayiHesapla()
        End Get
    End Property

    ''' <summary>
    ''' Negates the quantity, discount amount and promotion, and sets the state from the resulting
    ''' sign. For example, 2 becomes −2 with state 2 and the return prefix; calling it again gives
    ''' 2, state 0 and no prefix.
    ''' </summary>
    Public Sub Iade()
        Miktar = Miktar * (-1)
        IskontoTutar = IskontoTutar * (-1)
        _promasyon = _promasyon * (-1)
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
    ''' Applies a manually entered price. For a line whose Stok is in IndirimYapilamazUrunler, a price
    ''' below ListeFiyati is silently ignored. For restricted price lists, a lower price shows a
    ''' restriction message for 2000 ms instead. Equal or higher prices always apply. Tutar is not
    ''' recomputed here.
    ''' </summary>
    Public WriteOnly Property Yenifiyat As Decimal
        Set(ByVal value As Decimal)
            If Sabitler.IndirimYapilamazUrunler.Contains(Stok) Then
                If Not value < ListeFiyati Then Fiyat = value
            Else
                If Sabitler.IndirimYapilamazFiyatlar.Contains(FiyatId) Then
                    If Not value < ListeFiyati Then Fiyat = value Else Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "BU_FIYATA_INDIRIM_KISITI_TANIMLI", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                Else
                    Fiyat = value
                End If
            End If

            Secilimi = False
        End Set
    End Property

    ''' <summary>
    ''' Switches the line to price list value, unless the current list is fixed or value is 0.
    ''' Markup is taken out while ListeFiyati is stored and then re-applied: with a net price of
    ''' 100.00 at 20% VAT, Fiyat becomes 120.00, ListeFiyati 120.00, and a markup of 10 then gives
    ''' 132.00. Nothing changes when the list has no positive price for this barcode, except that
    ''' the discount may already have been cleared.
    ''' </summary>
    Public WriteOnly Property FiyatiUygula As Long
        Set(value As Long)
            If (IsNothing(Sabitler.FixFiyatlar) OrElse Not Sabitler.FixFiyatlar.Contains(Me.FiyatId)) AndAlso Not value = 0 Then
                If Sabitler.IskontoTanimlariKullanilirmi OrElse Sabitler.IndirimYapilamazFiyatlar.Contains(value) Then Iskonto = ""
                Dim fiyatBilgi As FiyatGor = DataDapper.GetValue(Of FiyatGor)("EXEC POS_STOK_FIYAT_GOR @FIYAT_AD=" & value & ",@BARKOD='" & Replace(Barkod, "'", "''") & "'", False, 120, "LOCAL")
                If Not IsNothing(fiyatBilgi) AndAlso fiyatBilgi.Fiyat > 0 Then
                    If fiyatBilgi.PosSatistaKdvToptan Then KdvParekende = fiyatBilgi.KdvToptan Else KdvParekende = fiyatBilgi.KdvParekende
                    If Not fiyatBilgi.KdvDahilmi Then
                        Fiyat = Sabitler.YuvarlaSatir((fiyatBilgi.Fiyat / 100) * (100 + KdvParekende))
                    Else
                        Fiyat = fiyatBilgi.Fiyat
                    End If
                    Dim eskiArttirim As Decimal = _arttirim
                    _arttirim = 0
                    DovizAd = fiyatBilgi.DovizId

                    If Not DovizAd = 1 Then
                        Fiyat = Sabitler.YuvarlaSatir(Fiyat * Sabitler.DblLocal.GetKur(DovizAd, 0))
                        DovizAd = 1
                    End If

                    Iskonto = fiyatBilgi.Iskonto
                    If Not IsNothing(_birlikteSatilanlar) AndAlso _birlikteSatilanlar.Count > 0 Then
                        Dim bsDegisti As Boolean = False

                        For Each bs As BirlikteSatilan In _birlikteSatilanlar
                            ' Without the global option, only items flagged to take their price
                            ' from data are re-priced. With the option on, unflagged items priced
                            ' at 0 are skipped, so free choices stay free.
                            If Not Sabitler.BirlikteSatilanlarinFiyatlariniDatadanAl AndAlso Not bs.FiyatDatadanAlir Then Continue For
                            If Not bs.FiyatDatadanAlir And Sabitler.BirlikteSatilanlarinFiyatlariniDatadanAl AndAlso bs.Fiyat = 0 Then Continue For

                            Dim rbs As FiyatGor = DataDapper.GetValue(Of FiyatGor)("EXEC POS_STOK_FIYAT_GOR @FIYAT_AD=" & value & ",@BARKOD='" & Replace(bs.Barkod, "'", "''") & "'", False, 120, "LOCAL")

                            If Not IsNothing(rbs) AndAlso rbs.Fiyat > 0 Then
                                bsDegisti = True
                                If rbs.PosSatistaKdvToptan Then
                                    If Not rbs.KdvDahilmi Then
                                        bs.Fiyat = Sabitler.YuvarlaSatir((rbs.Fiyat / 100) * (100 + rbs.KdvToptan))
                                    Else
                                        bs.Fiyat = rbs.Fiyat
                                    End If
                                Else
                                    If Not rbs.KdvDahilmi Then
                                        bs.Fiyat = Sabitler.YuvarlaSatir((rbs.Fiyat / 100) * (100 + rbs.KdvParekende))
                                    Else
                                        bs.Fiyat = rbs.Fiyat
                                    End If

                                End If
                            End If
                        Next
                        If bsDegisti Then UrunekleriBirlikteSatilanlar = _birlikteSatilanlar
                    End If
                    ListeFiyati = Fiyat
                    ' Re-applied through the setter after ListeFiyati is stored, so the list price
                    ' excludes the markup while Fiyat includes it.
                    Arttirim = eskiArttirim
                    KdvDahilmi = True
                    FiyatId = value
                End If
                Secilimi = False
            End If
        End Set
    End Property

    ''' <summary>
    ''' Takes the pre-free price, currency and VAT flag straight from the price list, with none of
    ''' the gross-up or currency conversion that FiyatiUygula applies.
    ''' </summary>
    Public WriteOnly Property IkramOncesiFiyatiUygula As Long
        Set(value As Long)
            Dim fiyatBilgi As FiyatGor = DataDapper.GetValue(Of FiyatGor)("EXEC POS_STOK_FIYAT_GOR @FIYAT_AD=" & value & ",@BARKOD='" & Replace(Me.Barkod, "'", "''") & "'", False, 120, "LOCAL")
            If Not IsNothing(fiyatBilgi) Then
                DovizAd = fiyatBilgi.DovizId
                IkramOncesiFiyat = fiyatBilgi.Fiyat
                KdvDahilmi = fiyatBilgi.KdvDahilmi
                Secilimi = False
            End If
        End Set
    End Property

    ''' <summary>
    ''' Reads 0 as seat 1. Assignments are ignored outside restaurant mode, where the field keeps
    ''' its default of 1.
    ''' </summary>
    Public Property Sandalye As Integer
        Get
            Return If(_sandalye = 0, 1, _sandalye)
        End Get
        Set(value As Integer)
            If Sabitler.IsRestorant Then
                _sandalye = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Fractional multipliers count as 1. For example, 2.5 gives 1 and 3 gives 3.
    ''' </summary>
    Public ReadOnly Property CarpanInt As Integer
        Get
            If Carpan Mod 1 > 0 Then Return 1
            Return Sabitler.CInt_(Carpan, 0)
        End Get
    End Property

    Private _urunekleri As List(Of UrunEki)
    ''' <summary>
    ''' Re-assigning the same list is how callers force a recalculation. Each add-on with quantity 0
    ''' is given the line quantity, and this is written into the item. The total is price times the
    ''' absolute quantity times FiyatCarpani: an add-on at 2.00 on a line of 3 adds 6.00, and also
    ''' 6.00 on a return of −3.
    ''' </summary>
    Public Property Urunekleri As List(Of UrunEki)
        Get
            Return _urunekleri
        End Get
        Set(ByVal value As List(Of UrunEki))
            _urunekleri = value
            If Not IsNothing(value) Then
                UrunEklerininFiyati = 0
                UruneklerininTutari = 0
                UrunEkleriLabel = String.Empty
                For Each ek In value
                    If ek.Miktar = 0 Then ek.Miktar = Miktar
                    If String.IsNullOrWhiteSpace(UrunEkleriLabel) Then UrunEkleriLabel = "  " & ek.Text Else UrunEkleriLabel += "<br>  " & ek.Text
                    UrunEklerininFiyati += ek.Fiyat
                    UruneklerininTutari += (ek.Fiyat * Math.Abs(If(ek.Miktar > 0, ek.Miktar, Miktar)) * FiyatCarpani)
                Next
            End If
            If (_secilimi) Then Secilimi = False
        End Set
    End Property

    Private _birlikteSatilanlar As List(Of BirlikteSatilan)
    ''' <summary>
    ''' Totals are price times the item's own quantity, with no absolute value and no FiyatCarpani,
    ''' so 2 at 1.50 adds 3.00. Quantities above 0 are shown in crimson after the item text.
    ''' </summary>
    Public Property UrunekleriBirlikteSatilanlar As List(Of BirlikteSatilan)
        Get
            Return _birlikteSatilanlar
        End Get
        Set(ByVal value As List(Of BirlikteSatilan))
            _birlikteSatilanlar = value
            If Not IsNothing(value) Then
                BirlikteSatilanlarinFiyati = 0
                BirliketeSatilanlatTutari = 0
                BirlikteSatilanlarLabel = String.Empty
                For Each bs In value
                    Dim miktar_ As String = Sabitler.EkranRakam(bs.Miktar)
                    If BirlikteSatilanlarLabel.ExEmpty Then BirlikteSatilanlarLabel = bs.Text & If(bs.Miktar > 0, "<color=Crimson>(" & miktar_ & ")</color>", "") Else BirlikteSatilanlarLabel += "<br>" & bs.Text & If(bs.Miktar > 0, "<color=Crimson>(" & miktar_ & ")</color>", "")
                    BirlikteSatilanlarinFiyati += bs.Fiyat
                    BirliketeSatilanlatTutari += (bs.Fiyat * bs.Miktar)
                Next
            End If
            If _secilimi Then Secilimi = False
        End Set
    End Property

    ''' <summary>
    ''' Fractional quantities count as 1, whole ones convert directly. KaydetUrunEkleri uses this as
    ''' a fallback add-on quantity.
    ''' </summary>
    Public ReadOnly Property MiktarInt As Integer
        Get
            If Miktar Mod 1 > 0 Then Return 1
            Return Sabitler.CInt_(Miktar, 0)
        End Get
    End Property

    Private _miktar As Decimal
    ''' <summary>
    ''' Only stores the value and rebuilds MiktarLabel: 3.00 shows as "3" and 2.5 as "2.5".
    ''' Time-based lines get the minutes in front, so 0.5 becomes " {30} 0.5". The discount and
    ''' total are not recomputed, which is why callers re-assign Iskonto afterwards.
    ''' </summary>
    Public Property Miktar As Decimal
        Get
            Return _miktar
        End Get
        Set(ByVal value As Decimal)
            _miktar = value

            If _miktar Mod 1 = 0 Then
                MiktarLabel = Sabitler.CInt_(value, 0).ToString()
            Else
                MiktarLabel = value.ToString()
            End If


            If Me.PostaTutarSuredenHesaplanir Then
                MiktarLabel = " {" & Sabitler.CInt_(value * 60, 0).ToString() & "} " & MiktarLabel
            End If
        End Set
    End Property

    Dim _secilimi As Boolean = False
    Dim _sayilanSecili As Boolean = False

    ''' <summary>
    ''' The flag is stored before Sec runs, so the parent's counter moves in the direction of the
    ''' new value.
    ''' </summary>
    Public Property Secilimi As Boolean
        Get
            Return _secilimi
        End Get
        Set(ByVal value As Boolean)
            _secilimi = value
            If value Then
                Sec(1)
            Else
                Sec(0)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Waste lines total 0. Otherwise the discount is re-assigned to recompute its amount, and then
    ''' the total is quantity times price times multiplier combined with the discount and extras.
    ''' For example, 2 at 15.00 with 3.00 off and 4.00 of add-ons gives 31.00, or 34.10 for a net
    ''' line at 10% VAT. A return of −2 with a discount of −3.00 gives −30 − (−3 + 4) = −31.00. The
    ''' promotion is subtracted last and the result rounded.
    ''' </summary>
    Private Sub TutarHesapla()
        If (IslemDurumu = 7) Then
            _tutar = 0
            TutarLabel = "0.00"
        Else
            Iskonto = _iskonto ' bu iskontonun tekrardan set edilmesi tutari iskontosuz yeniden hesaplatiyor. boylece asilacak tutar sifirlaniyor sonradan ekleniyor
            If Not IsNothing(_fiyat) AndAlso Not IsNothing(_miktar) Then
                If _miktar >= 0 Then  ' POS_TEST_1009 -urun iptali icin yapildi
                    If (KdvDahilmi) Then
                        _tutar = (((_miktar * _fiyat) * FiyatCarpani) - IskontoTutar) + UruneklerininTutari + BirliketeSatilanlatTutari
                    Else
                        _tutar = (((_miktar * _fiyat) * FiyatCarpani) - IskontoTutar) + UruneklerininTutari + BirliketeSatilanlatTutari
                        _tutar = ((_tutar / 100) * (100 + KdvParekende))
                    End If

                Else

                    If (KdvDahilmi) Then
                        _tutar = ((_miktar * _fiyat) * FiyatCarpani) + ((IskontoTutar + UruneklerininTutari + BirliketeSatilanlatTutari) * -1)
                    Else
                        _tutar = ((_miktar * _fiyat) * FiyatCarpani) + ((IskontoTutar + UruneklerininTutari + BirliketeSatilanlatTutari) * -1)
                        _tutar = ((_tutar / 100) * (100 + KdvParekende))
                    End If
                End If

                _tutar -= Promasyon


                _tutar = Sabitler.YuvarlaSatir(_tutar)
                TutarLabel = ((Sabitler.YuvarlaSatir(_tutar)).ToString())
            Else
                _tutar = 0
                TutarLabel = "0.00"
            End If
        End If
    End Sub

    Private _tutar As Decimal
    ''' <summary>
    ''' Every read recomputes, and through the Iskonto setter it also rewrites IskontoTutar and the
    ''' discount labels.
    ''' </summary>
    Public ReadOnly Property Tutar As Decimal
        Get

            TutarHesapla()


            Return _tutar
        End Get
    End Property

    Private _ad As String
    ''' <summary>
    ''' Collapses double spaces in one pass and trims. Nothing becomes an empty string, and the
    ''' prefix helpers rely on that.
    ''' </summary>
    Public Property Ad As String
        Get
            Return _ad
        End Get
        Set(ByVal value As String)
            If Not IsNothing(value) Then
                _ad = value.Replace("  ", " ").Trim()
            Else
                _ad = String.Empty
            End If

        End Set
    End Property

    ''' <summary>
    ''' Prefixes the name with the price multiplier unless it is 1. Whole and half values are shown
    ''' through Double, for example "{2}" or "{0.5}"; other fractions use the Decimal text. Lines
    ''' with Mars active get a further "|| ", "&gt; " or "&lt;&gt; " prefix for Mars values 0, 1 and
    ''' 2. Other values get none.
    ''' </summary>
    Public ReadOnly Property AdLabel As String
        Get

            Select Case FiyatCarpani
                Case 1
                    AdLabel = _ad
                Case Sabitler.CDec_(0.5, 0), Sabitler.CDec_(1.5, 0)
                    AdLabel = "{" + CStr(CDbl(FiyatCarpani)) + "}" + _ad
                Case Else
                    If FiyatCarpani Mod 1 = 0 Then
                        AdLabel = "{" + CStr(CDbl(FiyatCarpani)) + "}" + _ad
                    Else
                        AdLabel = "{" + CStr(FiyatCarpani) + "}" + _ad
                    End If

            End Select

            If IsMars() AndAlso Pos_Ekrani_Method.ExGarsoniyeUrunuDegil(Barkod) Then
                Select Case Mars
                    Case 0
                        AdLabel = "|| " + AdLabel
                    Case 1
                        AdLabel = "> " + AdLabel
                    Case 2
                        AdLabel = "<> " + AdLabel
                End Select
            End If


        End Get
    End Property

    Private _iskonto As String = String.Empty
    ''' <summary>
    ''' The getter chains an active happy-hours rate for this price list after the stored discount.
    ''' For example, "10" with a rate of 5 is normalized from "10+5". The setter computes the amount
    ''' on the absolute base of quantity times price times multiplier plus extras, grossed up for
    ''' net lines. For example, 2 at 15.00 with 4.00 of extras at 10% gives 3.40; the label shows
    ''' 3.40 and the amount becomes −3.40 on a return.
    ''' </summary>
    Public Property Iskonto As String
        Get
            If Not IsNothing(Me.HapyHours) Then
                If Me.HapyHours.IsVarmi AndAlso Me.HapyHours.FiyatId = Me.FiyatId AndAlso Me.HapyHours.Oran > 0 Then
                    Return (Utility.Util.IskontoDuzenle(_iskonto & "+" & Me.HapyHours.Oran.ToString))
                Else
                    Return (_iskonto)
                End If
            Else
                Return (_iskonto)
            End If
        End Get
        Set(ByVal value As String)
            If Sabitler.IndirimYapilamazUrunler.Contains(Me.Stok) Then
                If Utility.Util.IndirimYuzdesi(value) > 0 Then value = String.Empty
            End If

            If IsNothing(value) Then value = String.Empty
            _iskonto = Utility.Util.IskontoDuzenle(value)
            ' The block runs even with an empty discount when happy hours are active, so a
            ' happy-hours rate alone still produces an amount. That happens only when its FiyatId
            ' matches this line.
            If Not String.IsNullOrWhiteSpace(value) OrElse (Not IsNothing(Me.HapyHours) AndAlso Me.HapyHours.IsVarmi AndAlso Me.HapyHours.Oran > 0) Then
                Dim yeniIskonto_ As String
                If Not IsNothing(Me.HapyHours) AndAlso Me.HapyHours.IsVarmi AndAlso Me.HapyHours.FiyatId = Me.FiyatId AndAlso Me.HapyHours.Oran > 0 Then
                    yeniIskonto_ = Utility.Util.IskontoDuzenle(_iskonto & "+" & Me.HapyHours.Oran.ToString)
                Else
                    yeniIskonto_ = _iskonto
                End If

                Dim iskontoYuzdesi As Decimal = Utility.Util.IndirimYuzdesi(yeniIskonto_)
                If Not iskontoYuzdesi = 0 Then
                    IskontoLabel = Sabitler.SabitText.Iskonto & "%" & Mid(yeniIskonto_, 1, 6) & ":"
                    Dim isaret As Integer = 1
                    If Miktar < 0 Then isaret = -1
                    If KdvDahilmi Then
                        IskontoTutar = Sabitler.CDec_(Sabitler.YuvarlaSatir(((Math.Abs(_miktar) * _fiyat * FiyatCarpani + UruneklerininTutari + BirliketeSatilanlatTutari) / 100) * iskontoYuzdesi), 0)
                    Else
                        IskontoTutar = Sabitler.CDec_(Sabitler.YuvarlaSatir(((((Math.Abs(_miktar) * _fiyat * FiyatCarpani + UruneklerininTutari + BirliketeSatilanlatTutari) / 100) * (100 + KdvParekende)) / 100) * iskontoYuzdesi), 0)
                    End If
                    IskontoTutarLabel = IskontoTutar.ToString
                    IskontoTutar = IskontoTutar * isaret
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
    ''' Points times quantity, so returns yield negative points. Lines marked PuanVeremez yield 0.
    ''' </summary>
    Public ReadOnly Property PuanToplam As Decimal
        Get
            Try
                If Not PuanVeremez Then
                    Return Puan * Miktar
                Else
                    Return 0
                End If
            Catch ex As Exception
                Return Nothing
            End Try

        End Get
    End Property
    Private _fiyat As Decimal
    ''' <summary>
    ''' The stored price is rounded. The label shows price times multiplier, so 10.00 at 1.5
    ''' displays 15.00. Set FiyatCarpani first for a correct label.
    ''' </summary>
    Public Property Fiyat As Decimal
        Get
            Return _fiyat
        End Get
        Set(ByVal value As Decimal)
            _fiyat = Sabitler.YuvarlaSatir(value)
            FiyatLabel = Sabitler.YuvarlaSatir(_fiyat * FiyatCarpani).ToString()

        End Set
    End Property

    Private _stokBirim As String
    ''' <summary>
    ''' Also resets BirimLabel. Yeni therefore writes the time-based duration label only after this
    ''' assignment.
    ''' </summary>
    Public Property StokBirim As String
        Get
            Return _stokBirim
        End Get
        Set(ByVal value As String)
            _stokBirim = value
            BirimLabel = value
        End Set
    End Property
#End Region

#Region "Functions"


    ''' <summary>
    ''' The LightSkyBlue highlight marks a newly added line. Sec(2) treats this color as unselected,
    ''' so the next click selects the line.
    ''' </summary>
    Public Sub Buyuk()
        If Not TahsilEdildi AndAlso Pos_Ekrani_Method.ExGarsoniyeUrunuDegil(Barkod) Then
            _text.BackColor = Color.LightSkyBlue
            _rakam.BackColor = Color.LightSkyBlue
        End If

    End Sub
    Public Sub Normal()
        If Not TahsilEdildi Then
            _text.BackColor = Color.White
            _rakam.BackColor = Color.White
        End If

    End Sub

    ''' <summary>
    ''' Loads a stored line using the add-on maps prefetched by EkleriTopluYukle. A row with no map
    ''' entry leaves the list empty. An open time-based line is saved straight away, so the quantity
    ''' recomputed from elapsed time is persisted.
    ''' </summary>
    Public Function DatadanOkuSatir(row As PosSatir, ekler As SatirEkleri) As Boolean
        SetRowProperty(row)
        If row.UrunEkleriVarMi Then
            'RowUrunleriEkleriGetir
            _urunekleri.Clear()
            Dim urunEkleri_ As List(Of PosSatirUrunEkleri) = Nothing

            ekler.UrunEkleri.TryGetValue(row.Id, urunEkleri_)
            SetUrunEkleri(urunEkleri_)

            If _urunekleri.Count > 0 Then
                Urunekleri = _urunekleri
            End If
        End If

        If row.BirlikteSatilanlarMi Then
            _birlikteSatilanlar.Clear()
            Dim poss_ As List(Of PosSatirBirlikteSatilanlar) = Nothing
            ekler.BirlikteSatilanlar.TryGetValue(row.Id, poss_)
            SetBirlikteSatilanlar(poss_)

            If _birlikteSatilanlar.Count > 0 Then
                UrunekleriBirlikteSatilanlar = _birlikteSatilanlar
            End If
        End If

        TutarHesapla()

        If PostaTutarSuredenHesaplanir Then
            If Not TahsilEdildi Then
                If PostaTutarSuredenHesaplanir Then
                    KaydetSatir()
                End If
            End If
        End If

        Ekran()

        Return True
    End Function

    ''' <summary>
    ''' Fetches all add-ons and all sold-together items for a receipt with at most one query each,
    ''' and only when some row is flagged. They are grouped by detail Id into dictionaries for
    ''' DatadanOkuSatir. A receipt Id of 0 or no rows returns an empty container.
    ''' </summary>
    Public Shared Function EkleriTopluYukle(posGecici As Long, satirlar As IEnumerable(Of PosSatir)) As SatirEkleri
        Dim ekler As New SatirEkleri

        If posGecici = 0 OrElse satirlar Is Nothing Then
            Return ekler
        End If

        'epey tartisldi. save edilmis satirlar icin ekler added gibi bir degiken eklenecekmis butun kayitlar oenmelliymis bu yuzden save edilen satir icin mutlaka add tetiklemeliyiz
        If (satirlar.Any(Function(s) s.UrunEkleriVarMi)) Then
            Dim satirUrunEkleri As List(Of PosSatirUrunEkleri) = DataDapper.GetList(Of PosSatirUrunEkleri)("EXEC PosSatirUrunEkleriToplu @POS_GECICI=" & posGecici)
            If (Not satirUrunEkleri Is Nothing) Then
                ekler.UrunEkleri = satirUrunEkleri.GroupBy(Function(x) x.PosGeciciDetay).ToDictionary(Function(g) g.Key, Function(g) g.ToList())
            End If
        End If

        If (satirlar.Any(Function(s) s.BirlikteSatilanlarMi)) Then
            Dim satirBirlikteSatilanlar As List(Of PosSatirBirlikteSatilanlar) = DataDapper.GetList(Of PosSatirBirlikteSatilanlar)("EXEC PosSatirBirlikteSatilanlarToplu @POS_GECICI=" & posGecici)
            If (Not satirBirlikteSatilanlar Is Nothing) Then
                ekler.BirlikteSatilanlar = satirBirlikteSatilanlar.GroupBy(Function(x) x.PosGeciciDetay).ToDictionary(Function(g) g.Key, Function(g) g.ToList())
            End If
        End If

        Return ekler
    End Function


    ''' <summary>
    ''' Appends to the backing list without clearing it, so callers clear it first.
    ''' </summary>
    Private Sub SetBirlikteSatilanlar(dt As List(Of PosSatirBirlikteSatilanlar))
        If Not IsNothing(dt) Then
            If dt.Count > 0 Then
                For Each bs As PosSatirBirlikteSatilanlar In dt
                    _birlikteSatilanlar.Add(New BirlikteSatilan With {.Id = bs.Id, .Ind = bs.Ind, .Ad = bs.Ad, .Fiyat = bs.Fiyat, .IkramOncesiFiyat = bs.IkramOncesiFiyat, .Barkod = bs.Barkod, .Miktar = bs.Miktar, .FiyatDatadanAlir = bs.FiyatiDatadanAlir, .SecimGrubu = bs.SecimGrubu})
                Next
            End If
        End If
    End Sub

    Private Sub SetUrunEkleri(dt As List(Of PosSatirUrunEkleri))
        If Not IsNothing(dt) Then
            If dt.Count > 0 Then
                For Each bs As PosSatirUrunEkleri In dt
                    _urunekleri.Add(New UrunEki With {.Id = bs.Id, .Ind = bs.Ind, .Ad = bs.Ad, .Fiyat = bs.Fiyat, .IkramOncesiFiyat = bs.IkramOncesiFiyat, .Miktar = bs.Miktar})
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Copies a stored row into the line. Order matters: the table is set before Mars and the
    ''' multiplier before the price. _paket and _arttirim are set directly because their setters
    ''' would change the name or multiply the stored price again. The second Masa assignment is
    ''' ignored because Masa is write-once. Promasyon adds onto 0 on a new control.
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

        'TELEFON SATIR PAKET SATISI ICIN YAZICI SENKRONI AP NO DEGIL O YUZDEN
        Yazici = row.Yazici
        Yazici2 = row.Yazici2
        Yazici3 = row.Yazici3

        SerinoZorunlu = row.SerinoZorunlu
        PartiNoZorunlu = row.PartiNoZorunlu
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
        Iskonto = row.Iskonto
        Sira = row.Sira
        _paket = row.Paket
        Yazildi = row.Yazildi
        SureDurdur = row.SureDurdur
        Promasyon = row.Promasyon
        _arttirim = row.Arttirim
        IslemDurumu = row.IslemDurumu
        Masa = row.Masa
        Me.SeriNo = row.SeriNo
        PartiNo = If(row.PartiNo, String.Empty)
        Garsoniye = row.Garsoniye
        FiyatId = row.FiyatId
        PuanVeremez = row.PuanVeremez
        If TahsilEdildi Then TahsilattanSiralandi = True

        TerminalIptalSepep = row.TerminalIptalSebep
        TerminalIptalGarsonAd = row.TerminalIptalGarson
        Dara = row.Dara

        Try
            Dim hp_ As List(Of HapyHouse) = New JavaScriptSerializer().Deserialize(Of List(Of HapyHouse))(row.HaypHours)
            If Not IsNothing(hp_) AndAlso hp_.Count > 0 Then
                HapyHours = hp_(0)
            Else
                If IsNothing(HapyHours) Then
                    HapyHours = New HapyHouse
                End If
            End If
        Catch ex As Exception
            If IsNothing(HapyHours) Then
                HapyHours = New HapyHouse
            End If
        End Try

        ' Re-applies the name prefix for the stored state, because the saved name may not carry
        ' it.
        If IslemDurumu = 1 Then
            AddIkram()
        ElseIf IslemDurumu = 2 Then
            AddIade()
        ElseIf IslemDurumu = 7 Then
            AddZayi()
        End If

        If _paket Then
            AddPaket()
        End If

        ' For open, running time-based lines, the elapsed minutes from TarihCikar are raised to
        ' the stock minimum and shown as the duration. The quantity becomes that
        ' value divided by 60, and a quantity that rounds to zero becomes 1/60. For stopped lines,
        ' the duration is derived back from the quantity instead: 0.5 gives 30, with at least 1.
        If PostaTutarSuredenHesaplanir Then
            If Not SureDurdur Then
                If Not TahsilEdildi Then
                    Dim sure_ As Decimal = Sabitler.TarihCikar(Date.Now, Saat, Utility.Enumlar.ZamanAd.DAKIKA)
                    sure_ = CheckTutardanSureDakika(sure_)
                    BirimLabel = Sabitler.SabitText.SureliDakika & CStr(sure_)
                    Miktar = Sabitler.YuvarlaSatir(Sabitler.CDec_(sure_ * (1 / 60), 0))
                    If Miktar = 0 Then
                        Miktar = Sabitler.YuvarlaSatir(Sabitler.CDec_(1 / 60, 0))
                    End If
                End If
            ElseIf SureDurdur Then
                Dim sure_ As Long = Sabitler.Clng_(Miktar / (1 / 60), 0)
                If sure_ = 0 Then sure_ = 1
                BirimLabel = Sabitler.SabitText.SureliDakika & CStr(sure_)
            End If
        End If

        ' Applied last, after the state and package prefixes, so "[n]" ends up outermost.
        _kab = row.Kab
        Kab = row.Kab
    End Sub

    Private Sub RemoveIkram()
        Ad = Replace(Ad, SatirSabitleri.ikramText, "")
    End Sub

    ''' <summary>
    ''' Every Add helper removes its prefix first, so repeated calls never stack the same prefix.
    ''' The order of different prefixes follows the order of the calls.
    ''' </summary>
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
    ''' Raises the value to the stock's POSTA_MIN_SURE, which is 1 when NULL. An input of 0 with a
    ''' minimum of 15 returns 15. With a minimum of 0, an input of 0 still returns 1.
    ''' </summary>
    Private Function CheckTutardanSureDakika(dakika As Decimal) As Decimal
        Dim min_ As Integer = DataDapper.GetValue(Of Integer)("SELECT ISNULL(POSTA_MIN_SURE,1) FROM STOK WHERE ID=" & Stok, True, 120, "LOCAL")
        If dakika < min_ Then dakika = min_
        If dakika = 0 Then dakika = 1
        Return dakika
    End Function

#End Region

#Region "UrunNotu"
    ''' <summary>
    ''' Adds a priced note as an add-on with an integer quantity and recomputes the add-on totals.
    ''' It neither saves nor redraws.
    ''' </summary>
    Public Sub BurdabiUrunNotuEkle(miktari As Decimal, urunNotu As Utility.RowNotlar)
        _urunekleri.Add(New UrunEki With {.Id = 0, .Ind = 0, .Ad = urunNotu.adi, .Fiyat = urunNotu.fiyat, .IkramOncesiFiyat = 0, .Miktar = Sabitler.CInt_(miktari, 0)})
        If _urunekleri.Count > 0 Then
            Urunekleri = _urunekleri
        End If
    End Sub

    ''' <summary>
    ''' Adds a free text note as an add-on with quantity 1, so it shows in the label but adds
    ''' nothing to the total.
    ''' </summary>
    Public Sub BurdabiUrunNotuText(notu As String)
        _urunekleri.Add(New UrunEki With {.Id = 0, .Ind = 0, .Ad = notu, .Fiyat = 0, .IkramOncesiFiyat = 0, .Miktar = 1})
        If _urunekleri.Count > 0 Then
            Urunekleri = _urunekleri
        End If
    End Sub
#End Region
#Region "Norsatia"
    ''' <summary>
    ''' Recomputes, redraws and saves the line, in that order.
    ''' </summary>
    Public Sub NorsatiaPaketNotEklendi()
        TutarHesapla()
        Ekran()
        KaydetSatir()
    End Sub
#End Region

    ''' <summary>
    ''' degisti
    ''' </summary>
    Public Sub Degisti(Optional isExit As Boolean = False)

        ' With isExit, recalculation and display are skipped and only the current state is saved.
        If Not isExit Then
            IskontolariAl()
            TutarHesapla()
            Ekran()
        End If
        KaydetSatir()
    End Sub
    ''' <summary>
    ''' degisti
    ''' </summary>
    Public Sub DegistiTahsilatIcinSecim(Optional isExit As Boolean = False)

        ' Same recalculation as Degisti but nothing is saved.
        If Not isExit Then
            IskontolariAl()
            TutarHesapla()
            Ekran()
        End If
    End Sub

    ''' <summary>
    ''' Clears the terminal cancel request in memory and in the database, then redraws so the red
    ''' lines disappear.
    ''' </summary>
    Public Sub GarsonIstegiIptal()
        Me.TerminalIptalSepep = ""
        Me.TerminalIptalGarsonAd = ""
        Sabitler.DblLocal.SaveRow("UPDATE POS_GECICI_DETAY SET TER_IPTAL_SEBEP ='' , TER_IPTAL_GARSON ='' WHERE ID=" & Me.Id, True)
        Ekran()
    End Sub

    ''' <summary>
    ''' The printer always changes in memory. The database is updated only for a line that has
    ''' already been saved.
    ''' </summary>
    Public Sub YaziciDegisti(yeniYazici As Integer)
        Me.Yazici = yeniYazici
        If Me.Id > 0 Then
            Sabitler.DblLocal.SaveRow("UPDATE POS_GECICI_DETAY SET YAZICI=" & Me.Yazici & " WHERE ID=" & Me.Id, True)
        End If
    End Sub

    ''' <summary>
    ''' Shown in red under the name by Ekran, and cleared by GarsonIstegiIptal.
    ''' </summary>
    Public TerminalIptalSepep As String
    Public TerminalIptalGarsonAd As String

    ''' <summary>
    ''' Returns the stored discount without the happy-hours rate that the Iskonto getter adds.
    ''' </summary>
    Public Function KapyaIcinIskonto() As String
        Return _iskonto
    End Function

    Public Function GetBackColorTxt() As Color
        Return _text.BackColor
    End Function

    Public Function GetBackColorRakam() As Color
        Return _rakam.BackColor
    End Function
    ''' <summary>
    ''' Copies for the second screen are enlarged by rewriting size tags. The text label scales only
    ''' the name size, so with _on at 10 and an addition of 4 it becomes &lt;size=14&gt;. The
    ''' figures label scales the 12 and 8 sizes.
    ''' </summary>
    Public Function GetTextTxt() As String
        Return _text.Text.Replace("<size=" & _on & ">", "<size=" & _on + Sabitler.IkinciEkranArtiFont & ">")
    End Function
    Public Function GetTextRakam() As String
        Return (_rakam.Text.Replace("<size=" & _oniki & ">", "<size=" & _oniki + Sabitler.IkinciEkranArtiFont & ">")).Replace("<size=" & _sekiz & ">", "<size=" & _sekiz + Sabitler.IkinciEkranArtiFont & ">")
    End Function

    ''' <summary>
    ''' Defaults to seat 1, matching the Sandalye getter's treatment of 0.
    ''' </summary>
    Dim _sandalye As Integer = 1
    Public SandalyeAd As String = String.Empty

#Region "PAKET TEKRAR"
    ''' <summary>
    ''' Copies a stored line into receipt posGecici as a new, unsaved and unwritten line. Add-ons
    ''' come from the server, or from the local database when isTekrar is set, and their Ids are
    ''' reset to 0 so that the next save inserts them. It neither recomputes, draws nor saves.
    ''' </summary>
    Public Function DatadanOkuPaketTekrarSatir(row As PosSatir, posGecici As Long, Optional isTekrar As Boolean = False) As Boolean
        SetRowProperty(row)

        Id = 0
        PosGeciciId = posGecici
        Yazildi = False

        If row.UrunEkleriVarMi Then
            'RowUrunleriEkleriGetir
            _urunekleri.Clear()
            If Not isTekrar Then
                Dim s As List(Of PosSatirUrunEkleri) = DataDapper.GetListServer(Of PosSatirUrunEkleri)("EXEC PosSatirUrunEkleri @POS_GECICI_DETAY=" & row.Id, False, 120, "SERVER")
                SetUrunEkleri(s)
            Else
                Dim s As List(Of PosSatirUrunEkleri) = DataDapper.GetList(Of PosSatirUrunEkleri)("EXEC PosSatirUrunEkleri @POS_GECICI_DETAY=" & row.Id)
                SetUrunEkleri(s)
            End If

            If _urunekleri.Count > 0 Then
                For Each bs As UrunEki In _urunekleri
                    bs.Id = 0
                Next
                Urunekleri = _urunekleri
            End If
        End If

        If row.BirlikteSatilanlarMi Then
            _birlikteSatilanlar.Clear()
            If Not isTekrar Then
                Dim s As List(Of PosSatirBirlikteSatilanlar) = DataDapper.GetListServer(Of PosSatirBirlikteSatilanlar)("EXEC PosSatirBirlikteSatilanlar @POS_GECICI_DETAY=" & row.Id, False, 120, "SERVER")
                SetBirlikteSatilanlar(s)
            Else
                Dim s As List(Of PosSatirBirlikteSatilanlar) = DataDapper.GetList(Of PosSatirBirlikteSatilanlar)("EXEC PosSatirBirlikteSatilanlar @POS_GECICI_DETAY=" & row.Id)
                SetBirlikteSatilanlar(s)
            End If

            If _birlikteSatilanlar.Count > 0 Then
                For Each bs As BirlikteSatilan In _birlikteSatilanlar
                    bs.Id = 0
                Next
                UrunekleriBirlikteSatilanlar = _birlikteSatilanlar
            End If
        End If

        Return True
    End Function

#End Region

    ''' <summary>
    ''' Lists the key fields as key:value pairs joined by ListToString, matching the core of the
    ''' deletion log.
    ''' </summary>
    Public Overrides Function ToString() As String
        Dim ll As New List(Of String)
        ll.Add("ID:" & Id)
        ll.Add("POS_GECICI:" & PosGeciciId)
        ll.Add("STOK:" & Stok)
        ll.Add("BARKOD:" & Barkod)
        ll.Add("FIYAT:" & Fiyat)
        ll.Add("FIYAT_CARPANI:" & FiyatCarpani)
        ll.Add("ISKONTO:" & Iskonto)
        ll.Add("MIKTAR:" & Miktar)
        ll.Add("CARPAN:" & Carpan)
        ll.Add("YAZILDI:" & Yazildi)
        ll.Add("GARSON:" & Garson)
        ll.Add("MASA:" & Masa)
        ll.Add("SAAT:" & Saat.ToString("yyyy-MM-dd HH:mm:ss.fff"))

        Return Sabitler.ListToString(ll)
    End Function

    ''' <summary>
    ''' Font sizes used in the markup. ReadOnly still allows the constructor to raise them for the
    ''' horizontal layout.
    ''' </summary>
    Private ReadOnly _yedi As Integer = 7
    Private ReadOnly _sekiz As Integer = 8
    Private ReadOnly _dokuz As Integer = 9
    Private ReadOnly _on As Integer = 10
    Private ReadOnly _oniki As Integer = 12
    ''' <summary>
    ''' Only the horizontal branch of Ekran clears this, after setting the label widths once.
    ''' </summary>
    Private _ekranIlklezOlusturuldu As Boolean = True

End Class
