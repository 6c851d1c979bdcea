Imports P_POS
Imports System.ComponentModel
Imports System.Runtime.Caching
Imports System.Windows.Forms
Imports DevExpress.XtraEditors
Imports Extensions

Namespace Global.QUALALIA
''' <summary>
''' Flow panel for on-screen rows that turns on cached text and optimized double buffering once its
''' handle exists, and asks Windows for composited painting of the panel and all its children.
''' </summary>
Public Class MyFlowLayoutPanel
    Inherits FlowLayoutPanel

    Protected Overrides Sub OnCreateControl()
        MyBase.OnCreateControl()
        SetStyle(ControlStyles.CacheText Or ControlStyles.OptimizedDoubleBuffer, True)
    End Sub

    Protected Overrides ReadOnly Property CreateParams() As CreateParams
        Get
            Dim cp As CreateParams = MyBase.CreateParams
            ' WS_EX_COMPOSITED makes Windows paint the panel and its descendants bottom to top
            ' into one off-screen buffer, so child controls are drawn together instead of one by
            ' one.
            cp.ExStyle = cp.ExStyle Or NativeMethods.WS_EX_COMPOSITED
            Return cp
        End Get
    End Property
End Class
''' <summary>
''' Label used as a button caption that keeps white text when disabled.
''' </summary>
Public Class MyResimliButonYazi
    Inherits Label
    Dim flags As TextFormatFlags = TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter Or TextFormatFlags.WordBreak
    Protected Overrides Sub OnPaint(ByVal pevent As PaintEventArgs)
        MyBase.OnPaint(pevent)
        ' An enabled label keeps the normal base paint; only a disabled one gets the extra pass
        ' below.
        If Enabled Then Return
        ' Draws the text a second time, in white, over the base paint, centered both ways and
        ' wrapped at word breaks by the flags field.
        TextRenderer.DrawText(pevent.Graphics, Text, Font, ClientRectangle, Color.White, flags)
    End Sub

End Class
''' <summary>
''' Table layout twin of MyFlowLayoutPanel, with the same style and composited painting settings.
''' </summary>
Public Class MyTableLayoutPanel
    Inherits TableLayoutPanel

    Protected Overrides Sub OnCreateControl()
        MyBase.OnCreateControl()
        SetStyle(ControlStyles.CacheText Or ControlStyles.OptimizedDoubleBuffer, True)
    End Sub

    Protected Overrides ReadOnly Property CreateParams() As CreateParams
        Get
            Dim cp As CreateParams = MyBase.CreateParams
            cp.ExStyle = cp.ExStyle Or NativeMethods.WS_EX_COMPOSITED
            Return cp
        End Get
    End Property
End Class
''' <summary>
''' Flat, full-cell payment button built from a TahsilatButonInfo, which it keeps in Info as its
''' backing data.
''' </summary>
Public Class MyTahsilatButon
    Inherits Button
    Public Info As TahsilatButonInfo
    ''' <summary>
    ''' Reads and writes Info, so the value stays in step with the info object the button was built
    ''' from.
    ''' </summary>
    Public Property GunlukKuponTutari As Decimal
        Get
            Return Info.GunlukKuponTutari
        End Get
        Set(value As Decimal)
            Info.GunlukKuponTutari = value
            ' Each set with a positive amount appends a new line and the rounded amount to the
            ' caption, so setting it twice shows two amount lines.
            If Info.GunlukKuponTutari > 0 Then Me.Text &= vbNewLine & Sabitler.Yuvarla(Info.GunlukKuponTutari).ToString
        End Set
    End Property

    Public Sub New(ByVal info As TahsilatButonInfo, ByVal margin As Padding, Optional paket As Boolean = False)
        Me.Info = info
        FlatStyle = FlatStyle.Flat
        ForeColor = Color.White
        FlatAppearance.BorderSize = 0
        FlatAppearance.MouseOverBackColor = Color.Black
        FlatAppearance.MouseDownBackColor = Color.Black
        Dock = DockStyle.Fill
        TabStop = False
        Me.Margin = margin
        BackColor = info.BackColor
        Name = info.Name
        Image = info.Image
        ImageAlign = ContentAlignment.MiddleCenter
        TextImageRelation = TextImageRelation.ImageAboveText
        ' A cash button shows Sabitler.TempNakit when that is not empty; every other case uses the
        ' caption in the info.
        If info.KartTipi = TahsilatButonInfo.Tip.NAKIT AndAlso Sabitler.TempNakit.ExNotEmpty Then
            Text = Sabitler.TempNakit
        Else
            Text = info.Text
        End If
        If info.Renk.ExNotEmpty Then
            ' Custom coloring runs after BackColor is taken from info, so ButonRenklendir has the
            ' final say on colors.
            Sabitler.ButonRenklendir(Me, info.Renk)
        End If
        ' In package mode, open-account and cash buttons get fixed bold fonts and return early, so
        ' info.Font is used only for the other cases.
        If paket Then
            If info.KartTipi = TahsilatButonInfo.Tip.ACIK_HESAP Then
                Font = New Font("Segoe UI Semibold", 12.0!, FontStyle.Bold)
                Return
            ElseIf info.KartTipi = TahsilatButonInfo.Tip.NAKIT Then
                Font = New Font("Segoe UI Semibold", 14.0!, FontStyle.Bold)
                Return
            End If
        End If
        Font = info.Font
    End Sub
End Class

''' <summary>
''' Text box whose MaxLength is the integer in Tag minus the number of listed Turkish letters in the
''' current text, worked out again after every key release.
''' </summary>
Public Class MyText
    Inherits TextEdit

    Private turkceKarekterler As New List(Of Char) From {"ş", "Ş", "ü", "Ü", "ö", "Ö", "İ", "ğ", "Ğ", "ı", "ç", "Ç"}
    Protected Overrides Sub OnKeyUp(e As KeyEventArgs)
        MyBase.OnKeyUp(e)
        KarekterSayisi()
    End Sub
    ''' <summary>
    ''' For example, with Tag 20 and the text "şekerli", one listed letter gives MaxLength 19; text
    ''' with none gives 20.
    ''' </summary>
    Private Sub KarekterSayisi()
        Try
            Dim turkceKarekterSayilist = 0
            For Each stNew In Me.Text.ToArray
                If turkceKarekterler.Contains(stNew) Then
                    turkceKarekterSayilist += 1
                End If
            Next
            If turkceKarekterSayilist > 0 Then
                ' Tag is read through Sabitler.CInt_ with 0 passed as the second argument. Any
                ' exception in this method is caught, and MaxLength keeps its previous value.
                Me.Properties.MaxLength = Sabitler.CInt_(Me.Tag, 0) - turkceKarekterSayilist
            Else
                Me.Properties.MaxLength = Sabitler.CInt_(Me.Tag, 0)
            End If
        Catch ex As Exception

        End Try

    End Sub

End Class
''' <summary>
''' Panel of ticket lines. Every child is cast to Satir by the loops below, so only Satir controls
''' may be added.
''' </summary>
Public Class MyUrunlerPanel
    Inherits MyFlowLayoutPanel

    Public Event UrunSayisiDegisti(sender As Object)

    Private _seciliUrunSayisi As Integer = 0
    ''' <summary>
    ''' The setter clamps the value to the range 0 to the child count, so 7 with 5 children stores 5
    ''' and -2 stores 0.
    ''' </summary>
    Public Property SeciliUrunSayisi As Integer
        Get
            Return _seciliUrunSayisi
        End Get
        Set(value As Integer)
            If value >= 0 Then
                If value <= Me.Controls.Count Then
                    _seciliUrunSayisi = value
                Else
                    _seciliUrunSayisi = Me.Controls.Count
                End If
            Else
                _seciliUrunSayisi = 0
            End If
            ' Raised on every set, even when the stored count does not change.
            RaiseEvent UrunSayisiDegisti(Me)
        End Set
    End Property
    ''' <summary>
    ''' Adds MiktarInt over every line whose trimmed barcode matches the trimmed argument, so spaces
    ''' around the barcode do not affect the match.
    ''' </summary>
    Public Function FistekiKacAdetVar(barkod As String) As Integer
        Dim miktar As Integer = 0
        For Each sat As Satir In Me.Controls
            If sat.Barkod.Trim = barkod.Trim Then
                miktar += sat.MiktarInt
            End If
        Next
        Return miktar
    End Function

    ''' <summary>
    ''' Looks only at the last child, which is the most recently added line, and returns False for
    ''' an empty panel.
    ''' </summary>
    Public Function SonUrunYazdirilmisMi() As Boolean
        If Me.Controls.Count > 0 Then
            Dim sat As Satir = TryCast(Me.Controls(Me.Controls.Count - 1), Satir)
            Return sat.Yazildi
        End If
        Return False
    End Function
    ''' <summary>
    ''' True when any selected line has a quantity of exactly 1.
    ''' </summary>
    Public Function Miktari_1_OlanVarMi() As Boolean
        If Me.Controls.Count > 0 Then
            For Each sat As Satir In Me.Controls
                If sat.Secilimi AndAlso sat.Miktar = 1 Then
                    Return True
                End If
            Next
            Return False
        End If
        Return False
    End Function

    ''' <summary>
    ''' Returns the child index of the first collected line, or the child count when none is found.
    ''' The scan runs only when TahsilEdilmisUrunVarmi accepts the panel.
    ''' </summary>
    Public Function IlkTahsilEdilmisUrunSira() As Integer
        If Me.Controls.Count > 0 AndAlso TahsilEdilmisUrunVarmi() Then
            For Each sat As Satir In Me.Controls
                If sat.TahsilEdildi = True Then
                    Return Me.Controls.GetChildIndex(sat)
                End If
            Next
            Return Me.Controls.Count
        Else
            Return Me.Controls.Count
        End If
    End Function
    ''' <summary>
    ''' Checks only the last child, or the last two when there are more than one.
    ''' </summary>
    Public Function TahsilEdilmisUrunVarmi() As Boolean
        If Me.Controls.Count = 0 Then Return False
        If Me.Controls.Count = 1 Then
            Dim sat As Satir = TryCast(Me.Controls(Me.Controls.Count - 1), Satir)
            Return sat.TahsilEdildi
        Else
            Dim sat As Satir = TryCast(Me.Controls(Me.Controls.Count - 1), Satir)
            If sat.TahsilEdildi Then Return True
            Dim sat2 As Satir = TryCast(Me.Controls(Me.Controls.Count - 2), Satir)
            Return sat2.TahsilEdildi
        End If
    End Function
    ''' <summary>
    ''' Looks at selected, unprinted lines for which ExGarsoniyeUrunuDegil is true.
    ''' </summary>
    Public Function Secilenlerden_Yazicisi_Olmaya_Veya_Yazdirimlmamis_Varmi() As Boolean
        If Me.Controls.Count > 0 Then
            'NOT:
            'Yazıcısı olmayan veya yazdırılmamış ürün varmı kontrol ediyoruz.
            For Each sat As Satir In Me.Controls
                If sat.Secilimi Then
                    If sat.Yazildi = False Then
                        If Pos_Ekrani_Method.ExGarsoniyeUrunuDegil(sat.Barkod) Then
                            ' A printer slot counts when it is left at 0 or when HasYazici accepts
                            ' it. A line is passed over only when all three slots hold nonzero ids
                            ' that HasYazici rejects.
                            If sat.Yazici = 0 OrElse Sabitler.HasYazici(sat.Yazici.ToString) Then
                                Return True
                            End If
                            If sat.Yazici2 = 0 OrElse Sabitler.HasYazici(sat.Yazici2.ToString) Then
                                Return True
                            End If
                            If sat.Yazici3 = 0 OrElse Sabitler.HasYazici(sat.Yazici3.ToString) Then
                                Return True
                            End If
                        End If
                    End If
                End If
            Next
        End If
        Return False
    End Function
    ''' <summary>
    ''' True when any selected line has been printed and is not excluded by ExGarsoniyeUrunuDegil.
    ''' </summary>
    Public Function MutfagaYazdirilmisUrunVarmiSecililerden() As Boolean
        If Me.Controls.Count > 0 Then
            For Each sat As Satir In Me.Controls
                If sat.Secilimi Then
                    If sat.Yazildi AndAlso Pos_Ekrani_Method.ExGarsoniyeUrunuDegil(sat.Barkod) Then
                        Return True
                    End If
                End If
            Next
        End If
        Return False
    End Function

    ''' <summary>
    ''' Unlike the method above, this scans all lines, selected or not. A line counts only if it is
    ''' unprinted and has at least one nonzero printer id known to HasYazici.
    ''' </summary>
    Public Function MutfagaYazdirilmamisUrunVarmi() As Boolean
        If Me.Controls.Count > 0 Then
            For Each sat As Satir In Me.Controls
                If sat.Yazildi = False AndAlso Pos_Ekrani_Method.ExGarsoniyeUrunuDegil(sat.Barkod) Then
                    If sat.Yazici <> 0 AndAlso Sabitler.HasYazici(sat.Yazici.ToString) Then Return True
                    If sat.Yazici2 <> 0 AndAlso Sabitler.HasYazici(sat.Yazici2.ToString) Then Return True
                    If sat.Yazici3 <> 0 AndAlso Sabitler.HasYazici(sat.Yazici3.ToString) Then Return True
                End If
            Next
        End If
        Return False
    End Function

    ''' <summary>
    ''' Any printed line counts, with no selection or product-type filter.
    ''' </summary>
    Public Function MutfagaYazdirilmisUrunVarmi() As Boolean
        If Me.Controls.Count > 0 Then
            For Each sat As Satir In Me.Controls
                If sat.Yazildi Then Return True
            Next
        End If
        Return False
    End Function


    ''' <summary>
    ''' Sum of Tutar over the selected lines; it is 0 when nothing is selected.
    ''' </summary>
    Public Function SecilenlerToplami() As Decimal
        Dim tutar As Decimal = 0
        For Each sat As Satir In Me.Controls
            If sat.Secilimi Then
                tutar += sat.Tutar
            End If
        Next
        Return tutar
    End Function

    Public Function SecilenVarmi() As Boolean

        For Each sat As Satir In Me.Controls
            If sat.Secilimi Then
                Return True
            End If
        Next
        ' The backing field is reset directly, so the clamp and the UrunSayisiDegisti event are
        ' skipped.
        _seciliUrunSayisi = 0
        Return False
    End Function
    Public Function SeciliUrun() As Satir

        For Each sat As Satir In Me.Controls
            If sat.Secilimi Then
                Return sat
            End If
        Next
        ' Also resets the counter directly and returns Nothing, with no event.
        _seciliUrunSayisi = 0
        Return Nothing
    End Function

    ''' <summary>
    ''' Relies on the counter. Lines are deselected only when the counter is above 0, and resetting
    ''' it through the property raises the event once.
    ''' </summary>
    Public Sub SecimiKaldir()
        If SeciliUrunSayisi > 0 Then
            For Each sat As Satir In Me.Controls
                If sat.Secilimi Then
                    sat.Secilimi = False
                End If
            Next
            SeciliUrunSayisi = 0
        End If
    End Sub


    Public Sub UrunlerNormal()
        For Each sat As Satir In Me.Controls
            sat.Normal()
        Next
    End Sub

    Public Sub New()
        Me.TabStop = False
    End Sub
    ''' <summary>
    ''' Splits the ticket total by whether each line's Stok is in Sabitler.IndirimYapilamazUrunler.
    ''' For example, lines of 30 and 20, where the second stock is listed, give Alan 30, Almayan 20
    ''' and Toplam 50.
    ''' </summary>
    Public Function IndirimAlanlarinTutari() As IndirimAlan
        Dim ia As New IndirimAlan
        If Me.Controls.Count > 0 Then
            For Each sat As Satir In Me.Controls
                If Sabitler.IndirimYapilamazUrunler.Contains(sat.Stok) = False Then
                    ia.Alan += sat.Tutar
                Else
                    ia.Almayan += sat.Tutar
                End If
            Next
        End If
        Return ia
    End Function
End Class
''' <summary>
''' Discountable (Alan) and non-discountable (Almayan) amounts, both starting at 0.
''' </summary>
Public Class IndirimAlan
    Public Alan As Decimal = 0
    Public Almayan As Decimal = 0
    Public ReadOnly Property Toplam As Decimal
        Get
            Return Alan + Almayan
        End Get
    End Property
End Class

''' <summary>
''' Data for one payment button: its payment kind, display settings and the BkmId passed to the
''' constructor.
''' </summary>
public Class TahsilatButonInfo
    Public Enum Tip
        NAKIT = 0
        PUAN = 1
        BANKA = 2
        YEMEK_CEKI = 3
        ACIK_HESAP = 4
        KUPON = 5
        ON_TAHSILAT = 6
        BANKA_SECICI = 7
        TAHSILAT_CARISI_SECICI = 8
        BAKIYE = 9
    End Enum
    Public Id As Long
    ''' <summary>
    ''' A default of 0 means NAKIT.
    ''' </summary>
    Public KartTipi As Tip = 0
    Public KisaYol As String = String.Empty
    Public DovizId As Long = 1
    Public HediyeCekiSorar As Boolean = False
    Public GunlukKuponTutari As Decimal = 0
    Public Text As String
    Public BackColor As Color
    Public Image As Image
    Public Name As String
    Public Font As Font
    Public Renk As String
    Public BkmId As Integer
    Public Sub New(ByVal bkmId As Integer)
        Me.BkmId = bkmId
    End Sub

    ''' <summary>
    ''' Id -1 is shared by several buttons, so the caption is appended to tell them apart: Id -1
    ''' with Text "X" gives "-1X". Any other Id is used alone.
    ''' </summary>
    Public ReadOnly Property Key As String
        Get
            If Id = -1 Then Return Id & Text
            Return Id.ToString
        End Get
    End Property
End Class
End Namespace
