Imports Utility
Imports Extensions

''' <summary>
''' Singleton that sends documents to the server and then prints, previews or opens the design of
''' the result.
''' </summary>
Public Class Yaz

#Region "Lazy Initializer"
    Private Shared ReadOnly _lazy As New Lazy(Of Yaz)(Function()
                                                          Return New Yaz()
                                                      End Function)
    Private Sub New()
    End Sub
    Public Shared ReadOnly Property GetInstance As Yaz
        Get
            Return _lazy.Value
        End Get
    End Property
#End Region

    ''' <summary>
    ''' FisId 0 means the server gave no id; an empty ErrorMesage means the e-document step raised
    ''' no error.
    ''' </summary>
    Public Class ResultSave
        Public FisId As Long = Nothing
        Public ErrorMesage As String = String.Empty
    End Class

    ''' <summary>
    ''' Sends as type 35 with connection messages off; only when the sender is an e-invoice user and
    ''' the server reports the document as not yet sent is it passed to SendEFatura, whose returned
    ''' text becomes ErrorMesage.
    ''' </summary>
    Public Function FaturayiServereYazEntagratoreYolla(posGeciciId As Long, cariId As Long, Optional kacKezDenenecek As Integer = Nothing, Optional hasMessage As Boolean = True) As ResultSave
        Dim reSend As New ResultSave
        reSend.FisId = TekFisiServaraGonder.GetInstance.Send(posGeciciId, cariId, 35, kacKezDenenecek, False)
        If FactoryFatura.GetInstance.Gonderici.EFatura AndAlso DblServer.EBelgeGonderilmeMis(reSend.FisId) Then
            reSend.ErrorMesage = SendEFatura.GetInstance.Send(reSend.FisId, posGeciciId, kacKezDenenecek, hasMessage)
        End If
        Return reSend
    End Function

    ''' <summary>
    ''' Turns off central sending and shows the waiting message; each public caller turns sending
    ''' back on in its Finally block, so every Start must be paired with MerkezeGonderimiAc.
    ''' </summary>
    Private Sub Start()
        Sabitler.MerkezeGonderimiKapat()
        WaitingMessage.BekleyiciMessageOpen()
        WaitingMessage.BekleyiciMessageSetDescription(Sabitler.SabitText.BelgeHazirlaniyor)
        WaitingMessage.BekleyiciMessageSetDescription(Sabitler.SabitText.BelgeAnaDatayaIsleniyor)
    End Sub

    ''' <summary>
    ''' The POS screen is disabled for the whole operation. With e-receipts on, only integrator 7
    ''' sends to the server first, with 2 attempts and no messages, and the result is not checked;
    ''' printing then uses the local id. Otherwise the invoice path runs.
    ''' </summary>
    Public Sub Fatura(id As Long, cariId As Long, Optional isDesing As Boolean = False)
        Try
            Pos_ekrani.Enabled = False
            Start()
            If FactoryFatura.GetInstance.Gonderici.EFis = True Then
                If FactoryFatura.GetInstance.Gonderici.Entegrator = Enumlar.Entegratorler.SUPER Then
                    Dim result As ResultSave = FaturayiServereYazEntagratoreYolla(id, cariId, 2, False)
                End If

                If Not isDesing Then
                    WaitingMessage.BekleyiciMessageSetDescription(Sabitler.SabitText.BelgeYazdiriliyor)
                Else
                    WaitingMessage.BekleyiciMessageClose()
                End If
                Sabitler.PrintFastReport.FisYaz(id, isDesing, cariId, False, 0L)
                If Not isDesing Then
                    WaitingMessage.BekleyiciMessageClose()
                End If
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
    ''' Uses the server FisId, not the local id, for layout 627309: design, preview when
    ''' PosFaturaMakbuzOnizle is set, otherwise laser or dot-matrix printing with FaturaKopyaSayisi
    ''' copies.
    ''' </summary>
    Private Sub NotEfisFatura(id As Long, cariId As Long, isDizan As Boolean)
        Dim reSend = FaturayiServereYazEntagratoreYolla(id, cariId, 0)
        If reSend.FisId > 0 Then
            If reSend.ErrorMesage.ExEmpty Then
                ' This method is called only from Fatura when EFis is not True, so the FATURA
                ' layout is picked on that path.
                Dim yazdir = If(FactoryFatura.GetInstance.Gonderici.EFis = True, BelgeDizayn.Yazici.FIS, BelgeDizayn.Yazici.FATURA)
                If isDizan Then
                    BelgeDizayn.GetInstance.DizaynAc("627309", BelgeDizayn.Aksiyon.DIZAYN, reSend.FisId, yazdir, BelgeDizayn.Yazici.DIGER)
                Else
                    If Sabitler.PosFaturaMakbuzOnizle = True Then
                        BelgeDizayn.GetInstance.DizaynAc("627309", BelgeDizayn.Aksiyon.ONIZLEME, reSend.FisId, yazdir, BelgeDizayn.Yazici.DIGER)
                    ElseIf Sabitler.Dotmatrix = False Then
                        BelgeDizayn.GetInstance.DizaynAc("627309", BelgeDizayn.Aksiyon.YAZDIR, reSend.FisId, Sabitler.FaturaKopyaSayisi, yazdir)
                    Else
                        BelgeDizayn.GetInstance.DizaynAc("627309", BelgeDizayn.Aksiyon.DOTMATRIX, reSend.FisId, Sabitler.FaturaKopyaSayisi, yazdir)
                    End If
                    ' After printing or preview, the server is asked through FIS_TAXFREMI whether
                    ' the document is tax-free, and if so the tax-free step runs.
                    If DblServer.Has("FIS_TAXFREMI @FIS=" & reSend.FisId).Value Then
                        TaxFree.GetInstance.TaxfreeCalistir(reSend.FisId)
                    End If
                End If
            Else
                BilgilendirResultMesage(reSend)
            End If
        Else
            BilgilendirIdAlinamadi()
        End If
    End Sub

    ''' <summary>
    ''' Expense receipt: sent as type 12 with the default 10 attempts and with connection messages
    ''' shown; unlike Fatura it leaves the POS screen enabled. Layout 938029 prints
    ''' GiderPusulasiKopyaSayisi copies, while design and preview use 1.
    ''' </summary>
    Public Sub GiderPusulasi(id As Long, cariId As Long, Optional dizanMi As Boolean = False)
        Try

            Start()
            Dim fisId = TekFisiServaraGonder.GetInstance.Send(id, cariId, 12, , True)
            If fisId > 0 Then
                If dizanMi Then
                    BelgeDizayn.GetInstance.DizaynAc("938029", BelgeDizayn.Aksiyon.DIZAYN, fisId, 1, BelgeDizayn.Yazici.DIGER)
                Else
                    If Sabitler.PosFaturaMakbuzOnizle = True Then
                        BelgeDizayn.GetInstance.DizaynAc("938029", BelgeDizayn.Aksiyon.ONIZLEME, fisId, 1, BelgeDizayn.Yazici.DIGER)
                    ElseIf Sabitler.Dotmatrix = False Then
                        BelgeDizayn.GetInstance.DizaynAc("938029", BelgeDizayn.Aksiyon.YAZDIR, fisId, Sabitler.GiderPusulasiKopyaSayisi, BelgeDizayn.Yazici.DIGER)
                    Else
                        BelgeDizayn.GetInstance.DizaynAc("938029", BelgeDizayn.Aksiyon.DOTMATRIX, fisId, Sabitler.GiderPusulasiKopyaSayisi, BelgeDizayn.Yazici.DIGER)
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
    ''' Dispatch note with layout 1081646 and IrsaliyeKopyaSayisi copies; its send step never fills
    ''' ErrorMesage, so a positive id always leads to design, preview or printing.
    ''' </summary>
    Public Sub Irsaliye(id As Long, cariId As Long, Optional dizanMi As Boolean = False)
        Try
            Start()
            Dim reSend = IrsaliyeyiServereYazEntagratoreYolla(id, cariId)
            If reSend.FisId > 0 Then
                If reSend.ErrorMesage.ExEmpty Then
                    If dizanMi Then
                        BelgeDizayn.GetInstance.DizaynAc("1081646", BelgeDizayn.Aksiyon.DIZAYN, reSend.FisId, 1, BelgeDizayn.Yazici.DIGER)
                    Else
                        If Sabitler.PosFaturaMakbuzOnizle = True Then
                            BelgeDizayn.GetInstance.DizaynAc("1081646", BelgeDizayn.Aksiyon.ONIZLEME, reSend.FisId, 1, BelgeDizayn.Yazici.DIGER)
                        ElseIf Sabitler.Dotmatrix = False Then
                            BelgeDizayn.GetInstance.DizaynAc("1081646", BelgeDizayn.Aksiyon.YAZDIR, reSend.FisId, Sabitler.IrsaliyeKopyaSayisi, BelgeDizayn.Yazici.DIGER)
                        Else
                            BelgeDizayn.GetInstance.DizaynAc("1081646", BelgeDizayn.Aksiyon.DOTMATRIX, reSend.FisId, Sabitler.IrsaliyeKopyaSayisi, BelgeDizayn.Yazici.DIGER)
                        End If
                    End If
                Else
                    BilgilendirResultMesage(reSend)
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
    ''' Only sends the record to the server as type 36 with connection messages off; there is no
    ''' integrator step.
    ''' </summary>
    Public Function IrsaliyeyiServereYazEntagratoreYolla(posGeciciId As Long, cariId As Long, Optional kacKezDenenecek As Integer = Nothing, Optional hasMessage As Boolean = True) As ResultSave
        Dim reSend As New ResultSave
        reSend.FisId = TekFisiServaraGonder.GetInstance.Send(posGeciciId, cariId, 36, kacKezDenenecek, False)
        Return reSend
    End Function

    ''' <summary>
    ''' Shows the exception text in a modal dialog; the Using block disposes the form once it
    ''' closes.
    ''' </summary>
    Private Sub BilgilendirHata(ex As Exception)
        Using bilgi = New BilgilendirFrm
            bilgi.metinLabel.Text = ex.Message
            bilgi.ShowDialog()
        End Using
    End Sub

    Private Sub BilgilendirIdAlinamadi()
        Using bilgi = New BilgilendirFrm
            bilgi.metinLabel.Text = Dil.Cevir("SERVE_DATAY_ULASAMADI_YAZMADI", False)
            bilgi.ShowDialog()
        End Using
    End Sub

    Private Sub BilgilendirResultMesage(result As ResultSave)
        Using bilgi = New BilgilendirFrm
            bilgi.metinLabel.Text = result.ErrorMesage
            bilgi.ShowDialog()
        End Using
    End Sub

End Class
