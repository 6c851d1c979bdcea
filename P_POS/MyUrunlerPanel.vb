''' <summary>
''' Flow panel holding order lines of type Satir and answering questions about them: totals of
''' selected lines, quantity per barcode, whether lines were printed or collected, and whether
''' printers remain for unprinted lines. Each loop casts every child to Satir, so the panel expects
''' only Satir controls. A clamped selected-count property raises UrunSayisiDegisti on every set,
''' while SecilenVarmi and SeciliUrun reset the backing field silently. IndirimAlanlarinTutari
''' splits line totals into discountable and non-discountable parts, returned as an IndirimAlan.
''' </summary>
Public Class MyUrunlerPanel
    Inherits MyFlowLayoutPanel

    Public Event UrunSayisiDegisti(sender As Object)
    Private _seciliUrunSayisi As Integer = 0
    Public Property SeciliUrunSayisi As Integer
        Get
            Return _seciliUrunSayisi
        End Get
        Set(ByVal value As Integer)
            ' Clamped into 0..Controls.Count: with 3 lines, 5 becomes 3 and -2 becomes 0; the
            ' event fires even when the stored value does not change.
            If value >= 0 Then
                If value <= Me.Controls.Count Then
                    _seciliUrunSayisi = value
                Else
                    _seciliUrunSayisi = Me.Controls.Count
                End If
            Else
                _seciliUrunSayisi = 0
            End If
            RaiseEvent UrunSayisiDegisti(Me)
        End Set
    End Property

    Public Function FistekiKacAdetVar(barkod As String) As Integer
        Dim adet As Integer = 0
        For Each u As Satir In Me.Controls
            ' Both barcodes are trimmed before comparing, so " 123" matches "123"; MiktarInt of
            ' every matching line is summed.
            If u.Barkod.Trim = barkod.Trim Then
                adet += u.MiktarInt
            End If
        Next
        Return adet
    End Function

    Public Function SonUrunYazdirilmisMi() As Boolean
        If Me.Controls.Count > 0 Then
            ' Only the last child's Yazildi is read; an empty panel gives False.
            Return TryCast(Me.Controls.Item(Me.Controls.Count - 1), Satir).Yazildi
        Else
            Return False
        End If
    End Function

    Public Function Miktari_1_OlanVarMi() As Boolean
        If Me.Controls.Count > 0 Then
            For Each u As Satir In Me.Controls
                ' Only selected lines count, and Miktar must be exactly 1.
                If u.Secilimi AndAlso u.Miktar = 1 Then
                    Return True
                End If
            Next
            Return False
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' İlk tahsil edilmiş ürün satırını döndürür 
    ''' </summary>
    Public Function IlkTahsilEdilmisUrunSira() As Integer
        If Me.Controls.Count > 0 AndAlso TahsilEdilmisUrunVarmi() Then
            For Each u As Satir In Me.Controls
                If u.TahsilEdildi Then
                    Return Me.Controls.GetChildIndex(u)
                End If
            Next
            Return Me.Controls.Count
        Else
            Return Me.Controls.Count
        End If
    End Function

    ''' <summary>
    ''' Son iki kalemi kontrol eder.
    ''' </summary>
    Public Function TahsilEdilmisUrunVarmi() As Boolean
        ' With one line only its flag matters; with more, the last line is checked first, then the
        ' one before it.
        If Me.Controls.Count = 0 Then
            Return False
        ElseIf Me.Controls.Count = 1 Then
            Return TryCast(Me.Controls.Item(Me.Controls.Count - 1), Satir).TahsilEdildi
        Else
            If TryCast(Me.Controls.Item(Me.Controls.Count - 1), Satir).TahsilEdildi = True Then
                Return True
            Else
                Return TryCast(Me.Controls.Item(Me.Controls.Count - 2), Satir).TahsilEdildi
            End If
        End If
    End Function

    Public Function Secilenlerden_Yazicisi_Olmaya_Veya_Yazdirimlmamis_Varmi() As Boolean
        If Me.Controls.Count > 0 Then
            For Each u As Satir In Me.Controls
                ' Looks only at selected, unprinted lines that ExGarsoniyeUrunuDegil accepts. Such
                ' a line yields True unless all three printer ids are non-zero and HasYazici
                ' returns False for each of them.
                If u.Secilimi AndAlso u.Yazildi = False AndAlso ExGarsoniyeUrunuDegil(u.Barkod) Then
                    If u.Yazici = 0 Then
                        Return True
                    ElseIf HasYazici(u.Yazici.ToString) Then
                        Return True
                    ElseIf u.Yazici2 = 0 Then
                        Return True
                    ElseIf HasYazici(u.Yazici2.ToString) Then
                        Return True
                    ElseIf u.Yazici3 = 0 Then
                        Return True
                    ElseIf HasYazici(u.Yazici3.ToString) Then
                        Return True
                    End If
                End If
            Next
        End If
        Return False
    End Function

    Public Function MutfagaYazdirilmisUrunVarmiSecililerden() As Boolean
        If Me.Controls.Count > 0 Then
            For Each u As Satir In Me.Controls
                If u.Secilimi AndAlso u.Yazildi AndAlso ExGarsoniyeUrunuDegil(u.Barkod) Then
                    Return True
                End If
            Next
        End If
        Return False
    End Function

    Public Function MutfagaYazdirilmamisUrunVarmi() As Boolean
        If Me.Controls.Count > 0 Then
            For Each u As Satir In Me.Controls
                If u.Yazildi = False AndAlso ExGarsoniyeUrunuDegil(u.Barkod) Then
                    ' Here a zero id is skipped rather than counted: a line qualifies only if some
                    ' non-zero id among Yazici, Yazici2, Yazici3 passes HasYazici.
                    If u.Yazici <> 0 AndAlso HasYazici(u.Yazici.ToString) Then
                        Return True
                    ElseIf u.Yazici2 <> 0 AndAlso HasYazici(u.Yazici2.ToString) Then
                        Return True
                    ElseIf u.Yazici3 <> 0 AndAlso HasYazici(u.Yazici3.ToString) Then
                        Return True
                    End If
                End If
            Next
        End If
        Return False
    End Function

    Public Function MutfagaYazdirilmisUrunVarmi() As Boolean
        If Me.Controls.Count > 0 Then
            For Each u As Satir In Me.Controls
                ' No selection test and no ExGarsoniyeUrunuDegil filter apply here, unlike the
                ' other printing checks.
                If u.Yazildi Then
                    Return True
                End If
            Next
        End If
        Return False
    End Function

    Public Function SecilenlerToplami() As Decimal
        Dim s As Decimal = 0
        For Each u As Satir In Me.Controls
            If u.Secilimi Then
                ' No selected lines gives 0.
                s += u.Tutar
            End If
        Next
        Return s
    End Function

    Public Function SecilenVarmi() As Boolean
        For Each u As Satir In Me.Controls
            If u.Secilimi Then
                Return True
            End If
        Next
        ' The backing field is reset directly, so UrunSayisiDegisti is not raised.
        _seciliUrunSayisi = 0
        Return False
    End Function

    Public Function SeciliUrun() As Satir
        For Each u As Satir In Me.Controls
            If u.Secilimi Then
                Return u
            End If
        Next
        _seciliUrunSayisi = 0
        Return Nothing
    End Function

    Public Sub SecimiKaldir()
        ' Relies on the counter: when it is already 0, lines still marked selected are left
        ' unchanged.
        If SeciliUrunSayisi > 0 Then
            For Each u As Satir In Me.Controls
                If u.Secilimi Then
                    u.Secilimi = False
                End If
            Next
            ' Set through the property so UrunSayisiDegisti fires once, after all lines are
            ' cleared.
            SeciliUrunSayisi = 0
        End If
    End Sub

    Public Sub UrunlerNormal()
        For Each urun As Satir In Me.Controls
            urun.Normal()
        Next
    End Sub

    Public Sub New()
        Me.TabStop = False
    End Sub

    Public Function IndirimAlanlarinTutari() As IndirimAlan
        Dim b As New IndirimAlan
        If Me.Controls.Count > 0 Then
            For Each u As Satir In Me.Controls
                ' Lines whose Stok is in IndirimYapilamazUrunler go to Almayan, all others to
                ' Alan; tutars 10 and 4 with the 4 excluded give Alan 10, Almayan 4, Toplam 14.
                If Not IndirimYapilamazUrunler.Contains(u.Stok) Then
                    b.Alan += u.Tutar
                Else
                    b.Almayan += u.Tutar
                End If
            Next
        End If
        Return b
    End Function
End Class

Public Class IndirimAlan
    Public Alan As Decimal = 0
    Public Almayan As Decimal = 0
    ''' <summary>
    ''' Computed on each read from the two fields, so it always matches them.
    ''' </summary>
    Public ReadOnly Property Toplam As Decimal
        Get
            Return Alan + Almayan
        End Get
    End Property
End Class
