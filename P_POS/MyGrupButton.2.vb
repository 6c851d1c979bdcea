' Builds a flat, coloured button for one product group and, in its constructor, loads that group's
' whole subtree of subgroups and products from local database procedures. The constructor sets the
' appearance, calls ButonDuzenle to pick the text and hover colours, and then calls AltGruplariAl
' and UrunleriAl. AltGruplariAl creates a child MyGrupButton for each subgroup row, and each child
' loads its own children in the same way. UrunleriAl picks the quick-menu query or the normal
' product query by the sign of the id. After the button is placed in a container, OnSizeChanged
' re-fits the font whenever the size changes.
Imports Utility
Imports Extensions

Public Class MyGrupButton
    Inherits Button

    Private _controlSize As Size
    ''' <summary>
    ''' Filled by AltGruplariAl with only those subgroups that ended up holding products or further
    ''' subgroups.
    ''' </summary>
    Public AltGruplar As New List(Of MyGrupButton)
    Public Urunler As New List(Of MyUrunButon)
    Private _id As Long

    ''' <summary>
    ''' Returns the Grup id given to the constructor; a negative id marks a quick-menu entry whose
    ''' menu number is the id negated.
    ''' </summary>
    Public Overloads Function GetId() As Long
        Return _id
    End Function

    Sub New(g As Grup)
        _id = g.Id
        FlatStyle = FlatStyle.Flat
        FlatAppearance.BorderSize = 0
        Font = New Font("Segoe UI Semibold", 9, FontStyle.Bold)
        ForeColor = Color.White
        ImageAlign = ContentAlignment.MiddleCenter
        TextAlign = ContentAlignment.MiddleCenter
        Margin = New Padding(0, 0, 1, 1)
        Padding = New Padding(0)
        TabStop = False
        Name = g.Id.ToString()
        Dock = DockStyle.Fill
        ' Only id -1 gets the fixed quick-menu caption; other negative ids still show the group
        ' name.
        If g.Id = -1 Then
            Text = SabitText.HizliMenu
        Else
            Text = g.Ad
        End If

        If g.Renk.ExNotEmpty Then
            BackColor = RenkDatadan(g.Renk)
        Else
            BackColor = Color.Black
        End If

        ' BackColor must be final before these calls, because ButonDuzenle derives the text colour
        ' from it and each product copies it into BckColor.
        ButonDuzenle()
        AltGruplariAl()
        UrunleriAl()
    End Sub

    Protected Overrides Sub OnSizeChanged(e As EventArgs)
        MyBase.OnSizeChanged(e)
        ' _controlSize is updated only once the button has a grandparent, so a resize that happens
        ' before then is handled again on the next resize.
        If _controlSize <> Size Then
            If Not IsNothing(Parent.Parent) Then
                _controlSize = Size
                SizeLabelFont()
            End If
        End If
    End Sub

    Public Sub ButonDuzenle()
        ForeColor = YaziRengi(BackColor)
        _controlSize = Size
        ' Red or crimson buttons get a black hover colour so the hover still shows; all others
        ' hover crimson.
        If BackColor.ToArgb = Color.Red.ToArgb OrElse BackColor.ToArgb = Color.Crimson.ToArgb Then
            FlatAppearance.MouseOverBackColor = Color.Black
        Else
            FlatAppearance.MouseOverBackColor = Color.Crimson
        End If
    End Sub

    Private Sub SizeLabelFont()
        Try
            If Text.Length > 0 Then
                ' Spaces become line breaks for measuring only, so each word is measured on its
                ' own line; sizes 15 down to 8 are tried, and the first that fits wins, its width
                ' padded by one "W". Example: if 15 and 14 overflow but 13 fits, the font becomes
                ' 13.
                Dim ttText As String = Text.Replace(" ", vbCrLf)
                Using g = CreateGraphics()
                    For i = 15 To 8 Step -1
                        Using newFont As New Font(Font.FontFamily, i, FontStyle.Bold)
                            Dim newSize = g.MeasureString(ttText, newFont)
                            newSize.Width = newSize.Width + g.MeasureString("W", newFont).Width
                            If newSize.Width <= Width AndAlso newSize.Height <= Height Then
                                Font = New Font(Font.FontFamily, i, FontStyle.Bold)
                                Text = Text.Replace("-", vbCrLf).Replace("+", vbCrLf)
                                Return
                            End If
                        End Using
                    Next
                End Using
                ' Reached when no size from 15 to 8 fits; the font falls back to 9.
                Font = New Font(Font.FontFamily, 9, FontStyle.Bold)
                Text = Text.Replace("-", vbCrLf).Replace("+", vbCrLf)
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub AltGruplariAl()
        Const sql As String = "POS_STOK_GRUP"
        Dim Params As New Hashtable From {
            {"USTID", _id},
            {"LOKASYON", Lokasyon}
        }

        Using rsData = DblLocal.GetDataTable(sql, Params)
            If rsData.NotNothing() Then
                For Each r As DataRow In rsData.Value.Rows
                    Dim ttGrup As New Grup With {
                        .Id = Conv.Clng_(r("ID"), 0),
                        .Ad = r("AD").ToString,
                        .Sira = Conv.CInt_(r("SIRA"), 0),
                        .Renk = r("RENK").ToString
                    }
                    Dim ttButon = New MyGrupButton(ttGrup)
                    ' Children with no products and no subgroups are dropped, so empty branches
                    ' vanish at every level of the recursion.
                    If ttButon.Urunler.Count > 0 OrElse ttButon.AltGruplar.Count > 0 Then AltGruplar.Add(ttButon)
                Next
            End If
        End Using
    End Sub

    Private Sub UrunleriAl()
        ' Negative ids are quick menus, which have their own product queries.
        If _id < 0 Then
            HizliMenuUrunleri()
        Else
            Urunleri()
        End If
    End Sub

    Private Sub Urunleri()
        Dim Params As New Hashtable From {
            {"FIYAT", KullaniciFiyatId},
            {"GRUP", _id},
            {"PC_GRUP", PcGrupId}
        }

        Dim sql As String
        ' With the location stock restriction on, the restricted procedure is used and receives
        ' the location as an extra parameter.
        If Not LokasyonStokKisitlamasiVarmi Then
            sql = "POS_SATIS_EKRANI_URUN"
        Else
            Params.Add("LOKASYON", Lokasyon)
            sql = "POS_SATIS_EKRANI_URUN_KISITLI"
        End If

        Using rsData = DblLocal.GetDataTable(sql, Params)
            If rsData.NotNothing() Then
                For Each r As DataRow In rsData.Value.Rows
                    Dim ttUrun As New Urun
                    ttUrun.Id = Clng_(r("ID"), 0)
                    ttUrun.DovizId = Clng_(r("DOVIZ_AD"), 0)
                    ttUrun.Barkod = r("BARKOD").ToString
                    ttUrun.AlturunSayisi = CInt_(r("ALTURUN_SAYISI"), 0)
                    ttUrun.BarkodAd = r("BARKOD_AD").ToString
                    ' Only a product with exactly one sub-product gets its barcode name appended
                    ' and the row price; otherwise the price is 0, e.g. with AlturunSayisi 3 Fiyat
                    ' is 0D.
                    ttUrun.Ad = r("AD").ToString + " " + If(ttUrun.AlturunSayisi = 1, ttUrun.BarkodAd, "")
                    ttUrun.Fiyat = If(ttUrun.AlturunSayisi = 1, CDec_(r("FIYAT"), 0), 0D)
                    ttUrun.ResimPostaGozukurmu = CBool_(r("RESIM_POSTA_GOZUKURMU"), False)
                    ttUrun.BckColor = BackColor
                    ttUrun.Renk = r("RENK").ToString()
                    Urunler.Add(New MyUrunButon(ttUrun))
                Next
            End If
        End Using
    End Sub

    Private Sub HizliMenuUrunleri()
        Dim Params As New Hashtable From {
            {"FIYAT", KullaniciFiyatId},
            {"POS_MENU", _id * -1}
        }

        Dim sql As String
        ' The setting picks the procedure that returns items in the order they were chosen.
        If Not PosHizliMenuSectigimSirada Then
            sql = "POS_SATIS_EKRANI_URUN_HIZLI_YENI"
        Else
            sql = "POS_SATIS_EKRANI_URUN_HIZLI_SECTIGIM_SIRA_YENI"
        End If

        Using rsData = DblLocal.GetDataTable(sql, Params)
            If rsData.NotNothing() Then
                For Each r As DataRow In rsData.Value.Rows
                    Dim ttUrun As New Urun
                    ttUrun.Id = Clng_(r("ID"), 0)
                    ttUrun.DovizId = Clng_(r("DOVIZ_AD"), 0)
                    ttUrun.Barkod = r("BARKOD").ToString
                    ttUrun.Ad = r("AD").ToString + " " + If(ttUrun.AlturunSayisi = 1, ttUrun.BarkodAd, "")
                    ttUrun.Fiyat = If(ttUrun.AlturunSayisi = 1, CDec_(r("FIYAT"), 0), 0D)
                    ttUrun.ResimPostaGozukurmu = CBool_(r("RESIM_POSTA_GOZUKURMU"), False)
                    ttUrun.BckColor = BackColor
                    ttUrun.Renk = r("RENK").ToString()
                    Urunler.Add(New MyUrunButon(ttUrun))
                Next
            End If
        End Using
    End Sub

End Class
