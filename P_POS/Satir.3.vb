' Represents one line of a POS receipt as a control. The line holds its stock, price, quantity,
' discount, extras and status, works out its total, draws itself as two HTML-formatted DevExpress
' labels and is stored in the POS_GECICI_DETAY tables. A line is filled by Yeni from a stock row,
' or by DatadanOkuSatir and DatadanOkuPaketSatir from a saved row. Each path ends with
' TutarHesapla and Ekran, and most paths then call KaydetSatir. The Iskonto, Urunekleri and
' UrunekleriBirlikteSatilanlar setters recompute the discount and extra-price fields that
' TutarHesapla reads, so they have to be re-run after price or quantity changes. Selection is
' mirrored in a counter on the parent MyUrunlerPanel.
Imports log4net
Imports System.Drawing
Imports System.ServiceModel
Imports System.Windows.Forms
Imports System.ComponentModel
Imports System.Text
Partial Public Class Satir

#Region "Özet"
' Bu sınıf Satirları bir Panel Control içinde listelemek için oluşmuş bir Class dır.
' İçeriğinde barınan kayıtların listesi Satır Class'ı ile oluşur
' Bir kaydın içeriği , Rakam adlarıyla bir adet Label ve
' kaydın adını içeren bir adet Büyük Label dan oluşur.

#End Region
    'üye değişkenler
    Public Property Garsoniye() As Boolean
        Get
            Return _Garsoniye
        End Get
        Set(Value As Boolean)
            _Garsoniye = Value
        End Set
    End Property
    Public Property SeriNo() As String
        Get
            Return _SeriNo
        End Get
        Set(Value As String)
            _SeriNo = Value
        End Set
    End Property
    Public Property Zaman() As Date
        Get
            Return _Zaman
        End Get
        Set(Value As Date)
            _Zaman = Value
        End Set
    End Property
    ''' <summary>
    ''' When true, the line is billed by elapsed time. One unit of Miktar equals 60 minutes, so one
    ''' minute is stored as 1/60. The Miktar setter and BirimLabel then show the minutes, and
    ''' DatadanOkuSatir recomputes the quantity from Saat.
    ''' </summary>
    Public Property PostaTutarSuredenHesaplanir() As Boolean
        Get
            Return _PostaTutarSuredenHesaplanir
        End Get
        Set(Value As Boolean)
            _PostaTutarSuredenHesaplanir = Value
        End Set
    End Property

    'veritabanı alanları
    Public Property Sira As Integer = 0
    Public Property ListeFiyati As Decimal
    Public Property PosGeciciId As Long
    Public Property Yazildi As Boolean
    ''' <summary>
    ''' Holds the price the line had before Ikram or Zayi set Fiyat to zero. Both toggles restore
    ''' Fiyat from it, and IkramHesapla and ZayiHesapla value the line with it.
    ''' </summary>
    Public Property IkramOncesiFiyat As Decimal = Decimal.Zero
    Public Property Saat As Date
    ''' <summary>
    ''' Line state as this code sets it: 0 is normal, 1 is complimentary (Ikram), 2 is a return with
    ''' negative quantity (Iade) and 7 is written off (Zayi). DatadanOkuSatir uses it to re-add the
    ''' matching name tag, and TutarHesapla forces the total to zero for 7.
    ''' </summary>
    Public Property IslemDurumu As Long = 0
    Public Property StokBirimId As Long
    Public Property Carpan As Decimal
    Public Property FiyatCarpani As Decimal
    ''' <summary>
    ''' A new line takes Kullanici and KullaniciAd as its waiter. The read methods overwrite both
    ''' from the saved row. Ekran shortens GarsonAd for the figures label.
    ''' </summary>
    Public Property Garson As Long = Kullanici
    Public Property GarsonAd As String = KullaniciAd
    ''' <summary>
    ''' Ekfiyat is the plain sum of the extra items' unit prices. EkfiyatToplami scales each price
    ''' by quantity and FiyatCarpani. The Urunekleri setter rebuilds both, and only EkfiyatToplami
    ''' enters the discount and total formulas.
    ''' </summary>
    Public Property Ekfiyat As Decimal = Decimal.Zero
    Public Property EkfiyatToplami As Decimal = Decimal.Zero
    ''' <summary>
    ''' Written only by the Iskonto setter and by Iade. It is negative on lines with a negative
    ''' quantity, and TutarHesapla combines it with the price according to that sign.
    ''' </summary>
    Public Property IskontoTutar As Decimal
    Public Property Id As Long
    Public Property Stok As Long
    Public Property Barkod As String = String.Empty
    ''' <summary>
    ''' Up to three printer ids for the line. Yeni fills them from the stock row or from a printer
    ''' chosen by the caller. KaydetSatir sends them only when inserting a new row, possibly
    ''' remapped.
    ''' </summary>
    Public Property Yazici As Integer
    Public Property Yazici2 As Integer
    Public Property Yazici3 As Integer
    Public Property SerinoZorunlu As Boolean
    Public Property KdvParekende As Decimal
    ''' <summary>
    ''' Currency of Fiyat. Yeni and FiyatiUygula convert a non-1 currency with DblLocal.GetKur and
    ''' then set this to 1, so 1 marks a price that needs no further conversion.
    ''' </summary>
    Public Property DovizAd As Long
    Public Property KdvDahilmi As Boolean
    Public Property SonAlisFiyat As Decimal
    Public Property Departman As Long

    ''' <summary>
    ''' EkfiyatBirlikteSatilanlar is the sum of price × quantity over items sold together. The
    ''' Toplami field ends up with the same value, because unlike ordinary extras no line quantity
    ''' or FiyatCarpani factor is applied.
    ''' </summary>
    Public Property EkfiyatBirlikteSatilanlar As Decimal
    Public Property EkfiyatToplamiBirlikteSatilanlar As Decimal
    Public Property FiyatId As Long
    Public Property HapyHours As HapyHouse
    ''' <summary>
    ''' TextChanged is raised after a redraw or selection change, and only when more than one screen
    ''' is attached. Double_Click forwards a double click on either label with this line as sender.
    ''' </summary>
    Public Event TextChanged(sender As System.Object, e As System.EventArgs)
    Public Event Double_Click(sender As System.Object, e As System.EventArgs)

    Public Property TahsilEdildi() As Boolean
        Get
            Return _TahsilEdildi
        End Get
        Set(Value As Boolean)
            _TahsilEdildi = Value
        End Set
    End Property
    ''' <summary>
    ''' _rakam shows the quantity, price and total arithmetic, and _text shows the name and notes.
    ''' Both labels share the same mouse handlers, so the line reacts as a single control.
    ''' </summary>
    Private WithEvents _rakam As New Global.DevExpress.XtraEditors.LabelControl
    Private WithEvents _text As New Global.DevExpress.XtraEditors.LabelControl
    ''' <summary>
    ''' _fiyat and _miktar back Fiyat and Miktar. The discount, total and complimentary formulas
    ''' read these fields directly rather than through the property getters.
    ''' </summary>
    Private _fiyat As Decimal = 0
    Private _miktar As Decimal = 0
    ''' <summary>
    ''' Lists of UrunEkleri and BirlikteSatilanlar objects. Changing an item in place does not
    ''' update the totals or labels; the list has to be assigned back through its property to
    ''' recompute them.
    ''' </summary>
    Private _urunekleri As New ArrayList
    Private _uruneklerBirlikteSatilanlar As New ArrayList
    Private _marss As Integer = 0
    Private _masaFis As Long = 0
    ''' <summary>
    ''' The selection state last added to the parent's SeciliUrunSayisi. Sec compares against it so
    ''' the counter moves only when the state actually flips.
    ''' </summary>
    Private _sayilanSecilimi As Boolean = False

    ''' <summary>
    ''' Builds both labels in code and adds them to this control. The layout follows SatirYatay:
    ''' either side by side, with the name docked left and the figures auto-sizing horizontally on
    ''' the right, or stacked, with the name on top and the figures below.
    ''' </summary>
    Public Sub New()
        InitializeComponent()

        Controls.Add(_text)
        Controls.Add(_rakam)

        ''text
        _text.AllowHtmlString = True
        _text.Appearance.BackColor = Color.White
        _text.Appearance.Font = New Font("Tahoma", 8.25!)
        _text.Appearance.Options.UseBackColor = True
        _text.Appearance.Options.UseFont = True
        _text.Appearance.Options.UseTextOptions = True
        _text.Appearance.TextOptions.WordWrap = Global.DevExpress.Utils.WordWrap.Wrap
        _text.AutoSizeMode = Global.DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        _text.BorderStyle = Global.DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        _text.Location = New Point(0, 0)
        _text.Margin = New Padding(0)
        _text.TabIndex = 0
        _text.TabStop = False

        ''rakam
        _rakam.AllowHtmlString = True
        _rakam.Appearance.BackColor = Color.White
        _rakam.Appearance.Font = New Font("Tahoma", 8.25!)
        _rakam.Appearance.Options.UseBackColor = True
        _rakam.Appearance.Options.UseFont = True
        _rakam.Appearance.Options.UseTextOptions = True
        _rakam.Appearance.TextOptions.HAlignment = Global.DevExpress.Utils.HorzAlignment.Far
        _rakam.Appearance.TextOptions.WordWrap = Global.DevExpress.Utils.WordWrap.Wrap
        _rakam.BorderStyle = Global.DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        _rakam.Margin = New Padding(0, 0, 0, 0)
        _rakam.TabIndex = 1
        _rakam.TabStop = False
        ' In the horizontal layout, the five size fields used throughout Ekran's markup are set to
        ' 10 through 14. In the vertical layout they keep the values they already hold.
        If SatirYatay Then
            _yedi = 10
            _sekiz = 11
            _dokuz = 12
            _on = 13
            _oniki = 14
            _text.Dock = DockStyle.Left
            _rakam.Dock = DockStyle.Right
            _rakam.AutoSizeMode = Global.DevExpress.XtraEditors.LabelAutoSizeMode.Horizontal
        Else
            _rakam.AutoSizeMode = Global.DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
            _text.Dock = DockStyle.Top
            _rakam.Dock = DockStyle.Bottom

        End If


    End Sub

#Region "Mouse Event"
    ''' <summary>
    ''' Starts a swipe. Both ends are set to the press position, so a plain click measures zero
    ''' travel.
    ''' </summary>
    Private Sub NENSE_down(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles _rakam.MouseDown, _text.MouseDown

        _bas = e.X
        _son = e.X
        _basSon = True

    End Sub

    Private Sub NESNE_MouseUp(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles _rakam.MouseUp, _text.MouseUp

        _basSon = False
    End Sub

    ''' <summary>
    ''' Ends a swipe. If the pointer moved more than 50 pixels either way, the selection is toggled;
    ''' for example, a press at X=20 ending at X=90 gives 70. The line also marks Tag with "T" and
    ''' raises MouseCaptureChanged with itself as sender.
    ''' </summary>
    Private Sub Txt_MouseCaptureChanged(sender As System.Object, e As System.EventArgs) Handles _rakam.MouseCaptureChanged, _text.MouseCaptureChanged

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

    Private Sub Bilgi_DoubleClick(sender As System.Object, e As System.EventArgs) Handles _rakam.DoubleClick, _text.DoubleClick

        RaiseEvent Double_Click(Me, e)
    End Sub

    ''' <summary>
    ''' Moves the swipe end only while the left button is held after a press on this line, since
    ''' _basSon is cleared on mouse up.
    ''' </summary>
    Private Sub Nesne_MouseMove(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles _rakam.MouseMove, _text.MouseMove

        If e.Button = System.Windows.Forms.MouseButtons.Left Then
            If _basSon Then _son = e.X
        End If
    End Sub
    Private Sub NESNE_Click(sender As System.Object, e As System.EventArgs) Handles _rakam.Click, _text.Click
        Sec(2)
    End Sub
    ''' <summary>
    ''' Mode 2 toggles selection unless the line is collected, and treats both white and the
    ''' LightSkyBlue highlight from Buyuk as unselected. Mode 1 paints the selected colour and any
    ''' other value paints white. Neither of those two changes _secilimi, because the Secilimi
    ''' setter sets it before calling.
    ''' </summary>
    Private Sub Sec(ByVal seceyimmi As Long)

        If seceyimmi = 2 Then
            If Not TahsilEdildi Then
                If _text.BackColor = Color.White Or _text.BackColor = Color.LightSkyBlue Then
                    _text.BackColor = SeciliUrunRenk
                    _rakam.BackColor = SeciliUrunRenk
                    _secilimi = True
                Else
                    _text.BackColor = Color.White
                    _rakam.BackColor = Color.White
                    _secilimi = False
                End If
            End If
        ElseIf seceyimmi = 1 Then
            _text.BackColor = SeciliUrunRenk
            _rakam.BackColor = SeciliUrunRenk
        Else
            _text.BackColor = Color.White
            _rakam.BackColor = Color.White
        End If
        ' Keeps the parent panel's SeciliUrunSayisi in step with this line. It changes only when
        ' _secilimi differs from the last counted state, so repeated calls with the same state
        ' never count twice. A line without a parent is not counted at all.
        If Not IsNothing(Parent) AndAlso _secilimi <> _sayilanSecilimi Then
            If _secilimi Then
                TryCast(Parent, MyUrunlerPanel).SeciliUrunSayisi += 1
            Else
                TryCast(Parent, MyUrunlerPanel).SeciliUrunSayisi -= 1
            End If
            _sayilanSecilimi = _secilimi
        End If
        If Screen.AllScreens.Count > 1 Then

            RaiseEvent TextChanged(Me, Nothing)
        End If

    End Sub

#End Region
    ''' <summary>
    ''' Rebuilds the markup of both labels from the current fields and resizes the control. It reads
    ''' derived labels such as IskontoTutarLabel, PromasyonTutarLabel and TutarLabel, so
    ''' TutarHesapla and the Iskonto setter must run first for the figures to be current. Collected
    ''' lines use dark gray throughout and get struck-through figures.
    ''' </summary>
    Public Sub Ekran()
        Dim tutarColor1, miktarColor, birimColor, sandColor, iskonsolabelColor, birlikteSatilanPromasyoncolor, tutarColor2 As String
        If TahsilEdildi Then
            tutarColor1 = Color.DarkGray.Name
            miktarColor = Color.DarkGray.Name
            birimColor = Color.DarkGray.Name
            iskonsolabelColor = Color.DarkGray.Name
            birlikteSatilanPromasyoncolor = Color.DarkGray.Name
            sandColor = Color.DarkGray.Name
            tutarColor2 = Color.DarkGray.Name
            _text.ForeColor = Color.DarkGray
            _rakam.ForeColor = Color.DarkGray
        Else
            tutarColor1 = Color.DarkBlue.Name
            miktarColor = Color.Indigo.Name
            birimColor = Color.Crimson.Name
            sandColor = Color.Navy.Name
            iskonsolabelColor = Color.OrangeRed.Name
            birlikteSatilanPromasyoncolor = Color.Chocolate.Name
            tutarColor2 = Color.DarkGreen.Name
        End If

        Dim textsb As New System.Text.StringBuilder
        Dim rakamsb As StringBuilder

        ' Optional prefixes switched by settings: the barcode between # marks, then the VAT
        ' percentage followed by the unit label.
        If PosSatirBarkod Then
            textsb.Append("<size=" & _sekiz & "><color=" & birimColor & ">#</color>".ToString & Me.Barkod & "<color=" & birimColor & ">#</color></size>".ToString())
        End If

        If PosSatirKdvBirim Then
            textsb.Append("<size=" & _sekiz & ">".ToString & "%".ToString() & YuvarlaAlt(KdvParekende).ToString() & "".ToString & Me.BirimLabel & "</size>".ToString)
        End If
        ' Adds a chair badge for restaurant lines. With a chair name it draws a white-on-colour
        ' block, using the chair's entry in SandalyeRenkleri or DarkKhaki when there is none, and
        ' gray once collected. Without a name, only chair numbers above 1 appear, in braces.
        If RestorantMi AndAlso _sandalye > 0 Then
            If Not SandalyeAd.Trim = "" Then

                If Not TahsilEdildi Then
                    textsb.Append(" <color=White><backcolor=" & If(SandalyeRenkleri.ContainsKey(_sandalye), SandalyeRenkleri(_sandalye).Name, "DarkKhaki") & "><b>".ToString & "<size=" & _oniki & "> ".ToString & (_sandalye & " " & SandalyeAd).Trim & " </size></b></backcolor></color>".ToString())
                Else
                    textsb.Append(" <color=White><backcolor=" & Color.Gray.Name & "><b>".ToString & "<size=" & _on & "> ".ToString & (_sandalye & " " & SandalyeAd).Trim & " </size></b></backcolor></color>".ToString())
                End If
            Else
                If _sandalye > 1 Then
                    textsb.Append("<b>".ToString() & " {<size=8>".ToString & _sandalye & "}".ToString())
                End If
            End If
        End If


        'İskonto tutarı
        If IskontoTutarLabel.Trim <> String.Empty Then
            textsb.Append("<size=" & _sekiz & "><color=".ToString & birlikteSatilanPromasyoncolor & "> ".ToString & IskontoLabel & " ".ToString & Me.IskontoTutarLabel & "</size></color>".ToString)
        End If

        If Me.PromasyonTutarLabel <> String.Empty Then
            textsb.Append("<size=" & _sekiz & "><color=".ToString & iskonsolabelColor & "> ".ToString & SabitText.Promasyon & ":".ToString & PromasyonTutarLabel & "</size></color>".ToString)
        End If


        'Urun eklerinin textleri 
        If Me.UrunEkleriLabel.Trim <> String.Empty Then
            If textsb.ToString.Length > 0 Then textsb.Append("<br>")
            textsb.Append("<size=" & _sekiz & ">".ToString & UrunEkleriLabel & "</size>".ToString)
            If Me.EkfiyatToplami > Decimal.Zero Then
                textsb.Append("<br> <size=" & _sekiz & "><color=".ToString & tutarColor2 & "> ".ToString & SabitText.Tutar & " : ".ToString & YuvarlaSatir(EkfiyatToplami) & "</color></size>".ToString)
            End If
        End If

        'Birlktesatilanların textleri 
        If Me.BirlikteSatilanlarLabel.Trim <> String.Empty Then
            If textsb.ToString.Length > 0 Then textsb.Append("<br>")
            textsb.Append("<size=" & _sekiz & ">".ToString & BirlikteSatilanlarLabel & "</size>".ToString)

            If Me.EkfiyatToplamiBirlikteSatilanlar > Decimal.Zero Then
                textsb.Append("<br> <size=" & _sekiz & "><color=".ToString & tutarColor2 & "> ".ToString & SabitText.Tutar & " : ".ToString & YuvarlaSatir(EkfiyatToplamiBirlikteSatilanlar) & "</color></size>".ToString)
            End If
        End If

        Dim sb2 As New System.Text.StringBuilder
        ' In the vertical layout, names over 38 characters are wrapped at word boundaries. The
        ' limit doubles after each break and is compared with the full built length, not the
        ' length of the current line. For example, five 9-letter words break before the fourth,
        ' because 30 + 9 is not below 38; the fifth word then joins the second line, since 0 + 9
        ' is below 76.
        If Not SatirYatay Then
            Dim arr() As String
            If Me.AdLabel.Length > 38 Then
                arr = Split(Me.AdLabel, " ")
                Dim uzunluk As Integer = 0
                Dim adim As Integer = 38
                For i As Integer = 0 To arr.Count - 1
                    If uzunluk + arr(i).ToString.Length < adim Then
                        sb2.Append(arr(i) & " ")
                        uzunluk = sb2.ToString.Length
                    Else
                        sb2.Append("<br>")
                        sb2.Append(arr(i) & " ")
                        uzunluk = 0
                        adim = adim + adim
                    End If
                Next
            Else
                sb2.Append(Me.AdLabel)
            End If

        Else
            sb2.Append(Me.AdLabel)
        End If

        ' The product name goes last. It is bold while open and plain on collected lines.
        If Me.TahsilEdildi Then
            Dim basl As String = textsb.ToString
            textsb.Clear()
            textsb.Append(basl & "<br><size=" & _on & "><color=".ToString & tutarColor1 & ">".ToString & sb2.ToString.Trim & "</color></size>".ToString)
        Else
            If textsb.ToString.Length > 0 Then textsb.Append("<br>")
            textsb.Append("<size=" & _on & "><color=".ToString & tutarColor1 & "><b>".ToString & sb2.ToString.Trim & "</b></color></size>".ToString)
        End If

        'MASA ADI YAZILIR
        If MasaFis > 0 AndAlso MasaFis <> Pos_ekrani.GetMasaId Then
            If textsb.ToString.Length > 0 Then textsb.Append("<br>")
            textsb.Append("<backcolor=" & iskonsolabelColor & "><color=#ffffff><size=" & _yedi & "><b> " & "T" & " </b></size></color></backcolor>&nbsp;&nbsp;&nbsp;<size=" & _yedi & ">" & DblLocal.GetString("POS_MASA_ADI_VER @ID=" & Me.MasaFis) & "</size>")
        End If


        ' Builds the figures label. For example, quantity 2, price 50, extras 5 and discount 10
        ' read as "2 x 50 +5 -10 = total". The + part is left out when the extras are not
        ' positive, and the - part when discount plus promotion is not positive.
        rakamsb = New StringBuilder
        rakamsb.Append("<size=" & _oniki & "><b><color=" & birimColor & ">".ToString & Me.MiktarLabel & "</color></b></size>")
        rakamsb.Append("<size=" & _yedi & "> x </size><size=" & _sekiz & "><b><color=" & miktarColor & ">".ToString & FiyatLabel & "</color></b></size>")
        If Me.EkfiyatToplamiBirlikteSatilanlar + Me.EkfiyatToplami > 0 Then
            rakamsb.Append("<size=" & _yedi & "> +</size><size=" & _sekiz & "><b><color=" & tutarColor2 & ">".ToString & YuvarlaSatir(Me.EkfiyatToplamiBirlikteSatilanlar + Me.EkfiyatToplami) & "</color></b></size>")
        End If
        If Me.IskontoTutar + Me.Promasyon > 0 Then
            rakamsb.Append("<size=" & _yedi & "> -</size><size=" & _sekiz & "><b><color=" & birlikteSatilanPromasyoncolor & ">".ToString & YuvarlaSatir(Me.IskontoTutar + Me.Promasyon) & "</color></b></size>")
        End If
        rakamsb.Append("<size=" & _yedi & "> = </size><size=" & _oniki & "><b><color=" & sandColor & ">".ToString & TutarLabel & "</color></b></size>".ToString)

        Dim rakam2sb As StringBuilder
        Dim saatHour As String = String.Empty
        ' Time prefix as zero-padded hours and minutes; for example, 9 hours and 5 minutes shows
        ' as 09:05.
        If PosSatirSaat Then
            saatHour = "<size=" & _dokuz & "><b><color=" & miktarColor & ">".ToString & Me.Saat.Hour.ToString().PadLeft(2, "0"c) + ":".ToString + Me.Saat.Minute.ToString().PadLeft(2, "0"c) + " </color></b></size>"

        End If
        Dim garsonStr As String = String.Empty
        ' Waiter shorthand: the first word in proper case plus the first letter of the second, so
        ' "abc def" gives "AbcD". A trailing space is appended before splitting so that a
        ' single-word name still yields a second element, which is empty.
        If PosSatirGarson Then
            Dim gArr() As String = Split(GarsonAd.Replace("  ", " ") & " ", " ")
            garsonStr = StrConv(gArr(0), VbStrConv.ProperCase) & Mid(gArr(1), 1, 1).ToUpper
        End If

        ' Restaurant lines get the time and waiter, plus a "Y" badge once Yazildi is set. Other
        ' modes show only the waiter, and only when SaticiSecmekMecburmu is set.
        If RestorantMi Then
            rakam2sb = New StringBuilder
            If Me.Yazildi Then
                rakam2sb.Append(saatHour & garsonStr & " <backcolor=" & tutarColor2 & "><color=#ffffff><size=" & _yedi & "><b> " & "Y" & " </b></size></color></backcolor>".ToString & "&nbsp;&nbsp;&nbsp;")
            Else
                rakam2sb.Append(saatHour & garsonStr & "&nbsp;&nbsp;&nbsp;")
            End If
        Else
            If SaticiSecmekMecburmu Then
                rakam2sb = New StringBuilder
                rakam2sb.Append(garsonStr & "&nbsp;&nbsp;&nbsp;")
            Else
                rakam2sb = New StringBuilder
                rakam2sb.Append("")
            End If
        End If

        Dim sb3 As New StringBuilder

        ' Collected lines wrap the whole figures markup in a strike-through tag.
        If Me.TahsilEdildi Then
            sb3.Append("<s><size=" & _sekiz & ">".ToString & rakam2sb.ToString & " <size>".ToString & rakamsb.ToString & "</s>".ToString)
        Else
            sb3.Append("<size=" & _sekiz & ">".ToString & rakam2sb.ToString & " <size>".ToString & rakamsb.ToString)
        End If

        _text.Text = textsb.ToString
        _rakam.Text = sb3.ToString

        textsb.Clear()
        sb3.Clear()
        rakamsb.Clear()
        sb2.Clear()

        ' The vertical layout stacks the labels, so height is their sum plus 1. The horizontal
        ' layout splits SatirWidth into fifths once while _ekranIlklezOlusturuldu is set; for
        ' example, a width of 500 gives text 295 and figures 210. After that first sizing, the
        ' flag is cleared in the horizontal branch.
        If Not SatirYatay Then
            Me.Height = _text.Height + _rakam.Height + 1
            If _ekranIlklezOlusturuldu Then
                Me.Width = SatirWidth
            End If
        Else
            Me.Height = _text.Height + 1
            If _ekranIlklezOlusturuldu Then
                Me.Width = SatirWidth
                Dim bir_birim As Integer = (SatirWidth \ 5)
                _text.Width = bir_birim * 3 - 5
                _rakam.Width = bir_birim * 2 + 10
                _ekranIlklezOlusturuldu = False
            End If
        End If
        If Screen.AllScreens.Count > 1 Then

            RaiseEvent TextChanged(Me, Nothing)
        End If

    End Sub


#Region "properties"

    ''' <summary>
    ''' This property can be set only once. A value is stored only while the current one is 0, so
    ''' every later assignment is ignored until the line is recreated.
    ''' </summary>
    Public Property MasaFis() As Long
        Get
            Return _masaFis
        End Get
        Set(Value As Long)

            If _masaFis = 0 Then _masaFis = Value
        End Set
    End Property

    ''' <summary>
    ''' Removes the previous markup percentage from Fiyat before applying the new one. For example,
    ''' a price of 110 with a 10 markup goes back to 100, and a new value of 20 then gives 120. The
    ''' Fiyat setter rounds each step.
    ''' </summary>
    Public Property Arttirim() As Decimal
        Get
            Return _arttirim
        End Get
        Set(Value As Decimal)
            If _arttirim > 0 Then
                Me.Fiyat = (Me.Fiyat / (100 + _arttirim)) * 100
            End If
            _arttirim = Value
            If _arttirim > 0 Then
                Me.Fiyat = (Me.Fiyat / 100) * (100 + _arttirim)
            End If

        End Set
    End Property

    ''' <summary>
    ''' Adds Value to the stored promotion instead of replacing it, so assigning 0 leaves the amount
    ''' as it is; PromasyonuSil is what clears it. The label shows the rounded amount, or nothing
    ''' when the amount is zero.
    ''' </summary>
    Public Property Promasyon() As Decimal
        Get
            Return _promasyon
        End Get
        Set(Value As Decimal)
            _promasyon += Value
            If _promasyon <> Decimal.Zero AndAlso _promasyon > Me.Tutar + Me.Promasyon Then
                _promasyon = _tutar + Me.Promasyon
            End If

            If _promasyon <> Decimal.Zero Then
                PromasyonTutarLabel = YuvarlaSatir(_promasyon).ToString
            Else
                PromasyonTutarLabel = String.Empty
            End If
        End Set
    End Property

    Public Sub PromasyonuSil()
        If _promasyon <> Decimal.Zero Then
            _promasyon = 0
            PromasyonTutarLabel = String.Empty
        End If
    End Sub

    ''' <summary>
    ''' Mars is stored only when MarsVar is on; otherwise it is forced to 0. AdLabel turns the
    ''' values 0, 1 and 2 into name markers.
    ''' </summary>
    Public Property Mars() As Integer
        Get
            Return _marss
        End Get
        Set(Value As Integer)
            If MarsVar Then
                _marss = Value

            Else

                _marss = 0
            End If

        End Set
    End Property

    ''' <summary>
    ''' Toggles the package tag on the name: "{" &amp; SabitText.Paket &amp; "}" is prefixed when
    ''' true and removed when false. It also clears the selection. DatadanOkuSatir sets _paket
    ''' directly and adds the tag itself.
    ''' </summary>
    Public Property Paket() As Boolean
        Get
            Return _paket
        End Get
        Set(Value As Boolean)
            _paket = Value
            If Not IsNothing(Ad) Then
                If _paket = False Then
                    Ad = Replace(Ad, "{" & SabitText.Paket & "}", "")
                Else
                    Ad = "{" & SabitText.Paket & "}" & Ad
                End If

            End If
            Secilimi = False
        End Set
    End Property

    ''' <summary>
    ''' Replaces the "[n]" count prefix on the name. The old "[n]" is removed first, and a new one
    ''' is added only for values above 1. For example, going from 3 to 2 turns "[3]Soup" into
    ''' "[2]Soup", and setting 1 leaves just "Soup".
    ''' </summary>
    Public Property Kab() As Integer
        Get
            Return _kab
        End Get
        Set(Value As Integer)

            Ad = Replace(Ad, "[" & _kab & "]", "")
            _kab = Value
            If _kab > 1 Then
                Ad = "[" & _kab & "]" & Ad

            End If

        End Set
    End Property

    ''' <summary>
    ''' Deletes the stored extras and together-sold rows for this line and writes EK_FIYAT from the
    ''' current together-sold sum before the lists are replaced. It then assigns empty lists, whose
    ''' setters zero the extra totals and labels.
    ''' </summary>
    Public Sub UrunEkiSil()
        DblLocal.SaveRow("DELETE FROM POS_GECICI_DETAY_URUN_EKLERI WHERE POS_GECICI_DETAY =" & Id, True)
        DblLocal.SaveRow("UPDATE POS_GECICI_DETAY SET  EK_FIYAT =" & BOLGESEL_SAYI(EkfiyatBirlikteSatilanlar.ToString) & " WHERE ID=" & Id, True)
        DblLocal.SaveRow("DELETE FROM POS_GECICI_DETAY_BIRLIKTE_SATILANLAR WHERE POS_GECICI_DETAY =" & Id, True)
        Dim init As New ArrayList()
        Urunekleri = init
        UrunekleriBirlikteSatilanlar = New ArrayList()


    End Sub

    ''' <summary>
    ''' Uses the in-memory Yazildi flag first and asks POS_YAZILDIMI only when the flag is false.
    ''' </summary>
    Private Function YazilmisMi() As Boolean


        If Yazildi Then Return True
        Return DblLocal.GetBoolean("EXEC POS_YAZILDIMI @ID=" & Id)
    End Function
#End Region
    ''' <summary>
    ''' Deletes the stored line. For a restaurant line that was already printed, a kitchen
    ''' cancellation with the reason is sent first when yaz is true. Returns True when the row can
    ''' no longer be found. A line that was never saved (Id 0) counts as deleted.
    ''' </summary>
    Public Function Sil(Optional ByVal yaz As Boolean = True, Optional ByVal iptalSebebi As String = "") As Boolean
        If Id <> 0 Then
            If RestorantMi Then
                If yaz AndAlso YazilmisMi() Then
                    Using cls As New FastreportClas
                        cls.MutfagaYazIptal(Me.Id, iptalSebebi)
                    End Using
                End If
            End If
            ' ZAMAN is read before the delete, because afterwards the row is gone;
            ' KayitSetiVerIptal sends this value.
            Zaman = DblLocal.GetDate("SELECT ZAMAN FROM POS_GECICI_DETAY WHERE ID=" & Id)
            DblLocal.SaveRow("EXEC POS_SATIR_SIL @ID=" & Id, True)
            Sil = Not DblLocal.IsFind("SELECT ID FROM POS_GECICI_DETAY WHERE ID=" & Id)
        Else
            Sil = True
        End If
    End Function

    ''' <summary>
    ''' Builds the record for the POS_GECICI_DETAY_IPTAL table. When a discount or promotion
    ''' applies, the net unit price is sent with an empty discount, so the cancelled record carries
    ''' the reduced value; for example, a total of 90 over quantity 2 gives 45.
    ''' </summary>
    Public Function KayitSetiVerIptal() As Hashtable
        Dim fiyat_ As Decimal = Me.Fiyat
        Dim iskonto_ As String = Me.Iskonto
        If Me.IskontoTutar > Decimal.Zero OrElse Me.Promasyon > Decimal.Zero Then
            fiyat_ = Tutar / Miktar
            iskonto_ = ""
        End If
        Return New Hashtable From {
            {"ID", 0},
            {"POS_GECICI_IPTAL", "FOREGEN_KEY"},
            {"STOK", Me.Stok},
            {"BARKOD", Me.Barkod},
            {"FIYAT_CARPANI", Me.FiyatCarpani},
            {"ISKONTO", iskonto_},
            {"KDV_PAREKENDE", Me.KdvParekende},
            {"DOVIZ_AD", Me.DovizAd},
            {"FIYAT", fiyat_},
            {"KDV_DAHILMI", Me.KdvDahilmi},
            {"DEPARTMAN", Me.Departman},
            {"MIKTAR", Me.Miktar},
            {"YAZILDI", Me.Yazildi},
            {"IKRAM_ONCESI_FIYAT", Me.IkramOncesiFiyat},
            {"ISLEM_DURUMU", Me.IslemDurumu},
            {"GARSON", Me.Garson},
            {"SAAT", Me.Saat.ToString("yyyy-MM-dd HH:mm:ss.fff")},
            {"CARPAN", Me.Carpan},
            {"STOK_BIRIM", Me.StokBirimId},
            {"MARS", Me.Mars},
            {"KAB", Me.Kab},
            {"MASA", Me.MasaFis},
            {"SERI_NO", Me.SeriNo},
            {"ZAMAN", Me.Zaman.ToString("yyyy-MM-dd HH:mm:ss.fff")},
            {"POS_GECICI", Me.PosGeciciId},
            {"TABLO", "POS_GECICI_DETAY_IPTAL"},
            {"IS", "S"}
        }
    End Function

    ''' <summary>
    ''' Creates the line from the first row of p.Data and saves it. Returns False without side
    ''' effects when there are no rows, otherwise the result of KaydetSatir. The order matters:
    ''' price, quantity and discount are set before TutarHesapla, Ekran and Buyuk, and the save
    ''' comes last.
    ''' </summary>
    Public Function Yeni(ByVal p As SatirYeniParameter) As Boolean
        If Not IsNothing(p.Data) AndAlso p.Data.Rows.Count > 0 Then
            PosGeciciId = p.PosGecici
            Dim row As DataRow = p.Data.Rows(0)

            ' For the unit that requires a price prompt, the entered value replaces the row price
            ' and is marked VAT-inclusive. A zero entry triggers SesVer but still continues.
            If Clng_(row("STOK_BIRIM"), 0) = FiyatSorulacakBirim Then
                Using frm As New SayiGirisiFrm
                    frm.girilenDeger.ToolTipTitle = "MASK_SATIR".ToString
                    frm.BASLIK_LBL.Name = "FIYAT_GRISI"
                    frm.Barkod = row("BARKOD").ToString
                    frm.ACIKLAMA_LBL.Text = row("AD").ToString
                    frm.ShowDialog()
                    Dim d As Decimal = CDec_(frm.girilenDeger.Text, 0)
                    row("FIYAT") = d
                    row("KDV_DAHILMI") = 1

                    If d = Decimal.Zero Then
                        SesVer("")
                    End If
                End Using
            End If
            FiyatId = Clng_(row("FIYAT_AD"), 0)
            ' Happy-hour data passed in by the caller wins. Otherwise an existing object is kept,
            ' or a new empty one is created, so HapyHours is never Nothing afterwards.
            If Not IsNothing(p.HapyHours) Then
                HapyHours = p.HapyHours
            ElseIf IsNothing(HapyHours) Then
                HapyHours = New HapyHouse
            End If

            PostaTutarSuredenHesaplanir = CBool_(row("POSTA_TUTAR_SUREDEN_HESAPLANIR"), False)

            FiyatCarpani = p.FiyatCarpani
            Stok = Clng_(row("ID"), 0)
            If CBool_(row("MARS"), False) Then
                Mars = 1
            Else
                Mars = 0
            End If
            Saat = Now
            Sandalye = p.Sandalye
            If RestorantMi Then SandalyeAd = DblLocal.GetString("POS_SATIR_YENI_SANDALYE_ADI @POS_GECICI=" & p.PosGecici & ",@SANDALYE=" & p.Sandalye)
            Barkod = row("BARKOD").ToString
            Ad = row("AD").ToString()

            Puan = row("PUAN").ToString.ToDecimal(0)

            ' A printer chosen by the caller replaces all three stock printers; the second and
            ' third are then set to 0.
            If p.SecilmisYazici = 0 Then
                Yazici = CInt_(row("YAZICI"), 0)
                Yazici2 = CInt_(row("YAZICI_2"), 0)
                Yazici3 = CInt_(row("YAZICI_3"), 0)
            Else
                Yazici = p.SecilmisYazici
                Yazici2 = 0
                Yazici3 = 0
            End If


            SerinoZorunlu = CBool_(row("SERINO_ZORUNLU"), False)
            KdvParekende = CDec_(row("KDV_PAREKENDE"), 0)
            DovizAd = Clng_(row("DOVIZ_AD"), 0)
            Sira = CInt_(row("SIRA"), 0)
            Carpan = CDec_(row("CARPAN"), 0)
            PuanVeremez = CBool_(row("PUAN_VEREMEZ"), False)
            KdvDahilmi = True
            ' VAT-exclusive list prices are grossed up. For example, 100 with KDV_PAREKENDE 18
            ' gives 118, which is then rounded. KdvDahilmi is forced to True because ListeFiyati
            ' now includes VAT.
            If CBool_(row("KDV_DAHILMI"), False) = False Then
                ListeFiyati = CDec_(YuvarlaSatir(((CDec_(row("FIYAT"), 0) / 100) * (100 + CDec_(row("KDV_PAREKENDE"), 0)))), 0)
            Else
                ListeFiyati = CDec_(row("FIYAT"), 0)
            End If
            ' A foreign-currency price is converted with the rate from GetKur. DovizAd is then set
            ' to 1, so the stored price counts as local.
            If Not DovizAd = 1 Then
                ListeFiyati = YuvarlaSatir(DblLocal.GetKur(DovizAd, 0) * ListeFiyati)
                DovizAd = 1
            End If

            ' The caller's price is used unless it is zero and zero is not allowed; in that case
            ' the list price applies.
            If p.Fiyat = Decimal.Zero AndAlso p.FiyatiSifirOlabilir = False Then
                Me.Fiyat = ListeFiyati
            Else
                Me.Fiyat = p.Fiyat
            End If
            SonAlisFiyat = CDec_(row("SON_ALIS_FIYAT"), 0)
            Departman = Clng_(row("DEPARTMAN"), 0)
            StokBirim = row("STOK_BIRIM_AD").ToString
            ' Time-billed items start at one minute, which is 1/60 of a unit, regardless of the
            ' quantity passed in.
            If PostaTutarSuredenHesaplanir Then
                p.Miktar = YuvarlaSatir(CDec_(0.016666666666666666, 0)) ' 1 / 60
                BirimLabel = SabitText.SureliDakika & "1".ToString
            End If
            Miktar = p.Miktar
            StokBirimId = Clng_(row("STOK_BIRIM"), 0)
            Yazildi = False
            Garsoniye = CBool_(row("GARSONIYE"), False)

            ' When discount definitions are off, a fixed ISKONTO_TUTAR is turned into a
            ' percentage. For example, price 80 with amount 20 leaves 60, and 100 - 6000/80 gives
            ' 25. The percentage is joined with "+" to any existing rate. It is skipped for
            ' prompted-price units and when the amount would leave nothing.
            If Not IskontoTanimlariKullanilirmi Then
                Iskonto = row("ISKONTO").ToString
                If Not CDec_(row("ISKONTO_TUTAR"), 0) <= 0 AndAlso Not Clng_(row("STOK_BIRIM"), 0) = FiyatSorulacakBirim Then
                    Dim net As Decimal = Me.Fiyat - CDec_(row("ISKONTO_TUTAR"), 0)
                    If net > Decimal.Zero Then
                        Dim oran As Decimal = Yuvarla15(100 - ((net * 100) / Me.Fiyat))
                        If IndirimYuzdesi(Iskonto) = Decimal.Zero Then
                            Iskonto = oran.ToString
                        Else
                            Iskonto += "+" & oran.ToString
                        End If
                    End If


                End If
            End If

            ' Customer or defined discounts are applied after the price and quantity are known,
            ' because the lookup sends the quantity.
            IskontolariAl()

            Kab = p.Kap
            MasaFis = p.Masa
            SeriNo = p.SeriNo
            TutarHesapla()
            Ekran()
            Buyuk()

            Return KaydetSatir(p.DegisecekYazicilar)

        End If
        Return False


    End Function
    ''' <summary>
    ''' A customer agreement entry for this barcode overrides the price when that price is positive,
    ''' and always overrides the discount. Without such an entry, the defined-discount lookup runs
    ''' instead.
    ''' </summary>
    Private Sub IskontolariAl()
        If Not IsNothing(Pos_ekrani.Carii.AnlasmaliUrunler) AndAlso Pos_ekrani.Carii.AnlasmaliUrunler.Count > 0 Then
            Dim ozelUrun As AnlasmaliUrun = Pos_ekrani.Carii.AnlasmaliUrunler.Find(Function(bk) bk.Barkod = Barkod)
            If ozelUrun IsNot Nothing Then
                If ozelUrun.Fiyat > Decimal.Zero Then
                    Fiyat = ozelUrun.Fiyat
                End If
                Iskonto = ozelUrun.Iskonto
            Else
                IskontolarKontrol()
            End If
        Else
            IskontolarKontrol()
        End If


    End Sub

    ''' <summary>
    ''' Runs the defined-discount lookup only when happy hour allows it, definitions are enabled,
    ''' the line is not the PosGarsoniyeUrunu product and the document type is not
    ''' GeciciBelgeTipiGiderPusulasimi. The query sends quantity × Carpan, and a zero result leaves
    ''' the current discount alone.
    ''' </summary>
    Private Sub IskontolarKontrol()
        If HapyHours.IsTanimliIndirimleriAlirmi AndAlso IskontoTanimlariKullanilirmi AndAlso Not Barkod = PosGarsoniyeUrunu AndAlso Not Pos_ekrani.GeciciBelgeTipiGiderPusulasimi Then
            Dim iskt As String = DblLocal.GetStringProcedure("ISKONTO_GETIR", New Hashtable From {{"BELGE_YONU", 2}, {"TARIH", Date.Now}, {"CARI", Pos_ekrani.Carii.Id},
                                                                                        {"STOK", Stok}, {"FIYAT_AD", FiyatId}, {"MIKTAR", Miktar * Carpan}, {"LOKASYON", Lokasyon}})
            If IndirimYuzdesi(iskt) <> Decimal.Zero Then
                Iskonto = IskontoDuzenle(iskt)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Writes ISKONTO_HESAP directly as the line's discount rate plus the receipt rate given. It
    ''' does not change the in-memory discount or total.
    ''' </summary>
    Public WriteOnly Property FisIskontoOran() As Decimal

        Set(Value As Decimal)
            DblLocal.SaveRow("UPDATE POS_GECICI_DETAY SET ISKONTO_HESAP =" & BOLGESEL_SAYI((IndirimYuzdesi(Iskonto) + Value).ToString) & " WHERE ID=" & Id, True)
        End Set
    End Property

    ''' <summary>
    ''' Saves the line and then its child lists. Returns False on a save error, a child save failure
    ''' or any exception, which is logged. On success, Id takes the key returned by DataLayer, so a
    ''' new line becomes an update on the next call.
    ''' </summary>
    Private Function KaydetSatir(Optional ByVal degisecekYazicilar As Hashtable = Nothing) As Boolean
        Try
            Dim ht As New Hashtable From {
                {"ID", Id},
                {"SANDALYE", Sandalye},
                {"TAHSIL_EDILDI", TahsilEdildi},
                {"POS_GECICI", PosGeciciId},
                {"STOK", Stok},
                {"BARKOD", Barkod},
                {"FIYAT_CARPANI", FiyatCarpani},
                {"ISKONTO", _iskonto},
                {"PUAN", Puan}
            }
            ' Printers are sent only when inserting. degisecekYazicilar maps a printer id to a
            ' replacement; for example, Yazici 3 with the map {3: 7} saves 7. Unmapped ids are
            ' saved unchanged.
            If Id = 0 Then
                If Not IsNothing(degisecekYazicilar) Then
                    If Id = 0 Then
                        If degisecekYazicilar.Contains(Yazici) Then
                            ht.Add("YAZICI", degisecekYazicilar(Yazici))
                        Else
                            ht.Add("YAZICI", Yazici)
                        End If

                        If degisecekYazicilar.Contains(Yazici2) Then
                            ht.Add("YAZICI_2", degisecekYazicilar(Yazici2))
                        Else
                            ht.Add("YAZICI_2", Yazici2)
                        End If
                        If degisecekYazicilar.Contains(Yazici3) Then
                            ht.Add("YAZICI_3", degisecekYazicilar(Yazici3))
                        Else
                            ht.Add("YAZICI_3", Yazici3)
                        End If
                    Else
                        ht.Add("YAZICI", Yazici)
                        ht.Add("YAZICI_2", Yazici2)
                        ht.Add("YAZICI_3", Yazici3)
                    End If


                Else
                    ht.Add("YAZICI", Yazici)
                    ht.Add("YAZICI_2", Yazici2)
                    ht.Add("YAZICI_3", Yazici3)
                End If


            End If

            ht.Add("ISKONTO_HESAP", IndirimYuzdesi(Iskonto))
            ht.Add("SERINO_ZORUNLU", SerinoZorunlu)
            ht.Add("KDV_PAREKENDE", KdvParekende)
            ht.Add("DOVIZ_AD", DovizAd)
            ht.Add("FIYAT", Fiyat)
            ht.Add("EK_FIYAT", Ekfiyat + EkfiyatBirlikteSatilanlar)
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
            ht.Add("MASA", MasaFis)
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
            Try
                ' HapyHours is stored as a one-element JSON list, which both read methods
                ' deserialize. If serialization fails, an empty string is stored instead.
                Dim t As New List(Of HapyHouse)
                t.Add(HapyHours)
                ht.Add("HAYP_HOURS", New System.Web.Script.Serialization.JavaScriptSerializer().Serialize(t))
            Catch ex As Exception
                ht.Add("HAYP_HOURS", "")
            End Try
            ' The child flags are added only when the lists have items. The child save methods
            ' also reset and set these flags in the table themselves.
            If Not IsNothing(Urunekleri) AndAlso Urunekleri.Count > 0 Then
                ht.Add("URUN_EKLERI_VAR_MI", 1)
            End If
            If Not IsNothing(UrunekleriBirlikteSatilanlar) AndAlso UrunekleriBirlikteSatilanlar.Count > 0 Then
                ht.Add("BIRLIKTE_SATILANLAR_MI", 1)
            End If
            ht.Add("TABLO", "POS_GECICI_DETAY")
            ht.Add("IS", "S")


            ' Children are saved only after the main row succeeds, because they need its Id.
            Using layer As New DataLayer
                layer.Save(New ArrayList From {ht}, "SATIR", Nothing)
                If Not layer.KayitDurumu.Hatavarmi Then
                    Id = layer.KayitDurumu.Id
                    If KaydetUrunEkleri() = False Then
                        MsgBox("Bize bildirin - 1")
                        Return False
                    End If
                    If KaydetBirlikteSatilanlar() = False Then
                        MsgBox("Bize bildirin - 2")
                        Return False
                    End If
                    Return True
                End If
                Return False

            End Using
        Catch ex As Exception
            GetLog(Me.GetType.Name).WriteError(ex)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Replaces all stored extras for this line. It deletes the existing rows and clears the flag,
    ''' then inserts each item, queues the flag update and copies the new key back into the item. A
    ''' Nothing list returns True after the delete.
    ''' </summary>
    Private Function KaydetUrunEkleri() As Boolean
        Using layer As New DataLayer
            layer.SaveRow("DELETE FROM POS_GECICI_DETAY_URUN_EKLERI WHERE POS_GECICI_DETAY=" & Id, True)
            layer.SaveRow("UPDATE POS_GECICI_DETAY SET URUN_EKLERI_VAR_MI=0 WHERE ID=" & Id, True)
            If Not IsNothing(Urunekleri) Then
                Dim success As Boolean = True
                For Each satirUrunEkleri As UrunEkleri In Urunekleri
                    Dim row As New Hashtable From {
                        {"ID", 0},
                        {"POS_GECICI_DETAY", Id},
                        {"IND", satirUrunEkleri.Ind},
                        {"FIYAT", satirUrunEkleri.Fiyat},
                        {"IKRAM_ONCESI_FIYAT", satirUrunEkleri.IkramOncesiFiyat},
                        {"AD", satirUrunEkleri.Ad},
                        {"MIKTAR", satirUrunEkleri.Miktar},
                        {"TABLO", "POS_GECICI_DETAY_URUN_EKLERI"},
                        {"IS", "S"}
                        }
                    layer.AddSql("UPDATE POS_GECICI_DETAY SET URUN_EKLERI_VAR_MI=1 WHERE ID=" & Id)
                    layer.Save(New ArrayList From {
                                row
                                }, "POS_GECICI_DETAY_URUN_EKLERI", Nothing)
                    If layer.KayitDurumu.Hatavarmi Then
                        success = False
                    Else
                        satirUrunEkleri.Id = layer.KayitDurumu.Id
                    End If
                Next
                ' If any insert failed, every extras row for the line is removed and False is
                ' returned, so the table never keeps a partial set.
                If success = False Then layer.SaveRow("DELETE FROM POS_GECICI_DETAY_URUN_EKLERI WHERE POS_GECICI_DETAY=" & Id, True)
                Return success

            End If
            Return True

        End Using

    End Function
    ''' <summary>
    ''' Replaces the stored together-sold items in the same way as KaydetUrunEkleri, including the
    ''' delete-all cleanup when any insert fails.
    ''' </summary>
    Private Function KaydetBirlikteSatilanlar() As Boolean
        Using layer As New DataLayer
            layer.SaveRow("DELETE FROM POS_GECICI_DETAY_BIRLIKTE_SATILANLAR WHERE POS_GECICI_DETAY=" & Id, True)
            layer.SaveRow("UPDATE POS_GECICI_DETAY SET BIRLIKTE_SATILANLAR_MI=0 WHERE ID=" & Id, True)
            If Not IsNothing(UrunekleriBirlikteSatilanlar) Then
                Dim success As Boolean = True
                For Each satirUrunEkleri As BirlikteSatilanlar In UrunekleriBirlikteSatilanlar
                    Dim row As New Hashtable From {
                        {"ID", 0},
                        {"POS_GECICI_DETAY", Id},
                        {"IND", satirUrunEkleri.Ind},
                        {"FIYAT", satirUrunEkleri.Fiyat},
                        {"IKRAM_ONCESI_FIYAT", satirUrunEkleri.IkramOncesiFiyat},
                        {"MIKTAR", satirUrunEkleri.Miktar},
                         {"SECIM_GRUBU", satirUrunEkleri.SecimGrubu},
                        {"TABLO", "POS_GECICI_DETAY_BIRLIKTE_SATILANLAR"},
                        {"IS", "S"}
                        }
                    layer.AddSql("UPDATE POS_GECICI_DETAY SET BIRLIKTE_SATILANLAR_MI=1 WHERE ID=" & Id)
                    layer.Save(New ArrayList From {
                                row
                                }, "POS_GECICI_DETAY_BIRLIKTE_SATILANLAR", Nothing)
                    If layer.KayitDurumu.Hatavarmi Then
                        success = False
                    Else
                        satirUrunEkleri.Id = layer.KayitDurumu.Id
                    End If
                Next
                If success = False Then layer.SaveRow("DELETE FROM POS_GECICI_DETAY_BIRLIKTE_SATILANLAR WHERE POS_GECICI_DETAY=" & Id, True)
                Return success

            End If
            Return True

        End Using

    End Function

    ''' <summary>
    ''' Adds m to the quantity, keeping the line's sign; for example, a return line at -2 with
    ''' Artir(1) becomes -3. Re-assigning Iskonto and both lists recomputes the discount amount and
    ''' extra totals, which depend on the quantity. It does not recompute the total or save.
    ''' </summary>
    Public Sub Artir(Optional ByVal m As Decimal = 1, Optional ByVal kabGelen As Integer = 0)
        If Miktar < Decimal.Zero Then
            m *= Decimal.MinusOne
        End If
        Miktar += m
        Kab += kabGelen
        Iskonto = _iskonto
        Urunekleri = _urunekleri
        UrunekleriBirlikteSatilanlar = _uruneklerBirlikteSatilanlar

        If Secilimi Then Secilimi = False
    End Sub

    ''' <summary>
    ''' Sets the quantity outright, taking the sign of the current quantity, then recomputes the
    ''' discount and extras in the same way as Artir.
    ''' </summary>
    Public Sub Duzelt(Optional ByVal m As Decimal = 1)
        If Miktar < Decimal.Zero Then
            m *= Decimal.MinusOne
        End If
        Miktar = m
        Iskonto = _iskonto
        Urunekleri = _urunekleri
        UrunekleriBirlikteSatilanlar = _uruneklerBirlikteSatilanlar
        If Secilimi Then Secilimi = False
    End Sub

    ''' <summary>
    ''' Lowers the magnitude by one but never below 1. For example, 3 becomes 2 and 1 stays 1. A
    ''' return line only moves toward -1: -2 becomes -1 and -1 stays. Other negative lines are left
    ''' unchanged.
    ''' </summary>
    Public Sub Azalt()
        If Miktar > Decimal.One Then
            Miktar -= Decimal.One
            Iskonto = _iskonto
            Urunekleri = _urunekleri
            UrunekleriBirlikteSatilanlar = _uruneklerBirlikteSatilanlar
        ElseIf IslemDurumu = 2 AndAlso Miktar < Decimal.MinusOne Then

            Miktar += Decimal.One
            Iskonto = _iskonto
            Urunekleri = _urunekleri
            UrunekleriBirlikteSatilanlar = _uruneklerBirlikteSatilanlar
        End If
        If Secilimi Then Secilimi = False
    End Sub
    ''' <summary>
    ''' Values a complimentary line at its price before Ikram, adding VAT when prices exclude it.
    ''' For example, quantity 2 at 30 gives 60, or 66 with VAT 10 excluded. Any line not in state 1
    ''' returns 0.
    ''' </summary>
    Private Function IkramHesapla() As Decimal
        Dim kdv As Decimal
        If Me.IslemDurumu = 1 Then
            If Me.KdvDahilmi Then
                kdv = YuvarlaSatir(((((_miktar * Me.IkramOncesiFiyat * FiyatCarpani) - Me.IskontoTutar) + Me.EkfiyatToplami) + Me.EkfiyatToplamiBirlikteSatilanlar))
            Else
                kdv = YuvarlaSatir(((((_miktar * Me.IkramOncesiFiyat * FiyatCarpani) - Me.IskontoTutar) + Me.EkfiyatToplami + Me.EkfiyatToplamiBirlikteSatilanlar) / 100) * (100 + Me.KdvParekende))
            End If
        Else
            kdv = 0
        End If

        Return kdv
    End Function

    Public ReadOnly Property IkramHesap() As Decimal
        Get
            Return IkramHesapla()

        End Get

    End Property
    ''' <summary>
    ''' Toggles complimentary status, using a zero _fiyat as the signal that the line is already
    ''' complimentary. Making it complimentary saves the price, zeroes it, sets state 1 and does the
    ''' same for every extra item. Undoing it restores all prices. Re-assigning the lists recomputes
    ''' the extra totals.
    ''' </summary>
    Public Sub Ikram()

        If _fiyat = Decimal.Zero Then
            Me.Fiyat = Me.IkramOncesiFiyat
            Me.IkramOncesiFiyat = Decimal.Zero
            Me.IslemDurumu = 0
            Me.Ad = Replace(Me.Ad, "{" & SabitText.Ikram & "}", "")

            For Each uru As UrunEkleri In _urunekleri
                uru.Fiyat = uru.IkramOncesiFiyat
                uru.IkramOncesiFiyat = 0
            Next
            Me.Urunekleri = _urunekleri
            For Each uru As BirlikteSatilanlar In UrunekleriBirlikteSatilanlar

                uru.Fiyat = uru.IkramOncesiFiyat
                uru.IkramOncesiFiyat = 0
            Next
            Me.UrunekleriBirlikteSatilanlar = _uruneklerBirlikteSatilanlar
        Else
            Me.Ad = "{" & SabitText.Ikram & "}" & Me.Ad
            Me.IkramOncesiFiyat = _fiyat
            Me.Fiyat = 0
            Me.IslemDurumu = 1

            For Each uru As UrunEkleri In _urunekleri
                uru.IkramOncesiFiyat = uru.Fiyat
                uru.Fiyat = Decimal.Zero
            Next
            Me.Urunekleri = _urunekleri
            For Each uru As BirlikteSatilanlar In UrunekleriBirlikteSatilanlar

                uru.IkramOncesiFiyat = uru.Fiyat
                uru.Fiyat = 0
            Next
            Me.UrunekleriBirlikteSatilanlar = _uruneklerBirlikteSatilanlar
        End If

        Secilimi = False

    End Sub

    ''' <summary>
    ''' Toggles write-off in the same way as Ikram, with state 7 and the Zayi tag, but the extra
    ''' items keep their prices.
    ''' </summary>
    Public Sub Zayi()
        If _fiyat = Decimal.Zero Then
            Me.Fiyat = Me.IkramOncesiFiyat
            Me.IkramOncesiFiyat = Decimal.Zero
            Me.IslemDurumu = 0
            Me.Ad = Replace(Me.Ad, "{" & SabitText.Zayi & "}", "")

        Else
            Me.Ad = "{" & SabitText.Zayi & "}" & Me.Ad
            Me.IkramOncesiFiyat = _fiyat
            Me.Fiyat = 0
            Me.IslemDurumu = 7

        End If

        Secilimi = False

    End Sub

    ''' <summary>
    ''' Same valuation as IkramHesapla, but for lines in state 7.
    ''' </summary>
    Private Function ZayiHesapla() As Decimal
        Dim kdv As Decimal
        If Me.IslemDurumu = 7 Then
            If Me.KdvDahilmi Then
                kdv = YuvarlaSatir(((((_miktar * Me.IkramOncesiFiyat * FiyatCarpani) - Me.IskontoTutar) + Me.EkfiyatToplami) + Me.EkfiyatToplamiBirlikteSatilanlar))
            Else
                kdv = YuvarlaSatir(((((_miktar * Me.IkramOncesiFiyat * FiyatCarpani) - Me.IskontoTutar) + Me.EkfiyatToplami + Me.EkfiyatToplamiBirlikteSatilanlar) / 100) * (100 + Me.KdvParekende))
            End If
        Else
            kdv = 0
        End If

        Return kdv
    End Function

    Public ReadOnly Property ZayiHesap() As Decimal
        Get
            Return ZayiHesapla()

        End Get

    End Property

    ''' <summary>
    ''' Flips the line between sale and return by negating quantity, discount amount and promotion.
    ''' A negative result gets state 2 and the return tag; flipping back clears both.
    ''' </summary>
    Public Sub Iade()

        Me.Miktar *= Decimal.MinusOne
        Me.IskontoTutar *= Decimal.MinusOne

        Me._promasyon *= Decimal.MinusOne

        If Me.Miktar < Decimal.Zero Then
            Me.IslemDurumu = 2
            Me.Ad = "{" & SabitText.Iade & "}" & Me.Ad
        Else
            Me.IslemDurumu = 0
            Me.Ad = Replace(Me.Ad, "{" & SabitText.Iade & "}", "")
        End If

        Secilimi = False

    End Sub

    Public WriteOnly Property Yenifiyat() As Decimal

        Set(Value As Decimal)
            Me.Fiyat = Value
            Secilimi = False
        End Set
    End Property
    ''' <summary>
    ''' Re-prices the line from a price list. Only a positive price found for the barcode is
    ''' applied, and then it is grossed up for VAT and currency. The markup is taken out and
    ''' re-applied through Arttirim so that ListeFiyati stays the base price; for example, base 100
    ''' with markup 10 gives ListeFiyati 100 and Fiyat 110.
    ''' </summary>
    Public WriteOnly Property FiyatiUygula() As Long
        Set(Value As Long)

            Using dt As DataTable = DblLocal.GetDataTable("EXEC POS_STOK_FIYAT_GOR @FIYAT_AD=" & Value & ",@BARKOD='" & Replace(Barkod, "'", "''") & "'")
                If Not IsNothing(dt) AndAlso dt.Rows.Count > 0 AndAlso CDec_(dt.Rows(0)("FIYAT"), Decimal.Zero) > Decimal.Zero Then
                    If Not CBool_(dt.Rows(0)("KDV_DAHILMI"), False) Then
                        Me.Fiyat = CDec_((YuvarlaSatir((CDec_(dt.Rows(0)("FIYAT"), 0) / 100) * (100 + KdvParekende))), 0)
                    Else
                        Me.Fiyat = CDec_(dt.Rows(0)("FIYAT"), 0)
                    End If
                    Dim ark As Decimal = _arttirim
                    _arttirim = Decimal.Zero
                    DovizAd = Clng_(dt.Rows(0)("DOVIZ_ID"), 0)
                    If Not DovizAd = 1 Then
                        Fiyat = YuvarlaSatir(Fiyat * DblLocal.GetKur(DovizAd, 0))
                        DovizAd = 1
                    End If
                    If IskontoTanimlariKullanilirmi Then Iskonto = ""
                    ListeFiyati = Fiyat
                    Arttirim = ark
                    KdvDahilmi = True
                    FiyatId = Value
                End If
                Secilimi = False
            End Using
        End Set
    End Property
    ''' <summary>
    ''' Loads the pre-complimentary price, currency and VAT flag from a price list without VAT or
    ''' currency conversion.
    ''' </summary>
    Public WriteOnly Property IkramOncesiFiyatiUygula() As Long
        Set(Value As Long)
            Using dt As DataTable = DblLocal.GetDataTable("EXEC POS_STOK_FIYAT_GOR @FIYAT_AD=" & Value & ",@BARKOD='" & Replace(Barkod, "'", "''") & "'")
                If Not IsNothing(dt) AndAlso dt.Rows.Count > 0 Then
                    Me.DovizAd = Clng_(dt.Rows(0)("DOVIZ_ID"), 0)
                    Me.IkramOncesiFiyat = CDec_(dt.Rows(0)("FIYAT"), 0)
                    KdvDahilmi = CBool_(dt.Rows(0)("KDV_DAHILMI"), False)
                    Secilimi = False
                End If
            End Using
        End Set
    End Property

    ''' <summary>
    ''' Reads as 1 when no chair is set. Writes are ignored outside restaurant mode.
    ''' </summary>
    Public Property Sandalye() As Integer

        Get
            If _sandalye = 0 Then
                Return 1
            Else
                Return _sandalye
            End If

        End Get
        Set(Value As Integer)
            If RestorantMi Then

                _sandalye = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' A fractional multiplier reads as 1, so 2.5 gives 1 and 3 gives 3.
    ''' </summary>
    Public ReadOnly Property CarpanInt() As Integer
        Get
            If Carpan Mod 1 > 0 Then
                CarpanInt = 1
            Else
                CarpanInt = CInt_(Carpan, 0)
            End If

        End Get
    End Property


    ''' <summary>
    ''' Assigning a list rebuilds the extras label and both extra sums. An item with quantity 0
    ''' follows the line: it shows the line quantity in crimson and is priced by the absolute line
    ''' quantity. For example, a price of 5 on a line of 3 adds 15, while an item with quantity 2
    ''' adds 10; each is also multiplied by FiyatCarpani.
    ''' </summary>
    Public Property Urunekleri() As ArrayList
        Get
            Urunekleri = _urunekleri
        End Get

        Set(Value As ArrayList)
            _urunekleri = Value
            If Not IsNothing(Value) Then
                Ekfiyat = 0
                EkfiyatToplami = 0
                UrunEkleriLabel = String.Empty

                For Each satirUrunEkleri As UrunEkleri In Value
                    If UrunEkleriLabel = String.Empty Then
                        UrunEkleriLabel = "  " & If(satirUrunEkleri.Miktar = 0, "<color=Crimson>(" & EkranRakam(Miktar) & ")</color>", "") & satirUrunEkleri.Text
                    Else
                        UrunEkleriLabel += "<br>  " & If(satirUrunEkleri.Miktar = 0, "<color=Crimson>(" & EkranRakam(Miktar) & ")</color>", "") & satirUrunEkleri.Text
                    End If

                    Ekfiyat += satirUrunEkleri.Fiyat
                    EkfiyatToplami += satirUrunEkleri.Fiyat * If(satirUrunEkleri.Miktar > 0, satirUrunEkleri.Miktar, System.Math.Abs(Miktar)) * FiyatCarpani
                Next
            End If
            If Secilimi Then Secilimi = False
        End Set
    End Property

    Public ReadOnly Property MiktarInt() As Integer
        Get
            If Miktar Mod 1 > 0 Then
                MiktarInt = 1
            Else
                MiktarInt = CInt_(Miktar, 0)
            End If

        End Get
    End Property

    ''' <summary>
    ''' Whole quantities show without decimals. Time-billed lines prefix the minutes, so 0.5 shows
    ''' as " {30} 0.5".
    ''' </summary>
    Public Property Miktar() As Decimal
        Get
            Return _miktar

        End Get
        Set(Value As Decimal)
            _miktar = Value
            If _miktar Mod 1 = 0 Then
                MiktarLabel = CInt_(Value, 0).ToString
            Else
                MiktarLabel = Value.ToString
            End If
            If PostaTutarSuredenHesaplanir Then
                MiktarLabel = " {" & CInt_(Value * 60, 0).ToString & "} " & MiktarLabel
            End If

        End Set
    End Property
    ''' <summary>
    ''' Sets the state first, then repaints through Sec. The parent panel's counter is adjusted
    ''' there.
    ''' </summary>
    Public Property Secilimi() As Boolean
        Get
            Return _secilimi
        End Get
        Set(Value As Boolean)
            _secilimi = Value
            If Value Then
                Sec(1)
            Else
                Sec(0)
            End If

        End Set
    End Property
    ''' <summary>
    ''' Computes the rounded line total and TutarLabel. Written-off lines are always 0. Iskonto is
    ''' reassigned first so that the discount amount reflects the current price and quantity.
    ''' </summary>
    Private Sub TutarHesapla()
        If IslemDurumu = 7 Then
            _tutar = 0
            TutarLabel = "0.00".ToString()

            Exit Sub
        End If

        Iskonto = _iskonto
        If Not IsNothing(CType(_fiyat, Decimal)) AndAlso Not IsNothing(CType(_miktar, Decimal)) Then


            ' For a sale: quantity × price × multiplier, minus the discount, plus both extra
            ' totals. Without included VAT, the result is then scaled by (100 + rate)/100. For
            ' example, 2 × 50 - 10 + 5 gives 95, or 104.5 at VAT 10.
            If CType(_miktar, Decimal) >= 0 Then
                If Me.KdvDahilmi Then
                    _tutar = ((((CType(_miktar, Decimal) * CType(_fiyat, Decimal)) * FiyatCarpani) - Me.IskontoTutar) + Me.EkfiyatToplami) + Me.EkfiyatToplamiBirlikteSatilanlar
                Else
                    _tutar = ((((CType(_miktar, Decimal) * CType(_fiyat, Decimal)) * FiyatCarpani) - Me.IskontoTutar) + Me.EkfiyatToplami) + Me.EkfiyatToplamiBirlikteSatilanlar
                    _tutar = (_tutar / 100) * (100 + Me.KdvParekende)
                End If
            Else

                ' For a return, the discount, which is negative here, and the extras are negated
                ' and added. For example, -2 × 50 with a discount of -10 gives -100 + 10 = -90.
                If Me.KdvDahilmi Then
                    _tutar = (CType(_miktar, Decimal) * CType(_fiyat, Decimal)) * FiyatCarpani + ((Me.IskontoTutar + Me.EkfiyatToplami + Me.EkfiyatToplamiBirlikteSatilanlar) * -1)
                Else
                    _tutar = (CType(_miktar, Decimal) * CType(_fiyat, Decimal)) * FiyatCarpani + ((Me.IskontoTutar + Me.EkfiyatToplami + Me.EkfiyatToplamiBirlikteSatilanlar) * -1)
                    _tutar = (_tutar / 100) * (100 + Me.KdvParekende)
                End If

            End If
            ' The promotion is subtracted after VAT. Iade has already negated it for return lines.
            _tutar -= Promasyon
            _tutar = YuvarlaSatir(_tutar)
            TutarLabel = YuvarlaSatir(_tutar).ToString()
        Else
            _tutar = 0
            TutarLabel = "0.00".ToString()
        End If
    End Sub

    ''' <summary>
    ''' Each read recomputes the total and overwrites TutarLabel.
    ''' </summary>
    Public ReadOnly Property Tutar() As Decimal
        Get
            TutarHesapla()
            Return _tutar

        End Get

    End Property

    ''' <summary>
    ''' Collapses one level of double spaces and trims. Tags such as "{...}" and "[n]" are stored
    ''' inside the name itself.
    ''' </summary>
    Public Property Ad() As String
        Get
            Return _ad
        End Get
        Set(Value As String)
            _ad = Value.Replace("  ", " ").Trim
        End Set
    End Property
    ''' <summary>
    ''' Prefixes the price multiplier in braces unless it is 1. For example, 0.5 shows as "{0.5}",
    ''' and whole values lose their trailing zeros through the Double conversion. When MarsVar is
    ''' on, lines other than PosGarsoniyeUrunu also get a marker for Mars 0, 1 or 2.
    ''' </summary>
    Public ReadOnly Property AdLabel() As String
        Get
            Dim sbb As String
            Select Case FiyatCarpani

                Case 1.0D
                    sbb = _ad

                Case CDec_(0.5, 0), CDec_(1.5, 0)
                    sbb = "{".ToString() & CType(FiyatCarpani, Double) & "}".ToString() & _ad
                Case Else
                    If FiyatCarpani Mod 1 = 0 Then
                        sbb = "{".ToString() & CType(FiyatCarpani, Double) & "}".ToString() & _ad
                    Else
                        sbb = "{".ToString() & FiyatCarpani & "}".ToString() & _ad
                    End If

            End Select
            If MarsVar AndAlso Not Barkod.Trim.Equals(PosGarsoniyeUrunu.Trim) Then
                Select Case Me.Mars
                    Case 0
                        sbb = "|| ".ToString() & sbb
                    Case 1
                        sbb = "> ".ToString() & sbb
                    Case 2
                        sbb = "<> ".ToString() & sbb
                End Select
            End If
            Return sbb
        End Get
    End Property

    ''' <summary>
    ''' Adds the happy-hour rate with "+" when happy hour is active for this line's price list; the
    ''' stored _iskonto itself is left unchanged.
    ''' </summary>
    Public Property Iskonto() As String
        Get
            Dim r As String
            If Not IsNothing(HapyHours) Then
                If HapyHours.IsVarmi AndAlso HapyHours.FiyatId = FiyatId AndAlso HapyHours.Oran > 0 Then
                    r = IskontoDuzenle(_iskonto & "+" & HapyHours.Oran.ToString)
                Else
                    r = _iskonto
                End If
            Else
                r = _iskonto
            End If
            Return r
        End Get

        Set(Value As String)

            ' Stores the normalised discount and derives IskontoTutar and both labels from the
            ' effective rate, including happy hour. It reads _fiyat, _miktar and the extra totals,
            ' so it must run after they change. This is why so many methods re-assign Iskonto.
            If IsNothing(Value) Then
                Value = String.Empty
            End If
            _iskonto = IskontoDuzenle(Value)

            If Not Value.Trim = String.Empty OrElse (Not IsNothing(HapyHours) AndAlso HapyHours.IsVarmi AndAlso HapyHours.Oran > 0) Then
                Dim ss As String
                If Not IsNothing(HapyHours) AndAlso HapyHours.IsVarmi AndAlso HapyHours.FiyatId = FiyatId AndAlso HapyHours.Oran > 0 Then
                    ss = IskontoDuzenle(_iskonto & "+" & HapyHours.Oran.ToString)
                Else
                    ss = _iskonto
                End If

                Dim iskontoOrani As Decimal = IndirimYuzdesi(ss)

                If Not iskontoOrani = Decimal.Zero Then

                    IskontoLabel = SabitText.Iskonto & "%".ToString() & ss & ":"
                    Dim munus As Integer = 1
                    If Miktar < Decimal.Zero Then
                        munus = -1
                    End If
                    If Me.KdvDahilmi Then
                        ' The rate applies to the absolute gross amount including extras. For
                        ' example, 2 × 50 at 10 percent gives 10; without included VAT at 18
                        ' percent, 118 at 10 percent gives 11.8.
                        IskontoTutar = CDec_(YuvarlaSatir(((((System.Math.Abs(_miktar) * _fiyat) * FiyatCarpani + Me.EkfiyatToplami + Me.EkfiyatToplamiBirlikteSatilanlar) / 100) * iskontoOrani)), 0)
                    Else
                        IskontoTutar = CDec_(YuvarlaSatir(((((((System.Math.Abs(_miktar) * _fiyat) * FiyatCarpani + Me.EkfiyatToplami + Me.EkfiyatToplamiBirlikteSatilanlar) / 100) * (100 + Me.KdvParekende)) / 100) * iskontoOrani)), 0)
                    End If
                    IskontoTutarLabel = IskontoTutar.ToString
                    ' The label keeps the positive amount, while the stored amount takes the
                    ' quantity's sign, as TutarHesapla expects for returns.
                    IskontoTutar = IskontoTutar * munus
                Else
                    IskontoTutarLabel = String.Empty
                    IskontoLabel = String.Empty
                    IskontoTutar = Decimal.Zero
                End If

            Else

                IskontoTutarLabel = String.Empty
                IskontoLabel = String.Empty
                IskontoTutar = Decimal.Zero
            End If
        End Set
    End Property


    ''' <summary>
    ''' Stored as points per unit and returned multiplied by the quantity. Lines marked PuanVeremez
    ''' return 0.
    ''' </summary>
    Public Property Puan() As Decimal
        Get
            Try
                If Not PuanVeremez Then
                    Return _puan * Miktar
                End If
                Return Decimal.Zero
            Catch
                Return Decimal.Zero
            End Try
        End Get
        Set(Value As Decimal)
            _puan = Value
        End Set
    End Property
    ''' <summary>
    ''' The price is rounded on every write, and the label shows the rounded price × FiyatCarpani.
    ''' FiyatCarpani has to be set before Fiyat for the label to be right.
    ''' </summary>
    Public Property Fiyat() As Decimal
        Get
            Fiyat = _fiyat
        End Get
        Set(Value As Decimal)

            _fiyat = YuvarlaSatir(Value)
            FiyatLabel = (YuvarlaSatir(_fiyat * FiyatCarpani).ToString)

        End Set
    End Property
    Public Property StokBirim() As String
        Get
            Return _stokBirim
        End Get
        Set(Value As String)
            _stokBirim = Value
            BirimLabel = Value
        End Set

    End Property
    ''' <summary>
    ''' Highlights the line in LightSkyBlue unless it is collected or is PosGarsoniyeUrunu. Sec
    ''' still treats this colour as unselected.
    ''' </summary>
    Public Sub Buyuk()
        If Not TahsilEdildi AndAlso Not Barkod.Equals(PosGarsoniyeUrunu) Then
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
    ''' Rebuilds the together-sold label and sums. Items with a positive quantity show it in
    ''' crimson, and each contributes price × its own quantity.
    ''' </summary>
    Public Property UrunekleriBirlikteSatilanlar() As ArrayList
        Get
            Return _uruneklerBirlikteSatilanlar
        End Get

        Set(Value As ArrayList)
            _uruneklerBirlikteSatilanlar = Value
            If Not IsNothing(Value) Then
                EkfiyatBirlikteSatilanlar = 0
                EkfiyatToplamiBirlikteSatilanlar = 0
                BirlikteSatilanlarLabel = String.Empty
                For Each satirUrunEkleri As BirlikteSatilanlar In Value
                    If BirlikteSatilanlarLabel = String.Empty Then
                        BirlikteSatilanlarLabel = satirUrunEkleri.Text & If(satirUrunEkleri.Miktar > Decimal.Zero, "<color=Crimson>(" + EkranRakam(satirUrunEkleri.Miktar) + ")</color>", "")
                    Else
                        BirlikteSatilanlarLabel += "<br>" & satirUrunEkleri.Text & If(satirUrunEkleri.Miktar > Decimal.Zero, "<color=Crimson>(" + EkranRakam(satirUrunEkleri.Miktar) + ")</color>", "")
                    End If
                    EkfiyatBirlikteSatilanlar += satirUrunEkleri.Fiyat * satirUrunEkleri.Miktar
                Next
                EkfiyatToplamiBirlikteSatilanlar += EkfiyatBirlikteSatilanlar
            End If
            If Secilimi Then Secilimi = False
        End Set
    End Property

    ''' <summary>
    ''' Restores a saved line. Assignment order matters: the multiplier before the price, price,
    ''' quantity and VAT before Iskonto, and the status before the name tags. Child lists are
    ''' fetched only when their flags are set. Time-billed open lines are saved again so that the
    ''' elapsed quantity is stored.
    ''' </summary>
    Public Function DatadanOkuSatir(ByVal row As DataRow) As Boolean

        Id = Clng_(row("ID"), 0)
        Saat = CType(row("SAAT"), Date)
        PostaTutarSuredenHesaplanir = CBool_(row("POSTA_TUTAR_SUREDEN_HESAPLANIR"), False)
        Mars = CInt_(row("MARS"), 0)
        TahsilEdildi = CBool_(row("TAHSIL_EDILDI"), False)
        Sandalye = row("SANDALYE").ToString.ToInteger(0)
        SandalyeAd = row("SANDALYE_AD").ToString()
        Stok = Clng_(row("STOK"), 0)
        Barkod = row("BARKOD").ToString
        FiyatCarpani = CDec_(row("FIYAT_CARPANI"), 0)
        Ad = row("AD").ToString()
        ' The row stores total points, which are turned back into points per unit. For example, 20
        ' over quantity 4 gives 5. A zero quantity keeps the raw value.
        Puan = If(CDec_(row("MIKTAR"), 0) = Decimal.Zero, row("PUAN").ToString.ToDecimal(0), row("PUAN").ToString.ToDecimal(0) / CDec_(row("MIKTAR"), 0))
        Yazici = CInt_(row("YAZICI"), 0)
        Yazici2 = CInt_(row("YAZICI_2"), 0)
        Yazici3 = CInt_(row("YAZICI_3"), 0)
        SerinoZorunlu = CBool_(row("SERINO_ZORUNLU"), False)
        KdvParekende = CDec_(row("KDV_PAREKENDE"), 0)
        DovizAd = Clng_(row("DOVIZ_AD"), 0)
        Fiyat = CDec_(row("FIYAT"), 0)
        KdvDahilmi = CBool_(row("KDV_DAHILMI"), False)
        SonAlisFiyat = CDec_(row("SON_ALIS_FIYAT"), 0)
        Departman = Clng_(row("DEPARTMAN"), 0)
        StokBirim = row("STOK_BIRIM_AD").ToString()
        Miktar = CDec_(row("MIKTAR"), 0)
        PosGeciciId = Clng_(row("POS_GECICI"), 0)
        Carpan = CDec_(row("CARPAN"), 0)
        StokBirimId = Clng_(row("STOK_BIRIM"), 0)
        IkramOncesiFiyat = CDec_(row("IKRAM_ONCESI_FIYAT"), 0)
        IslemDurumu = Clng_(row("ISLEM_DURUMU"), 0)
        Garson = Clng_(row("GARSON"), 0)
        GarsonAd = If(row("GARSON_AD").ToString(), "")
        ListeFiyati = CDec_(row("LISTE_FIYATI"), 0)
        Iskonto = row("ISKONTO").ToString()
        Sira = CInt_(row("SIRA"), 0)
        _paket = CBool_(row("PAKET"), False)
        Yazildi = CBool_(row("YAZILDI"), False)
        SureDurdur = CBool_(row("SURE_DURDUR"), False)
        Promasyon = CDec_(row("PROMASYON"), 0)
        _arttirim = CDec_(row("ARTTIRIM"), 0)
        IslemDurumu = Clng_(row("ISLEM_DURUMU"), 0)
        MasaFis = Clng_(row("MASA"), 0)
        SeriNo = row("SERI_NO").ToString
        Garsoniye = CBool_(row("GARSONIYE"), False)
        FiyatId = Clng_(row("FIYAT_ID").ToString, 0)
        PuanVeremez = CBool_(row("PUAN_VEREMEZ"), False)
        If TahsilEdildi Then TahsilattanSiralandi = True
        Try
            Dim t As List(Of HapyHouse) = New System.Web.Script.Serialization.JavaScriptSerializer().Deserialize(Of List(Of HapyHouse))(row("HAYP_HOURS").ToString())
            If Not IsNothing(t) AndAlso t.Count > 0 Then
                HapyHours = t(0)
            ElseIf IsNothing(HapyHours) Then
                HapyHours = New HapyHouse
            End If
        Catch ex As Exception
            If IsNothing(HapyHours) Then HapyHours = New HapyHouse
        End Try
        ' The name tags are not stored with AD, so they are rebuilt here from the status and
        ' package flag.
        If IslemDurumu = 1 Then Ad = "{" & SabitText.Ikram & "}" & Ad
        If IslemDurumu = 2 Then Ad = "{" & SabitText.Iade & "}" & Ad
        If IslemDurumu = 7 Then Ad = "{" & SabitText.Zayi & "}" & Ad

        If _paket = True Then Ad = "{" & SabitText.Paket & "}" & Ad

        ' For running time-billed lines, the quantity becomes the elapsed minutes / 60, with at
        ' least one minute. For example, 90 minutes gives 1.5. A stopped timer instead turns the
        ' stored quantity back into minutes for the label.
        If PostaTutarSuredenHesaplanir Then
            If Not SureDurdur Then
                If Not TahsilEdildi Then
                    Dim d As Long = TarihCikar(Now(), Me.Saat, "dakika")
                    If d = 0 Then d = 1
                    BirimLabel = SabitText.SureliDakika & d.ToString
                    Miktar = YuvarlaSatir(CDec_(d * 0.016666666666666666, 0))
                    If Miktar = Decimal.Zero Then
                        Miktar = YuvarlaSatir(CDec_(0.016666666666666666, 0))
                    End If

                End If
            ElseIf SureDurdur Then
                Dim s As Long = Clng_(Miktar / 0.016666666666666666, 0)
                If s = 0 Then s = 1
                BirimLabel = SabitText.SureliDakika & s.ToString
            End If
        End If
        Kab = CInt_(row("KAB"), 0)
        ' The private lists are refilled in place, then assigned through the properties so that
        ' the extra totals and labels are rebuilt.
        If CBool_(row("URUN_EKLERI_VAR_MI"), False) Then
            _urunekleri.Clear()
            Using dt As DataTable = DblLocal.GetDataTable("EXEC POS_GECICI_DETAY_URUN_EKLERI_VER @POS_GECICI_DETAY=" & Id)
                If Not IsNothing(dt) Then
                    For Each row2 As DataRow In dt.Rows
                        _urunekleri.Add(New UrunEkleri With {
                                        .Id = Clng_(row2("ID"), 0),
                                        .Ind = Clng_(row2("IND"), 0),
                                        .Ad = If(row2("AD").ToString(), ""),
                                        .Fiyat = CDec_(row2("FIYAT"), 0),
                                        .IkramOncesiFiyat = CDec_(row2("IKRAM_ONCESI_FIYAT"), 0),
                                        .Miktar = CInt_(row2("MIKTAR"), 0)
                                                   }
                        )
                    Next
                End If
            End Using
            If _urunekleri.Count > 0 Then Urunekleri = _urunekleri
        End If
        If CBool_(row("BIRLIKTE_SATILANLAR_MI"), False) Then
            _uruneklerBirlikteSatilanlar.Clear()
            Using dt As DataTable = DblLocal.GetDataTable("EXEC POS_GECICI_DETAY_BIRLIKTE_SATILANLAR_VER @POS_GECICI_DETAY=" & Id)
                If Not IsNothing(dt) Then
                    For Each row2 As DataRow In dt.Rows
                        _uruneklerBirlikteSatilanlar.Add(New BirlikteSatilanlar With {
                                                         .Id = Clng_(row2("ID"), 0),
                                                         .Ind = Clng_(row2("IND"), 0),
                                                         .Ad = row2("AD").ToString(),
                                                         .Fiyat = CDec_(row2("FIYAT"), 0),
                                                         .IkramOncesiFiyat = CDec_(row2("IKRAM_ONCESI_FIYAT"), 0),
                                                         .Barkod = row2("BARKOD").ToString(),
                                                         .Miktar = CDec_(row2("MIKTAR"), 0),
                                                         .SecimGrubu = Clng_(row2("SECIM_GRUBU"), 0)
                                                         }
                        )
                    Next
                End If
            End Using
            If _uruneklerBirlikteSatilanlar.Count > 0 Then UrunekleriBirlikteSatilanlar = _uruneklerBirlikteSatilanlar
        End If
        TutarHesapla()
        If PostaTutarSuredenHesaplanir AndAlso Not TahsilEdildi AndAlso PostaTutarSuredenHesaplanir Then
            KaydetSatir()

        End If
        Ekran()

        Return True
    End Function
    ''' <summary>
    ''' Appends an extra item without recomputing the total or saving. NorsatiaPaketNotEklendi has
    ''' to be called afterwards.
    ''' </summary>
    Public Sub NorsatiaPaketUrunNotuEkle(ByVal miktar As Decimal, ByVal norsatiaPaketUrunNotu As NorsatiaPaketUrunNotlari)
        _urunekleri.Add(New UrunEkleri With {
                                        .Id = 0,
                                        .Ind = norsatiaPaketUrunNotu.IND,
                                        .Ad = norsatiaPaketUrunNotu.ad,
                                        .Fiyat = norsatiaPaketUrunNotu.fiyat,
                                        .IkramOncesiFiyat = 0,
                                        .Miktar = miktar
                                                   }
                        )
        If _urunekleri.Count > 0 Then Urunekleri = _urunekleri
    End Sub
    Public Sub NorsatiaPAketBirlikteSatilanEkle(ByVal miktar As Decimal, ByVal norsatiaPaketBirlikteSatilan As NorsatiaPaketBirlikteSatilanlar)
        _uruneklerBirlikteSatilanlar.Add(New BirlikteSatilanlar With {
                         .Id = 0,
                         .Ind = norsatiaPaketBirlikteSatilan.IND,
                         .Ad = norsatiaPaketBirlikteSatilan.ad,
                         .Fiyat = norsatiaPaketBirlikteSatilan.fiyat,
                         .IkramOncesiFiyat = 0,
                         .Barkod = norsatiaPaketBirlikteSatilan.barkod,
                         .Miktar = miktar,
                         .SecimGrubu = norsatiaPaketBirlikteSatilan.secimgrubu
                         }
        )
        If _uruneklerBirlikteSatilanlar.Count > 0 Then UrunekleriBirlikteSatilanlar = _uruneklerBirlikteSatilanlar
    End Sub
    Public Sub NorsatiaPaketNotEklendi()

        ' Called after the Norsatia add methods, which only update the lists; this recomputes, redraws
        ' and saves the line.
        TutarHesapla()
        Ekran()
        KaydetSatir()

    End Sub
    ''' <summary>
    ''' Copies a line read from another server into the receipt yeniPosGeciciId. Id and every child
    ''' Id are set to 0, so saving inserts new rows. Children are read from dblServer with the
    ''' source row's Id. Degisti then re-applies discounts, recalculates, redraws and saves.
    ''' </summary>
    Public Function DatadanOkuPaketSatir(ByVal row As DataRow, ByVal dblServer As DataServerBase, ByVal yeniPosGeciciId As Long) As Boolean
        Id = 0
        Dim posGeciciDetayId As Long = Clng_(row("ID"), 0)
        PosGeciciId = yeniPosGeciciId
        Saat = CType(row("SAAT"), Date)
        PostaTutarSuredenHesaplanir = CBool_(row("POSTA_TUTAR_SUREDEN_HESAPLANIR"), False)
        Mars = CInt_(row("MARS"), 0)
        TahsilEdildi = CBool_(row("TAHSIL_EDILDI"), False)
        Sandalye = row("SANDALYE").ToString.ToInteger(0)
        Stok = Clng_(row("STOK"), 0)
        Barkod = row("BARKOD").ToString
        FiyatCarpani = CDec_(row("FIYAT_CARPANI"), 0)
        Ad = row("AD").ToString()
        Puan = If(CDec_(row("MIKTAR"), 0) = Decimal.Zero, row("PUAN").ToString.ToDecimal(0), row("PUAN").ToString.ToDecimal(0) / CDec_(row("MIKTAR"), 0))
        Yazici = CInt_(row("YAZICI"), 0)
        Yazici2 = CInt_(row("YAZICI_2"), 0)
        Yazici3 = CInt_(row("YAZICI_3"), 0)
        SerinoZorunlu = CBool_(row("SERINO_ZORUNLU"), False)
        KdvParekende = CDec_(row("KDV_PAREKENDE"), 0)
        DovizAd = Clng_(row("DOVIZ_AD"), 0)
        Fiyat = CDec_(row("FIYAT"), 0)
        KdvDahilmi = CBool_(row("KDV_DAHILMI"), False)
        SonAlisFiyat = CDec_(row("SON_ALIS_FIYAT"), 0)
        Departman = Clng_(row("DEPARTMAN"), 0)
        StokBirim = row("STOK_BIRIM_AD").ToString()
        Miktar = CDec_(row("MIKTAR"), 0)
        Carpan = CDec_(row("CARPAN"), 0)
        StokBirimId = Clng_(row("STOK_BIRIM"), 0)
        IkramOncesiFiyat = CDec_(row("IKRAM_ONCESI_FIYAT"), 0)
        IslemDurumu = Clng_(row("ISLEM_DURUMU"), 0)
        Garson = Clng_(row("GARSON"), 0)
        GarsonAd = If(row("GARSON_AD").ToString(), "")
        ListeFiyati = CDec_(row("LISTE_FIYATI"), 0)
        Iskonto = row("ISKONTO").ToString()
        Sira = CInt_(row("SIRA"), 0)
        _paket = CBool_(row("PAKET"), False)
        Yazildi = CBool_(row("YAZILDI"), False)
        SureDurdur = CBool_(row("SURE_DURDUR"), False)
        Promasyon = CDec_(row("PROMASYON"), 0)
        _arttirim = CDec_(row("ARTTIRIM"), 0)
        IslemDurumu = Clng_(row("ISLEM_DURUMU"), 0)
        MasaFis = Clng_(row("MASA"), 0)
        SeriNo = row("SERI_NO").ToString
        Garsoniye = CBool_(row("GARSONIYE"), False)
        FiyatId = Clng_(row("FIYAT_ID").ToString, 0)
        PuanVeremez = CBool_(row("PUAN_VEREMEZ"), False)
        Try
            Dim t As List(Of HapyHouse) = New System.Web.Script.Serialization.JavaScriptSerializer().Deserialize(Of List(Of HapyHouse))(row("HAYP_HOURS").ToString())
            If Not IsNothing(t) AndAlso t.Count > 0 Then
                HapyHours = t(0)
            ElseIf IsNothing(HapyHours) Then
                HapyHours = New HapyHouse
            End If
        Catch ex As Exception
            If IsNothing(HapyHours) Then HapyHours = New HapyHouse
        End Try
        If IslemDurumu = 1 Then Ad = "{" & SabitText.Ikram & "}" & Ad
        If IslemDurumu = 2 Then Ad = "{" & SabitText.Iade & "}" & Ad
        If IslemDurumu = 7 Then Ad = "{" & SabitText.Zayi & "}" & Ad

        If _paket = True Then Ad = "{" & SabitText.Paket & "}" & Ad
        If Not SureDurdur AndAlso PostaTutarSuredenHesaplanir Then
            If Not TahsilEdildi AndAlso PostaTutarSuredenHesaplanir Then
                Dim d As Long = TarihCikar(Now(), Me.Saat, "dakika")
                If d = 0 Then d = 1
                BirimLabel = SabitText.SureliDakika & d.ToString
                Miktar = YuvarlaSatir(CDec_(d * 0.016666666666666666, 0))
                If Miktar = Decimal.Zero Then
                    Miktar = YuvarlaSatir(CDec_(0.016666666666666666, 0))
                End If
            End If
        ElseIf SureDurdur AndAlso PostaTutarSuredenHesaplanir Then
            Dim s As Long = Clng_(Miktar / 0.016666666666666666, 0)
            If s = 0 Then s = 1
            BirimLabel = SabitText.SureliDakika & s.ToString
        End If
        Kab = CInt_(row("KAB"), 0)
        If CBool_(row("URUN_EKLERI_VAR_MI"), False) Then
            _urunekleri.Clear()
            Using dt As DataTable = dblServer.GetDataTableServer("EXEC POS_GECICI_DETAY_URUN_EKLERI_VER @POS_GECICI_DETAY=" & posGeciciDetayId)
                If Not IsNothing(dt) Then
                    For Each row2 As DataRow In dt.Rows
                        _urunekleri.Add(New UrunEkleri With {
                                        .Id = 0,
                                        .Ind = Clng_(row2("IND"), 0),
                                        .Ad = If(row2("AD").ToString(), ""),
                                        .Fiyat = CDec_(row2("FIYAT"), 0),
                                        .IkramOncesiFiyat = CDec_(row2("IKRAM_ONCESI_FIYAT"), 0),
                                        .Miktar = CInt_(row2("MIKTAR"), 0)
                                                   }
                        )
                    Next
                End If
            End Using
            If _urunekleri.Count > 0 Then Urunekleri = _urunekleri
        End If
        If CBool_(row("BIRLIKTE_SATILANLAR_MI"), False) Then
            _uruneklerBirlikteSatilanlar.Clear()
            Using dt As DataTable = dblServer.GetDataTableServer("EXEC POS_GECICI_DETAY_BIRLIKTE_SATILANLAR_VER @POS_GECICI_DETAY=" & posGeciciDetayId)
                If Not IsNothing(dt) Then
                    For Each row2 As DataRow In dt.Rows
                        _uruneklerBirlikteSatilanlar.Add(New BirlikteSatilanlar With {
                                                         .Id = 0,
                                                         .Ind = Clng_(row2("IND"), 0),
                                                         .Ad = row2("AD").ToString(),
                                                         .Fiyat = CDec_(row2("FIYAT"), 0),
                                                         .IkramOncesiFiyat = CDec_(row2("IKRAM_ONCESI_FIYAT"), 0),
                                                         .Barkod = row2("BARKOD").ToString(),
                                                         .Miktar = CDec_(row2("MIKTAR"), 0),
                                                         .SecimGrubu = Clng_(row2("SECIM_GRUBU"), 0)
                                                         }
                        )
                    Next
                End If
            End Using
            If _uruneklerBirlikteSatilanlar.Count > 0 Then UrunekleriBirlikteSatilanlar = _uruneklerBirlikteSatilanlar
        End If
        Degisti()

        Return True
    End Function
    ''' <summary>
    ''' Full refresh of a changed line: discounts, then total, then display, then save, in that
    ''' order because each step uses the previous one's results.
    ''' </summary>
    Public Sub Degisti()
        IskontolariAl()
        TutarHesapla()
        Ekran()
        KaydetSatir()

    End Sub
    ''' <summary>
    ''' Returns the stored discount without the happy-hour rate that the Iskonto getter adds.
    ''' </summary>
    Public Function KapyaIcinIskonto() As String
        Return _iskonto
    End Function
    ''' <summary>
    ''' Sets the control's own background to LightBlue on every paint; this shows in any gap around
    ''' the two labels.
    ''' </summary>
    Private Sub MePaint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        Me.BackColor = Color.LightBlue
    End Sub


    Public Function GetBackColorTxt() As Color
        Return _text.BackColor
    End Function

    Public Function GetBackColorRakam() As Color
        Return _rakam.BackColor
    End Function
    ''' <summary>
    ''' Returns the name markup with the name's font size raised by one; for example, size 13
    ''' becomes 14.
    ''' </summary>
    Public Function GetTextTxt() As String
        Return _text.Text.Replace("<size=" & _on & ">", "<size=" & _on + 1 & ">")
    End Function
    Public Function GetTextRakam() As String
        Return _rakam.Text
    End Function
End Class
