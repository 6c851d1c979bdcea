Imports DevExpress.Utils
Imports System.Threading
Imports DevExpress.XtraEditors
Imports Utility
Imports Hugin.POS.CompactPrinter.FP300
Imports System.Xml.Serialization
Imports ConnectDll
Imports System.Text
Imports PrivateCard
Imports System.Linq
Imports System.Runtime.InteropServices
Imports System.Runtime.CompilerServices
Imports System.Data.SqlClient
Imports SybenoMobil
Imports IniFile
Imports ImpProSimDLLNet
Imports System.ComponentModel
Imports Dapper.SqlMapper
Imports UretimDll
Imports TaxManager
Imports YemekSepetiDto
Imports Yazarkasa.CashRegisters
Imports PCPOSOKC
Imports Extensions
Imports Dapper
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.IO.Pipes

Partial Public Class AnaFrm
    Inherits System.Windows.Forms.Form

    Private WithEvents _eCallerIdDinleyici As UDPer ' WithEvents as in the left-out AnaFrm.4.vb: UdepNumaraGeldi handles its NumaraGeldi

    Private Sub WorkerYaz_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles WorkerYaz.DoWork

        ' Nothing is printed unless Sabitler.Re or Sabitler.Rt is set.
        If Not (Sabitler.Re = True Or Sabitler.Rt) Then Return

        If Not WorkerYaz.CancellationPending Then

            Using dataTable As ResultDataTable = Sabitler.DblLocal.GetDataTable("EXEC POS_YAZ_KONTROL_LISTE @LOKASYON=" & Sabitler.Lokasyon)
                If dataTable.NotNothing Then

                    For Each dr As DataRow In dataTable.Value.Rows

                        ' The queue row is deleted before its tickets are printed, so the next run
                        ' of this loop will not pick up the same row again.
                        Sabitler.DblLocal.SaveRow("EXEC POS_YAZ_KONTROL_SIL @ID=" & dr("ID").ToString(), True)

                        ' Clng_ falls back to 0, so an empty or unreadable column counts as no
                        ' work and skips its block.
                        Dim masa As Long = Sabitler.Clng_(dr("M"), 0)
                        Dim gecici As Long = Sabitler.Clng_(dr("M_PS"), 0)

                        ' A kitchen ticket needs both a table and a temporary order. For example,
                        ' M=12 and M_PS=0 prints no kitchen ticket.
                        If masa > 0 AndAlso gecici > 0 Then
                            If Sabitler.MarsVar Then
                                ' Every detail line of the temporary order is first moved to the
                                ' table from the queue row, before the tickets are printed.
                                Sabitler.DblLocal.SaveRow("UPDATE POS_GECICI_DETAY SET MASA =" & masa & " WHERE POS_GECICI=" & gecici, True)
                                If Sabitler.MarsTaMutfagaTumuUrunleriGonder Then
                                    Sabitler.PrintFastReport.MutfagaYaz(gecici, False, 0)
                                    Sabitler.PrintFastReport.MutfagaYazMarsVar(gecici, False)
                                Else
                                    Sabitler.PrintFastReport.MutfagaYazMarsVar(gecici, False)
                                    ' Only lines still at MARS=1 are moved to MARS=2 and marked as
                                    ' printed. Lines already sent stay as they are.
                                    Sabitler.DblLocal.SaveRow("UPDATE POS_GECICI_DETAY SET YAZILDI=1 ,MARS=2 WHERE MARS=1 AND POS_GECICI=" & gecici, True)
                                End If
                            Else
                                Sabitler.PrintFastReport.MutfagaYaz(gecici, False, 0)
                            End If

                        End If

                        If Sabitler.Clng_(dr("A"), 0) > 0 Then
                            ' The order is recalculated, and the same object feeds both the
                            ' printed bill and the mobile POS. It is disposed only after both have
                            ' used it.
                            Using YenidenHesapla = New YenidenHesapla(Sabitler.Clng_(dr("A_PS"), 0), False)
                                Sabitler.PrintFastReport.AdisyonYaz(Sabitler.Clng_(dr("A_PS"), 0), Sabitler.Clng_(dr("A"), 0), False, False, True, Sabitler.Clng_(dr("KULLANICI"), 0), 0)
                                MobilKasaManage.Instance.MobilPosaGonder(YenidenHesapla)
                            End Using
                        End If

                        If Sabitler.Clng_(dr("YENIMI"), 0) > 0 Then
                            Sabitler.PrintFastReport.ServisYaz(Sabitler.Clng_(dr("YENIMI"), 0), False)
                        End If

                    Next

                End If
            End Using

            ' Only notes that have a printer above 0 and are not yet printed are picked. A NULL
            ' value counts as 0 in both checks.
            Dim list = DataDapper.GetList(Of IdYaziciDto)("SELECT ID ,YAZICI FROM POS_MUTFAGA_GONDERILEN_NOTLAR WHERE ISNULL(YAZICI,0) > 0 AND ISNULL(YAZILDI,0)=0")

            If Global.Extensions.Extensions.ExNotEmptyList(list) Then
                For Each s As IdYaziciDto In list
                    ' A note is marked printed only when MutfagaNotYaz returns True. Any other
                    ' note is picked up again on the next run.
                    If Sabitler.PrintFastReport.MutfagaNotYaz(s.ID, s.YAZICI, False) Then
                        Sabitler.DblLocal.SaveRow("UPDATE POS_MUTFAGA_GONDERILEN_NOTLAR SET YAZILDI=1 WHERE ID=" & s.ID, True)
                    End If
                Next
            End If

        End If
    End Sub

    Private Sub TSantralEntegrasyonuBaslat()
        ' Both the switchboard and the delivery permission are needed.
        If Sabitler.Yetki.TSantral = True AndAlso Sabitler.Yetki.PaketServis = True Then

            Dim tab_var_mi = Sabitler.DblLocal.HasResult("SELECT TABLE_NAME FROM INFORMATION_SCHEMA.TABLES WHERE TABLE_NAME='TELSAM'")
            If tab_var_mi.Value = False Then
                ' Without the TELSAM table the switchboard permission is switched off. The timer
                ' stays disabled, and the tick handler would also do nothing.
                Sabitler.Yetki.TSantral = False
                Return
            End If

            ' The caller list is loaded once before polling starts.
            Arayanlari_listele()
            TimmerTSantral.Enabled = True
        End If
    End Sub

    Private Sub TimerTSantral_Tick(sender As Object, e As EventArgs) Handles TimmerTSantral.Tick
        If Sabitler.Yetki.TSantral = True AndAlso Sabitler.Yetki.PaketServis = True Then

            ' GET_T_SANTRAL returns the waiting caller's number, or an empty value when nobody is
            ' calling.
            Dim gelentel = Sabitler.DblLocal.GetString("EXEC GET_T_SANTRAL")

            If Global.Extensions.Extensions.ExNotEmpty(gelentel) Then

                CallerManeger.GetInstance.Open(gelentel, False, New Point(), New Size(), 1, Nothing)

                If Sabitler.Yetki.GelenTelefonlariAgaYolla Then
                    ' The number is broadcast only when forwarding calls to the network is
                    ' allowed.
                    _eCallerIdDinleyici.Send(gelentel)
                End If

                ' After a call the next poll comes in 3 seconds. When no one is calling it comes
                ' in 5 seconds.
                TimmerTSantral.Interval = 3000
            Else
                TimmerTSantral.Interval = 5000
            End If
        End If
    End Sub

    Private Async Sub Kontrol()
        Try
            ' The licence check runs off the UI thread on its own connection to the local
            ' database, and any failure message is translated first.
            Dim Sonuc = Await Task.Run(Async Function() As Task(Of ExBoolean)
                                           Dim DblObject = New ConnectDll.Manage(Sabitler.DblLocal.LocalConnectionStringBuilder.ConnectionString)
                                           Dim L_Result = Await DblObject.Devam()

                                           If L_Result.Value = False Then
                                               Dim dil As String = Sabitler.Dil.Cevir(L_Result.Message, True)
                                               Return ExBoolean.False_(dil)
                                           End If
                                           Return ExBoolean.True_()

                                       End Function)

            If Sonuc.Value = False Then

                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, Sonuc.Message, "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                ' Application.DoEvents lets the message appear. Thread.Sleep then blocks the UI
                ' thread for 3 seconds before the programs are closed.
                Application.DoEvents()
                Thread.Sleep(3000)
                Application.DoEvents()
                Manage.ProgramlariKapat()
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Async Sub ENT_DURUM_ItemClick(sender As Object, e As DevExpress.XtraEditors.TileItemEventArgs) Handles ENT_DURUM.ItemClick

        ' The internet check is awaited on a worker thread, so the screen stays responsive while
        ' it runs.
        Dim var = Await Task.Run(Async Function() InternetConnection.GetInstance().IsConnededNet(True, -1))

        If var Then

            ' The settings dialog is shown modally and is disposed when it closes.
            Using EntSeting = New EntSeting()
                EntSeting.ShowDialog()
            End Using

        Else
            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "INTERNET_BAGLANTINIZ_YOK", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
        End If

    End Sub


End Class

''' <summary>
''' Holds a schedule as lists of day, hour and minute values.
''' </summary>
Public Class EszamanlamaPeriyot
    Public Property Days As List(Of Integer)
    Public Property Hours As List(Of Integer)
    Public Property Munites As List(Of Integer)
End Class
