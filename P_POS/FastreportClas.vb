Imports System.Configuration
Imports System.Drawing.Printing
Imports System.IO
Imports System.Text
Imports Extensions
Imports FastReport
Imports FastReport.Export.Text

''' <summary>
''' Singleton that turns database rows into FastReport documents. Each public method picks a design
''' file through DizaynSec or uses a fixed path, checks the printer with HasYazici, and fills the
''' report from a DblLocal stored procedure. It then prints or opens the designer, and several kinds
''' write a record back to the database. Failures are shown through Msg.ShowMessage or MsgBox and
''' never thrown to callers.
''' </summary>
Public Class FastreportClas

    ''' <summary>
    ''' The one instance handed out by GetInstance; it lives for the rest of the process, so
    ''' tempDizaynlar below keeps its contents for that long.
    ''' </summary>
    Private Shared _instance As FastreportClas
    ''' <summary>
    ''' Guards only the null check and creation in GetInstance; the instance's own members are not
    ''' locked.
    ''' </summary>
    Private Shared ReadOnly Lock As New Object()
    Private _mutfakBeklemeSuresi As Integer = 3
    ''' <summary>
    ''' Design file lists cached by the dosyaTipi key given to DizaynSec. A key is filled on first
    ''' use and never refreshed, so design files added to or removed from the folder later are not
    ''' seen by this instance.
    ''' </summary>
    Private tempDizaynlar As New Dictionary(Of String, List(Of String))
    ''' <summary>
    ''' Private so that instances come only from GetInstance.
    ''' </summary>
    Private Sub New()
        ' FastReport's progress window is turned off globally, so this applies to every report the
        ' process prints, not just this class's.
        FastReport.Utils.Config.ReportSettings.ShowProgress = False
        If Not IsNothing(ConfigurationManager.AppSettings("MutfakBeklemeSuresi")) Then
            _mutfakBeklemeSuresi = Conv.CInt_(ConfigurationManager.AppSettings("MutfakBeklemeSuresi"), 0)
        End If
    End Sub

    ''' <summary>
    ''' Creates the instance lazily inside SyncLock, so two threads making the first call at the
    ''' same moment still receive the same object; later calls return the stored one.
    ''' </summary>
    Public Shared ReadOnly Property GetInstance() As FastreportClas
        Get
            SyncLock Lock
                If IsNothing(_instance) Then _instance = New FastreportClas
            End SyncLock
            Return _instance
        End Get
    End Property

    ''' <summary>
    ''' Builds a ready report from a .frx path. Load reads the design and throws if the file is
    ''' absent. AddConnectionString attaches the database connection. ShowDialog = False makes Print
    ''' go straight to the printer named in PrintSettings with no print dialog.
    ''' </summary>
    Private Function GetFastReport(dosya As String) As Report
        Dim rapor As New Report
        rapor.Load(dosya)
        FastReportCon.AddConnectionString(rapor)
        rapor.PrintSettings.ShowDialog = False
        Return rapor
    End Function

    ''' <summary>
    ''' Prints one ticket per printer returned by POS_MUTFAK_YAZICILAR for record id and returns the
    ''' printer numbers that were printed and recorded. Cancelling the design choice, a missing
    ''' design file or any exception returns Nothing; no applicable printer returns an empty list.
    ''' kapandi is passed to the data procedure as KAPANDI.
    ''' </summary>
    Public Function MutfagaYaz(id As Long, Optional dizayn As Boolean = False, Optional kapandi As Integer = 0) As List(Of Integer)
        ' With ToplamAlaniYazicisiKullanilir on, MutfagaYazToplam prints its combined document
        ' first; nothing it does changes the rest of this method.
        If Sabitler.ToplamAlaniYazicisiKullanilir Then
            MutfagaYazToplam(id, dizayn, kapandi)
        End If
        Dim dosya As String
        ' In that mode the fixed mutfak_tek.frx is used with no DizaynSec dialog; otherwise the
        ' chosen design, or mutfak.frx when DizaynSec returns no file.
        If Sabitler.ToplamAlaniYazicisiKullanilir Then
            dosya = Application.StartupPath + "\rapor\mutfak_tek.frx"
        Else
            Dim dizayn_ As DizaynSecim = DizaynSec("Mutfak")
            If dizayn_.Vazgec Then
                Return Nothing
            Else
                dosya = dizayn_.Dosya
            End If
            If dosya.ExEmpty Then
                dosya = Application.StartupPath + "\rapor\mutfak.frx"
            End If
        End If
        Dim yazilanlar As New List(Of Integer)
        ' Only the file's presence is checked here; a design that exists but fails to load throws
        ' inside the Try and returns Nothing.
        If File.Exists(dosya) Then
            Try
                ' Runs before the printer list is read, so whatever
                ' POS_PAKET_SERVIS_MUTFAK_YAZICISINI_DEGIS writes is already in place for that
                ' query.
                PaketServisIsinMutfakYazicisiniDegis(id)
                Dim yazicilar As List(Of Integer) = GetPosGeciciDetayYazicilar(id, "POS_MUTFAK_YAZICILAR")
                ' Printer 0 is dropped; GetPosGeciciDetayYazicilar also turns unconvertible values
                ' into 0, so those vanish here too.
                yazicilar.RemoveAll(Function(x) x = 0)

                ' With no printers left, nothing is printed or waited for, and the empty list is
                ' returned.
                If yazicilar.ExNotEmptyList Then
                    Dim par As New Hashtable
                    par.Add("ID", id)
                    ' Placeholder entry; the loop overwrites YAZICI before every GetDataset call,
                    ' reusing the same Hashtable.
                    par.Add("YAZICI", 0)
                    par.Add("KAPANDI", kapandi)

                    ' Data for every printer is gathered before anything prints. A printer number
                    ' listed twice would make Add throw, and the Catch then turns the whole call
                    ' into a Nothing result.
                    Dim ds As New Dictionary(Of Integer, DataSet)

                    Using fastReport = GetFastReport(dosya)
                        ' Called once per run, before any data is read, so the whole batch waits
                        ' the time POS_MUTFAK_BEKLEME returns.
                        DigerMutfakYazicilariniBekle(id)

                        For Each yazici As Integer In yazicilar
                            ' Printers HasYazici does not report get no entry, and neither do
                            ' printers whose dataset comes back empty; both are therefore absent
                            ' from the result.
                            If HasYazici(yazici.ToString) Then
                                par("YAZICI") = yazici
                                ' The procedure name takes the same KendiYazicisi suffix that
                                ' GetPosGeciciDetayYazicilar appends to the printer list query.
                                Dim ds_ As DataSet = DblLocal.GetDataset("POS_MUTFAK" & KendiYazicisi, par, "POS_MUTFAK")
                                If ds_.ExNotEmptyDataSet Then
                                    ds.Add(yazici, ds_)
                                End If
                            End If
                        Next

                        ' One loaded report is reused for all printers; PrintToMutfak registers
                        ' each printer's dataset into it before printing.
                        For Each kvp As KeyValuePair(Of Integer, DataSet) In ds
                            PrintToMutfak(id, dizayn, yazilanlar, fastReport, kvp.Key, kvp.Value)
                        Next
                    End Using

                End If

            Catch ex As Exception
                ' The full exception text is shown and Nothing returned, even if some printers had
                ' already printed and been recorded.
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
    ''' Asks POS_MUTFAK_BEKLEME how many seconds to wait, passing the record, _mutfakBeklemeSuresi
    ''' and PcId, and sleeps the calling thread that long. For example, a result of 2 blocks for
    ''' 2000 ms, while zero or a negative result skips the wait. It then stamps the POS_GECICI row
    ''' with the server time and this PcId.
    ''' </summary>
    Private Sub DigerMutfakYazicilariniBekle(id As Long)
        Dim sure As Integer = DblLocal.GetInt("EXEC POS_MUTFAK_BEKLEME @ID=" & id & ",@SURE=" & _mutfakBeklemeSuresi & ",@PC=" & PcId)
        If sure > 0 Then
            Threading.Thread.Sleep(sure * 1000)
        End If
        ' The stamp is written whether or not a wait happened, and always before any printing
        ' starts.
        DblLocal.SaveRow("UPDATE POS_GECICI SET MUTFAK_YAZDIRMA_ZAMANI = GETDATE(),MUTFAK_YAZDIRMA_ZAMANI_PC = " & PcId & " WHERE ID=" & id, True)
    End Sub

    ''' <summary>
    ''' Binds dataset and printer, then either opens the designer or prints MutfakKopyaSayisi
    ''' copies. The printer is added to the caller's yazilanlar list only when printing and only
    ''' when SaveRow reports that POS_MUFTAK_YAZILDI succeeded.
    ''' </summary>
    Private Sub PrintToMutfak(id As Long, dizayn As Boolean, yazilanlar As List(Of Integer), fastReport As Report, yazici As Integer, dataset As DataSet)
        SetDataSet(fastReport, dataset)
        SetPrinter(fastReport, yazici)

        ' Designer mode prints nothing and records nothing, so that printer never appears in the
        ' result.
        If dizayn Then
            fastReport.Design()
        Else
            Dim kopya As Integer = MutfakKopyaSayisi
            ' A MutfakKopyaSayisi of 0 or less skips the print loop, but the recording step below
            ' still runs.
            For i = 1 To kopya
                fastReport.Print()
            Next
            If DblLocal.SaveRow("EXEC POS_MUFTAK_YAZILDI @ID=" & id & ",@YAZICI=" & yazici, True) Then
                ' A failed SaveRow leaves the printer out of the result even though its copies
                ' were printed.
                yazilanlar.Add(yazici)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Printers are addressed by name, so a printer number becomes its decimal text; printer 101
    ''' means the printer named "101".
    ''' </summary>
    Private Sub SetPrinter(ByRef fastReport As Report, ByRef yazici As Integer)
        fastReport.PrintSettings.Printer = yazici.ToString
    End Sub

    ''' <summary>
    ''' Overload for printers already named as text, such as "etiket" or "1".
    ''' </summary>
    Private Sub SetPrinter(ByRef fastReport As Report, ByRef yazici As String)
        fastReport.PrintSettings.Printer = yazici.ToString
    End Sub

    ''' <summary>
    ''' Registers every table with the report and enables the data source FastReport creates under
    ''' each table's name, so bands bound to it are filled. It then rebuilds relations so
    ''' master-detail links between the tables apply. A table name with no matching data source
    ''' leaves dp as Nothing, and the next line throws.
    ''' </summary>
    Private Sub SetDataSet(fastReport As Report, dataset As DataSet)
        fastReport.RegisterData(dataset)
        For Each dt As DataTable In dataset.Tables
            Dim dp As FastReport.Data.DataComponentBase = fastReport.GetDataSource(dt.TableName)
            dp.Enabled = True
        Next
        fastReport.Dictionary.UpdateRelations()
    End Sub

    ''' <summary>
    ''' Runs the procedure named prodecure plus the KendiYazicisi suffix, with id as a quoted string
    ''' whose single quotes are doubled. Returns the first column of every row as an Integer, with 0
    ''' given as the fallback.
    ''' </summary>
    Private Shared Function GetPosGeciciDetayYazicilar(id As String, prodecure As String) As List(Of Integer)
        Dim yazicilar As New List(Of Integer)
        ' A Nothing table or Nothing Value yields an empty list, never Nothing, so callers can
        ' test it with ExNotEmptyList directly.
        Using dt As Utility.ResultDataTable = DblLocal.GetDataTable("EXEC " & prodecure & KendiYazicisi & " @ID='" & Replace(id, "'", "''") & "'")
            If Not IsNothing(dt) AndAlso Not IsNothing(dt.Value) Then
                For Each dr As DataRow In dt.Value.Rows
                    yazicilar.Add(Conv.CInt_(dr(0), 0))
                Next
            End If
        End Using
        Return yazicilar
    End Function

    ''' <summary>
    ''' Prints one combined document to a single printer. ToplamAlaniYazicisi is the default,
    ''' replaced by the POS_MUTFAK_TOPLAM_YAZICI result when that is positive: a setting of 5 with a
    ''' result of 0 keeps 5, while a result of 8 uses 8. A final printer of 0 prints nothing. One
    ''' copy only, and nothing is recorded in the database.
    ''' </summary>
    Public Sub MutfagaYazToplam(id As Long, Optional dizayn As Boolean = False, Optional kapandi As Integer = 0)
        Dim yazici As Integer = ToplamAlaniYazicisi
        Dim omuYazicisi As Integer = DblLocal.GetInt("EXEC POS_MUTFAK_TOPLAM_YAZICI @ID=" & id)
        If Not IsNothing(omuYazicisi) AndAlso omuYazicisi > 0 Then
            yazici = omuYazicisi
        End If
        If yazici = 0 Then
            Exit Sub
        End If
        ' Uses the same "Mutfak" key as MutfagaYaz, so both share one cached list; when
        ' ToplamAlaniYazicisiKullanilir is on, this is the only place that list is offered.
        Dim dizayn_ As DizaynSecim = DizaynSec("Mutfak")
        If dizayn_.Vazgec Then
            Exit Sub
        End If
        Dim dosya As String = dizayn_.Dosya
        If dosya.ExEmpty Then
            dosya = Application.StartupPath + "\rapor\mutfak_toplam.frx"
        End If
        ' A missing design shows DIZAYN_BULUNAMADI with the path; the caller gets no signal, since
        ' this is a Sub.
        If File.Exists(dosya) Then
            Try
                Dim par As New Hashtable
                par.Add("ID", id)
                par.Add("KAPANDI", kapandi)

                ' An unreported printer skips printing silently; only a missing design or an
                ' exception produces a message.
                If HasYazici(yazici.ToString) Then
                    Dim ds As DataSet = DblLocal.GetDataset("POS_MUTFAK_TOPLAM", par, "POS_MUTFAK")
                    If ds.ExNotEmptyDataSet Then
                        Using fastReport = GetFastReport(dosya)
                            SetDataSet(fastReport, ds)
                            SetPrinter(fastReport, yazici)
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
    ''' Acts only when PaketMutfakYazicisiOlarak3NoluYazici is set, and ignores SaveRow's return
    ''' value.
    ''' </summary>
    Private Sub PaketServisIsinMutfakYazicisiniDegis(id As Long)
        If Sabitler.PaketMutfakYazicisiOlarak3NoluYazici Then
            DblLocal.SaveRow("EXEC POS_PAKET_SERVIS_MUTFAK_YAZICISINI_DEGIS @ID=" & id, True)
        End If
    End Sub


    ''' <summary>
    ''' Same per-printer pattern as MutfagaYaz, but it returns Nothing unless Sabitler.MarsVar is
    ''' on. It reads printers from POS_MUTFAK_YAZICILAR_MARS, does not filter zeros and skips the
    ''' POS_MUTFAK_BEKLEME wait. Each printer prints as soon as its data arrives, and recording goes
    ''' through POS_MUFTAK_YAZILDI_MARS_PC.
    ''' </summary>
    Public Function MutfagaYazMarsVar(id As Long, Optional dizayn As Boolean = False) As List(Of Integer)
        If Not Sabitler.MarsVar Then
            Return Nothing
        End If
        Dim dizayn_ As DizaynSecim = DizaynSec("MutfakMars")
        If dizayn_.Vazgec Then
            Return Nothing
        End If
        Dim dosya As String = dizayn_.Dosya
        If dosya.ExEmpty Then
            dosya = Application.StartupPath + "\rapor\mutfak-mars.frx"
        End If
        Dim yazilanlar As New List(Of Integer)
        If File.Exists(dosya) Then

            Try
                PaketServisIsinMutfakYazicisiniDegis(id)

                Dim yazicilar As List(Of Integer) = GetPosGeciciDetayYazicilar(id, "POS_MUTFAK_YAZICILAR_MARS")

                If yazicilar.ExNotEmptyList Then
                    Dim par As New Hashtable
                    par.Add("ID", id)
                    par.Add("YAZICI", 0)

                    Dim ds As New List(Of Integer)

                    Using fastReport = GetFastReport(dosya)

                        For Each yazici As Integer In yazicilar
                            If HasYazici(yazici) Then
                                par("YAZICI") = yazici
                                Dim ds_ As DataSet = DblLocal.GetDataset("POS_MUTFAK_MARS" & KendiYazicisi, par, "POS_MUTFAK_MARS")
                                If ds_.ExNotEmptyDataSet Then
                                    ' Printing per printer inside the loop means an exception
                                    ' partway leaves earlier printers printed and recorded while
                                    ' the method returns Nothing.
                                    PrintToMutfakMars(id, dizayn, yazilanlar, fastReport, yazici, ds_)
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
            Return Nothing
        End If
        Return yazilanlar
    End Function

    ''' <summary>
    ''' Twin of PrintToMutfak that records through POS_MUFTAK_YAZILDI_MARS_PC instead of
    ''' POS_MUFTAK_YAZILDI.
    ''' </summary>
    Private Sub PrintToMutfakMars(id As Long, dizayn As Boolean, yazilanlar As List(Of Integer), fastReport As Report, yazici As Integer, dataSet As DataSet)
        SetDataSet(fastReport, dataSet)
        SetPrinter(fastReport, yazici)

        If dizayn Then
            fastReport.Design()
        Else
            Dim kopya As Integer = MutfakKopyaSayisi
            For i = 1 To kopya
                fastReport.Print()
            Next
            If DblLocal.SaveRow("EXEC POS_MUFTAK_YAZILDI_MARS_PC @ID=" & id & ",@YAZICI=" & yazici, True) Then
                yazilanlar.Add(yazici)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Prints a single document with POS_MUTFAK_OZET data for record id. Returns True whenever no
    ''' exception occurs, even if the printer was missing or the data empty. False comes only from a
    ''' cancelled choice, a missing design or an exception.
    ''' </summary>
    Public Function MutfagaYazOzet(id As Long, masaId As Long, Optional dizayn As Boolean = False) As Boolean
        Dim dizayn_ As DizaynSecim = DizaynSec("MutfakOzet")
        If dizayn_.Vazgec Then
            Return False
        End If
        Dim dosya As String = dizayn_.Dosya
        If dosya.ExEmpty Then
            dosya = Application.StartupPath + "\rapor\mutfak-ozet.frx"
        End If
        If File.Exists(dosya) Then
            Try
                Dim yazici As Integer

                ' Printer 101 wins whenever HasYazici finds it; masaId is consulted only
                ' otherwise.
                If HasYazici("101") Then
                    yazici = 101
                Else
                    ' The table's printer comes from POS_MASA_ADISYON_YAZICALARI, the same lookup
                    ' the bill methods use.
                    yazici = DblLocal.GetInt("EXEC POS_MASA_ADISYON_YAZICALARI @MASA_ID=" & masaId)
                End If

                Dim par As New Hashtable
                par.Add("ID", id)

                ' The chosen printer is checked again; a table printer of 0 or an unknown one
                ' skips printing without any message.
                If HasYazici(yazici.ToString) Then
                    Dim ds As DataSet = DblLocal.GetDataset("POS_MUTFAK_OZET", par, "POS_MUTFAK_OZET")
                    If ds.ExNotEmptyDataSet Then
                        Using fastReport = GetFastReport(dosya)
                            SetDataSet(fastReport, ds)
                            SetPrinter(fastReport, yazici)
                            If dizayn Then
                                fastReport.Design()
                            Else
                                fastReport.Print()
                            End If
                        End Using
                    End If
                End If
                ' Reached even when nothing printed, which is why callers cannot read True as
                ' proof of output.
                Return True
            Catch ex As Exception
                Msg.ShowMessage(Mesajci.MesajTuru.HATA, ex.ToString)
                Return False
            End Try
        Else
            Msg.ShowMessage(Mesajci.MesajTuru.HATA, "DIZAYN_BULUNAMADI", dosya)
            Return False
        End If
    End Function

    ''' <summary>
    ''' Prints cancellation tickets for a whole record to each printer from
    ''' POS_MUTFAK_YAZICILAR_IPTAL, with iptalSebebi passed as SEBEP. Returns True only when at
    ''' least one printer printed outside designer mode. Cancel, missing design, no printers,
    ''' designer-only runs and exceptions all return False.
    ''' </summary>
    Public Function MutfagaYazIptalMasa(id As Long, Optional dizayn As Boolean = False, Optional iptalSebebi As String = "") As Boolean
        Dim dizayn_ As DizaynSecim = DizaynSec("MutfakIptalMasa")
        If dizayn_.Vazgec Then
            Return False
        End If
        Dim dosya As String = dizayn_.Dosya
        If dosya.ExEmpty Then
            dosya = Application.StartupPath + "\rapor\mutfak-iptal-masa.frx"
        End If
        If File.Exists(dosya) Then
            Try
                Dim yazicilar As List(Of Integer) = GetPosGeciciDetayYazicilar(id, "POS_MUTFAK_YAZICILAR_IPTAL")
                If yazicilar.ExNotEmptyList Then
                    ' Starts False and turns True on the first real print; designer runs never set
                    ' it.
                    Dim saToplamYazildi As Boolean
                    Dim par As New Hashtable
                    par.Add("ID", id)
                    par.Add("YAZICI", 0)
                    par.Add("SEBEP", iptalSebebi)

                    Using fastReport = GetFastReport(dosya)
                        For Each yazici As Integer In yazicilar
                            If HasYazici(yazici) Then
                                par("YAZICI") = yazici
                                Dim ds As DataSet = DblLocal.GetDataset("POS_MUTFAK_IPTAL_MASA" & KendiYazicisi, par, "POS_MUTFAK_IPTAL_MASA")
                                ' Empty data for one printer just skips that printer; the others
                                ' are still tried.
                                If ds.ExNotEmptyDataSet Then
                                    SetDataSet(fastReport, ds)
                                    SetPrinter(fastReport, yazici)
                                    If dizayn Then
                                        fastReport.Design()
                                    Else
                                        For i = 1 To MutfakKopyaSayisi
                                            fastReport.Print()
                                        Next
                                        saToplamYazildi = True
                                        ' With MutfakIptalleriAdisyonYazicisindanDaCikar on,
                                        ' printer "1" gets one extra copy for every listed printer
                                        ' that printed: three printing printers mean three copies
                                        ' on "1". The printer left at "1" is replaced by
                                        ' SetPrinter on the next pass.
                                        If MutfakIptalleriAdisyonYazicisindanDaCikar Then
                                            If HasYazici(1) Then
                                                fastReport.PrintSettings.Printer = "1"
                                                fastReport.Print()
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        Next
                    End Using
                    If saToplamYazildi Then
                        Return True
                    End If
                End If
                ' Reached when the list was empty or nothing printed.
                Return False
            Catch ex As Exception
                Msg.ShowMessage(Mesajci.MesajTuru.HATA, ex.ToString)
                Return False
            End Try
        Else
            Msg.ShowMessage(Mesajci.MesajTuru.HATA, "DIZAYN_BULUNAMADI", dosya)
            Return False
        End If
    End Function

    ''' <summary>
    ''' Reprints lines for posGecici and id to the printers from POS_MUTFAK_TEKRAR_YAZICILAR and
    ''' returns the distinct printer numbers printed, in first-print order. The design comes from
    ''' the "MutfakTekrar" key. A missing design shows the message and returns an empty list, while
    ''' cancel and exceptions return Nothing.
    ''' </summary>
    Public Function MutfagaYazTekrar(id As String, posGecici As Long, Optional dizayn As Boolean = False) As List(Of Integer)
        Dim dizayn_ As DizaynSecim = DizaynSec("MutfakTekrar")
        If dizayn_.Vazgec Then
            Return Nothing
        End If
        Dim dosya As String = dizayn_.Dosya
        If dosya.ExEmpty Then
            dosya = Application.StartupPath + "\rapor\mutfak-tekrar.frx"
        End If
        Dim yazilanlar As New List(Of Integer)
        If File.Exists(dosya) Then

            Try
                Dim yazicilar As List(Of Integer) = GetPosGeciciDetayYazicilar(id, "POS_MUTFAK_TEKRAR_YAZICILAR")
                If yazicilar.ExNotEmptyList Then
                    Dim par As New Hashtable
                    par.Add("ID", id)
                    par.Add("POS_GECICI", posGecici)
                    ' The Char placeholder is replaced by an Integer printer number before the
                    ' first query runs.
                    par.Add("YAZICI", "0"c)

                    Using fastReport = GetFastReport(dosya)
                        ' Nothing is written to the database here; the returned list is the only
                        ' record of what printed.
                        For Each yazici As Integer In yazicilar
                            If HasYazici(yazici) Then
                                par("YAZICI") = yazici
                                Dim ds As DataSet = DblLocal.GetDataset("POS_MUTFAK_TEKRAR" & KendiYazicisi, par, "POS_MUTFAK_TEKRAR")
                                If ds.ExNotEmptyDataSet Then
                                    SetDataSet(fastReport, ds)
                                    SetPrinter(fastReport, yazici)
                                    If dizayn Then
                                        fastReport.Design()
                                    Else
                                        For i = 1 To MutfakKopyaSayisi
                                            fastReport.Print()
                                        Next
                                        ' Contains keeps each printer once, even if the procedure
                                        ' lists it twice.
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

    ''' <summary>
    ''' Prints per-line cancellation tickets to printers from POS_MUTFAK_YAZICILAR_IPTAL_SATIR, with
    ''' iptalSebebi as SEBEP, and has no designer mode. Returns True whenever no exception is
    ''' raised, including when no printer or data matched.
    ''' </summary>
    Public Function MutfagaYazIptal(id As Long, Optional iptalSebebi As String = "") As Boolean
        Dim dizayn_ As DizaynSecim = DizaynSec("MutfakIptal")
        If dizayn_.Vazgec Then
            Return False
        End If
        Dim dosya As String = dizayn_.Dosya
        If dosya.ExEmpty Then
            dosya = Application.StartupPath + "\rapor\mutfak-iptal.frx"
        End If
        If File.Exists(dosya) Then
            Try
                Dim yazicilar As List(Of Integer) = GetPosGeciciDetayYazicilar(id, "POS_MUTFAK_YAZICILAR_IPTAL_SATIR")

                If yazicilar.ExNotEmptyList Then
                    Dim par As New Hashtable
                    par.Add("ID", id)
                    par.Add("SEBEP", iptalSebebi)
                    par.Add("YAZICI", 0)

                    Using fastReport = GetFastReport(dosya)
                        For Each yazici As Integer In yazicilar
                            If HasYazici(yazici) Then
                                par("YAZICI") = yazici
                                Dim ds As DataSet = DblLocal.GetDataset("POS_MUTFAK_IPTAL" & KendiYazicisi, par, "POS_MUTFAK_IPTAL")
                                If ds.ExNotEmptyDataSet Then
                                    SetDataSet(fastReport, ds)
                                    SetPrinter(fastReport, yazici)
                                    For i = 1 To MutfakKopyaSayisi
                                        fastReport.Print()
                                    Next
                                    ' Same extra copy to printer "1" for each printed printer as
                                    ' in MutfagaYazIptalMasa.
                                    If MutfakIptalleriAdisyonYazicisindanDaCikar Then
                                        If HasYazici(1) Then
                                            fastReport.PrintSettings.Printer = "1"
                                            fastReport.Print()
                                        End If
                                    End If
                                End If
                            End If
                        Next
                    End Using

                End If
                ' True here only means the run finished without an exception.
                Return True
            Catch ex As Exception
                Msg.ShowMessage(Mesajci.MesajTuru.HATA, ex.ToString)
                Return False
            End Try
        Else
            Msg.ShowMessage(Mesajci.MesajTuru.HATA, "DIZAYN_BULUNAMADI", dosya)
            Return False
        End If
    End Function

    ''' <summary>
    ''' Prints the bill for record id and marks it through AdisyonYazildi. Returns True only when
    ''' the dataset had rows and Yaz completed. Cancel, missing design, a missing first printer,
    ''' empty data and exceptions return False.
    ''' </summary>
    Public Function AdisyonYaz(id As Long, masaId As Long, Optional dizayn As Boolean = False,
                               Optional paketmi As Boolean = False, Optional elteminaliMi As Boolean = False,
                               Optional yazdiran As Long = 0, Optional sorulanYazici As Integer = 0) As Boolean

        Dim dizayn_ As DizaynSecim = DizaynSec("Adisyon")
        If dizayn_.Vazgec Then
            Return False
        End If
        Dim dosya As String = dizayn_.Dosya
        ' The copy count switches to PaketKopyaSayisi only for paketmi when DizaynSec gave no
        ' file, so a design picked from the folder always uses AdisyonKopyaSayisi.
        Dim adisyonKopyaSayisi As Integer = Sabitler.AdisyonKopyaSayisi
        If dosya.ExEmpty Then
            If paketmi Then
                dosya = Application.StartupPath + "\rapor\adisyon-Paket.frx"
                adisyonKopyaSayisi = PaketKopyaSayisi
            Else
                dosya = Application.StartupPath + "\rapor\adisyon.frx"
            End If
        End If
        If File.Exists(dosya) Then
            Try
                ' The first matching rule wins. elteminaliMi uses the table printer; otherwise a
                ' nonzero sorulanYazici is used alone. For paketmi the list is printer 200 if
                ' present, then 100 if present or else 1. Otherwise it is 201 if present, then 101
                ' if present or else the table printer. Example: not paketmi, with 201 missing and
                ' 101 present, gives [101].
                Dim yazicilar As New List(Of Integer)
                If elteminaliMi Then
                    yazicilar.Add(DblLocal.GetInt("EXEC POS_MASA_ADISYON_YAZICALARI @MASA_ID=" & masaId))
                Else

                    ' sorulanYazici is ignored when elteminaliMi is True, because that branch is
                    ' checked first.
                    If sorulanYazici <> 0 Then
                        yazicilar.Add(sorulanYazici)
                    Else
                        If paketmi Then
                            If HasYazici("200") Then
                                yazicilar.Add(200)
                            End If
                            If HasYazici("100") Then
                                yazicilar.Add(100)
                            Else
                                yazicilar.Add(1)
                            End If
                        Else
                            If HasYazici("201") Then
                                yazicilar.Add(201)
                            End If
                            If HasYazici("101") Then
                                yazicilar.Add(101)
                            Else
                                ' Without 101, the table printer from POS_MASA_ADISYON_YAZICALARI
                                ' is used, which may be 0 and is then removed below.
                                yazicilar.Add(DblLocal.GetInt("EXEC POS_MASA_ADISYON_YAZICALARI @MASA_ID=" & masaId))
                            End If
                        End If
                    End If

                End If

                ' Zeros are removed, and printer 1 is the fallback when nothing remains, so the
                ' list below always has at least one entry.
                yazicilar.RemoveAll(Function(x) x = 0)
                If yazicilar.Count = 0 Then
                    yazicilar.Add(1)
                End If

                ' Only the first printer gates the whole print; the others are checked one by one
                ' in the loop and skipped if missing.
                If HasYazici(yazicilar(0).ToString) Then

                    Dim par As New Hashtable
                    par.Add("ID", id)
                    Dim ds As DataSet
                    ' masaId 0 is handled with POS_ADISYON_PAKET and, before that, a daily
                    ' PAKET_GUN_NO assignment.
                    If masaId <> 0 Then
                        ds = DblLocal.GetDataset("POS_ADISYON", par)
                    Else
                        ' PAKET_GUN_NO becomes one more than the highest value among rows whose
                        ' TARIH falls on the server's current day, and only while it is still 0 or
                        ' NULL, so a reprint keeps the first number. Example: today's highest is
                        ' 17, so this row gets 18; with none numbered today, ISNULL gives 0 and
                        ' the row gets 1.
                        DblLocal.SaveRow("UPDATE POS_GECICI SET PAKET_GUN_NO=(SELECT ISNULL(MAX(PAKET_GUN_NO),0) AS G_N FROM POS_GECICI WHERE (DATEPART(year, TARIH) = DATEPART(year,GETDATE())) AND (DATEPART(month, TARIH) = DATEPART(month,GETDATE())) AND (DATEPART(day, TARIH) = DATEPART(day,GETDATE())))+1 WHERE ISNULL(PAKET_GUN_NO,0)=0 AND ID=" & id, True)

                        ds = DblLocal.GetDataset("POS_ADISYON_PAKET", par)
                    End If

                    If ds.ExNotEmptyDataSet Then
                        ' The dataset is registered once, and the same report then goes to each
                        ' printer in turn.
                        Using fastReport = GetFastReport(dosya)
                            SetDataSet(fastReport, ds)
                            For Each yazici As Integer In yazicilar
                                If HasYazici(yazici.ToString) Then
                                    SetPrinter(fastReport, yazici)
                                    ' Yaz decides between designer, normal copies and the
                                    ' dot-matrix text path according to DotmatrixAdisyon.
                                    Yaz(dizayn, fastReport, DotmatrixAdisyon, adisyonKopyaSayisi)
                                End If
                            Next
                        End Using
                        ' 0 means no user was given, so the current Kullanici is recorded as the
                        ' one who printed.
                        If yazdiran = 0 Then
                            yazdiran = Kullanici
                        End If
                        AdisyonYazildi(id, yazdiran)
                        Return True
                    Else
                        Return False
                    End If
                Else
                    ' After the zero filtering the first printer is never 0, so a missing printer
                    ' always produces this message.
                    If yazicilar(0) <> 0 Then
                        Msg.ShowMessage(Mesajci.MesajTuru.HATA, "NOLU_YAZICI_BULUNAMADI", "", False, 2000, yazicilar(0).ToString)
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
    End Function

    ''' <summary>
    ''' Records the print through ADISYON_YAZILDI with parcali and the user. With maliAdidyonYazildi
    ''' it also sets MALI_ADISYON_YAZILDI on every detail row of the record. Both writes are skipped
    ''' when Yetki.AdisyonYazildigindaKitleme is set, or when InposMobilInfo exists with
    ''' AdisyondaKitlemez = 1.
    ''' </summary>
    Private Sub AdisyonYazildi(id As Long, yazdiran As Long, Optional parcali As Integer = 0, Optional maliAdidyonYazildi As Boolean = False)
        If Yetki.AdisyonYazildigindaKitleme Then
            Exit Sub
        End If
        ' IsNothing is tested first, so a missing InposMobilInfo falls through to the writes
        ' instead of throwing.
        If Not IsNothing(InposMobilInfo) AndAlso InposMobilInfo.AdisyondaKitlemez = 1 Then
            Exit Sub
        End If
        DblLocal.SaveRow("EXEC ADISYON_YAZILDI @PARCALI_ADISYON = " & parcali & ", @ID=" & id & ",@KULLANICI=" & yazdiran, True)
        If maliAdidyonYazildi Then
            DblLocal.SaveRow("UPDATE POS_GECICI_DETAY SET MALI_ADISYON_YAZILDI = 1 WHERE  POS_GECICI=" & id, True)
        End If
    End Sub

    ''' <summary>
    ''' Prints the MaliAdisyon design for record id and marks it through AdisyonYazildi with the
    ''' MALI flag. The printer number checked by HasYazici is 1, or
    ''' POS_MASA_MALI_ADISYON_YAZICALARI's result when masaId is nonzero. Nothing is returned;
    ''' problems surface only as messages.
    ''' </summary>
    Public Sub AdisyonYazMali(id As Long, masaId As Long, Optional dizayn As Boolean = False,
                               Optional paketmi As Boolean = False)

        Dim dizayn_ As DizaynSecim = DizaynSec("MaliAdisyon")
        If dizayn_.Vazgec Then
            Exit Sub
        End If
        Dim dosya As String = dizayn_.Dosya
        If dosya.ExEmpty Then
            If paketmi Then
                dosya = Application.StartupPath + "\rapor\adisyon-mali-Paket.frx"
            Else
                dosya = Application.StartupPath + "\rapor\adisyon-mali.frx"
            End If
        End If
        If File.Exists(dosya) Then
            Try

                ' Declared Long, so the procedure result is read with GetLong and compared as a
                ' Long below.
                Dim yazicilar As Long = 1

                If masaId <> 0 Then
                    yazicilar = DblLocal.GetLong("EXEC POS_MASA_MALI_ADISYON_YAZICALARI @MASA_ID=" & masaId)
                End If

                If HasYazici(yazicilar.ToString) Then

                    Dim par As New Hashtable
                    par.Add("ID", id)

                    Dim ds As DataSet
                    If masaId <> 0 Then
                        ds = DblLocal.GetDataset("POS_ADISYON", par, "")
                    Else
                        ' Same daily PAKET_GUN_NO numbering as in AdisyonYaz, for masaId 0.
                        DblLocal.SaveRow("UPDATE POS_GECICI SET PAKET_GUN_NO=(SELECT ISNULL(MAX(PAKET_GUN_NO),0) AS G_N FROM POS_GECICI WHERE (DATEPART(year, TARIH) = DATEPART(year,GETDATE())) AND (DATEPART(month, TARIH) = DATEPART(month,GETDATE())) AND (DATEPART(day, TARIH) = DATEPART(day,GETDATE())))+1 WHERE ISNULL(PAKET_GUN_NO,0)=0 AND ID=" & id, True)

                        ds = DblLocal.GetDataset("POS_ADISYON_PAKET", par, "")
                    End If


                    If ds.ExNotEmptyDataSet Then
                        Using fastReport = GetFastReport(dosya)
                            SetDataSet(fastReport, ds)
                            SetPrinter(fastReport, yazicilar.ToString)
                            ' Dot-matrix handling follows DotmatrixMaliAdisyon, and the copy count
                            ' is AdisyonKopyaSayisi even for package records.
                            Yaz(dizayn, fastReport, DotmatrixMaliAdisyon, AdisyonKopyaSayisi)
                        End Using
                        ' Always marked with the current Kullanici, since this method takes no
                        ' user argument.
                        AdisyonYazildi(id, Kullanici, maliAdidyonYazildi:=True)
                    End If
                Else
                    If yazicilar <> 0 Then
                        Msg.ShowMessage(Mesajci.MesajTuru.HATA, "NOLU_YAZICI_BULUNAMADI", "", False, 2000, yazicilar.ToString)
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
    ''' Shared final step for bills, receipts and coupons. It opens the designer, prints kopyaSayisi
    ''' copies, or for dot-matrix exports the prepared report as text and sends it raw, page by
    ''' page. A report file whose name starts with NOT_DOT always takes the normal print path, even
    ''' when dotmatrixmi is True.
    ''' </summary>
    Private Shared Sub Yaz(dizayn As Boolean, fReport As Report, dotmatrixmi As Boolean, kopyaSayisi As Integer)
        If dizayn Then
            fReport.Design()
        Else
            ' Only the file name is tested, via GetFileNameToPath on fReport.FileName, so renaming
            ' a design switches its path.
            If dotmatrixmi Then
                If GetFileNameToPath(fReport.FileName).StartsWith("NOT_DOT") Then
                    dotmatrixmi = False
                End If
            End If
            If dotmatrixmi = False Then
                ' A kopyaSayisi of 0 or less prints nothing; the dot-matrix branch ignores
                ' kopyaSayisi and sends one copy.
                For i = 1 To kopyaSayisi '--base da veri tabanında tanımlanan kadar
                    fReport.Print()
                Next
            Else
                ' The raw target defaults to the printer named "1", replacing any printer the
                ' caller set. With more than one installed printer, the YaziciSecimi dialog
                ' decides through SecilenYazici.
                Dim yazici As String = "1"
                If PrinterSettings.InstalledPrinters.Count > 1 Then
                    YaziciSecimi.ShowDialog()
                    yazici = YaziciSecimi.SecilenYazici.ToString
                End If

                ' These are set before Prepare, so the prepared pages the text export reads are
                ' built with them.
                fReport.SmoothGraphics = False
                fReport.TextQuality = TextQuality.Regular
                fReport.PrintSettings.Printer = yazici

                fReport.Prepare()

                ' The text export keeps frame characters and page breaks and drops empty lines.
                ' The page breaks are what give the send loop below the form-feed characters on
                ' which it splits jobs.
                Dim filepdf As New TextExport
                filepdf.EmptyLines = False
                filepdf.TextFrames = True
                filepdf.PageBreaks = True
                filepdf.DataOnly = False
                filepdf.Encoding = Encoding.UTF8

                ' The file is deleted first, so ReadAllText below never picks up an earlier export
                ' if Export writes nothing.
                Dim txtPath = Application.StartupPath + "\YAZ.TXT"
                If File.Exists(txtPath) Then
                    File.Delete(txtPath)
                End If

                fReport.Export(filepdf, txtPath)

                Dim txt As String = File.ReadAllText(txtPath)
                ' Each listed accented capital and small letter is replaced by a plain ASCII
                ' letter before sending; İ becomes I and ı becomes i.
                txt = txt _
                        .Replace("Ü", "U") _
                        .Replace("Ş", "S") _
                        .Replace("Ç", "C") _
                        .Replace("İ", "I") _
                        .Replace("Ğ", "G") _
                        .Replace("Ö", "O") _
                        .Replace("ü", "u") _
                        .Replace("ş", "s") _
                        .Replace("ç", "c") _
                        .Replace("ı", "i") _
                        .Replace("ğ", "g") _
                        .Replace("ö", "o")

                ' toplamSatirSayisi starts at Count - 1 and drops by one after each send, so after
                ' element k of n it holds n - 1 - k. Example: n = 10 with a form feed in element 4
                ' leaves 5, which is positive, so page 2 is prompted. A form feed in element 9
                ' leaves 0, so no new job opens.
                Dim list As List(Of String) = StringToListf(Of String)(txt)
                Dim toplamSatirSayisi As Integer = list.Count - 1
                Dim printer As New RawPrinterHelper
                ' Each page is its own raw job: opened here, closed at every form feed, and
                ' reopened only while more than one element remains.
                printer.OpenPrint(yazici)
                Dim sayfaSayisi As Integer = 1

                For Each sa As String In list
                    printer.SendStringToPrinter(yazici, sa)
                    toplamSatirSayisi -= 1
                    ' The form feed is sent as part of the element before the job is closed, so
                    ' the printer receives it within that page's job.
                    If sa.Contains(vbFormFeed) Then
                        printer.ClosePrint()
                        If toplamSatirSayisi > 0 Then
                            ' The prompt's answer is not checked; the next job opens either way,
                            ' and sayfaSayisi supplies the page number shown.
                            sayfaSayisi += 1 : SorSoru("DIGER_SAYFA_ICIN_KAGIT_YERLESTIRIN", "DIKKAT", sayfaSayisi.ToString, False, False, , "EVET", "HAYIR", , False)
                            printer.OpenPrint(yazici)
                        End If
                    End If
                Next
                ' Closes the job still open after the last element.
                printer.ClosePrint()
                list.Clear()



            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns the design file for a document kind. The list comes from KlasordekiDosyalar once per
    ''' key and is cached in tempDizaynlar. Several files open dizaynSecici and return its choice
    ''' and cancel flag, and exactly one file is returned directly. None, or a Nothing list, yields
    ''' Dosya Nothing and Vazgec False, so callers fall back to their built-in path.
    ''' </summary>
    Private Function DizaynSec(dosyaTipi As String) As DizaynSecim
        Dim ret As New DizaynSecim
        Dim dizaynlar As List(Of String)
        If tempDizaynlar.ContainsKey(dosyaTipi) Then
            dizaynlar = tempDizaynlar(dosyaTipi)
        Else
            dizaynlar = KlasordekiDosyalar(dosyaTipi)
            ' Nothing is cached too, so a kind that had no list is never looked up again by this
            ' instance.
            tempDizaynlar.Add(dosyaTipi, dizaynlar)
        End If

        If Not IsNothing(dizaynlar) Then
            If dizaynlar.Count > 1 Then
                ''dizaynlar'ı listele
                ''Secilen diyznayi dosya al
                dizaynSecici.Dizaynlar = dizaynlar
                ' Dizaynlar is set before every ShowDialog, so the dialog lists only this kind's
                ' files; SecilenDizayn and Vazgec are read right after it closes.
                dizaynSecici.ShowDialog()
                ret.Dosya = dizaynSecici.SecilenDizayn
                ret.Vazgec = dizaynSecici.Vazgec
                Return ret
            Else
                ' An empty list falls through to the default result, the same as no list at all.
                If dizaynlar.Count = 1 Then
                    ret.Dosya = dizaynlar(0)
                    ret.Vazgec = False
                    Return ret
                End If
            End If
        End If
        Return ret
    End Function

    ''' <summary>
    ''' Result of DizaynSec. Dosya is the design path or Nothing, and Vazgec is True only when the
    ''' user cancelled the selection dialog.
    ''' </summary>
    Public Class DizaynSecim
        Public Dosya As String
        Public Vazgec As Boolean
    End Class

    ''' <summary>
    ''' Prints two documents from one POS_MASA_BASLANGIC_SERVIS dataset. servis.frx goes to the
    ''' printer in the first row's SERVIS column and baslangic.frx to the one in BASLANGIC, each
    ''' only if HasYazici reports it. SERVIS_YAZILDI is then set to 1 whenever the dataset had rows,
    ''' even if neither printer existed. Both paths are fixed and not checked first, so a missing
    ''' file throws, shows the message and leaves the flag unset.
    ''' </summary>
    Public Sub ServisYaz(id As Long, Optional dizayn As Boolean = False)

        Try

            Dim par As New Hashtable
            par.Add("ID", id)
            Dim ds As DataSet
            ds = DblLocal.GetDataset("POS_MASA_BASLANGIC_SERVIS", par, "")
            If ds.ExNotEmptyDataSet Then
                Dim yazici As Integer
                ' Both printer numbers come from the first row only; all rows are still handed to
                ' each report.
                yazici = CInt_(ds.Tables(0).Rows(0).Item("SERVIS"), 0)
                If HasYazici(yazici.ToString) Then
                    Dim dosya As String

                    dosya = Application.StartupPath + "\rapor\servis.frx"

                    Using fReport As Report = GetFastReport(dosya)


                        SetDataSet(fReport, ds)
                        SetPrinter(fReport, yazici)

                        If dizayn Then
                            fReport.Design()
                        Else
                            fReport.Print()
                        End If
                    End Using
                End If
                ' Each report is loaded into its own Using block, so the second starts with a
                ' fresh design but the same dataset.
                yazici = CInt_(ds.Tables(0).Rows(0).Item("BASLANGIC"), 0)
                If HasYazici(yazici.ToString) Then
                    Dim dosya As String

                    dosya = Application.StartupPath + "\rapor\baslangic.frx"

                    Using fReport As Report = GetFastReport(dosya)

                        SetDataSet(fReport, ds)
                        SetPrinter(fReport, yazici)

                        If dizayn Then
                            fReport.Design()
                        Else
                            fReport.Print()
                        End If
                    End Using
                End If

                ' Only an exception in either print skips this flag; an absent printer does not.
                DblLocal.SaveRow("UPDATE POS_GECICI SET SERVIS_YAZILDI=1 WHERE ID=" & id, True)

            End If

        Catch ex As Exception
            Msg.ShowMessage(Mesajci.MesajTuru.HATA, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Uses the YemekCeki design, or yemekceki.frx, and hands it to the private FisYaz, so printer,
    ''' balances and marking work exactly as for a receipt.
    ''' </summary>
    Public Sub YemekCeki(id As Long, dizayn As Boolean, cari As Long, bekletmeFisi As Boolean, Optional yazdiran As Long = 0)
        Dim dizayn_ As DizaynSecim = DizaynSec("YemekCeki")
        If dizayn_.Vazgec Then
            Exit Sub
        End If
        Dim dosya As String = dizayn_.Dosya
        If dosya.ExEmpty Then
            dosya = Application.StartupPath + "\rapor\yemekceki.frx"
        End If
        FisYaz(id, dizayn, cari, bekletmeFisi, yazdiran, dosya)
    End Sub


    ''' <summary>
    ''' Chooses the receipt design. A DizaynSec pick comes first. Otherwise fis-beklet.frx is used
    ''' when bekletmeFisi is set and that file exists, else fis.frx when IsRestorant or
    ''' fis-market.frx when not. Printing is done by the private FisYaz.
    ''' </summary>
    Public Sub FisYaz(id As Long, dizayn As Boolean, cari As Long, bekletmeFisi As Boolean, Optional yazdiran As Long = 0)
        Dim dizayn_ As DizaynSecim = DizaynSec("Fis")
        If dizayn_.Vazgec Then
            Exit Sub
        End If
        Dim dosya As String = dizayn_.Dosya
        If dosya.ExEmpty Then
            If bekletmeFisi AndAlso File.Exists(Application.StartupPath + "\rapor\fis-beklet.frx") Then
                dosya = Application.StartupPath + "\rapor\fis-beklet.frx"
            Else
                If IsRestorant Then
                    dosya = Application.StartupPath + "\rapor\fis.frx"
                Else
                    dosya = Application.StartupPath + "\rapor\fis-market.frx"
                End If
            End If
        End If
        FisYaz(id, dizayn, cari, bekletmeFisi, yazdiran, dosya)
    End Sub

    ''' <summary>
    ''' Prints a receipt to printer 1 with POS_FIS data, optionally filling ESKI_BAKIYE and
    ''' YENI_BAKIYE from the server, then marks it through AdisyonYazildi. yazdiran is ByRef, so a 0
    ''' passed in is replaced by Kullanici in the caller's variable as well.
    ''' </summary>
    Private Sub FisYaz(id As Long, dizayn As Boolean, cari As Long, bekletmeFisi As Boolean, ByRef yazdiran As Long, dosya As String)
        If File.Exists(dosya) Then
            Try
                Dim yazici As Integer
                ' The printer is always 1 here; the report's own printer setting is overwritten by
                ' SetPrinter below.
                yazici = 1
                If HasYazici(yazici) Then
                    Dim par As New Hashtable
                    par.Add("ID", id)
                    par.Add("RESTORANT", IsRestorant.ToInteger(0))
                    ' Both balances start at 0 and stay 0 unless the server lookup below finds the
                    ' receipt.
                    par.Add("ESKI_BAKIYE", 0)
                    par.Add("YENI_BAKIYE", 0)
                    Dim ds As DataSet
                    ' Balances are looked up only for a non-bekletme receipt with
                    ' PosFisteSonBakiyeYazilirMi on, a cari other than 0 and VarsayilanCari, and a
                    ' live server connection.
                    If Not bekletmeFisi AndAlso PosFisteSonBakiyeYazilirMi AndAlso Not cari.In(0, VarsayilanCari) AndAlso DblServer.HasConnectDatabase Then
                        ' TimmerGonger is started with a 1 ms interval, and messages are pumped
                        ' once before polling begins.
                        AnaFrm.TimmerGonger.Interval = 1
                        AnaFrm.TimmerGonger.Enabled = True
                        Application.DoEvents()

                        Dim fisId As Long = 0
                        Dim sw As Stopwatch = Stopwatch.StartNew()
                        Dim tetikSayaci As Integer = 0
                        ' Polls the server's FIS table for this PC's receipt number until it is
                        ' found or 10000 ms have passed. WorkerGonder is started at most twice,
                        ' and only when idle. Each pass waits 1000 ms while the worker is busy,
                        ' ending early when it stops, or 250 ms while idle. Example: the first
                        ' pass finds nothing and starts the worker; if it finishes at 600 ms, the
                        ' query reruns then.
                        Do
                            fisId = DblServer.GetLong("SELECT ID FROM FIS WHERE YAZAR_KASA_NO=" & PcId & " AND YAZAR_KASA_FIS_NO =" & id)
                            ' The elapsed check follows the query, so one last query still runs
                            ' once 10000 ms have passed before the loop gives up.
                            If fisId > 0 OrElse Not sw.ElapsedMilliseconds < 10000 Then Exit Do
                            If tetikSayaci < 2 AndAlso Not AnaFrm.WorkerGonder.IsBusy Then
                                AnaFrm.WorkerGonder.RunWorkerAsync(New WorkerParameters())
                                tetikSayaci += 1
                            End If
                            Dim adisyonMesgul As Boolean = AnaFrm.WorkerGonder.IsBusy
                            Dim pollMs As Integer = If(adisyonMesgul, 1000, 250)
                            ' Math.Min caps each wait at the 10000 ms limit, so the last wait
                            ' never runs past it.
                            Dim hedefMs As Long = Math.Min(sw.ElapsedMilliseconds + pollMs, 10000)
                            ' DoEvents lets queued UI messages, including the worker's completion,
                            ' run while this loop holds the UI thread; 25 ms sleeps keep it from
                            ' spinning.
                            While sw.ElapsedMilliseconds < hedefMs
                                Application.DoEvents()
                                If adisyonMesgul AndAlso Not AnaFrm.WorkerGonder.IsBusy Then Exit While
                                Threading.Thread.Sleep(25)
                            End While
                        Loop

                        ' A receipt not found in time is logged with its number, the worker start
                        ' count, the worker state and the elapsed time, and is printed with both
                        ' balances at 0.
                        If fisId = 0 Then
                            GetLog("FastreportClas").WriteLog("Fiş " & 10 & " sn içinde merkezde bulunamadı (eşitlenmedi ya da merkez sorgusu başarısız); bakiye alanları 0 ile basılıyor. YAZAR_KASA_FIS_NO=" & id & " FISYAZ_GONDERIM=" & tetikSayaci & " GONDERICI_MESGUL=" & AnaFrm.WorkerGonder.IsBusy & " SURE_MS=" & sw.ElapsedMilliseconds)
                        End If

                        If fisId > 0 Then
                            Dim bakiyePar As New Hashtable
                            bakiyePar.Add("CARI", cari)
                            bakiyePar.Add("FIS", fisId)
                            ' POS_CARI_BAKIYE runs twice: with FIS set to the found server id for
                            ' ESKI_BAKIYE, then with FIS -1 for YENI_BAKIYE.
                            par("ESKI_BAKIYE") = DblServer.GetDecimalProcedure("POS_CARI_BAKIYE", bakiyePar)
                            bakiyePar("FIS") = -1
                            par("YENI_BAKIYE") = DblServer.GetDecimalProcedure("POS_CARI_BAKIYE", bakiyePar)
                        End If
                    End If

                    ' Runs for every receipt, with the balances found above or the zeros they
                    ' started at.
                    ds = DblLocal.GetDataset("POS_FIS", par, "")
                    If ds.ExNotEmptyDataSet Then
                        Using fReport As Report = GetFastReport(dosya)
                            SetDataSet(fReport, ds)
                            SetPrinter(fReport, yazici)
                            Yaz(dizayn, fReport, DotmatrixFis, AdisyonKopyaSayisi)
                        End Using
                        ' As in AdisyonYaz, 0 means no user was given and Kullanici is recorded.
                        If yazdiran = 0 Then
                            yazdiran = Kullanici
                        End If
                        AdisyonYazildi(id, yazdiran)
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
    ''' Prints only the lines listed in posGeciciId, through POS_ADISYON_SECILEN, and marks the
    ''' record with parcali 1. Returns True only when data existed and Yaz completed.
    ''' </summary>
    Public Function AdisyonYazSecilenler(id As Long, posGeciciId As String, masaId As Long, Optional dizayn As Boolean = False, Optional yazdiran As Long = 0) As Boolean
        Dim dizayn_ As DizaynSecim = DizaynSec("SecilenlerinAdisyonu")
        If dizayn_.Vazgec Then
            Return False
        End If
        Dim dosya As String = dizayn_.Dosya
        If dosya.ExEmpty Then
            dosya = Application.StartupPath + "\rapor\adisyon-Secilen.frx"
        End If
        If File.Exists(dosya) Then
            Try
                Dim yazici As Integer
                ' Printer 1 is used for masaId 0, and the table's bill printer otherwise.
                If masaId = 0 Then
                    yazici = 1
                Else
                    yazici = DblLocal.GetInt("EXEC POS_MASA_ADISYON_YAZICALARI @MASA_ID=" & masaId)
                End If

                If HasYazici(yazici.ToString) Then
                    Dim par As New Hashtable
                    par.Add("ID", id)
                    par.Add("POS_GECICI_DETAY", posGeciciId)
                    Dim ds As DataSet
                    ds = DblLocal.GetDataset("POS_ADISYON_SECILEN", par, "")
                    If ds.ExNotEmptyDataSet Then
                        Using fastReport = GetFastReport(dosya)
                            SetDataSet(fastReport, ds)
                            SetPrinter(fastReport, yazici)
                            Yaz(dizayn, fastReport, DotmatrixAdisyon, AdisyonKopyaSayisi)
                        End Using

                        If yazdiran = 0 Then
                            yazdiran = Kullanici
                        End If
                        ' The third argument 1 goes to ADISYON_YAZILDI as @PARCALI_ADISYON, unlike
                        ' the full bill's 0.
                        AdisyonYazildi(id, yazdiran, 1)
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
                ' Exceptions here use MsgBox directly instead of Msg.ShowMessage.
                MsgBox(ex.ToString)
                Return False
            End Try
        Else
            Msg.ShowMessage(Mesajci.MesajTuru.HATA, "DIZAYN_BULUNAMADI", dosya)
            Return False
        End If
    End Function


    ''' <summary>
    ''' Uses the same printer choice and POS_ADISYON_SECILEN data as AdisyonYazSecilenler and prints
    ''' with DotmatrixFis rules. POS_SECILEN_SATIRLAR then runs with the same parameters, and the
    ''' dataset it returns is discarded. The record is not marked through AdisyonYazildi.
    ''' </summary>
    Public Sub DegisimFisiYaz(id As Long, posGeciciId As String, masaId As Long, Optional dizayn As Boolean = False)
        Dim dizayn_ As DizaynSecim = DizaynSec("DegisimFisi")
        If dizayn_.Vazgec Then
            Exit Sub
        End If
        Dim dosya As String = dizayn_.Dosya
        If dosya.ExEmpty Then
            dosya = Application.StartupPath + "\rapor\degisim.frx"
        End If
        If File.Exists(dosya) Then
            Try
                Dim yazici As Integer
                If masaId = 0 Then
                    yazici = 1
                Else
                    yazici = DblLocal.GetInt("EXEC POS_MASA_ADISYON_YAZICALARI @MASA_ID=" & masaId)
                End If

                If HasYazici(yazici.ToString) Then
                    Dim par As New Hashtable
                    par.Add("ID", id)
                    par.Add("POS_GECICI_DETAY", posGeciciId)
                    Dim ds As DataSet
                    ds = DblLocal.GetDataset("POS_ADISYON_SECILEN", par, "")
                    If ds.ExNotEmptyDataSet Then
                        Using fastReport = GetFastReport(dosya)
                            SetDataSet(fastReport, ds)
                            SetPrinter(fastReport, yazici)
                            Yaz(dizayn, fastReport, DotmatrixFis, AdisyonKopyaSayisi)
                            ' Runs only after Yaz returns without throwing, so a failed print
                            ' never reaches it.
                            DblLocal.GetDataset("POS_SECILEN_SATIRLAR", par, "")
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
    ''' Prints a name label for the selected lines to the printer named "etiket", passing Adi as
    ''' report parameter AD. Adi is then stored in ETIKET on those lines. posGeciciId goes into an
    ''' IN list, so it must be a comma-separated list of numeric ids.
    ''' </summary>
    Public Sub AddEtiketiYaz(id As Long, posGeciciId As String, dizayn As Boolean, Adi As String)
        Dim dizayn_ As DizaynSecim = DizaynSec("EtiketAd")
        If dizayn_.Vazgec Then
            Exit Sub
        End If
        Dim dosya As String = dizayn_.Dosya
        If dosya.ExEmpty Then
            dosya = Application.StartupPath + "\rapor\etiket_ad.frx"
        End If
        If File.Exists(dosya) Then
            Try
                Dim yazici As String
                ' This label always targets the printer literally named "etiket"; there is no
                ' fallback printer here.
                yazici = "etiket"


                If HasYazici(yazici.ToString) Then
                    Dim par As New Hashtable
                    par.Add("ID", id)
                    par.Add("POS_GECICI_DETAY", posGeciciId)
                    Dim ds As DataSet
                    ds = DblLocal.GetDataset("POS_ADISYON_SECILEN", par, "")
                    If ds.ExNotEmptyDataSet Then
                        Using fastReport = GetFastReport(dosya)

                            ' Adi is wrapped in double quotes, so FastReport evaluates AD as a
                            ' string literal; the parameter is added before the data is
                            ' registered.
                            fastReport.Dictionary.Parameters.Add(New FastReport.Data.Parameter With {
                                .Name = "AD",
                                .Expression = """" & Adi & """"
                            })
                            SetDataSet(fastReport, ds)
                            SetPrinter(fastReport, yazici)
                            Yaz(dizayn, fastReport, DotmatrixFis, AdisyonKopyaSayisi)
                        End Using
                    End If

                End If

                ' Runs whether or not the etiket printer or any data was found; only an exception
                ' skips it. Single quotes in Adi are doubled for the SQL text.
                DblLocal.SaveRow("UPDATE POS_GECICI_DETAY SET ETIKET='" & Replace(Adi, "'", "''") & "' WHERE POS_GECICI=" & id & " AND ID IN (" & posGeciciId & ")", True)

            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try
        Else
            Msg.ShowMessage(Mesajci.MesajTuru.HATA, "DIZAYN_BULUNAMADI", dosya)
        End If


    End Sub

    ''' <summary>
    ''' Shows an earlier receipt on screen instead of printing it. The report is prepared into a
    ''' PreviewControl docked in a FisIcerigi form, which is shown modally. giderPrulasi makes
    ''' gider_pusulası.frx the default design, and IsRestorant otherwise picks fis.frx or
    ''' fis-market.frx.
    ''' </summary>
    Public Sub FisYazEski(id As Long, giderPrulasi As Boolean, tutar As Decimal, tarih As DateTime, lokayon As Long, cari As Long, Optional zno As Integer = 0, Optional fisiEkranaAlma As Boolean = True)
        Dim dizayn_ As DizaynSecim = DizaynSec("EskiFis")
        If dizayn_.Vazgec Then
            Exit Sub
        End If
        Dim dosya As String = dizayn_.Dosya
        If dosya.ExEmpty Then
            If giderPrulasi Then
                dosya = Application.StartupPath + "\rapor\gider_pusulası.frx"
            Else
                If IsRestorant Then
                    dosya = Application.StartupPath + "\rapor\fis.frx"
                Else
                    dosya = Application.StartupPath + "\rapor\fis-market.frx"
                End If
            End If
        End If

        If File.Exists(dosya) Then
            Try
                Dim yazici As Integer
                yazici = 1
                If HasYazici(yazici.ToString) Then
                    Dim par As New Hashtable
                    par.Add("ID", id)
                    par.Add("RESTORANT", IsRestorant.ToInteger(0))
                    Dim ds As DataSet
                    ' Unlike FisYaz, this lookup passes id itself as FIS with no server polling,
                    ' and cari 0 is not excluded.
                    If PosFisteSonBakiyeYazilirMi AndAlso Not cari = VarsayilanCari AndAlso DblServer.HasConnectDatabase Then
                        Dim bakiyePar As New Hashtable
                        bakiyePar.Add("CARI", cari)
                        bakiyePar.Add("FIS", id)
                        ' Assigning through the indexer adds the key to the Hashtable, so both
                        ' branches end with ESKI_BAKIYE and YENI_BAKIYE present.
                        par("ESKI_BAKIYE") = DblServer.GetDecimalProcedure("POS_CARI_BAKIYE", bakiyePar)
                        bakiyePar("FIS") = -1
                        par("YENI_BAKIYE") = DblServer.GetDecimalProcedure("POS_CARI_BAKIYE", bakiyePar)
                    Else
                        par.Add("ESKI_BAKIYE", 0)
                        par.Add("YENI_BAKIYE", 0)
                    End If

                    ds = DblLocal.GetDataset("POS_FIS", par, "")
                    If ds.ExNotEmptyDataSet Then
                        Using fReport As Report = GetFastReport(dosya)
                            SetDataSet(fReport, ds)
                            SetPrinter(fReport, yazici)
                            ' FisIcerigi receives the record, location, date, cari, fisiEkranaAlma
                            ' and zno. Preview is set before Prepare and ShowPrepared, so the
                            ' pages appear inside this form's control.
                            Using frm As New FisIcerigi(id, lokayon, tarih, cari, fisiEkranaAlma, zno)
                                Dim pc As New FastReport.Preview.PreviewControl With {.Parent = frm, .Dock = DockStyle.Fill}
                                fReport.Preview = pc
                                fReport.Prepare()
                                fReport.ShowPrepared()
                                frm.ShowDialog()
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
    ''' Package version of FisYazEski. It shows POS_ADISYON_PAKET data with adisyon-Paket.frx as the
    ''' default design in a FisIcerigi form, prefers printer 100 over 1, and fills no balances.
    ''' </summary>
    Public Sub FisYazEskiPaket(id As Long, tutar As Decimal, tarih As DateTime, lokayon As Long, cari As Long, Optional zno As Integer = 0, Optional fisiEkranaAlma As Boolean = True)
        Dim dizayn_ As DizaynSecim = DizaynSec("EskiFisPaket")
        If dizayn_.Vazgec Then
            Exit Sub
        End If
        Dim dosya As String = dizayn_.Dosya
        If dosya.ExEmpty Then
            dosya = Application.StartupPath + "\rapor\adisyon-Paket.frx"
        End If
        If File.Exists(dosya) Then
            Try
                Dim yazici As Integer
                ' The printer choice only gates the preview through HasYazici; nothing is sent to
                ' it, since the report is only shown.
                If HasYazici("100") Then
                    yazici = 100
                Else
                    yazici = 1
                End If
                If HasYazici(yazici.ToString) Then
                    Dim par As New Hashtable
                    par.Add("ID", id)
                    Dim ds As DataSet

                    ds = DblLocal.GetDataset("POS_ADISYON_PAKET", par, "")
                    If ds.ExNotEmptyDataSet Then
                        Using fReport As Report = GetFastReport(dosya)
                            SetDataSet(fReport, ds)
                            SetPrinter(fReport, yazici)
                            Using frm As New FisIcerigi(id, lokayon, tarih, cari, fisiEkranaAlma, zno)
                                Dim pc As New FastReport.Preview.PreviewControl With {.Parent = frm, .Dock = DockStyle.Fill}
                                fReport.Preview = pc
                                fReport.Prepare()
                                fReport.ShowPrepared()
                                frm.ShowDialog()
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
    ''' Builds a scale barcode before printing. A 7-character numeric barcode whose first two
    ''' characters match a flag gets a five-digit amount appended, then goes to SetCheckDigitBarkod
    ''' with length 13. TeraziTartimBayragi flags use miktari × 1000, TeraziTutarBayragi uses fiyat
    ''' × 1000, and TeraziAdetBayragi uses miktari as is. Example: miktari 1.25 gives 1250, padded
    ''' to "01250".
    ''' </summary>
    Public Sub EtiketYaz(barkod As String, miktari As Decimal, fiyat As Decimal, isDizayn As Boolean, id As Long)
        'burada eğer ağırlık etikettse, miktar ile karşı taraftaki uyumlu olmalı ------1
        Dim bayrak As String = ""
        ' Barcodes of any other length, and 7-character ones matching no flag, pass to the private
        ' EtiketYaz unchanged.
        If barkod.Length = 7 Then
            '1, 2      -->  bayrak
            bayrak = Mid(barkod, 1, 2)
            Dim miktari_ As Double = CDbl_(miktari, 0)
            ' TeraziTartimBayragi is searched with Contains, so it can hold several flags, while
            ' the other two are compared for equality.
            If IsNumeric(barkod) AndAlso TeraziTartimBayragi.Contains(bayrak) Then
                miktari_ *= 1000
                ' Mid keeps at most the first five characters of the number's text: 123.456 × 1000
                ' = 123456 keeps "12345".
                Dim barkodMiktar As String = Mid(CLng(miktari_).ToString, 1, 5).PadLeft(5, "0"c)
                barkod = SetCheckDigitBarkod(barkod & barkodMiktar, 13)
            ElseIf IsNumeric(barkod) AndAlso bayrak = TeraziTutarBayragi Then
                miktari_ = fiyat * 1000
                Dim barkodMiktar As String = Mid(miktari_.ToString, 1, 5).PadLeft(5, "0"c)
                barkod = SetCheckDigitBarkod(barkod & barkodMiktar, 13)
            ElseIf IsNumeric(barkod) AndAlso bayrak = TeraziAdetBayragi Then
                Dim barkodMiktar As String = Mid(miktari_.ToString, 1, 5).PadLeft(5, "0"c)
                barkod = SetCheckDigitBarkod(barkod & barkodMiktar, 13)
            End If
        End If
        EtiketYaz(barkod, fiyat, id, isDizayn)
    End Sub

    ''' <summary>
    ''' Prints the "Etiket" design, or pos_etiket.frx, with POS_ETIKET data for barkod and fiyat,
    ''' making EtiketKopyaSayisi copies. The target is the printer named "etiket", or printer "1"
    ''' when that is absent.
    ''' </summary>
    Private Sub EtiketYaz(barkod As String, fiyat As Decimal, id As Long, Optional dizayn As Boolean = False)
        Dim dizayn_ As DizaynSecim = DizaynSec("Etiket")
        If dizayn_.Vazgec Then
            Exit Sub
        End If
        Dim dosya As String = dizayn_.Dosya
        If dosya.ExEmpty Then
            dosya = Application.StartupPath + "\rapor\pos_etiket.frx"
        End If
        If File.Exists(dosya) Then
            Try
                Dim par As New Hashtable
                par.Add("BARKOD", barkod)
                par.Add("FIYAT", fiyat)
                Dim yazici As String
                yazici = "etiket"
                Dim yaziciVar As Boolean
                If HasYazici(yazici) Then
                    yaziciVar = True
                Else
                    yazici = "1"
                End If
                ' yaziciVar avoids asking HasYazici about "etiket" twice; only the fallback
                ' printer "1" is checked here.
                If yaziciVar OrElse HasYazici(yazici) Then
                    Dim ds As DataSet
                    ds = DblLocal.GetDataset("POS_ETIKET", par, "POS_ETIKET")
                    If ds.ExNotEmptyDataSet Then
                        Using fReport As Report = GetFastReport(dosya)
                            SetDataSet(fReport, ds)
                            SetPrinter(fReport, yazici)
                            ' Every parameter defined in the design is removed first, leaving only
                            ' BARKOD and ID. The barcode is quoted so it stays text (leading zeros,
                            ' letters); the ID is a plain number.
                            fReport.Dictionary.Parameters.Clear()
                            Dim bar As New FastReport.Data.Parameter With {.Name = "BARKOD", .Expression = """" & barkod & """"}
                            Dim _id As New FastReport.Data.Parameter With {.Name = "ID", .Expression = id.ToString}
                            fReport.Dictionary.Parameters.Add(bar)
                            fReport.Dictionary.Parameters.Add(_id)
                            If dizayn Then
                                fReport.Design()
                            Else
                                For i = 1 To EtiketKopyaSayisi '--base da veri tabanında tanımlanan kadar
                                    fReport.Print()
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
    ''' Prints a cancelled bill. masaId 0 uses the PaketIptal design or paket-iptal.frx on printer
    ''' 1; otherwise the AdisyonIptal design or adisyon-iptal.frx goes to the table printer. After
    ''' printing, SURE_DURDUR is set to 1 on every detail row, and AdisyonYazildi is not called.
    ''' Returns True only when data existed.
    ''' </summary>
    Public Function AdisyonYazIptal(id As Long, masaId As Long, Optional dizayn As Boolean = False) As Boolean
        Dim dosya As String
        If masaId = 0 Then
            Dim dizayn_ As DizaynSecim = DizaynSec("PaketIptal")
            If dizayn_.Vazgec Then
                Return False
            End If
            dosya = dizayn_.Dosya
            If dosya.ExEmpty Then
                dosya = Application.StartupPath + "\rapor\paket-iptal.frx"
            End If
        Else
            Dim dizayn_ As DizaynSecim = DizaynSec("AdisyonIptal")
            If dizayn_.Vazgec Then
                Return False
            End If
            dosya = dizayn_.Dosya
            If dosya.ExEmpty Then
                dosya = Application.StartupPath + "\rapor\adisyon-iptal.frx"
            End If
        End If

        If dosya.ExEmpty Then
            dosya = Application.StartupPath + "\rapor\adisyon-iptal.frx"
        End If
        If File.Exists(dosya) Then
            Try
                Dim yazici As Integer
                If masaId = 0 Then
                    yazici = 1
                Else
                    yazici = DblLocal.GetInt("EXEC POS_MASA_ADISYON_YAZICALARI @MASA_ID=" & masaId)
                End If

                If HasYazici(yazici.ToString) Then
                    Dim par As New Hashtable
                    par.Add("ID", id)
                    Dim ds As DataSet
                    If masaId <> 0 Then
                        ds = DblLocal.GetDataset("POS_ADISYON", par)
                    Else
                        ' A package record still without PAKET_GUN_NO gets today's next number
                        ' here too, as in AdisyonYaz.
                        DblLocal.SaveRow("UPDATE POS_GECICI SET PAKET_GUN_NO=(SELECT ISNULL(MAX(PAKET_GUN_NO),0) AS G_N FROM POS_GECICI WHERE (DATEPART(year, TARIH) = DATEPART(year,GETDATE())) AND (DATEPART(month, TARIH) = DATEPART(month,GETDATE())) AND (DATEPART(day, TARIH) = DATEPART(day,GETDATE())))+1 WHERE ISNULL(PAKET_GUN_NO,0)=0 AND ID=" & id, True)

                        ds = DblLocal.GetDataset("POS_ADISYON_PAKET", par)
                    End If

                    If ds.ExNotEmptyDataSet Then
                        Using fReport = GetFastReport(dosya)
                            SetDataSet(fReport, ds)
                            SetPrinter(fReport, yazici)
                            Yaz(dizayn, fReport, DotmatrixAdisyon, AdisyonKopyaSayisi)
                        End Using
                        ' Runs only after Yaz returns, so designer mode also sets SURE_DURDUR.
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

    End Function

    ''' <summary>
    ''' Prints MutfakKopyaSayisi copies of POS_MUTFAK_NOT data for record id to the printer named by
    ''' yazici. Returns True unless the choice is cancelled, the design is missing or an exception
    ''' occurs, including when the printer is absent or the data empty.
    ''' </summary>
    Public Function MutfagaNotYaz(id As Long, yazici As String, Optional dizayn As Boolean = False) As Boolean
        Dim dizayn_ As DizaynSecim = DizaynSec("MutfagaNot")
        If dizayn_.Vazgec Then
            Return False
        End If
        Dim dosya As String = dizayn_.Dosya

        If dosya.ExEmpty Then
            dosya = Application.StartupPath + "\rapor\mutfak_not.frx"
        End If

        If File.Exists(dosya) Then

            Try

                If HasYazici(yazici) Then
                    Dim par As New Hashtable
                    par.Add("ID", id)
                    Dim ds As DataSet
                    ds = DblLocal.GetDataset("POS_MUTFAK_NOT", par, "POS_MUTFAK_NOT")
                    If ds.ExNotEmptyDataSet Then
                        Using fastReport = GetFastReport(dosya)
                            SetDataSet(fastReport, ds)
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
            Return False
        End If
    End Function
    ''' <summary>
    ''' Prints POS_TAHSILAT_KUPON data for record id with DotmatrixFis rules and AdisyonKopyaSayisi
    ''' copies. Returns True only when data existed.
    ''' </summary>
    Public Function Kupon(id As Long, Optional dizayn As Boolean = False) As Boolean

        Dim dizayn_ As DizaynSecim = DizaynSec("Kupon")
        If dizayn_.Vazgec Then
            Return False
        End If
        Dim dosya As String = dizayn_.Dosya
        If dosya.ExEmpty Then
            dosya = Application.StartupPath + "\rapor\kupon.frx"
        End If
        If File.Exists(dosya) Then
            Try
                Dim yazici As Integer = 1
                ' Printer 101 replaces the default 1 whenever HasYazici reports it.
                If HasYazici("101") Then yazici = 101
                If HasYazici(yazici.ToString) Then
                    Dim par As New Hashtable
                    par.Add("ID", id)
                    Dim ds As DataSet

                    ds = DblLocal.GetDataset("POS_TAHSILAT_KUPON", par, "")

                    If ds.ExNotEmptyDataSet Then
                        Using fReport As Report = GetFastReport(dosya)
                            SetDataSet(fReport, ds)
                            SetPrinter(fReport, yazici)
                            Yaz(dizayn, fReport, DotmatrixFis, AdisyonKopyaSayisi)
                        End Using
                        Return True
                    Else
                        Return False
                    End If

                Else
                    ' yazici is always 1 or 101 here, so a missing printer always produces this
                    ' message.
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
    End Function

    ''' <summary>
    ''' NbaX and the Nba methods after it differ only in their .frx file and TUR code. Each checks
    ''' printer "1" and loads its fixed design without DizaynSec or a File.Exists check, so a
    ''' missing file throws and is shown as a message. Each then adds PCID and TUR and prints once
    ''' or opens the designer.
    ''' </summary>
    Public Sub NbaX(Optional dizayn As Boolean = False)
        Try
            ' Nothing is printed, and no message is shown, when printer "1" is absent.
            If HasYazici("1") Then
                Dim dosya As String = Application.StartupPath + "\rapor\nbaX.frx"
                Using fastReport = GetFastReport(dosya)

                    _addPcIdParameter(fastReport, "X")
                    SetPrinter(fastReport, "1")
                    If dizayn Then
                        fastReport.Design()
                    Else
                        fastReport.Print()
                    End If
                End Using
            End If

        Catch ex As Exception
            Msg.ShowMessage(Mesajci.MesajTuru.HATA, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Same as NbaX, using nbaB.frx and TUR B.
    ''' </summary>
    Public Sub NbaB(Optional dizayn As Boolean = False)
        Try
            If HasYazici("1") Then
                Dim dosya As String = Application.StartupPath + "\rapor\nbaB.frx"
                Using fastReport = GetFastReport(dosya)

                    _addPcIdParameter(fastReport, "B")
                    SetPrinter(fastReport, "1")
                    If dizayn Then
                        fastReport.Design()
                    Else
                        fastReport.Print()
                    End If
                End Using
            End If
        Catch ex As Exception
            Msg.ShowMessage(Mesajci.MesajTuru.HATA, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Same as NbaX, using nbaNL.frx and TUR NL.
    ''' </summary>
    Public Sub NbaNL(Optional dizayn As Boolean = False)
        Try
            If HasYazici("1") Then
                Dim dosya As String = Application.StartupPath + "\rapor\nbaNL.frx"
                Using fastReport = GetFastReport(dosya)
                    _addPcIdParameter(fastReport, "NL")
                    SetPrinter(fastReport, "1")
                    If dizayn Then
                        fastReport.Design()
                    Else
                        fastReport.Print()
                    End If
                End Using
            End If
        Catch ex As Exception
            Msg.ShowMessage(Mesajci.MesajTuru.HATA, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Adds two report parameters. PCID's expression is PcId's text, so it evaluates as a number
    ''' when PcId is numeric. TUR is wrapped in double quotes, so it evaluates as a string; for tur
    ''' "Z" the expression is "Z" with its quotes. Both are added on top of the design's existing
    ''' parameters, and nothing is cleared first.
    ''' </summary>
    Private Shared Sub _addPcIdParameter(fastReport As Report, tur As String)
        Dim pcIdParam As New FastReport.Data.Parameter With {.Name = "PCID", .Expression = CStr(PcId)}
        fastReport.Dictionary.Parameters.Add(pcIdParam)

        Dim turParam As New FastReport.Data.Parameter With {.Name = "TUR", .Expression = """" & tur & """"}
        fastReport.Dictionary.Parameters.Add(turParam)
    End Sub

    ''' <summary>
    ''' Same as NbaX, using nbaZ.frx and TUR Z.
    ''' </summary>
    Public Sub NbaZ(Optional dizayn As Boolean = False)
        Try
            If HasYazici("1") Then
                Dim dosya As String = Application.StartupPath + "\rapor\nbaZ.frx"
                Using fastReport = GetFastReport(dosya)

                    _addPcIdParameter(fastReport, "Z")
                    SetPrinter(fastReport, "1")
                    If dizayn Then
                        fastReport.Design()
                    Else
                        fastReport.Print()
                    End If
                End Using
            End If
        Catch ex As Exception
            Msg.ShowMessage(Mesajci.MesajTuru.HATA, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Same as NbaX, using nbaT.frx and TUR T.
    ''' </summary>
    Public Sub NbaT(Optional dizayn As Boolean = False)
        Try
            If HasYazici("1") Then
                Dim dosya As String = Application.StartupPath + "\rapor\nbaT.frx"
                Using fastReport = GetFastReport(dosya)

                    _addPcIdParameter(fastReport, "T")
                    SetPrinter(fastReport, "1")
                    If dizayn Then
                        fastReport.Design()
                    Else
                        fastReport.Print()
                    End If
                End Using
            End If
        Catch ex As Exception
            Msg.ShowMessage(Mesajci.MesajTuru.HATA, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Same as NbaX, using nbaCI.frx and TUR CI.
    ''' </summary>
    Public Sub NbaCI(Optional dizayn As Boolean = False)
        Try
            If HasYazici("1") Then
                Dim dosya As String = Application.StartupPath + "\rapor\nbaCI.frx"
                Using fastReport = GetFastReport(dosya)
                    _addPcIdParameter(fastReport, "CI")
                    SetPrinter(fastReport, "1")
                    If dizayn Then
                        fastReport.Design()
                    Else
                        fastReport.Print()
                    End If
                End Using
            End If
        Catch ex As Exception
            Msg.ShowMessage(Mesajci.MesajTuru.HATA, ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' Same as NbaX, using nbaBH.frx and TUR BH.
    ''' </summary>
    Public Sub NbaBH(Optional dizayn As Boolean = False)
        Try
            If HasYazici("1") Then
                Dim dosya As String = Application.StartupPath + "\rapor\nbaBH.frx"
                Using fastReport = GetFastReport(dosya)

                    _addPcIdParameter(fastReport, "BH")
                    SetPrinter(fastReport, "1")
                    If dizayn Then
                        fastReport.Design()
                    Else
                        fastReport.Print()
                    End If
                End Using
            End If
        Catch ex As Exception
            Msg.ShowMessage(Mesajci.MesajTuru.HATA, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Same as NbaX, using nbaCO.frx and TUR CO.
    ''' </summary>
    Public Sub NbaCO(Optional dizayn As Boolean = False)
        Try
            If HasYazici("1") Then
                Dim dosya As String = Application.StartupPath + "\rapor\nbaCO.frx"
                Using fastReport = GetFastReport(dosya)
                    _addPcIdParameter(fastReport, "CO")
                    SetPrinter(fastReport, "1")
                    If dizayn Then
                        fastReport.Design()
                    Else
                        fastReport.Print()
                    End If
                End Using
            End If
        Catch ex As Exception
            Msg.ShowMessage(Mesajci.MesajTuru.HATA, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Same as NbaX, using nbaCE.frx and TUR CE.
    ''' </summary>
    Public Sub NbaCE(Optional dizayn As Boolean = False)
        Try
            If HasYazici("1") Then
                Dim dosya As String = Application.StartupPath + "\rapor\nbaCE.frx"
                Using fastReport = GetFastReport(dosya)
                    _addPcIdParameter(fastReport, "CE")
                    SetPrinter(fastReport, "1")
                    If dizayn Then
                        fastReport.Design()
                    Else
                        fastReport.Print()
                    End If
                End Using
            End If
        Catch ex As Exception
            Msg.ShowMessage(Mesajci.MesajTuru.HATA, ex.ToString)
        End Try
    End Sub

End Class
