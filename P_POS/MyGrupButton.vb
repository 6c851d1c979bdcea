Imports System.Drawing.Drawing2D
Imports DevExpress.XtraEditors
Imports DevExpress.Utils.Drawing

''' <summary>
''' A group button that builds its subgroup buttons and its product buttons from the local database
''' when it is constructed, so creating one group loads its whole subtree.
''' </summary>
Public Class MyGrupButton : Inherits Button
    Private _controlSize As Size
    ''' <summary>
    ''' Holds only the subgroups that ended up with products or nested subgroups; empty ones are
    ''' built and then dropped.
    ''' </summary>
    Public AltGruplar As New List(Of MyGrupButton)
    Public Urunler As New List(Of MyUrunButon)
    ''' <summary>
    ''' Group id. Negative values mark a quick menu whose menu id is the negated value, so -3
    ''' queries menu 3.
    ''' </summary>
    Private _id As Long
    Public Function GetId() As Long
        Return _id
    End Function
    ''' <summary>
    ''' The steps run in this order: appearance, then ButonDuzenle reads BackColor to pick the text
    ''' colour, then subgroups and products are loaded. Each subgroup recurses through this same
    ''' constructor.
    ''' </summary>
    Public Sub New(g As Grup)
        _id = g.Id
        Me.FlatStyle = FlatStyle.Flat
        Me.FlatAppearance.BorderSize = 0
        Me.Font = New Font("Segoe UI Semibold", 9, FontStyle.Bold)
        Me.ForeColor = Color.White
        Me.ImageAlign = ContentAlignment.MiddleCenter
        Me.TextAlign = ContentAlignment.MiddleCenter
        Me.Margin = New Padding(0, 0, 1, 1)
        Me.Padding = New Padding(0)


        Me.TabStop = False
        Me.Name = g.Id.ToString
        Me.Dock = DockStyle.Fill
        ' An id of -1 shows the fixed quick-menu caption instead of the group's name.
        If g.Id = -1 Then
            Me.Text = Sabitler.SabitText.HizliMenu
        Else
            Me.Text = g.Ad
        End If
        If g.Renk.ExNotEmpty Then
            Me.BackColor = RenkDatadan(g.Renk)
        Else
            Me.BackColor = Color.Black
        End If
        ButonDuzenle()
        AltGruplariAl()
        UrunleriAl()
    End Sub
    Protected Overrides Sub OnSizeChanged(e As EventArgs)
        MyBase.OnSizeChanged(e)
        ' The font is refit only when the size really changed and the button has a grandparent.
        ' _controlSize is updated only in that case, so a resize that happens before the button is
        ' attached is handled again later.
        If _controlSize <> Size Then
            If Not IsNothing(Parent.Parent) Then
                _controlSize = Size
                SizeLabelFont()
            End If
        End If
    End Sub
    Public Sub ButonDuzenle()
        Me.ForeColor = Sabitler.YaziRengi(Me.BackColor)
        ' Records the current size, so a later OnSizeChanged with the same size skips refitting.
        _controlSize = Me.Size
        If Me.BackColor.ToArgb = Color.Red.ToArgb OrElse Me.BackColor.ToArgb = Color.Crimson.ToArgb Then
            Me.FlatAppearance.MouseOverBackColor = Color.Black
        Else
            Me.FlatAppearance.MouseOverBackColor = Color.Crimson
        End If
    End Sub
    ''' <summary>
    ''' Tries bold sizes from 15 down to 8 and keeps the first one where the text fits inside the
    ''' button. For measuring, the text is laid out one word per line and widened by one "W" as a
    ''' margin. For example, on a 100-wide button, text measuring 88 wide plus a 10-wide "W" gives
    ''' 98, so that size fits. Any exception is caught and ignored.
    ''' </summary>
    Private Sub SizeLabelFont()
        Try
            If Text.Length > 0 Then
                Dim copiedText = Text.Replace(" ", vbCrLf)
                Using G As System.Drawing.Graphics = CreateGraphics()
                    For fontSize As Integer = 15 To 8 Step -1
                        Using resizedFont As New Font(Font.FontFamily, fontSize, FontStyle.Bold)
                            Dim resizedSize = G.MeasureString(copiedText, resizedFont)
                            resizedSize.Width += G.MeasureString("W", resizedFont).Width
                            If resizedSize.Width <= Me.Width AndAlso resizedSize.Height <= Me.Height Then
                                Font = New Font(Font.FontFamily, fontSize, FontStyle.Bold)
                                ' Only "-" and "+" become line breaks in the stored text; spaces
                                ' were replaced only in the measured copy.
                                Text = Text.Replace("-", vbCrLf).Replace("+", vbCrLf)
                                Exit Sub
                            End If
                        End Using
                    Next
                End Using
                ' Reached when no size from 15 to 8 fits, so the font falls back to 9 bold.
                Me.Font = New Font(Font.FontFamily, 9, FontStyle.Bold)
                Me.Text = Text.Replace("-", vbCrLf).Replace("+", vbCrLf)
            End If
        Catch ex As Exception
        End Try

    End Sub

    Private Sub AltGruplariAl()
        ' Reads the child groups of this group for the current location. Each row becomes a full
        ' MyGrupButton, so the recursion depth follows the depth of the group tree.
        Using ct As Utility.ResultDataTable = DblLocal.GetDataTable("POS_STOK_GRUP", New Hashtable From {{"USTID", _id}, {"LOKASYON", Lokasyon}})
            If ct.NotNothing Then
                For Each dr As DataRow In ct.Value.Rows
                    Dim g As New Grup() With {
                        .Id = Conv.Clng_(dr("ID"), 0),
                        .Ad = dr("AD").ToString,
                        .Sira = Conv.CInt_(dr("SIRA"), 0),
                        .Renk = dr("RENK").ToString
                    }
                    Dim alt = New MyGrupButton(g)
                    If alt.Urunler.Count > 0 OrElse alt.AltGruplar.Count > 0 Then AltGruplar.Add(alt)
                Next
            End If
        End Using
    End Sub
    Private Sub UrunleriAl()
        ' Negative ids are quick menus and use the quick-menu queries; all other ids use the
        ' regular group query.
        If _id < 0 Then
            HizliMenuUrunleri()
        Else
            Urunleri()
        End If
    End Sub

    Private Sub Urunleri()
        Dim h As New Hashtable From {
            {"FIYAT", KullaniciFiyatId},
            {"GRUP", _id},
            {"PC_GRUP", PcGrupId}
        }
        Dim pSql As String
        ' With location stock restriction on, the restricted query runs and receives the location
        ' as an extra parameter.
        If Not LokasyonStokKisitlamasiVarmi Then
            pSql = "POS_SATIS_EKRANI_URUN"
        Else
            h.Add("LOKASYON", Lokasyon)
            pSql = "POS_SATIS_EKRANI_URUN_KISITLI"
        End If
        Using ct As Utility.ResultDataTable = DblLocal.GetDataTable(pSql, h)
            If ct.NotNothing Then
                For Each dr As DataRow In ct.Value.Rows
                    Dim su As New Urun() With {
                        .Id = Clng_(dr("ID"), 0),
                        .DovizId = Clng_(dr("DOVIZ_AD"), 0),
                        .Barkod = dr("BARKOD").ToString,
                        .AlturunSayisi = CInt_(dr("ALTURUN_SAYISI"), 0),
                        .BarkodAd = dr("BARKOD_AD").ToString
                    }
                    ' The barcode name is appended and the row price is kept only when the product
                    ' has exactly one sub-product. With 3 sub-products, the name gets a trailing
                    ' space and the price is 0.
                    su.Ad = dr("AD").ToString + " " + If(su.AlturunSayisi = 1, su.BarkodAd, "")
                    su.Fiyat = If(su.AlturunSayisi = 1, CDec_(dr("FIYAT"), 0), 0)

                    su.ResimPostaGozukurmu = CBool_(dr("RESIM_POSTA_GOZUKURMU"), False)
                    ' Product buttons inherit this group's background colour.
                    su.BckColor = Me.BackColor
                    su.Renk = dr("RENK").ToString
                    Urunler.Add(New MyUrunButon(su))
                Next
            End If
        End Using
    End Sub
    Private Sub HizliMenuUrunleri()
        ' POS_MENU receives the positive menu id, recovered by negating the group id.
        Dim h As New Hashtable From {
            {"FIYAT", KullaniciFiyatId},
            {"POS_MENU", _id * (-1)}
        }
        Dim cmd As String
        ' A setting chooses between the default quick-menu query and the variant that keeps the
        ' chosen order.
        If Not PosHizliMenuSectigimSirada Then
            cmd = "POS_SATIS_EKRANI_URUN_HIZLI_YENI"
        Else
            cmd = "POS_SATIS_EKRANI_URUN_HIZLI_SECTIGIM_SIRA_YENI"
        End If
        Using ct As Utility.ResultDataTable = DblLocal.GetDataTable(cmd, h)
            If ct.NotNothing Then
                For Each dr As DataRow In ct.Value.Rows
                    Dim su As New Urun() With {
                        .Id = Clng_(dr("ID"), 0),
                        .DovizId = Clng_(dr("DOVIZ_AD"), 0),
                        .Barkod = dr("BARKOD").ToString
                    }
                    su.Ad = dr("AD").ToString + " " + If(su.AlturunSayisi = 1, su.BarkodAd, "")
                    su.Fiyat = If(su.AlturunSayisi = 1, CDec_(dr("FIYAT"), 0), 0)

                    su.ResimPostaGozukurmu = CBool_(dr("RESIM_POSTA_GOZUKURMU"), False)
                    su.BckColor = Me.BackColor
                    su.Renk = dr("RENK").ToString
                    Urunler.Add(New MyUrunButon(su))
                Next


            End If
        End Using
    End Sub

End Class
