Partial Public Class masaBtn
    ''' <summary>
    ''' Raised from the inner LABEL's click with this control as sender, so handlers receive the
    ''' button rather than the label.
    ''' </summary>
    Public Event Click(sender As Object, e As EventArgs)
    Public Property GunNo As String = ""
    Public Property AktifKisiSayisi As Long = 0
    Public Property Tutar As Decimal = 0
    Public Property GarsonAd As String = String.Empty
    Public Property Saat As String = String.Empty
    ''' <summary>
    ''' IlkTarih is the same reset value that New and AcikMasayiBosalt write back.
    ''' </summary>
    Public Property Tarih As Date = IlkTarih
    Public Property KisiSayisi As Integer
    Public Property BolumId As Long = 0
    Public Property BolumAdi As String = String.Empty
    Public Property GarsonId As Long
    Public Property SonUrunGidis As Long
    Public Property Adi As String = String.Empty
    Public Property Notu As String = String.Empty

    Public Property Toltip As String = String.Empty

    Public Property DoluMasa As Boolean = False

    Public Property Dolu As Boolean = False

    Public Property KartNo As String

    Public Property MarslanmamisUrunSayisi As Integer

    ''' <summary>
    ''' Backing field for AdisyonYazildi; Renk reads it to decide whether a requested colour is
    ''' ignored.
    ''' </summary>
    Private _adisyonYazildi As Boolean = False

    ''' <summary>
    ''' Table ID, read and written through GetId and SetId and filled by MasaBilgileriniAl.
    ''' EkranCiktisi compares it with MasaSuAnAcikOlan and MasaSonIslemGoren when choosing the
    ''' colour.
    ''' </summary>
    Private _id As Long = 0

    ''' <summary>
    ''' Colour computed by EkranCiktisi from elapsed time and table status; MouseUp puts it back
    ''' after a press.
    ''' </summary>
    Private _masaRengi As Color = MasaBos

    ''' <summary>
    ''' Background saved on MouseDown, so MouseUp can tell whether the AdisyonYazildi or Rezervasyon
    ''' colour was showing before the press.
    ''' </summary>
    Private _basmadanOncekiRenk As Color = MasaBos

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        GunNo = String.Empty

        AktifKisiSayisi = 0
        Tutar = 0
        GarsonAd = String.Empty
        Saat = String.Empty
        Tarih = IlkTarih
        KisiSayisi = 0
        _id = 0
        BolumId = 0
        BolumAdi = String.Empty
        GarsonId = 0
        SonUrunGidis = 0
        Adi = String.Empty
        Notu = String.Empty
        Toltip = String.Empty
        DoluMasa = False
        Me.Padding = New Padding(0, 0, 0, 0)
    End Sub

    Public Function GetId() As Long
        Return _id
    End Function

    Public Sub SetId(ByVal gelenId As Long)
        _id = gelenId
        Return
    End Sub

    ''' <summary>
    ''' Rebuilds the LABEL text from the current properties and chooses the background colour. The
    ''' property setters do not refresh the display, so call this again after changing data. The
    ''' text uses size, bold and break tags.
    ''' </summary>
    Public Sub EkranCiktisi()
        ' Threshold for ScreenW: screens 1366 wide or narrower get the smaller font size in every
        ' If(...) below.
        Dim ScreenW10_20_ As Integer = 1366
        Dim c As New System.Text.StringBuilder

        ' The section-name line appears only for DoluMasa buttons whose BolumId is not in
        ' MasaAdiSorulacakBolumler.
        If DoluMasa Then
            If Not MasaAdiSorulacakBolumler.Contains(BolumId) Then
                c.Append("<size=" & If(ScreenW <= ScreenW10_20_, 10, 11) & "><b>" & BolumAdi & "</b></size><br>")
            End If
        End If

        ' Starts from MasaBos, so a button without Saat keeps that colour and gets no elapsed-time
        ' marker.
        _masaRengi = Sabitler.MasaBos
        Dim oncekiSaat = "<size=" & If(ScreenW <= ScreenW10_20_, 6, 7) & ">@</size>"

        If Saat.ToString() <> "" Then
            ' SonUrunGidis picks a colour band and marker text. Select Case takes the first
            ' matching case, so 30 lands in 0 To 30 and 60 in 30 To 60. For example, 45 gives
            ' Masa3060 with "-60", and 120 gives Masa90Arti with "90+". Negative values also fall
            ' to Case Else.
            Select Case SonUrunGidis
                Case 0 To 30
                    _masaRengi = Sabitler.Masa030
                    oncekiSaat = oncekiSaat.Replace("@", "-30")

                Case 30 To 60
                    _masaRengi = Sabitler.Masa3060
                    oncekiSaat = oncekiSaat.Replace("@", "-60")

                Case 60 To 90
                    _masaRengi = Sabitler.Masa6090
                    oncekiSaat = oncekiSaat.Replace("@", "-90")

                Case Else
                    _masaRengi = Sabitler.Masa90Arti
                    oncekiSaat = oncekiSaat.Replace("@", "90+")
            End Select
        Else
            oncekiSaat = String.Empty
        End If

        ' The currently open table and the last-processed table override the time band, because
        ' this check runs after it.
        If _id = Sabitler.MasaSuAnAcikOlan Then
            _masaRengi = Color.Black
        ElseIf _id = Sabitler.MasaSonIslemGoren Then
            _masaRengi = Sabitler.MasaSonIslem
        End If

        ' The AdisyonYazildi and Rezervasyon backgrounds are kept, and MasaBos is never written
        ' here, so a table with no Saat keeps whatever background it already has.
        If Me.BackColor <> Sabitler.MasaRenkAdisyonYazildi AndAlso Me.BackColor <> Sabitler.MasaRenkRezervasyon And _masaRengi <> Sabitler.MasaBos Then Me.BackColor = _masaRengi

        Dim DolukenIcerik As String
        ' For sections in MasaAdiSorulacakBolumler, a table that is not Dolu shows the
        ' SabitText.Bos text instead of its name.
        If Not Dolu AndAlso MasaAdiSorulacakBolumler.Contains(BolumId) Then
            DolukenIcerik = Sabitler.SabitText.Bos
        Else
            DolukenIcerik = Adi
        End If

        ' When a note exists, the name uses one fixed size. Otherwise the size shrinks as the name
        ' grows. For example, a 5-character name gets 16 (18 on wider screens), and 8 or more
        ' characters get 11 (13). An empty name falls to Case Else.
        If Notu.ToString() <> String.Empty Then
            c.Append("<size=" & If(ScreenW <= ScreenW10_20_, 12, 13) & "><b>" & DolukenIcerik & oncekiSaat & "</b></size><br>")
        Else
            Select Case DolukenIcerik.Length
                Case 1, 2, 3
                    c.Append("<size=" & If(ScreenW <= ScreenW10_20_, 20, 22) & "><b>" & DolukenIcerik & oncekiSaat & "</b></size><br>")
                Case 4
                    c.Append("<size=" & If(ScreenW <= ScreenW10_20_, 17, 19) & "><b>" & DolukenIcerik & oncekiSaat & "</b></size><br>")
                Case 5
                    c.Append("<size=" & If(ScreenW <= ScreenW10_20_, 16, 18) & "><b>" & DolukenIcerik & oncekiSaat & "</b></size><br>")
                Case 6
                    c.Append("<size=" & If(ScreenW <= ScreenW10_20_, 15, 17) & "><b>" & DolukenIcerik & oncekiSaat & "</b></size><br>")
                Case 7
                    c.Append("<size=" & If(ScreenW <= ScreenW10_20_, 13, 15) & "><b>" & DolukenIcerik & oncekiSaat & "</b></size><br>")
                Case Else
                    c.Append("<size=" & If(ScreenW <= ScreenW10_20_, 11, 13) & "><b>" & DolukenIcerik & oncekiSaat & "</b></size><br>")
            End Select
        End If

        If Yetki.MasadaTutarGozuksun Then
            If Tutar > 0 Then
                ' The amount appears only when it is positive, and it is passed through YuvarlaAlt
                ' first.
                c.Append(Sabitler.SabitText.Tutar & "<b>" & YuvarlaAlt(Tutar).ToString() & "</b><br>")
            End If
        End If

        If Yetki.MasadaKisiGozuksun Then
            ' More than one active person shows AktifKisiSayisi. Otherwise the seat count
            ' KisiSayisi is shown, but only while Tutar is zero.
            If AktifKisiSayisi > 1 Then
                c.Append(Sabitler.SabitText.KisiSayisi & "<b>" & AktifKisiSayisi & "</b><br>")
            ElseIf Tutar = 0 Then
                c.Append(Sabitler.SabitText.Sandalye & "<b>" & KisiSayisi & "</b><br>")
            End If
        End If

        If Yetki.MasadaSaatGozuksun Then
            If Saat.ToString() <> String.Empty Then
                c.Append("S<b><size=" & If(ScreenW <= ScreenW10_20_, 8, 9) & ">" & Saat & "</size></b><br>")
            End If
        End If

        ' Reduces GarsonAd to dot-joined initials. For example, "Aa Bb Cc" gives "A.B.C". The name
        ' is split on single spaces, so a double space yields an empty part, and Mid returns ""
        ' for it: "Aa  Bb" gives "A..B".
        If GarsonAd.ToString() <> "" Then
            Dim garsonAdBol() As String
            garsonAdBol = GarsonAd.Split(" "c)
            Dim c1 As String = String.Empty
            For i = 0 To garsonAdBol.Length - 1
                If i = 0 Then
                    c1 = c1 & Mid(garsonAdBol(i), 1, 1)
                Else
                    c1 = c1 & "." & Mid(garsonAdBol(i), 1, 1)
                End If
            Next
            c.Append(Sabitler.SabitText.Garson & "<b>" & c1 & "</b><br>")
        End If

        If Yetki.MasadaCariGozuksun Then
            If Notu.ToString() <> String.Empty Then
                c.Append("<size=" & If(ScreenW <= ScreenW10_20_, 8, 9) & "><b>" & Notu & "</b></size><br>")
            End If
        End If

        ' A non-empty Toltip adds a large R marker line, followed by the Toltip text.
        If Toltip.ToString() <> "" Then
            c.Append("<size=18><b>R</b></size><br><size=" & If(ScreenW <= ScreenW10_20_, 8, 9) & "><b>" & Toltip.ToString() & "</b></size><br>")
        End If

        ' GunNo is shown only when MasadaAdisyonNumarasi is on and GunNo is non-blank after
        ' trimming.
        If MasadaAdisyonNumarasi Then
            If Me.GunNo.Trim() <> "" Then
                c.Append(Sabitler.SabitText.GunNo & "<b><size=9>" & Me.GunNo & "</size></b><br>")
            End If
        End If

        Me.LABEL.Text = c.ToString()
        c.Clear()

        ' With MarsVar on, the label's second background colour turns black while
        ' MarslanmamisUrunSayisi is above zero; Nothing clears it otherwise.
        If MarsVar Then

            If Me.MarslanmamisUrunSayisi > 0 Then
                Me.LABEL.Appearance.BackColor2 = Color.Black
            Else
                Me.LABEL.Appearance.BackColor2 = Nothing
            End If

        End If


    End Sub

    ''' <summary>
    ''' The setter also repaints. True shows the lock image and the AdisyonYazildi colour. False
    ''' removes the image and resets the background to MasaBos, replacing any status colour until
    ''' EkranCiktisi runs again.
    ''' </summary>
    Public Property AdisyonYazildi As Boolean
        Get
            Return _adisyonYazildi
        End Get
        Set(ByVal value As Boolean)
            _adisyonYazildi = value
            If _adisyonYazildi Then
                Me.LABEL.Appearance.Image = Global.P_POS.My.Resources.Resources.lock
                Me.BackColor = MasaRenkAdisyonYazildi
            Else
                Me.LABEL.Appearance.Image = Nothing
                Me.BackColor = Sabitler.MasaBos
            End If
        End Set
    End Property


    ''' <summary>
    ''' Write-only. While AdisyonYazildi is true, the requested colour is ignored so the locked
    ''' colour stays.
    ''' </summary>
    Public WriteOnly Property Renk As Color
        Set(value As Color)
            If _adisyonYazildi Then
                Me.BackColor = MasaRenkAdisyonYazildi
            Else
                Me.BackColor = value
            End If

        End Set
    End Property
    ''' <summary>
    ''' Hides the text and shows a red button with a 3D border; nothing in this class reverses it.
    ''' </summary>
    Public Sub DuzenlemeModu()
        Me.LABEL.Visible = False
        Me.BackColor = Color.Red
        Me.BorderStyle = Windows.Forms.BorderStyle.Fixed3D
    End Sub

    Private Sub MeClick(sender As Object, e As EventArgs) Handles LABEL.Click

        RaiseEvent Click(Me, e)

    End Sub

    ''' <summary>
    ''' The background must be saved before switching to the press colour, because MouseUp decides
    ''' from this saved value.
    ''' </summary>
    Private Sub Me_MouseDown(sender As Object, e As MouseEventArgs) Handles LABEL.MouseDown
        _basmadanOncekiRenk = Me.BackColor
        Me.BackColor = Sabitler.MasaRenkMouseDown

        ' A right-button press also calls Msg.Mesajiver with the Bosgecilemez type and the Ustte
        ' position.
        If e.Button = MouseButtons.Right Then
            Msg.Mesajiver(Mesajci.MesajTuru.Bosgecilemez, "", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
        End If

    End Sub
    ''' <summary>
    ''' Restores the saved colour if it was AdisyonYazildi or Rezervasyon; otherwise restores the
    ''' colour last computed by EkranCiktisi. This way a press never clears those two states.
    ''' </summary>
    Private Sub Me_MouseUp(sender As Object, e As MouseEventArgs) Handles LABEL.MouseUp
        If Not IsNothing(_masaRengi) Then
            If _basmadanOncekiRenk = Sabitler.MasaRenkAdisyonYazildi OrElse _basmadanOncekiRenk = Sabitler.MasaRenkRezervasyon Then
                Me.BackColor = _basmadanOncekiRenk
            Else
                Me.BackColor = _masaRengi
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reads only the first row, and a null or empty table leaves every field unchanged. The
    ''' control's Name becomes "M-" plus the ID, so ID 12 gives "M-12".
    ''' </summary>
    Public Sub MasaBilgileriniAl(dtm As DataTable)

        If IsNothing(dtm) OrElse dtm.Rows.Count <= 0 Then
            Return
        End If

        Me._id = Sabitler.Clng_(dtm.Rows(0)("ID"), 0)
        Me.BolumId = Sabitler.Clng_(dtm.Rows(0)("USTID"), 0)
        Me.Adi = dtm.Rows(0)("AD").ToString().Trim()
        Me.BolumAdi = dtm.Rows(0)("UST_AD").ToString().Trim()
        Me.KisiSayisi = Sabitler.CInt_(dtm.Rows(0)("KISI_SAYISI"), 0)
        Me.KartNo = dtm.Rows(0)("MASA_KART_NO").ToString().Trim()
        Me.Name = "M-" & Me._id

    End Sub

    ''' <summary>
    ''' Returns "BolumAdi/Adi", or just Adi for sections in MasaAdiSorulacakBolumler. The result is
    ''' empty when either name is empty. For example, "Bahce" and "5" give "Bahce/5".
    ''' </summary>
    Public Overrides Function ToString() As String
        Dim a As String = String.Empty


        If BolumAdi <> String.Empty AndAlso Adi <> String.Empty Then
            Dim bA = If(MasaAdiSorulacakBolumler.Contains(BolumId), String.Empty, BolumAdi & "/")
            a = bA & Adi

        Else
            a = String.Empty
        End If

        Return a
    End Function
    ''' <summary>
    ''' Copies this button's data into the target, not the other way round. The ID goes through
    ''' SetId and AdisyonYazildi through its setter, so the target's lock image and background
    ''' follow. The target's label text is not rebuilt here.
    ''' </summary>
    Public Sub Clone(kimeClonlanacak As masaBtn)

        kimeClonlanacak.SetId(Me._id)
        kimeClonlanacak.BolumId = Me.BolumId
        kimeClonlanacak.GunNo = Me.GunNo
        kimeClonlanacak.AktifKisiSayisi = Me.AktifKisiSayisi
        kimeClonlanacak.Tutar = Me.Tutar
        kimeClonlanacak.GarsonAd = Me.GarsonAd
        kimeClonlanacak.Saat = Me.Saat
        kimeClonlanacak.Tarih = Me.Tarih
        kimeClonlanacak.KisiSayisi = Me.KisiSayisi
        kimeClonlanacak.BolumAdi = Me.BolumAdi
        kimeClonlanacak.GarsonId = Me.GarsonId
        kimeClonlanacak.SonUrunGidis = Me.SonUrunGidis
        kimeClonlanacak.Adi = Me.Adi
        kimeClonlanacak.Notu = Me.Notu
        kimeClonlanacak.Toltip = Me.Toltip
        kimeClonlanacak.AdisyonYazildi = Me.AdisyonYazildi
        kimeClonlanacak.MarslanmamisUrunSayisi = Me.MarslanmamisUrunSayisi
        kimeClonlanacak.DoluMasa = Me.DoluMasa
        kimeClonlanacak.Dolu = Me.Dolu
        kimeClonlanacak.KartNo = Me.KartNo

    End Sub

    ''' <summary>
    ''' Clears the data fields, including the ID and section, but leaves Dolu, KartNo and
    ''' AdisyonYazildi as they are.
    ''' </summary>
    Public Sub AcikMasayiBosalt()
        GunNo = String.Empty
        AktifKisiSayisi = 0
        Tutar = 0
        GarsonAd = String.Empty
        Saat = String.Empty
        Tarih = IlkTarih
        KisiSayisi = 0
        Me.SetId(0)
        BolumId = 0
        BolumAdi = String.Empty
        GarsonId = 0
        SonUrunGidis = 0
        Adi = String.Empty
        Notu = String.Empty
        Toltip = String.Empty
        DoluMasa = False
        MarslanmamisUrunSayisi = 0
    End Sub

    ''' <summary>
    ''' Clears session data but keeps the ID, section, name, seat count and KartNo. AktifKisiSayisi
    ''' becomes 1, not 0. Setting AdisyonYazildi to False also removes the lock image and resets the
    ''' background to MasaBos.
    ''' </summary>
    Public Sub BolumMasasiniBosalt()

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
    ''' Returns True when aranan occurs in any listed field. Adi, BolumAdi, KartNo and GarsonAd are
    ''' upper-cased before the test, so an upper-case aranan is needed to match them; the other
    ''' fields compare as stored. Tutar matches only as a prefix of its text, so "12" matches
    ''' 125.50. Or evaluates every operand before the result is known.
    ''' </summary>
    Public Function Containss(aranan As String) As Boolean

        If Adi.ToUpper.Contains(aranan) Or
            BolumAdi.ToUpper.Contains(aranan) Or
            KartNo.ToUpper.Contains(aranan) Or
            GarsonAd.ToUpper.Contains(aranan) Or
            Notu.Contains(aranan) Or
            Tutar.ToString().StartsWith(aranan) Or
            Toltip.Contains(aranan) Or
            GunNo.Contains(aranan) Then

            Return True

        End If


        Return False

    End Function

End Class
