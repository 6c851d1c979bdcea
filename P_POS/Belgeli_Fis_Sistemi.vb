' Obtains a server document id for a temporary POS record and then prints, previews or designs the
' resulting document. TekFisiServaraGonder.Send asks the server procedure POS_FIS_NO_VER for a
' number over several passes, resending the record through FisiKapat between attempts, and Yaz
' builds invoices, expense slips and dispatch notes on top of it. Each Yaz document method calls
' Start first and, in its Finally, re-enables central sending and closes the waiting message, so
' that pairing holds even when an exception is shown in a dialog.
Imports Extensions
Imports Utility

Public Class TekFisiServaraGonder

    Private Shared ReadOnly _lazy As New Lazy(Of TekFisiServaraGonder)(Function() New TekFisiServaraGonder())
    Public Shared ReadOnly Property GetInstance As TekFisiServaraGonder
        Get
            Return _lazy.Value
        End Get
    End Property

    Private Sub New()
    End Sub

    ''' <summary>
    ''' Returns the server document id, or 0 if none was obtained. A kacKezDenenecek of 0 means 10
    ''' passes, and a negative value still gives one pass. With kacKezDenenecek 2 and the server
    ''' reachable, at most two passes run, each making up to two POS_FIS_NO_VER calls.
    ''' </summary>
    Public Function Send(posGeciciId As Long, cariId As Long, Optional fisTuru As Integer = 35, Optional kacKezDenenecek As Integer = 0, Optional ByVal hasMessage As Boolean = True) As Long
        ' If the existence check itself fails, 0 is returned at once; a customer that is merely
        ' missing on the server only skips the first request.
        Dim resultBool = Sabitler.DblServer.Has($"SELECT ID FROM CARI WHERE ID={cariId}")
        If resultBool.IsError Then Return 0

        If kacKezDenenecek = 0 Then kacKezDenenecek = 10
        Dim fisId As Long = 0
        Dim sayi As Integer
        Do Until fisId <> 0
            If Sabitler.DblServer.HasConnectServer() Then
                ' On the first pass a number is requested only if the customer exists on the
                ' server; from the second pass on it is always requested.
                If sayi > 0 OrElse resultBool.Value = True Then
                    fisId = Sabitler.DblServer.GetLong("POS_FIS_NO_VER", GetWehere(fisTuru, posGeciciId, cariId))
                End If

                ' With no number yet, the record is resent and the customer is reread from the
                ' local POS_GECICI row, so the next request uses the locally stored customer
                ' rather than the one passed in.
                If fisId = 0 Then
                    FisiKapat.GetInstance.TekGonder(posGeciciId)
                    cariId = Sabitler.DblLocal.GetLong("SELECT CARI FROM POS_GECICI WHERE ID = " & posGeciciId)
                End If

                Application.DoEvents()
                ' This request runs on every connected pass, even when the one above already
                ' returned a number, and its result is what the loop tests.
                fisId = Sabitler.DblServer.GetLong("POS_FIS_NO_VER", GetWehere(fisTuru, posGeciciId, cariId))
            Else
                ' An offline pass still counts, so with no connection the loop ends after
                ' kacKezDenenecek passes and returns 0.
                If hasMessage Then Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.SQL_BALANTISORUNU, "MERKEZ_DATAYA_BAGLANTI_YOK")
            End If
            sayi += 1
            If sayi >= kacKezDenenecek Then Exit Do
        Loop
        Return fisId
    End Function

    ''' <summary>
    ''' ISLEM_TARIHI is read from the record's local KAPANIS_TARIHI on every call.
    ''' </summary>
    Private Function GetWehere(fisTuru As Integer, posGeciciId As Long, cariId As Long) As Hashtable
        Return New Hashtable From {
            {"FIS_TURU", fisTuru},
            {"ISLEM_TARIHI", Sabitler.DblLocal.GetDate($"SELECT KAPANIS_TARIHI FROM POS_GECICI WHERE ID={posGeciciId}")},
            {"POS_GECICI", posGeciciId},
            {"PC_ID", Sabitler.PcId},
            {"LOKASYON", Sabitler.Lokasyon},
            {"CARI", cariId}
            }
    End Function

End Class

Public Class Yaz

    Private Shared ReadOnly _lazy As New Lazy(Of Yaz)(Function() New Yaz())
    Public Shared ReadOnly Property GetInstance As Yaz
        Get
            Return _lazy.Value
        End Get
    End Property
    Private Sub New()
    End Sub

    ''' <summary>
    ''' Central sending turned off here is turned back on by each caller's Finally, which also
    ''' closes the waiting message opened here.
    ''' </summary>
    Private Sub Start()
        Sabitler.MerkezeGonderimiKapat()
        WaitingMessage.BekleyiciMessageOpen()
        WaitingMessage.BekleyiciMessageSetDescription(Sabitler.SabitText.BelgeHazirlaniyor)
        WaitingMessage.BekleyiciMessageSetDescription(Sabitler.SabitText.BelgeAnaDatayaIsleniyor)
    End Sub

    ''' <summary>
    ''' Keeps the POS screen disabled until Finally. With EFis, the server send runs only for the
    ''' YEMEKSEPETI integrator, with two tries and no messages, and printing goes ahead from the
    ''' local id whatever it returns; without EFis, NotEfisFatura sends, prints and checks tax-free.
    ''' </summary>
    Public Sub Fatura(id As Long, cariId As Long, Optional isDesing As Boolean = False)
        Try
            Pos_ekrani.Enabled = False
            Start()
            If FactoryFatura.GetInstance.Gonderici.EFis Then
                If FactoryFatura.GetInstance.Gonderici.Entegrator = Enumlar.Entegratorler.YEMEKSEPETI Then
                    Dim result As ResultSave = FaturayiServereYazEntagratoreYolla(id, cariId, kacKezDenenecek:=2, hasMessage:=False)
                End If
                ' In design mode the waiting message is closed before FisYaz opens the designer;
                ' when printing it stays up until FisYaz returns.
                If isDesing = False Then
                    WaitingMessage.BekleyiciMessageSetDescription(Sabitler.SabitText.BelgeYazdiriliyor)
                Else
                    WaitingMessage.BekleyiciMessageClose()
                End If
                Sabitler.PrintFastReport.FisYaz(id, isDesing, cariId, False, 0L)
                If Not isDesing Then WaitingMessage.BekleyiciMessageClose()
            Else
                NotEfisFatura(id, cariId, isDesing)
            End If
        Catch ex As Exception
            BilgilendirHata(ex)
        Finally
            Sabitler.MerkezeGonderimiAc()
            WaitingMessage.BekleyiciMessageClose()
            Pos_ekrani.Enabled = True
        End Try
    End Sub

    ''' <summary>
    ''' Gets the id silently, then calls SendEFatura only when e-invoicing is on and the server
    ''' reports the document as not yet sent; ErrorMesage stays empty unless SendEFatura was called.
    ''' </summary>
    Public Function FaturayiServereYazEntagratoreYolla(posGeciciId As Long, cariId As Long, Optional kacKezDenenecek As Integer = 0, Optional hasMessage As Boolean = True) As ResultSave
        Dim result As New ResultSave
        result.FisId = TekFisiServaraGonder.GetInstance.Send(posGeciciId, cariId, kacKezDenenecek:=kacKezDenenecek, hasMessage:=False)
        If FactoryFatura.GetInstance.Gonderici.EFatura Then
            If Sabitler.DblServer.EBelgeGonderilmeMis(result.FisId) Then
                result.ErrorMesage = SendEFatura.GetInstance.Send(result.FisId, posGeciciId, kacKezDenenecek, hasMessage)
            End If
        End If
        Return result
    End Function

    ''' <summary>
    ''' Prints only for a positive id with empty error text; otherwise shows that text or the
    ''' server-unreachable message.
    ''' </summary>
    Private Sub NotEfisFatura(id As Long, cariId As Long, isDizan As Boolean)
        Dim result As ResultSave = FaturayiServereYazEntagratoreYolla(id, cariId, hasMessage:=True)
        If result.FisId > 0 Then
            If result.ErrorMesage.ExEmpty Then
                ' In design and preview the printer type is passed in the position where printing
                ' passes the copy count.
                Dim yaziciTipi As BelgeDizayn.Yazici = If(FactoryFatura.GetInstance.Gonderici.EFis, BelgeDizayn.Yazici.FATURA, BelgeDizayn.Yazici.RECEIPT)
                If isDizan Then
                    BelgeDizayn.GetInstance.DizaynAc("627309", BelgeDizayn.Aksiyon.DIZAYN, result.FisId, CInt(yaziciTipi), BelgeDizayn.Yazici.DIGER)
                Else
                    If Sabitler.PosFaturaMakbuzOnizle Then
                        BelgeDizayn.GetInstance.DizaynAc("627309", BelgeDizayn.Aksiyon.ONIZLEME, result.FisId, CInt(yaziciTipi), BelgeDizayn.Yazici.DIGER)
                    Else
                        If Sabitler.Dotmatrix = False Then
                            BelgeDizayn.GetInstance.DizaynAc("627309", BelgeDizayn.Aksiyon.YAZDIR, result.FisId, Sabitler.FaturaKopyaSayisi, yaziciTipi)
                        Else
                            BelgeDizayn.GetInstance.DizaynAc("627309", BelgeDizayn.Aksiyon.DOTMATRIX, result.FisId, Sabitler.FaturaKopyaSayisi, yaziciTipi)
                        End If
                    End If

                    ' The tax-free check runs only after printing or preview, never in design
                    ' mode.
                    Dim value = Sabitler.DblServer.Has("FIS_TAXFREMI @FIS=" & result.FisId)
                    If value.Value Then TaxFree.GetInstance.TaxfreeCalistir(result.FisId)
                End If
            Else
                BilgilendirResultMesage(result)
            End If
        Else
            BilgilendirIdAlinamadi()
        End If
    End Sub

    ''' <summary>
    ''' Uses fis type 12 and, unlike Fatura, leaves the POS screen enabled. Design and preview use
    ''' one copy, printing uses GiderPusulasiKopyaSayisi, and Sabitler.Dotmatrix picks dot-matrix
    ''' output.
    ''' </summary>
    Public Sub GiderPusulasi(id As Long, cariId As Long, Optional dizanMi As Boolean = False)
        Try
            Start()
            Dim geciciId As Long = TekFisiServaraGonder.GetInstance.Send(id, cariId, 12)
            If geciciId > 0 Then
                If dizanMi Then
                    BelgeDizayn.GetInstance.DizaynAc("938029", BelgeDizayn.Aksiyon.DIZAYN, geciciId, 1, BelgeDizayn.Yazici.DIGER)
                Else
                    If Sabitler.PosFaturaMakbuzOnizle Then
                        BelgeDizayn.GetInstance.DizaynAc("938029", BelgeDizayn.Aksiyon.ONIZLEME, geciciId, 1, BelgeDizayn.Yazici.DIGER)
                    Else
                        If Sabitler.Dotmatrix = False Then
                            BelgeDizayn.GetInstance.DizaynAc("938029", BelgeDizayn.Aksiyon.YAZDIR, geciciId, Sabitler.GiderPusulasiKopyaSayisi, BelgeDizayn.Yazici.DIGER)
                        Else
                            BelgeDizayn.GetInstance.DizaynAc("938029", BelgeDizayn.Aksiyon.DOTMATRIX, geciciId, Sabitler.GiderPusulasiKopyaSayisi, BelgeDizayn.Yazici.DIGER)
                        End If
                    End If
                End If
            Else
                BilgilendirIdAlinamadi()
            End If
        Catch ex As Exception
            BilgilendirHata(ex)
        Finally
            Sabitler.MerkezeGonderimiAc()
            WaitingMessage.BekleyiciMessageClose()
        End Try
    End Sub

    ''' <summary>
    ''' Same branches as GiderPusulasi, with fis type 36 and IrsaliyeKopyaSayisi.
    ''' </summary>
    Public Sub Irsaliye(id As Long, cariId As Long, Optional dizanMi As Boolean = False)
        Try
            Start()
            Dim geciciId As Long = TekFisiServaraGonder.GetInstance.Send(id, cariId, 36)
            If geciciId > 0 Then
                If dizanMi Then
                    BelgeDizayn.GetInstance.DizaynAc("1081646", BelgeDizayn.Aksiyon.DIZAYN, geciciId, 1, BelgeDizayn.Yazici.DIGER)
                Else
                    If Sabitler.PosFaturaMakbuzOnizle Then
                        BelgeDizayn.GetInstance.DizaynAc("1081646", BelgeDizayn.Aksiyon.ONIZLEME, geciciId, 1, BelgeDizayn.Yazici.DIGER)
                    Else
                        If Sabitler.Dotmatrix = False Then
                            BelgeDizayn.GetInstance.DizaynAc("1081646", BelgeDizayn.Aksiyon.YAZDIR, geciciId, Sabitler.IrsaliyeKopyaSayisi, BelgeDizayn.Yazici.DIGER)
                        Else
                            BelgeDizayn.GetInstance.DizaynAc("1081646", BelgeDizayn.Aksiyon.DOTMATRIX, geciciId, Sabitler.IrsaliyeKopyaSayisi, BelgeDizayn.Yazici.DIGER)
                        End If
                    End If
                End If
            Else
                BilgilendirIdAlinamadi()
            End If
        Catch ex As Exception
            BilgilendirHata(ex)
        Finally
            Sabitler.MerkezeGonderimiAc()
            WaitingMessage.BekleyiciMessageClose()
        End Try
    End Sub

    ''' <summary>
    ''' Each Bilgilendir helper shows a modal dialog disposed through Using.
    ''' </summary>
    Private Sub BilgilendirHata(ex As Exception)
        Using Bilgilendir As New BilgilendirFrm
            Bilgilendir.metinLabel.Text = ex.Message
            Bilgilendir.ShowDialog()
        End Using
    End Sub

    Private Sub BilgilendirIdAlinamadi()
        Using Bilgilendir As New BilgilendirFrm
            Bilgilendir.metinLabel.Text = Sabitler.Dil.Cevir("SERVE_DATAY_ULASAMADI_YAZMADI")
            Bilgilendir.ShowDialog()
        End Using
    End Sub

    Private Sub BilgilendirResultMesage(result As ResultSave)
        Using Bilgilendir As New BilgilendirFrm
            Bilgilendir.metinLabel.Text = result.ErrorMesage
            Bilgilendir.ShowDialog()
        End Using
    End Sub

    ''' <summary>
    ''' FisId 0 means no server id; ErrorMesage is empty unless an e-invoice send returned text.
    ''' </summary>
    Public Class ResultSave
        Public FisId As Long = 0
        Public ErrorMesage As String = String.Empty
    End Class
End Class
