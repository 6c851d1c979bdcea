' Prints a point-of-sale system's slips (kitchen tickets, bills, receipts, labels, coupons)
' through FastReport .frx designs and records what was printed through DblLocal statements. Most
' public methods follow the same path: DizaynSec offers the designs found for a slip type and lets
' the user cancel, and a default file under the rapor folder is used when none is chosen. The
' method then checks that the file exists, works out which printer numbers or names to use, and
' fetches a DataSet from a stored procedure. Next it loads the design with GetFastReport and binds
' the data with SetDataSet, then opens the designer or prints, and finally writes a "printed" mark
' back. The single shared instance holds the cached design lists in tempDizaynlar and the kitchen
' wait seconds read from configuration. Errors are shown through Msg or MsgBox rather than thrown
' to the caller.
Imports P_POS
Imports System.Configuration
Imports System.Drawing.Printing
Imports System.IO
Imports System.Text
Imports System.Windows.Forms
Imports Extensions
Imports QUALALIA.Sabitler

Namespace Global.QUALALIA
Public Class FastreportClas


    ''' <summary>
    ''' Result of DizaynSec. Dosya is the chosen design path; when it is empty, the caller
    ''' substitutes its own default .frx path. Vazgec is True only when the user cancelled the
    ''' picker, and each caller then stops without printing.
    ''' </summary>
    Public Class DizaynSecim
        Public Dosya As String
        Public Vazgec As Boolean
    End Class


    ''' <summary>
    ''' Created on first use inside the lock. Because the constructor is private, GetInstance is the
    ''' only way to obtain it, so the caches below are shared by every caller.
    ''' </summary>
    Private Shared _instance As FastreportClas
    Private Shared ReadOnly [Lock] As Object = New Object
    Public Shared ReadOnly Property GetInstance As FastreportClas
        Get
            ' The lock is taken on every read, so two threads asking for the first time still end
            ' up with one instance.
            SyncLock [Lock]
                If IsNothing(_instance) Then
                    _instance = New FastreportClas
                End If
                Return _instance
            End SyncLock
        End Get
    End Property

#Region "New"

    Private Sub New()
        ' This FastReport setting is global, so no report printed by this process shows the
        ' progress window.
        FastReport.Utils.Config.ReportSettings.ShowProgress = False

        ' Field initializers run before this constructor body, so a present key overrides the
        ' default of 3 seconds below, and an absent key leaves 3 in place.
        If Not IsNothing(ConfigurationManager.AppSettings("MutfakBeklemeSuresi")) Then
            _mutfakBeklemeSuresi = Conv.CInt_(ConfigurationManager.AppSettings("MutfakBeklemeSuresi"), 0)
        End If
    End Sub

#End Region

#Region "MutfagaYaz Sorumluluklar"

    Private _mutfakBeklemeSuresi As Integer = 3

    ''' <summary>
    ''' Every call creates and loads a fresh Report, and callers own it and dispose it with Using.
    ''' With the print dialog turned off, Print goes straight to whatever PrintSettings.Printer
    ''' holds when it is called.
    ''' </summary>
    Private Function GetFastReport(dosya As String) As FastReport.Report
        Dim fastReport As New FastReport.Report
        fastReport.Load(dosya)

        FastReportCon.AddConnectionString(fastReport)
        fastReport.PrintSettings.ShowDialog = False
        Return fastReport
    End Function

    ''' <summary>
    ''' Sends the new items of order id to each kitchen printer. It returns the printer numbers
    ''' whose print was recorded in the database, an empty list when nothing qualified, and Nothing
    ''' when the design picker was cancelled, the design file is missing or an exception occurred.
    ''' With the total-area printer in use, the total slip is printed first and mutfak_tek.frx is
    ''' used without asking for a design.
    ''' </summary>
    Public Function MutfagaYaz(id As Long, Optional dizayn As Boolean = False, Optional kapandi As Integer = 0) As List(Of Integer)

        If ToplamAlaniYazicisiKullanilir Then
            MutfagaYazToplam(id, dizayn, kapandi)
        End If

        ' This single-ticket design survives only when ToplamAlaniYazicisiKullanilir is set;
        ' otherwise it is replaced by the picker's choice or by mutfak.frx.
        Dim dosya = Application.StartupPath & "\rapor\mutfak_tek.frx"
        If Not ToplamAlaniYazicisiKullanilir Then
            Dim dizaynSecim = DizaynSec("Mutfak")
            If dizaynSecim.Vazgec Then
                Return Nothing
            Else
                dosya = dizaynSecim.Dosya
            End If
            If dosya.ExEmpty Then dosya = Application.StartupPath & "\rapor\mutfak.frx"
        End If

        Dim yazilanlar = New List(Of Integer)

        If IO.File.Exists(dosya) Then
            Try

                ' Runs before the printer list is read, so that any printer reassignment this
                ' procedure makes for package orders is already reflected in the list.
                PaketServisIsinMutfakYazicisiniDegis(id)
                Dim detayYazicilar = GetPosGeciciDetayYazicilar(id, "POS_MUTFAK_YAZICILAR")
                ' GetPosGeciciDetayYazicilar turns unconvertible or empty values into 0, and those
                ' entries are dropped here so no ticket is aimed at printer 0.
                detayYazicilar.RemoveAll(Function(x) x = 0)
                If detayYazicilar.ExNotEmptyList Then
                    ' A single Hashtable serves every printer; only YAZICI is overwritten on each
                    ' pass, while ID and KAPANDI stay the same.
                    Dim hash = New Hashtable From {{"ID", id}, {"YAZICI", 0}, {"KAPANDI", kapandi}}
                    Dim dataset As DataSet
                    ' All datasets are fetched before anything is printed. A printer number that
                    ' appears twice makes Add throw, which lands in the Catch below and returns
                    ' Nothing.
                    Dim datasets = New Dictionary(Of Integer, DataSet)
                    Using fastReport = GetFastReport(dosya)
                        ' Called once per order, after the design has loaded and before any data
                        ' is fetched, so the wait and the time stamp happen even if no printer
                        ' ends up qualifying.
                        DigerMutfakYazicilariniBekle(id)
                        For Each yazici In detayYazicilar
                            If Sabitler.HasYazici(yazici.ToString) Then
                                hash("YAZICI") = yazici
                                ' The procedure name has KendiYazicisi appended, and the result
                                ' tables are named POS_MUTFAK so that the design's data sources
                                ' can find them.
                                dataset = DblLocal.GetDataset("POS_MUTFAK" & KendiYazicisi, hash, "POS_MUTFAK")
                                If dataset.ExNotEmptyDataSet Then
                                    datasets.Add(yazici, dataset)
                                End If

                            End If
                        Next
                        ' The same loaded Report is reused for each printer; PrintToMutfak rebinds
                        ' the data and switches the printer before each print.
                        For Each data In datasets
                            PrintToMutfak(id, dizayn, yazilanlar, fastReport, data.Key, data.Value)
                        Next


                    End Using

                End If

            Catch ex As Exception
                ' Printers that were already printed and recorded before the exception are not
                ' reported, because the whole result becomes Nothing.
                Msg.ShowMessage(Mesajci.MesajTuru.HATA, ex.ToString)
                Return Nothing
            End Try
        Else
            Msg.ShowMessage(Mesajci.MesajTuru.HATA, "DIZAYN_BULUNAMADI", dosya)
            Return Nothing
        End If

        Return yazilanlar
    End Function


    ''' <summary>
    ''' Asks POS_MUTFAK_BEKLEME how many seconds to wait, passing the order id, the configured
    ''' seconds and this PC's id, and blocks the calling thread for that long. For example, an
    ''' answer of 2 sleeps 2000 ms, while 0 or a negative answer does not wait. It then stamps the
    ''' order row with the print time and this PC's id.
    ''' </summary>
    Private Sub DigerMutfakYazicilariniBekle(id As Long)

        Dim sure As Integer = DblLocal.GetInt("EXEC POS_MUTFAK_BEKLEME @ID=" & id.ToString & ",@SURE=" & _mutfakBeklemeSuresi.ToString & ",@PC=" & Sabitler.PcId)

        If sure > 0 Then
            Threading.Thread.Sleep(sure * 1000)
        End If

        DblLocal.SaveRow("UPDATE POS_GECICI SET MUTFAK_YAZDIRMA_ZAMANI = GETDATE(),MUTFAK_YAZDIRMA_ZAMANI_PC = " & Sabitler.PcId & " WHERE ID=" & id.ToString, True)
    End Sub


    ''' <summary>
    ''' Binds one printer's dataset to the shared report and prints it MutfakKopyaSayisi times. In
    ''' design mode the designer opens instead, and nothing is recorded or added to the list. If
    ''' MutfakKopyaSayisi is 0 the loop prints nothing, but the printed mark is still saved.
    ''' </summary>
    Private Sub PrintToMutfak(id As Long, dizayn As Boolean, yazilanlar As List(Of Integer), fastReport As FastReport.Report, yazici As Integer, dataset As DataSet)

        SetDataSet(fastReport, dataset)
        SetPrinter(fastReport, yazici)

        If dizayn Then
            fastReport.Design()
        Else
            For i = 1 To MutfakKopyaSayisi
                fastReport.Print()
            Next

            ' The printer counts as written only when SaveRow reports success, so a failed
            ' database mark leaves it out of the returned list even though the paper came out.
            If DblLocal.SaveRow("EXEC POS_MUFTAK_YAZILDI @ID=" & id.ToString & ",@YAZICI=" & yazici.ToString, True) Then
                yazilanlar.Add(yazici)
            End If

        End If
    End Sub

    ''' <summary>
    ''' Printers are addressed by their number as text, so printer 3 becomes "3". Both overloads
    ''' take ByRef but neither changes its argument.
    ''' </summary>
    Private Sub SetPrinter(ByRef fastReport As FastReport.Report, ByRef yazici As Integer)
        fastReport.PrintSettings.Printer = yazici.ToString
    End Sub

    ''' <summary>
    ''' String overload, used for named printers such as "etiket" and for numbers already converted
    ''' to text.
    ''' </summary>
    Private Sub SetPrinter(ByRef fastReport As FastReport.Report, ByRef yazici As String)
        fastReport.PrintSettings.Printer = yazici.ToString
    End Sub

    ''' <summary>
    ''' RegisterData leaves the new FastReport data sources disabled, so each table is enabled by
    ''' its TableName; the design's bands can only use tables whose names match. UpdateRelations
    ''' then refreshes the relations between the registered tables.
    ''' </summary>
    Private Sub SetDataSet(fastReport As FastReport.Report, dataset As DataSet)


        fastReport.RegisterData(dataset)

        For Each table As DataTable In dataset.Tables
            fastReport.GetDataSource(table.TableName).Enabled = True
        Next

        fastReport.Dictionary.UpdateRelations()

    End Sub


    Private Shared Function GetPosGeciciDetayYazicilar(id As String, prodecure As String) As List(Of Integer)


        Dim list = New List(Of Integer)

        Using amputTable As Utility.ResultDataTable = DblLocal.GetDataTable("EXEC " & prodecure & KendiYazicisi & " @ID='" & If(id, "").Replace("'", "''") & "'")
            If Not IsNothing(amputTable) AndAlso Not IsNothing(amputTable.Value) Then

                For Each ampulRow As DataRow In amputTable.Value.Rows
                    list.Add(Conv.CInt_(ampulRow(0), 0))
                Next

            End If
        End Using

        Return list
    End Function


    ''' <summary>
    ''' Prints the order's total slip on one printer. That printer is ToplamAlaniYazicisi unless
    ''' POS_MUTFAK_TOPLAM_YAZICI returns a positive number for the order. For example, a setting of
    ''' 5 with an answer of 0 keeps 5, and an answer of 7 uses 7. If the result is 0, nothing
    ''' happens. It prints one copy, records nothing and reports only errors.
    ''' </summary>
    Public Sub MutfagaYazToplam(id As Long, Optional dizayn As Boolean = False, Optional kapandi As Integer = 0)


        Dim toplamyazici = ToplamAlaniYazicisi
        Dim sorguyazici = DblLocal.GetInt("EXEC POS_MUTFAK_TOPLAM_YAZICI @ID=" & id.ToString)
        If Not IsNothing(sorguyazici) AndAlso sorguyazici > 0 Then toplamyazici = sorguyazici


        If toplamyazici = 0 Then Exit Sub

        ' Uses the same "Mutfak" design type as MutfagaYaz, so when several designs exist the user
        ' picks here, and MutfagaYaz then skips its own picker in this mode.
        Dim dizaynSecim = DizaynSec("Mutfak")
        If dizaynSecim.Vazgec Then
            Exit Sub
        End If

        Dim dosya As String = dizaynSecim.Dosya
        If dosya.ExEmpty Then dosya = Application.StartupPath & "\rapor\mutfak_toplam.frx"

        If IO.File.Exists(dosya) Then
            Try
                Dim hash = New Hashtable From {{"ID", id}, {"KAPANDI", kapandi}}

                If HasYazici(toplamyazici.ToString) Then
                    Dim dataset As DataSet = DblLocal.GetDataset("POS_MUTFAK_TOPLAM", hash, "POS_MUTFAK")

                    If dataset.ExNotEmptyDataSet Then

                        Using fastReport = GetFastReport(dosya)
                            SetDataSet(fastReport, dataset)
                            SetPrinter(fastReport, toplamyazici)
                            If dizayn Then
                                fastReport.Design()
                            Else
                                fastReport.Print()
                            End If

                        End Using

                    End If
                End If

            Catch ex As Exception
                Msg.ShowMessage(Mesajci.MesajTuru.HATA, ex.ToString)
            End Try
        Else
            Msg.ShowMessage(Mesajci.MesajTuru.HATA, "DIZAYN_BULUNAMADI", dosya)
        End If

    End Sub

    ''' <summary>
    ''' Runs only when the PaketMutfakYazicisiOlarak3NoluYazici setting is on; the procedure itself
    ''' decides what changes for the order.
    ''' </summary>
    Private Sub PaketServisIsinMutfakYazicisiniDegis(id As Long)
        If PaketMutfakYazicisiOlarak3NoluYazici Then DblLocal.SaveRow("EXEC POS_PAKET_SERVIS_MUTFAK_YAZICISINI_DEGIS @ID=" & id.ToString, True)
    End Sub

#End Region

#Region "MutfagaYazMars"

    ''' <summary>
    ''' Mars-variant kitchen tickets, enabled only by MarsVar. Unlike MutfagaYaz, it keeps zero
    ''' printer numbers (HasYazici alone filters them), does not wait, and fetches and prints one
    ''' printer at a time. Its return values follow the same rules: the recorded printers, or
    ''' Nothing on cancel, missing design or exception.
    ''' </summary>
    Public Function MutfagaYazMarsVar(id As Long, Optional dizayn As Boolean = False) As List(Of Integer)

        If Not MarsVar Then Return Nothing

        Dim dizaynSecim = DizaynSec("MutfakMars")
        If dizaynSecim.Vazgec Then
            Return Nothing
        End If

        Dim dosya As String = dizaynSecim.Dosya
        If dosya.ExEmpty Then dosya = Application.StartupPath & "\rapor\mutfak-mars.frx"

        Dim yazilanlar = New List(Of Integer)

        If IO.File.Exists(dosya) Then
            Try

                PaketServisIsinMutfakYazicisiniDegis(id)
                Dim detayYazicilar = GetPosGeciciDetayYazicilar(id, "POS_MUTFAK_YAZICILAR_MARS")
                If detayYazicilar.ExNotEmptyList Then
                    Dim hash = New Hashtable From {{"ID", id}, {"YAZICI", 0}}
                    Dim dataset As DataSet
                    Dim yazilanyazicilar = New List(Of Integer)
                    Using fastReport = GetFastReport(dosya)
                        For Each yazici In detayYazicilar

                            If Not HasYazici(yazici) Then Continue For

                            hash("YAZICI") = yazici
                            dataset = DblLocal.GetDataset("POS_MUTFAK_MARS" & KendiYazicisi, hash, "POS_MUTFAK_MARS")
                            If dataset.ExNotEmptyDataSet Then
                                ' Data is fetched and printed inside the same loop, so an
                                ' exception on a later printer still leaves earlier printers
                                ' printed and recorded.
                                PrintToMutfakMars(id, dizayn, yazilanlar, fastReport, yazici, dataset)
                            End If
                        Next

                    End Using
                End If
            Catch ex As Exception
                Msg.ShowMessage(Mesajci.MesajTuru.HATA, ex.ToString)
                Return Nothing
            End Try
        Else
            Msg.ShowMessage(Mesajci.MesajTuru.HATA, "DIZAYN_BULUNAMADI", dosya)
            Return Nothing
        End If

        Return yazilanlar
    End Function

    ''' <summary>
    ''' Same steps as PrintToMutfak, but the print is recorded with POS_MUFTAK_YAZILDI_MARS_PC.
    ''' </summary>
    Private Sub PrintToMutfakMars(id As Long, dizayn As Boolean, yazilanlar As List(Of Integer), fastReport As FastReport.Report, yazici As Integer, dataSet As DataSet)


        SetDataSet(fastReport, dataSet)
        SetPrinter(fastReport, yazici)
        If dizayn Then
            fastReport.Design()
        Else
            For i = 1 To MutfakKopyaSayisi
                fastReport.Print()
            Next

            If DblLocal.SaveRow("EXEC POS_MUFTAK_YAZILDI_MARS_PC @ID=" & id.ToString & ",@YAZICI=" & yazici.ToString, True) Then
                yazilanlar.Add(yazici)
            End If
        End If

    End Sub

#End Region

#Region "MutfagaYazOzet"

    ''' <summary>
    ''' Prints one summary slip for the order. Printer 101 is used if HasYazici accepts it;
    ''' otherwise the table's bill printer from POS_MASA_ADISYON_YAZICALARI is used. It returns True
    ''' whenever the Try block finishes, even if the printer was rejected or the dataset was empty,
    ''' and False on cancel, missing design or exception.
    ''' </summary>
    Public Function MutfagaYazOzet(id As Long, masaId As Long, Optional dizayn As Boolean = False) As Boolean

        Dim dizaynSecim = DizaynSec("MutfakOzet")
        If dizaynSecim.Vazgec Then
            Return False
        End If

        Dim dosya As String = dizaynSecim.Dosya
        If dosya.ExEmpty Then dosya = Application.StartupPath & "\rapor\mutfak-ozet.frx"

        If IO.File.Exists(dosya) Then
            Try
                Dim yazici As Integer
                If HasYazici(101.ToString) Then
                    yazici = 101
                Else
                    yazici = DblLocal.GetInt("EXEC POS_MASA_ADISYON_YAZICALARI @MASA_ID=" & masaId)
                End If

                Dim hash = New Hashtable From {{"ID", id}}

                If HasYazici(yazici.ToString) Then

                    Dim dataset As DataSet = DblLocal.GetDataset("POS_MUTFAK_OZET", hash, "POS_MUTFAK_OZET")

                    If dataset.ExNotEmptyDataSet Then

                        Using fastReport = GetFastReport(dosya)
                            SetDataSet(fastReport, dataset)
                            SetPrinter(fastReport, yazici)
                            If dizayn Then
                                fastReport.Design()
                            Else
                                fastReport.Print()
                            End If
                        End Using

                    End If

                End If

                Return True

            Catch ex As Exception
                Msg.ShowMessage(Mesajci.MesajTuru.HATA, ex.ToString)
                Return False
            End Try
        Else
            Msg.ShowMessage(Mesajci.MesajTuru.HATA, "DIZAYN_BULUNAMADI", dosya)
        End If

        Return False
    End Function

#End Region

#Region "MutfakIptalMasa"

    'Masayı iptal ediyor.
    Public Function MutfagaYazIptalMasa(id As Long, Optional dizayn As Boolean = False, Optional iptalSebebi As String = "") As Boolean

        Dim dizaynSecim = DizaynSec("MutfakIptalMasa")
        If dizaynSecim.Vazgec Then
            Return False
        End If

        Dim dosya As String = dizaynSecim.Dosya
        If dosya.ExEmpty Then dosya = Application.StartupPath & "\rapor\mutfak-iptal-masa.frx"

        If IO.File.Exists(dosya) Then
            Try
                Dim detayYazicilar As List(Of Integer)
                ' Lists the printers that should receive the cancellation for the whole table. An
                ' empty list skips the printing block and falls through to the final False.
                detayYazicilar = GetPosGeciciDetayYazicilar(id, "POS_MUTFAK_YAZICILAR_IPTAL")

                If detayYazicilar.ExNotEmptyList Then

                    Dim hash = New Hashtable From {{"ID", id}, {"YAZICI", 0}, {"SEBEP", iptalSebebi}}

                    Dim dataset As DataSet
                    ' Set only after a real print, so design mode and a run with no usable dataset
                    ' both end in False.
                    Dim BirseyYazildimi As Boolean
                    Using fastReport = GetFastReport(dosya)
                        For Each yazici In detayYazicilar
                            If HasYazici(yazici) Then

                                hash("YAZICI") = yazici

                                dataset = DblLocal.GetDataset("POS_MUTFAK_IPTAL_MASA" & KendiYazicisi, hash, "POS_MUTFAK_IPTAL_MASA")

                                If dataset.ExNotEmptyDataSet() Then

                                    SetDataSet(fastReport, dataset)
                                    SetPrinter(fastReport, yazici)

                                    If dizayn Then
                                        fastReport.Design()
                                    Else
                                        For i = 1 To MutfakKopyaSayisi

                                            fastReport.Print()

                                        Next
                                        BirseyYazildimi = True
                                        ' EN SONDA ADİSYON YAZICISINDADA BİR KERE ÇIKAR.
                                        If MutfakIptalleriAdisyonYazicisindanDaCikar AndAlso
                                               HasYazici(1) Then
                                            ' The extra copy is sent after each kitchen printer's
                                            ' copies, so two kitchen printers produce two slips on
                                            ' printer "1". The next pass's SetPrinter switches the
                                            ' report back.
                                            fastReport.PrintSettings.Printer = "1"

                                            fastReport.Print()
                                        End If

                                    End If
                                End If
                            End If
                        Next
                    End Using

                    If BirseyYazildimi Then
                        Return True
                    Else
                        Return False
                    End If

                End If

            Catch ex As Exception
                Msg.ShowMessage(Mesajci.MesajTuru.HATA, ex.ToString)
                Return False
            End Try
        Else
            Msg.ShowMessage(Mesajci.MesajTuru.HATA, "DIZAYN_BULUNAMADI", dosya)
        End If
        Return False
    End Function

#End Region

    Public Function MutfagaYazTekrar(id As String, posGecici As Long, Optional dizayn As Boolean = False) As List(Of Integer)

        Dim dizaynSecim = DizaynSec("MutfakTekrar")
        If dizaynSecim.Vazgec Then
            Return Nothing
        End If

        Dim dosya As String = dizaynSecim.Dosya
        If dosya.ExEmpty Then dosya = Application.StartupPath & "\rapor\mutfak-tekrar.frx"

        Dim yazilanlar = New List(Of Integer)

        If IO.File.Exists(dosya) Then
            Try


                Dim detayYazicilar As List(Of Integer)
                detayYazicilar = GetPosGeciciDetayYazicilar(id, "POS_MUTFAK_TEKRAR_YAZICILAR")

                If detayYazicilar.ExNotEmptyList Then

                    ' YAZICI starts as the character '0' and is replaced by the integer printer
                    ' number before each fetch.
                    Dim hash = New Hashtable From {{"ID", id}, {"POS_GECICI", posGecici}, {"YAZICI", "0"c}}
                    Dim dataset As DataSet

                    Using fastReport = GetFastReport(dosya)

                        For Each yazici In detayYazicilar

                            If HasYazici(yazici) Then

                                hash("YAZICI") = yazici
                                dataset = DblLocal.GetDataset("POS_MUTFAK_TEKRAR" & KendiYazicisi, hash, "POS_MUTFAK_TEKRAR")
                                If dataset.ExNotEmptyDataSet Then

                                    SetDataSet(fastReport, dataset)
                                    SetPrinter(fastReport, yazici)

                                    If dizayn Then
                                        fastReport.Design()
                                    Else
                                        For i = 1 To MutfakKopyaSayisi
                                            fastReport.Print()
                                        Next

                                        ' Keeps the returned list free of duplicates; a printer
                                        ' listed twice still prints twice but appears once.
                                        If Not yazilanlar.Contains(CInt_(yazici, 0)) Then
                                            yazilanlar.Add(CInt_(yazici, 0))
                                        End If

                                    End If
                                End If
                            End If
                        Next

                    End Using

                End If

            Catch ex As Exception
                Msg.ShowMessage(Mesajci.MesajTuru.HATA, ex.ToString)
                Return Nothing
            End Try
        Else
            Msg.ShowMessage(Mesajci.MesajTuru.HATA, "DIZAYN_BULUNAMADI", dosya)
        End If

        Return yazilanlar

    End Function


#Region "MutfagaYazIptal"
    ' Bir kaç ürünü iptal ediyor.
    Public Function MutfagaYazIptal(id As Long, Optional iptalSebebi As String = "") As Boolean

        Dim dizaynSecim = DizaynSec("MutfakIptal")
        If dizaynSecim.Vazgec Then
            Return False
        End If

        Dim dosya As String = dizaynSecim.Dosya
        If dosya.ExEmpty Then dosya = Application.StartupPath & "\rapor\mutfak-iptal.frx"

        If IO.File.Exists(dosya) Then
            Try
                Dim detayYazicilar As List(Of Integer)
                ' Cancels individual lines. This method has no design mode, so it always prints,
                ' and it returns True once the Try block finishes, whether or not anything was
                ' printed.
                detayYazicilar = GetPosGeciciDetayYazicilar(id, "POS_MUTFAK_YAZICILAR_IPTAL_SATIR")

                If detayYazicilar.ExNotEmptyList Then
                    Dim hash = New Hashtable From {{"ID", id}, {"SEBEP", iptalSebebi}, {"YAZICI", 0}}

                    Dim dataset As DataSet
                    Using fastReport = GetFastReport(dosya)
                        For Each yazici In detayYazicilar
                            If HasYazici(yazici) Then
                                hash("YAZICI") = yazici

                                dataset = DblLocal.GetDataset("POS_MUTFAK_IPTAL" & KendiYazicisi, hash, "POS_MUTFAK_IPTAL")
                                If dataset.ExNotEmptyDataSet Then

                                    SetDataSet(fastReport, dataset)
                                    SetPrinter(fastReport, yazici)

                                    For i = 1 To MutfakKopyaSayisi
                                        fastReport.Print()
                                    Next

                                    ' EN SONDA ADİSYON YAZICISINDADA BİR KERE ÇIKAR.
                                    If MutfakIptalleriAdisyonYazicisindanDaCikar AndAlso
                                            HasYazici(1) Then
                                        fastReport.PrintSettings.Printer = "1"

                                        fastReport.Print()
                                    End If
                                End If
                            End If
                        Next
                    End Using
                End If
                Return True
            Catch ex As Exception
                Msg.ShowMessage(Mesajci.MesajTuru.HATA, ex.ToString)
                Return False
            End Try
        Else
            Msg.ShowMessage(Mesajci.MesajTuru.HATA, "DIZAYN_BULUNAMADI", dosya)
        End If
        Return False

    End Function
#End Region


#Region "AdisyonYaz"
    ''' <summary>
    ''' Prints the bill for order id. masaId 0 is treated as a package order. elteminaliMi,
    ''' sorulanYazici and paketmi choose the printers. It returns True only after a non-empty
    ''' dataset was printed and the bill was recorded, and False otherwise.
    ''' </summary>
    Public Function AdisyonYaz(id As Long, masaId As Long, Optional dizayn As Boolean = False, Optional paketmi As Boolean = False, Optional elteminaliMi As Boolean = False, Optional yazdiran As Long = 0, Optional sorulanYazici As Integer = 0) As Boolean
        Dim dizaynSecim = DizaynSec("Adisyon")

        If dizaynSecim.Vazgec Then
            Return False
        End If

        Dim dosya As String = dizaynSecim.Dosya

        ' The package copy count is used only with the default package design; a design picked
        ' from the list keeps AdisyonKopyaSayisi.
        Dim kopyaSayisi As Integer = AdisyonKopyaSayisi

        'Paket siparişiyse paketin print settingleri

        If dosya.ExEmpty Then
            If paketmi Then
                dosya = Application.StartupPath & "\rapor\adisyon-Paket.frx"
                kopyaSayisi = PaketKopyaSayisi
            Else
                dosya = Application.StartupPath & "\rapor\adisyon.frx"
            End If
        End If

        If IO.File.Exists(dosya) Then
            Try
                Dim lyazicilar = New List(Of Integer)


                ' Printer choice, in order: a handheld terminal uses only the table's bill
                ' printer, and an explicitly requested printer wins next. A package order adds 200
                ' if it is accepted, then 100 or else 1. A table adds 201 if it is accepted, then
                ' 101 or else the table's printer. For example, a package with 200 accepted and
                ' 100 rejected gives [200, 1].
                If elteminaliMi Then

                    lyazicilar.Add(DblLocal.GetInt("EXEC POS_MASA_ADISYON_YAZICALARI @MASA_ID=" & masaId))

                Else

                    If sorulanYazici <> 0 Then

                        lyazicilar.Add(sorulanYazici)

                    ElseIf paketmi Then

                        If HasYazici(200.ToString) Then
                            lyazicilar.Add(200)
                        End If

                        If HasYazici(100.ToString) Then ' amp tarafındaki pakette gelmişse
                            lyazicilar.Add(100)
                        Else
                            lyazicilar.Add(1)
                        End If

                    Else

                        If HasYazici(201.ToString) Then
                            lyazicilar.Add(201)
                        End If

                        If HasYazici(101.ToString) Then ' amp tarafındaki pakette gelmişse
                            lyazicilar.Add(101)
                        Else
                            lyazicilar.Add(DblLocal.GetInt("EXEC POS_MASA_ADISYON_YAZICALARI @MASA_ID=" & masaId))
                        End If

                    End If
                End If

                ' After zeros are removed, an empty list falls back to printer 1. Only the first
                ' entry is tested next; if it is rejected, nothing prints even when later entries
                ' would have been accepted.
                lyazicilar.RemoveAll(Function(x) x = 0)

                If lyazicilar.Count = 0 Then
                    lyazicilar.Add(1)
                End If
                If HasYazici(lyazicilar(0).ToString) Then

                    Dim hash = New Hashtable From {{"ID", id}}
                    Dim dataset As DataSet

                    ' For packages, PAKET_GUN_NO is set only while it is still empty or 0, to one
                    ' more than today's highest number. If today's highest is 12, the order gets
                    ' 13, and a reprint keeps 13.
                    If (masaId <> 0) Then
                        dataset = DblLocal.GetDataset("POS_ADISYON", hash, "")
                    Else
                        DblLocal.SaveRow("UPDATE POS_GECICI SET PAKET_GUN_NO=(SELECT ISNULL(MAX(PAKET_GUN_NO),0) AS G_N FROM POS_GECICI WHERE (DATEPART(year, TARIH) = DATEPART(year,GETDATE())) AND (DATEPART(month, TARIH) = DATEPART(month,GETDATE())) AND (DATEPART(day, TARIH) = DATEPART(day,GETDATE())))+1 WHERE ISNULL(PAKET_GUN_NO,0)=0 AND ID=" & id, True)
                        dataset = DblLocal.GetDataset("POS_ADISYON_PAKET", hash, "")
                    End If


                    If dataset.ExNotEmptyDataSet Then


                        Using fastReport = GetFastReport(dosya)
                            SetDataSet(fastReport, dataset)

                            ' One loaded report is printed on each listed printer in turn, and
                            ' each printer is checked again before use.
                            For Each yazici In lyazicilar
                                If HasYazici(yazici.ToString) Then
                                    SetPrinter(fastReport, yazici)
                                    Yaz(dizayn, fastReport, DotmatrixAdisyon, kopyaSayisi)
                                End If
                            Next

                        End Using

                        'yazdiran olmadiginda kasiyer gidecek

                        If yazdiran = 0 Then
                            yazdiran = Kullanici
                        End If

                        ' Recorded once after all printers, with parcali 0. yazdiran falls back to
                        ' the current Kullanici when the caller passed 0.
                        AdisyonYazildi(id, yazdiran, 0, False)
                        Return True

                    Else
                        Return False
                    End If

                Else
                    If lyazicilar(0) <> 0 Then
                        Msg.ShowMessage(Mesajci.MesajTuru.HATA, "NOLU_YAZICI_BULUNAMADI", "", False, 2000, lyazicilar(0).ToString)
                    End If
                    Return False
                End If


            Catch ex As Exception
                Msg.ShowMessage(Mesajci.MesajTuru.HATA, ex.ToString)
                Return False
            End Try
        Else
            Msg.ShowMessage(Mesajci.MesajTuru.HATA, "DIZAYN_BULUNAMADI", dosya)
            Return False
        End If
        Return False
    End Function

    ''' <summary>
    ''' Marks the order's bill as printed through ADISYON_YAZILDI, passing the parcali flag (1 from
    ''' AdisyonYazSecilenler, 0 elsewhere). With maliAdidyonYazildi set, every detail row of the
    ''' order is also flagged MALI_ADISYON_YAZILDI. Nothing at all is written when
    ''' Yetki.AdisyonYazildigindaKitleme is set.
    ''' </summary>
    Private Sub AdisyonYazildi(id As Long, yazdiran As Long, Optional parcali As Integer = 0, Optional maliAdidyonYazildi As Boolean = False)
        If Not Yetki.AdisyonYazildigindaKitleme Then
            DblLocal.SaveRow("EXEC ADISYON_YAZILDI @PARCALI_ADISYON = " & parcali & ", @ID=" & id & ",@KULLANICI=" & yazdiran.ToString, True)
            If maliAdidyonYazildi Then

                DblLocal.SaveRow("UPDATE POS_GECICI_DETAY SET MALI_ADISYON_YAZILDI = 1 WHERE  POS_GECICI=" & id, True)

            End If

        End If

    End Sub
#End Region

#Region "AdisyonYazMali"

    ''' <summary>
    ''' Prints the official bill. A package uses printer 1, while a table takes a Long printer
    ''' number from POS_MASA_MALI_ADISYON_YAZICALARI. It uses the same package day-number step as
    ''' AdisyonYaz and records with the current user and the mali flag set. A rejected printer
    ''' numbered 0 is skipped without a message.
    ''' </summary>
    Public Sub AdisyonYazMali(id As Long, masaId As Long, Optional dizayn As Boolean = False, Optional paketmi As Boolean = False)
        Dim dizaynSecim = DizaynSec("MaliAdisyon")

        If dizaynSecim.Vazgec Then
            Exit Sub
        End If
        Dim dosya As String = dizaynSecim.Dosya

        If dosya.ExEmpty Then
            If paketmi Then
                dosya = Application.StartupPath & "\rapor\adisyon-mali-Paket.frx"
            Else
                dosya = Application.StartupPath & "\rapor\adisyon-mali.frx"
            End If
        End If
        If IO.File.Exists(dosya) Then
            Try
                Dim yazici As Long = 1

                If masaId <> 0 Then
                    yazici = DblLocal.GetLong("EXEC POS_MASA_MALI_ADISYON_YAZICALARI @MASA_ID=" & masaId)
                End If
                If HasYazici(yazici.ToString) Then

                    Dim hash = New Hashtable From {{"ID", id}}
                    Dim dataset As DataSet

                    If (masaId <> 0) Then
                        dataset = DblLocal.GetDataset("POS_ADISYON", hash, "")
                    Else
                        DblLocal.SaveRow("UPDATE POS_GECICI SET PAKET_GUN_NO=(SELECT ISNULL(MAX(PAKET_GUN_NO),0) AS G_N FROM POS_GECICI WHERE (DATEPART(year, TARIH) = DATEPART(year,GETDATE())) AND (DATEPART(month, TARIH) = DATEPART(month,GETDATE())) AND (DATEPART(day, TARIH) = DATEPART(day,GETDATE())))+1 WHERE ISNULL(PAKET_GUN_NO,0)=0 AND ID=" & id, True)
                        dataset = DblLocal.GetDataset("POS_ADISYON_PAKET", hash, "")
                    End If


                    If dataset.ExNotEmptyDataSet Then

                        Using fastReport = GetFastReport(dosya)
                            SetDataSet(fastReport, dataset)
                            SetPrinter(fastReport, yazici.ToString)
                            Yaz(dizayn, fastReport, DotmatrixMaliAdisyon, AdisyonKopyaSayisi)
                        End Using

                        AdisyonYazildi(id, Kullanici, 0, True)

                    End If
                ElseIf yazici <> 0 Then
                    Msg.ShowMessage(Mesajci.MesajTuru.HATA, "NOLU_YAZICI_BULUNAMADI", "", False, 2000, yazici.ToString)
                End If


            Catch ex As Exception
                Msg.ShowMessage(Mesajci.MesajTuru.HATA, ex.ToString)
            End Try
        Else
            Msg.ShowMessage(Mesajci.MesajTuru.HATA, "DIZAYN_BULUNAMADI", dosya)
        End If

    End Sub

    ''' <summary>
    ''' Final print step for bills and receipts. In design mode it opens the designer. For a normal
    ''' printer it prints kopyaSayisi copies to the printer already set. For a dot-matrix printer it
    ''' ignores both the copy count and the printer set earlier: it exports the report as text and
    ''' sends it raw line by line, stopping between sheets.
    ''' </summary>
    Private Shared Sub Yaz(dizayn As Boolean, fReport As FastReport.Report, dotmatrixmi As Boolean, kopyaSayisi As Integer)
        If dizayn Then
            fReport.Design()
            Exit Sub
        End If
        ' A design file whose name, as given by GetFileNameToPath, starts with NOT_DOT is printed
        ' normally even when dot-matrix output is switched on.
        If dotmatrixmi AndAlso GetFileNameToPath(fReport.FileName).StartsWith("NOT_DOT") Then
            dotmatrixmi = False
        End If

        If Not dotmatrixmi Then
            For i = 1 To kopyaSayisi
                fReport.Print()
            Next
            Exit Sub
        End If

        ' With one installed printer or none, "1" is used; with more, the user picks in
        ' YaziciSecimi.
        Dim yazici As String = "1"

        If PrinterSettings.InstalledPrinters.Count > 1 Then
            YaziciSecimi.ShowDialog()
            yazici = YaziciSecimi.SecilenYazici.ToString
        End If

        ' These are set before Prepare, so the prepared pages that feed the text export already
        ' use them.
        fReport.SmoothGraphics = False
        fReport.TextQuality = FastReport.TextQuality.Regular
        fReport.PrintSettings.Printer = yazici
        fReport.Prepare()
        Dim txtprn As New FastReport.Export.Text.TextExport
        ' Page breaks are kept so each sheet ends in a form feed (Chr(12)), which the sending loop
        ' below watches for. UTF-8 keeps the Turkish letters intact until they are folded after
        ' reading the file back.
        txtprn.EmptyLines = False
        txtprn.TextFrames = True
        txtprn.PageBreaks = True
        txtprn.DataOnly = False
        txtprn.Encoding = Encoding.UTF8

        Dim yaztxt As String = Application.StartupPath & "\YAZ.TXT"
        ' The export target is removed first, so the text read back afterwards comes only from
        ' this report.
        If IO.File.Exists(yaztxt) Then IO.File.Delete(yaztxt)

        fReport.Export(txtprn, yaztxt)


        ' Turkish letters are folded to plain ASCII for the dot-matrix printer, so "Şiş" goes out
        ' as "Sis". "İ" becomes "I" and "ı" becomes "i".
        Dim contents As List(Of String) = StringToListf(IO.File.ReadAllText(yaztxt).Replace("Ü", "U").Replace("Ş", "S").Replace("Ç", "C").Replace("İ", "I").Replace("Ğ", "G").Replace("Ö", "O").Replace("ü", "u").Replace("ş", "s").Replace("ç", "c").Replace("ı", "i").Replace("ğ", "g").Replace("ö", "o"))


        ' The text export ends every page with a form feed line, so the last element is only the
        ' line break after the last form feed and is not counted. A form feed with more lines
        ' after it asks for the next sheet; the last page's form feed leaves 0 and does not.
        Dim satirsayisi As Integer = contents.Count - 1
        ' Each line goes into an open raw print job, and a line containing a form feed closes the
        ' job. If lines remain, the user is asked to load sheet kagitno and a new job opens. For
        ' example, with 7 elements and form feeds in the 3rd and 6th, the counter starts at 6, is
        ' 3 after the 3rd element (prompt for sheet 2) and 0 after the 6th (no prompt).
        Dim prn As New RawPrinterHelper
        prn.OpenPrint(yazici)
        Dim kagitno As Integer = 1
        For Each cont In contents
            prn.SendStringToPrinter(yazici, cont)
            satirsayisi -= 1
            If cont.Contains(Chr(12)) Then
                prn.ClosePrint()
                If satirsayisi > 0 Then
                    kagitno += 1
                    ' The answer is not read; the question only pauses printing until the user
                    ' dismisses it.
                    Sabitler.SorSoru("DIGER_SAYFA_ICIN_KAGIT_YERLESTIRIN", "DIKKAT", kagitno.ToString, False, False, False, "EVET", "HAYIR", 0)
                    prn.OpenPrint(yazici)
                End If
            End If
        Next


        prn.ClosePrint()

        contents.Clear()

    End Sub


#End Region


#Region "DizaynSec"
    ''' <summary>
    ''' Caches the design list for each slip type. Since the class is a singleton, each type's
    ''' folder is scanned once per process, so files added later are not offered until restart. A
    ''' Nothing result is cached as well.
    ''' </summary>
    Private tempDizaynlar As New Dictionary(Of String, List(Of String))
    ''' <summary>
    ''' With more than one design, the picker form decides both the file and Vazgec. With exactly
    ''' one, it is used without asking. With none, or a Nothing list, an empty DizaynSecim comes
    ''' back, so the caller uses its default file and does not cancel.
    ''' </summary>
    Private Function DizaynSec(dosyaTipi As String) As DizaynSecim
        Dim secim = New DizaynSecim

        Dim lDizaynlar As List(Of String)
        If tempDizaynlar.ContainsKey(dosyaTipi) Then
            lDizaynlar = tempDizaynlar(dosyaTipi)
        Else
            lDizaynlar = KlasordekiDosyalar(dosyaTipi)
            tempDizaynlar.Add(dosyaTipi, lDizaynlar)
        End If

        If Not IsNothing(lDizaynlar) Then

            If lDizaynlar.Count > 1 Then
                dizaynSecici.Dizaynlar = lDizaynlar
                dizaynSecici.ShowDialog()
                secim.Dosya = dizaynSecici.SecilenDizayn
                secim.Vazgec = dizaynSecici.Vazgec
                Return secim
            ElseIf lDizaynlar.Count = 1 Then
                secim.Dosya = lDizaynlar.Item(0)
                secim.Vazgec = False
                Return secim
            End If
        End If

        Return secim
    End Function

#End Region



    ''' <summary>
    ''' Prints the service slip and the start slip from one POS_MASA_BASLANGIC_SERVIS dataset, whose
    ''' first row names the two printers in its SERVIS and BASLANGIC columns. There is no design
    ''' picker or file check, so a missing file surfaces as an exception caught below.
    ''' SERVIS_YAZILDI is set whenever the dataset has data, even if neither printer was accepted.
    ''' </summary>
    Public Sub ServisYaz(id As Long, Optional dizayn As Boolean = False)

        Try
            Dim hash = New Hashtable From {{"ID", id}}


            Dim dataset As DataSet = DblLocal.GetDataset("POS_MASA_BASLANGIC_SERVIS", hash, "")
            If dataset.ExNotEmptyDataSet() Then
                Dim servis = CInt_(dataset.Tables(0).Rows(0)("SERVIS"), 0)
                If HasYazici(servis.ToString) Then
                    Dim dosya As String = Application.StartupPath & "\rapor\servis.frx"
                    Using fastReport = GetFastReport(dosya)
                        SetDataSet(fastReport, dataset)
                        SetPrinter(fastReport, servis)

                        If dizayn Then
                            fastReport.Design()
                        Else
                            fastReport.Print()
                        End If
                    End Using
                End If

                Dim baslangic = CInt_(dataset.Tables(0).Rows(0)("BASLANGIC"), 0)
                If HasYazici(baslangic.ToString) Then

                    Dim dosya As String = Application.StartupPath & "\rapor\baslangic.frx"

                    Using fastReport = GetFastReport(dosya)
                        SetDataSet(fastReport, dataset)
                        SetPrinter(fastReport, baslangic)


                        If dizayn Then
                            fastReport.Design()
                        Else
                            fastReport.Print()
                        End If
                    End Using
                End If
                DblLocal.SaveRow("UPDATE POS_GECICI SET SERVIS_YAZILDI=1 WHERE ID=" & id, True)
            End If

        Catch ex As Exception
            Msg.ShowMessage(Mesajci.MesajTuru.HATA, ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Meal-voucher receipt: picks a "YemekCeki" design or yemekceki.frx, then prints through the
    ''' private FisYaz.
    ''' </summary>
    Public Sub YemekCeki(id As Long, dizayn As Boolean, cari As Long, bekletmeFisi As Boolean, Optional yazdiran As Long = 0)
        Dim dizaynSecim = DizaynSec("YemekCeki")
        If dizaynSecim.Vazgec Then
            Return
        End If

        Dim dosya As String = dizaynSecim.Dosya
        If dosya.ExEmpty Then dosya = Application.StartupPath & "\rapor\yemekceki.frx"

        FisYaz(id, dizayn, cari, bekletmeFisi, yazdiran, dosya)

    End Sub

    ''' <summary>
    ''' Default receipt design: the hold slip fis-beklet.frx when bekletmeFisi is set and that file
    ''' exists, otherwise fis.frx for restaurants and fis-market.frx for other shops.
    ''' </summary>
    Public Sub FisYaz(id As Long, dizayn As Boolean, cari As Long, bekletmeFisi As Boolean, Optional yazdiran As Long = 0)

        Dim dizaynSecim = DizaynSec("Fis")
        If dizaynSecim.Vazgec Then
            Return
        End If

        Dim dosya As String = dizaynSecim.Dosya

        If dosya.ExEmpty Then
            If bekletmeFisi AndAlso IO.File.Exists(Application.StartupPath & "\rapor\fis-beklet.frx") Then
                dosya = Application.StartupPath & "\rapor\fis-beklet.frx"
            Else

                If IsRestorant Then
                    dosya = Application.StartupPath & "\rapor\fis.frx"
                Else
                    dosya = Application.StartupPath & "\rapor\fis-market.frx"
                End If
            End If
        End If
        FisYaz(id, dizayn, cari, bekletmeFisi, yazdiran, dosya)
    End Sub

    ''' <summary>
    ''' Prints the receipt on printer 1. When a balance is wanted, it starts AnaFrm.TimmerGonger and
    ''' polls the server up to 10000 times, pumping messages, for the FIS row with this PC's
    ''' register number and this id as the slip number. A found row fills the old balance (FIS =
    ''' that id) and the new balance (FIS = -1) from POS_CARI_BAKIYE. Otherwise both stay 0.
    ''' </summary>
    Private Sub FisYaz(id As Long, dizayn As Boolean, cari As Long, bekletmeFisi As Boolean, ByRef yazdiran As Long, dosya As String)
        If IO.File.Exists(dosya) Then
            Try
                Dim yazici = 1

                If HasYazici(yazici) Then


                    ' The balance keys start at 0, so POS_FIS always receives them even when the
                    ' balance lookup is skipped. RESTORANT is sent as 0 or 1.
                    Dim hash = New Hashtable From {{"ID", id}, {"RESTORANT", IsRestorant.ToInteger(0)}, {"ESKI_BAKIYE", 0}, {"YENI_BAKIYE", 0}}

                    ' The balance is skipped for hold slips, when the setting is off, for cari 0
                    ' or VarsayilanCari, and when the server database cannot be reached.
                    If Not bekletmeFisi AndAlso PosFisteSonBakiyeYazilirMi AndAlso Not cari.In(0, VarsayilanCari) AndAlso DblServer.HasConnectDatabase() Then

                        AnaFrm.TimmerGonger.Interval = 1
                        AnaFrm.TimmerGonger.Enabled = True
                        Application.DoEvents()

                        Dim fisId As Long = 0
                        Dim kontrolSayisi As Integer = 0
                        Do Until fisId <> 0
                            Application.DoEvents()
                            fisId = DblServer.GetLong("SELECT ID FROM FIS WHERE YAZAR_KASA_NO=" & PcId & " AND YAZAR_KASA_FIS_NO =" & id)
                            kontrolSayisi += 1
                            If kontrolSayisi >= 10000 Then
                                Exit Do
                            End If
                        Loop
                        If fisId > 0 Then
                            Dim cariBakiyeHasTable = New Hashtable From {{"CARI", cari}, {"FIS", fisId}}
                            hash("ESKI_BAKIYE") = DblServer.GetDecimalProcedure("POS_CARI_BAKIYE", cariBakiyeHasTable)
                            cariBakiyeHasTable("FIS") = -1
                            hash("YENI_BAKIYE") = DblServer.GetDecimalProcedure("POS_CARI_BAKIYE", cariBakiyeHasTable)
                        End If
                    End If

                    Dim dataset As DataSet = DblLocal.GetDataset("POS_FIS", hash, "")

                    If dataset.ExNotEmptyDataSet() Then
                        Using fastReport = GetFastReport(dosya)
                            SetDataSet(fastReport, dataset)
                            SetPrinter(fastReport, yazici)
                            Yaz(dizayn, fastReport, DotmatrixFis, AdisyonKopyaSayisi)
                        End Using

                        If yazdiran = 0 Then
                            yazdiran = Kullanici
                        End If
                        ' A receipt is recorded through the same bill-printed path, with parcali
                        ' 0.
                        AdisyonYazildi(id, yazdiran, 0, False)
                    End If
                Else
                    Msg.ShowMessage(Mesajci.MesajTuru.HATA, "NOLU_YAZICI_BULUNAMADI", "", False, 2000, yazici.ToString)

                End If

            Catch ex As Exception
                Msg.ShowMessage(Mesajci.MesajTuru.HATA, ex.ToString)
            End Try
        Else
            Msg.ShowMessage(Mesajci.MesajTuru.HATA, "DIZAYN_BULUNAMADI", dosya)
        End If

    End Sub

    ''' <summary>
    ''' Prints a bill for only the detail rows named in posGeciciId, which is passed to
    ''' POS_ADISYON_SECILEN as POS_GECICI_DETAY. A package uses printer 1, and a table uses its bill
    ''' printer. It is recorded with parcali 1, and exceptions appear in a MsgBox.
    ''' </summary>
    Public Function AdisyonYazSecilenler(id As Long, posGeciciId As String, masaId As Long, Optional dizayn As Boolean = False, Optional yazdiran As Long = 0) As Boolean

        Dim dizaynSecim = DizaynSec("SecilenlerinAdisyonu")
        If dizaynSecim.Vazgec Then
            Return False
        End If

        Dim dosya As String = dizaynSecim.Dosya
        If dosya.ExEmpty Then dosya = Application.StartupPath & "\rapor\adisyon-Secilen.frx"

        If IO.File.Exists(dosya) Then
            Try

                Dim yazici = If(masaId = 0, 1, DblLocal.GetInt("EXEC POS_MASA_ADISYON_YAZICALARI @MASA_ID=" & masaId))

                If HasYazici(yazici.ToString) Then

                    Dim hash = New Hashtable From {{"ID", id}, {"POS_GECICI_DETAY", posGeciciId}}
                    Dim dataset As DataSet = DblLocal.GetDataset("POS_ADISYON_SECILEN", hash, "")

                    If dataset.ExNotEmptyDataSet Then

                        Using fastReport = GetFastReport(dosya)
                            SetDataSet(fastReport, dataset)
                            SetPrinter(fastReport, yazici)
                            Yaz(dizayn, fastReport, DotmatrixAdisyon, AdisyonKopyaSayisi)
                        End Using

                        If yazdiran = 0 Then
                            yazdiran = Kullanici
                        End If

                        AdisyonYazildi(id, yazdiran, 1, False)
                        Return True
                    Else
                        Return False
                    End If
                Else
                    If yazici <> 0 Then
                        Msg.ShowMessage(Mesajci.MesajTuru.HATA, "NOLU_YAZICI_BULUNAMADI", "", False, 2000, yazici.ToString)
                    End If
                    Return False
                End If
            Catch ex As Exception
                MsgBox(ex.ToString)
                Return False
            End Try
        Else
            Msg.ShowMessage(Mesajci.MesajTuru.HATA, "DIZAYN_BULUNAMADI", dosya)
            Return False
        End If
    End Function

    ''' <summary>
    ''' Exchange slip: same data and printer rules as AdisyonYazSecilenler, but it uses the
    ''' degisim.frx design and the receipt dot-matrix setting, and records nothing.
    ''' </summary>
    Public Sub DegisimFisiYaz(id As Long, posGeciciId As String, masaId As Long, Optional dizayn As Boolean = False)

        Dim dizaynSecim = DizaynSec("DegisimFisi")
        If dizaynSecim.Vazgec Then
            Exit Sub
        End If

        Dim dosya = dizaynSecim.Dosya
        If dosya.ExEmpty Then dosya = Application.StartupPath & "\rapor\degisim.frx"

        If IO.File.Exists(dosya) Then
            Try

                Dim yazici = If(masaId = 0, 1, DblLocal.GetInt("EXEC POS_MASA_ADISYON_YAZICALARI @MASA_ID=" & masaId))


                If HasYazici(yazici.ToString) Then

                    Dim dataset As DataSet = DblLocal.GetDataset("POS_ADISYON_SECILEN", New Hashtable From {{"ID", id}, {"POS_GECICI_DETAY", posGeciciId}}, "")
                    If dataset.ExNotEmptyDataSet Then

                        Using fastReport = GetFastReport(dosya)
                            SetDataSet(fastReport, dataset)
                            SetPrinter(fastReport, yazici)
                            Yaz(dizayn, fastReport, DotmatrixFis, AdisyonKopyaSayisi)
                        End Using
                    End If
                End If
            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try
        Else
            Msg.ShowMessage(Mesajci.MesajTuru.HATA, "DIZAYN_BULUNAMADI", dosya)
        End If
    End Sub

    ''' <summary>
    ''' Prints a name label on the printer named "etiket" only. Adi is wrapped in double quotes so
    ''' the AD parameter's expression evaluates to that text; for example, Ali becomes the
    ''' expression "Ali". The parameter is added before the data is bound.
    ''' </summary>
    Public Sub AddEtiketiYaz(id As Long, posGeciciId As String, dizayn As Boolean, Adi As String)
        Dim dizaynSecim = DizaynSec("EtiketAd")
        If dizaynSecim.Vazgec Then
            Return
        End If

        Dim dosya As String = dizaynSecim.Dosya
        If dosya.ExEmpty Then dosya = Application.StartupPath & "\rapor\etiket_ad.frx"

        If IO.File.Exists(dosya) Then
            Try
                Dim yazici = "etiket"
                If HasYazici(yazici.ToString) Then
                    Dim dataset As DataSet = DblLocal.GetDataset("POS_ADISYON_SECILEN", New Hashtable From {{"ID", id}, {"POS_GECICI_DETAY", posGeciciId}}, "")
                    If dataset.ExNotEmptyDataSet Then

                        Using fastReport = GetFastReport(dosya)

                            Dim parameters As FastReport.Data.ParameterCollection = fastReport.Dictionary.Parameters

                            Dim parameter As FastReport.Data.Parameter = New FastReport.Data.Parameter
                            parameter.Name = "AD"
                            parameter.Expression = """" & Adi & """"
                            parameters.Add(parameter)

                            SetDataSet(fastReport, dataset)
                            SetPrinter(fastReport, yazici)
                            Yaz(dizayn, fastReport, DotmatrixFis, AdisyonKopyaSayisi)
                        End Using
                    End If
                End If
            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try
        Else
            Msg.ShowMessage(Mesajci.MesajTuru.HATA, "DIZAYN_BULUNAMADI", dosya)
        End If
    End Sub

    ''' <summary>
    ''' Shows an old receipt on screen instead of printing it. The report is prepared into a preview
    ''' control hosted in a FisIcerigi form, which opens modally. The expense-slip design replaces
    ''' the receipt design when giderPrulasi is set. The balance uses id directly as FIS and
    ''' excludes only VarsayilanCari.
    ''' </summary>
    Public Sub FisYazEski(id As Long, giderPrulasi As Boolean, tutar As Decimal, tarih As Date, lokayon As Long, cari As Long, Optional zno As Integer = 0, Optional fisiEkranaAlma As Boolean = True)

        Dim dizaynSecim = DizaynSec("EskiFis")
        If dizaynSecim.Vazgec Then
            Exit Sub
        End If

        Dim dosya As String = dizaynSecim.Dosya
        If dosya.ExEmpty Then
            If giderPrulasi Then
                dosya = Application.StartupPath & "\rapor\gider_pusulası.frx"
            Else
                If IsRestorant Then
                    dosya = Application.StartupPath & "\rapor\fis.frx"
                Else
                    dosya = Application.StartupPath & "\rapor\fis-market.frx"
                End If

            End If
        End If

        If IO.File.Exists(dosya) Then
            Try
                Dim yazici = 1

                If HasYazici(yazici.ToString) Then
                    Dim hash = New Hashtable From {{"ID", id}, {"RESTORANT", IsRestorant.ToInteger(0)}}
                    Dim dataset As DataSet

                    If PosFisteSonBakiyeYazilirMi AndAlso cari <> VarsayilanCari AndAlso DblServer.HasConnectDatabase() Then
                        Dim hashCari = New Hashtable From {{"CARI", cari}, {"FIS", id}}
                        hash("ESKI_BAKIYE") = DblServer.GetDecimalProcedure("POS_CARI_BAKIYE", hashCari)
                        hashCari("FIS") = -1
                        hash("YENI_BAKIYE") = DblServer.GetDecimalProcedure("POS_CARI_BAKIYE", hashCari)
                    Else
                        ' Added with Add here because the Hashtable was built without these keys;
                        ' the other branch assigns them through the indexer.
                        hash.Add("ESKI_BAKIYE", 0)
                        hash.Add("YENI_BAKIYE", 0)
                    End If

                    dataset = DblLocal.GetDataset("POS_FIS", hash, "")
                    If dataset.ExNotEmptyDataSet Then
                        Using fastReport = GetFastReport(dosya)

                            SetDataSet(fastReport, dataset)
                            SetPrinter(fastReport, yazici)


                            Using fisIcerigi = New FisIcerigi(id, lokayon, tarih, cari, fisiEkranaAlma, zno)

                                ' The preview must be attached before Prepare and ShowPrepared so
                                ' the prepared pages render into the form; disposing the form
                                ' removes the control with it.
                                Dim previewControl = New FastReport.Preview.PreviewControl() With {.Parent = fisIcerigi, .Dock = DockStyle.Fill}
                                fastReport.Preview = previewControl
                                fastReport.Prepare()
                                fastReport.ShowPrepared()
                                fisIcerigi.ShowDialog()

                            End Using

                        End Using

                    End If

                Else
                    Msg.ShowMessage(Mesajci.MesajTuru.HATA, "NOLU_YAZICI_BULUNAMADI", "", False, 2000, yazici.ToString)
                End If

            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try
        Else
            Msg.ShowMessage(Mesajci.MesajTuru.HATA, "DIZAYN_BULUNAMADI", dosya)
        End If

    End Sub

    ''' <summary>
    ''' Shows an old package bill in the same preview form. It checks printer 100, falling back to
    ''' 1, fetches POS_ADISYON_PAKET without assigning a day number, and never prints.
    ''' </summary>
    Public Sub FisYazEskiPaket(id As Long, tutar As Decimal, tarih As Date, lokayon As Long, cari As Long, Optional zno As Integer = 0, Optional fisiEkranaAlma As Boolean = True)

        Dim dizaynSecim = DizaynSec("EskiFisPaket")
        If dizaynSecim.Vazgec Then
            Exit Sub
        End If


        Dim dosya As String = dizaynSecim.Dosya
        If dosya.ExEmpty Then dosya = Application.StartupPath & "\rapor\adisyon-Paket.frx"

        If IO.File.Exists(dosya) Then
            Try
                Dim yazici As Integer
                If HasYazici(100.ToString) Then
                    yazici = 100
                Else
                    yazici = 1
                End If

                If HasYazici(yazici.ToString) Then
                    Dim hash = New Hashtable From {{"ID", id}}

                    Dim dataset As DataSet = DblLocal.GetDataset("POS_ADISYON_PAKET", hash, "")


                    If dataset.ExNotEmptyDataSet Then
                        Using fastReport = GetFastReport(dosya)

                            SetDataSet(fastReport, dataset)
                            SetPrinter(fastReport, yazici)


                            Using fisIcerigi = New FisIcerigi(id, lokayon, tarih, cari, fisiEkranaAlma, zno)

                                Dim previewControl = New FastReport.Preview.PreviewControl() With {.Parent = fisIcerigi, .Dock = DockStyle.Fill}
                                fastReport.Preview = previewControl
                                fastReport.Prepare()
                                fastReport.ShowPrepared()
                                fisIcerigi.ShowDialog()

                            End Using

                        End Using
                    End If
                Else

                    Msg.ShowMessage(Mesajci.MesajTuru.HATA, "NOLU_YAZICI_BULUNAMADI", "", False, 2000, yazici.ToString)
                End If


            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try
        Else
            Msg.ShowMessage(Mesajci.MesajTuru.HATA, "DIZAYN_BULUNAMADI", dosya)
        End If

    End Sub

    ''' <summary>
    ''' For a 7-character numeric scale barcode, five value digits are appended and the result is
    ''' passed to SetCheckDigitBarkod with length 13. With a weight flag, quantity 1.25 gives 1250,
    ''' then "01250". With the price flag, price 7.5 gives 7500, then "07500". With the count flag,
    ''' quantity 3 gives "00003". Other barcodes pass through unchanged.
    ''' </summary>
    Public Sub EtiketYaz(barkod As String, miktari As Decimal, fiyat As Decimal, isDizayn As Boolean, id As Long)
        If barkod.Length = 7 Then
            Dim firstcharactersr As String = Mid(barkod, 1, 2)
            Dim miktar As Double = CDbl_(miktari, 0)

            If IsNumeric(barkod) AndAlso TeraziTartimBayragi.Contains(firstcharactersr) Then
                miktar *= 1000
                ' Only the first five characters of the number's text are kept before padding, so
                ' 12.345 kg becomes 12345 and larger values are cut.
                Dim miktarstr As String = Mid(miktar.ToString, 1, 5).PadLeft(5, "0"c)
                barkod = SetCheckDigitBarkod(barkod & miktarstr, 13)
            ElseIf IsNumeric(barkod) AndAlso firstcharactersr = TeraziTutarBayragi Then

                miktar = fiyat * 1000
                Dim miktarstr As String = Mid(miktar.ToString, 1, 5).PadLeft(5, "0"c)
                barkod = SetCheckDigitBarkod(barkod & miktarstr, 13)
            ElseIf IsNumeric(barkod) AndAlso firstcharactersr = TeraziAdetBayragi Then
                Dim miktarstr As String = Mid(miktar.ToString, 1, 5).PadLeft(5, "0"c)
                barkod = SetCheckDigitBarkod(barkod & miktarstr, 13)
            End If
        End If
        EtiketYaz(barkod, fiyat, id, isDizayn)
    End Sub

    ''' <summary>
    ''' Prints barcode labels on the "etiket" printer if HasYazici accepts it, otherwise on "1". All
    ''' design parameters are cleared and replaced with BARKOD as a quoted string and ID as a
    ''' numeric expression. It prints EtiketKopyaSayisi copies.
    ''' </summary>
    Private Sub EtiketYaz(barkod As String, fiyat As Decimal, id As Long, Optional dizayn As Boolean = False)
        Dim dizaynSecim = DizaynSec("Etiket")
        If dizaynSecim.Vazgec Then
            Exit Sub
        End If

        Dim dosya As String = dizaynSecim.Dosya
        If dosya.ExEmpty Then dosya = Application.StartupPath & "\rapor\pos_etiket.frx"

        If IO.File.Exists(dosya) Then
            Try
                Dim hash = New Hashtable From {{"BARKOD", barkod}, {"FIYAT", fiyat}}
                Dim yazici As String = "etiket"
                Dim HasEtiket As Boolean

                If Not HasYazici(yazici) Then
                    yazici = "1"
                Else
                    HasEtiket = True
                End If


                ' The second HasYazici call runs only for the fallback "1", because a found
                ' "etiket" printer already set HasEtiket.
                If HasEtiket OrElse HasYazici(yazici) Then

                    Dim dataset As DataSet = DblLocal.GetDataset("POS_ETIKET", hash, "POS_ETIKET")

                    If dataset.ExNotEmptyDataSet Then

                        Using fastReport = GetFastReport(dosya)

                            SetDataSet(fastReport, dataset)
                            SetPrinter(fastReport, yazici)
                            fastReport.Dictionary.Parameters.Clear()
                            Dim barkodParameter As FastReport.Data.Parameter = New FastReport.Data.Parameter
                            barkodParameter.Name = "BARKOD"
                            barkodParameter.Expression = """" & barkod & """"

                            Dim idParameter As FastReport.Data.Parameter = New FastReport.Data.Parameter
                            idParameter.Name = "ID"
                            idParameter.Expression = id.ToString

                            fastReport.Dictionary.Parameters.Add(barkodParameter)
                            fastReport.Dictionary.Parameters.Add(idParameter)

                            If dizayn Then
                                fastReport.Design()
                            Else
                                For i = 1 To EtiketKopyaSayisi
                                    fastReport.Print()
                                Next
                            End If
                        End Using

                    End If

                End If

            Catch ex As Exception
                Msg.ShowMessage(Mesajci.MesajTuru.HATA, ex.ToString)
            End Try
        Else
            Msg.ShowMessage(Mesajci.MesajTuru.HATA, "DIZAYN_BULUNAMADI", dosya)
        End If
    End Sub

    ''' <summary>
    ''' Prints a bill-cancellation slip. paket-iptal.frx is used for a package when that file
    ''' exists, otherwise adisyon-iptal.frx. A package also goes through the day-number step. After
    ''' printing, SURE_DURDUR is set on every detail row of the order, and nothing is written
    ''' through AdisyonYazildi.
    ''' </summary>
    Public Function AdisyonYazIptal(id As Long, masaId As Long, Optional dizayn As Boolean = False) As Boolean
        Dim dizaynSecim = DizaynSec("AdisyonIptal")
        If dizaynSecim.Vazgec Then
            Return False
        End If

        Dim dosya As String = dizaynSecim.Dosya
        If dosya.ExEmpty Then
            dosya = Application.StartupPath & "\rapor\adisyon-iptal.frx"
            If masaId = 0 AndAlso IO.File.Exists(Application.StartupPath & "\rapor\paket-iptal.frx") Then
                dosya = Application.StartupPath & "\rapor\paket-iptal.frx"
            End If
        End If
        If IO.File.Exists(dosya) Then

            Try
                Dim yazici = If(masaId = 0, 1, DblLocal.GetInt("EXEC POS_MASA_ADISYON_YAZICALARI @MASA_ID=" & masaId))


                If HasYazici(yazici.ToString) Then

                    Dim hash = New Hashtable From {{"ID", id}}
                    Dim dataset As DataSet

                    If (masaId <> 0) Then
                        dataset = DblLocal.GetDataset("POS_ADISYON", hash, "")
                    Else
                        DblLocal.SaveRow("UPDATE POS_GECICI SET PAKET_GUN_NO=(SELECT ISNULL(MAX(PAKET_GUN_NO),0) AS G_N FROM POS_GECICI WHERE (DATEPART(year, TARIH) = DATEPART(year,GETDATE())) AND (DATEPART(month, TARIH) = DATEPART(month,GETDATE())) AND (DATEPART(day, TARIH) = DATEPART(day,GETDATE())))+1 WHERE ISNULL(PAKET_GUN_NO,0)=0 AND ID=" & id, True)
                        dataset = DblLocal.GetDataset("POS_ADISYON_PAKET", hash, "")
                    End If

                    If dataset.ExNotEmptyDataSet Then

                        Using fastReport = GetFastReport(dosya)


                            SetDataSet(fastReport, dataset)
                            SetPrinter(fastReport, yazici)
                            Yaz(dizayn, fastReport, DotmatrixAdisyon, AdisyonKopyaSayisi)
                        End Using

                        DblLocal.SaveRow("UPDATE POS_GECICI_DETAY SET SURE_DURDUR=1 WHERE POS_GECICI=" & id, True)

                        Return True
                    Else
                        Return False
                    End If
                Else
                    If yazici <> 0 Then
                        Msg.ShowMessage(Mesajci.MesajTuru.HATA, "NOLU_YAZICI_BULUNAMADI", "", False, 2000, yazici.ToString)
                    End If
                    Return False
                End If
            Catch ex As Exception
                Msg.ShowMessage(Mesajci.MesajTuru.HATA, ex.ToString)
                Return False
            End Try
        Else
            Msg.ShowMessage(Mesajci.MesajTuru.HATA, "DIZAYN_BULUNAMADI", dosya)
            Return False
        End If
        Return False
    End Function

    ''' <summary>
    ''' Prints a kitchen note to the printer the caller names. It returns True once the Try block
    ''' finishes, even when that printer was rejected or the note had no data.
    ''' </summary>
    Public Function MutfagaNotYaz(id As Long, yazici As String, Optional dizayn As Boolean = False) As Boolean

        Dim dizaynSecim = DizaynSec("MutfagaNot")
        If dizaynSecim.Vazgec Then
            Return False
        End If

        Dim dosya As String = dizaynSecim.Dosya
        If dosya.ExEmpty Then dosya = Application.StartupPath & "\rapor\mutfak_not.frx"


        If IO.File.Exists(dosya) Then
            Try

                If HasYazici(yazici) Then

                    Dim hash = New Hashtable From {{"ID", id}}
                    Dim dataset As DataSet = DblLocal.GetDataset("POS_MUTFAK_NOT", hash, "POS_MUTFAK_NOT")

                    If dataset.ExNotEmptyDataSet() Then

                        Using fastReport = GetFastReport(dosya)

                            SetDataSet(fastReport, dataset)
                            SetPrinter(fastReport, yazici)
                            If dizayn Then
                                fastReport.Design()
                            Else
                                For i = 1 To MutfakKopyaSayisi
                                    fastReport.Print()
                                Next

                            End If
                        End Using

                    End If
                End If

                Return True

            Catch ex As Exception
                Msg.ShowMessage(Mesajci.MesajTuru.HATA, ex.ToString)
                Return False
            End Try
        Else
            Msg.ShowMessage(Mesajci.MesajTuru.HATA, "DIZAYN_BULUNAMADI", dosya)
        End If
        Return False

    End Function


    ''' <summary>
    ''' Prints a collection coupon on 101 when it is accepted, otherwise on 1. It returns True only
    ''' when a non-empty dataset was printed or designed.
    ''' </summary>
    Public Function Kupon(id As Long, Optional dizayn As Boolean = False) As Boolean
        Dim dizaynSecim = DizaynSec("Kupon")
        If dizaynSecim.Vazgec Then
            Return False
        End If

        Dim dosya As String = dizaynSecim.Dosya
        If dosya.ExEmpty Then dosya = Application.StartupPath & "\rapor\kupon.frx"


        If IO.File.Exists(dosya) Then
            Try
                Dim yazici = 1
                If HasYazici(101.ToString) Then
                    yazici = 101
                End If
                If HasYazici(yazici.ToString) Then

                    Dim hash = New Hashtable From {{"ID", id}}
                    Dim dataset As DataSet = DblLocal.GetDataset("POS_TAHSILAT_KUPON", hash, "")

                    If dataset.ExNotEmptyDataSet() Then

                        Using fastReport = GetFastReport(dosya)

                            SetDataSet(fastReport, dataset)
                            SetPrinter(fastReport, yazici)
                            Yaz(dizayn, fastReport, DotmatrixFis, AdisyonKopyaSayisi)
                        End Using

                        Return True
                    End If
                    Return False
                Else
                    If yazici <> 0 Then
                        Msg.ShowMessage(Mesajci.MesajTuru.HATA, "NOLU_YAZICI_BULUNAMADI", "", False, 2000, yazici.ToString)
                    End If
                    Return False
                End If
            Catch ex As Exception
                Msg.ShowMessage(Mesajci.MesajTuru.HATA, ex.ToString)
                Return False
            End Try
        Else
            Msg.ShowMessage(Mesajci.MesajTuru.HATA, "DIZAYN_BULUNAMADI", dosya)
            Return False
        End If
        Return False
    End Function

    ''' <summary>
    ''' Passes the recalculated receipt to ManageMobilPos when one exists; otherwise the task
    ''' completes without doing anything.
    ''' </summary>
    Public Async Function MobilPosaGonder(fis As YenidenHesapla) As Task
        If Not IsNothing(ManageMobilPos) Then
            Await ManageMobilPos.AddAsync(fis)
        End If

    End Function

    ''' <summary>
    ''' Same as the overload above, but calls AddAsync without a receipt.
    ''' </summary>
    Public Async Function MobilPosaGonder() As Task
        If Not IsNothing(ManageMobilPos) Then
            Await ManageMobilPos.AddAsync()
        End If

    End Function

End Class
End Namespace
