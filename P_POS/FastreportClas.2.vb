' Builds and prints reports from FastReport .frx layouts kept in the rapor folder beside the
' executable. Most methods follow one path: confirm the layout file exists, pick a printer name
' that FindYazici accepts, fetch a DataSet from DblLocal by a named query with a Hashtable of
' parameters, register and enable its tables in a Report, then either open the designer or print a
' configured number of copies without a dialog. Several methods then write back to POS_GECICI or
' POS_GECICI_DETAY, or call ADISYON_YAZILDI, so the database records what was printed. The
' per-printer methods read their printer list from a query and can print the same record on
' several printers in one call. Exceptions are caught inside each method and shown through
' Msg.Mesajiver or MsgBox, so callers see only a False result or nothing.
Imports FastReport

''' <summary>
''' Keeps no state between calls apart from _disposed. Each method builds its own parameter
''' Hashtable and Report, and reads shared settings such as KendiYazicisi, MutfakKopyaSayisi and
''' AdisyonKopyaSayisi at the moment it runs, so a changed setting takes effect on the next call.
''' </summary>
Public Class FastreportClas
    Implements IDisposable
    ''' <summary>
    ''' Set by Dispose(Boolean) and read only there. None of the printing methods check it, so they
    ''' keep working after Dispose has been called.
    ''' </summary>
    Dim _disposed As Boolean = False

    ''' <summary>
    ''' ReportSettings is FastReport's shared configuration, so turning ShowProgress off here
    ''' affects every report the process prints afterwards, not only the ones started through this
    ''' instance.
    ''' </summary>
    Public Sub New()
        ' Mesaj Show edilmesin
        Utils.Config.ReportSettings.ShowProgress = False

    End Sub
    ''' <summary>
    ''' Prints record id on each printer that has lines for it and, after a real print, marks the
    ''' record's unprinted detail lines. It works in two passes. The first pass reads printer ids
    ''' from POS_MUTFAK_YAZICILAR plus KendiYazicisi and fetches POS_MUTFAK for every printer
    ''' FindYazici accepts, keeping only non-empty results. The second pass prints each kept
    ''' DataSet. kapandi reaches the data query as KAPANDI.
    ''' </summary>
    Public Function MutfagaYaz(ByVal id As Long, Optional dizayn As Boolean = False, Optional kapandi As Integer = 0) As Boolean
        ' Becomes True only inside the copy loop, so it records that at least one Print call ran.
        ' It controls both the YAZILDI update and the return value.
        Dim kayit As Boolean = False
        ' The layout file is checked before anything else. A missing file is reported with its
        ' full path, and the method returns False without touching the database.
        Dim Dosya As String = Application.StartupPath & "\rapor\mutfak.frx"
        If System.IO.File.Exists(Dosya) Then
            Try
                Dim Hashtable As New Hashtable()
                Hashtable.Add("ID", id)
                ' KendiYazicisi is appended to the query name, and at this point the query
                ' receives only ID. A Nothing table skips all printing and the method returns
                ' False. An empty table leads to the same result.
                Dim dt As DataTable = DblLocal.GetDataTable("POS_MUTFAK_YAZICILAR" & KendiYazicisi, Hashtable)
                If Not IsNothing(dt) Then
                    ' YAZICI and KAPANDI are added only after the printer list has been read, so
                    ' only the per-printer query receives them. YAZICI starts at 0 and is
                    ' overwritten with each printer id before every fetch.
                    Hashtable.Add("YAZICI", 0)
                    Hashtable.Add("KAPANDI", kapandi)
                    ' Every non-empty DataSet is collected first, keyed by printer id. Because of
                    ' this, a failed fetch for any printer stops the method before a single page
                    ' is printed.
                    Dim YaziciYaziciIdleri As Hashtable = New Hashtable()
                    For Each Dr As DataRow In dt.Rows
                        ' Column 0 of each row is the printer id. Its string form is the name
                        ' FindYazici checks and also the name later given to
                        ' PrintSettings.Printer. Rows whose printer FindYazici rejects are skipped
                        ' without a message.
                        Dim YaziciId As Integer = CInt_(Dr(0), 0)
                        If FindYazici(YaziciId.ToString) Then
                            Hashtable("YAZICI") = YaziciId.ToString
                            ' The same Hashtable is reused, so the query receives ID, KAPANDI and
                            ' the current YAZICI, for example ID=42, YAZICI="3", KAPANDI=0.
                            Dim MutfakDs As DataSet = DblLocal.GetDataset("POS_MUTFAK" & KendiYazicisi, Hashtable, "POS_MUTFAK")
                            ' A Nothing result is reported as a connection problem. The collected
                            ' DataSets are dropped and False is returned, so no printer prints and
                            ' YAZILDI stays 0.
                            If IsNothing(MutfakDs) Then
                                Msg.Mesajiver(Mesajci.MesajTuru.SqlBalantisorunu)
                                YaziciYaziciIdleri.Clear()
                                Return False
                            End If
                            ' Printers with no rows for this record are left out, so they get no
                            ' empty slip.
                            If MutfakDs.Tables(0).Rows.Count > 0 Then
                                ' If the printer query lists the same id twice, Add throws on the
                                ' duplicate key. The Catch reports it and nothing prints.
                                YaziciYaziciIdleri.Add(YaziciId, MutfakDs)
                            End If
                        End If

                    Next
                    If YaziciYaziciIdleri.Count > 0 Then
                        ' Hashtable enumeration does not follow insertion order, so the printers
                        ' may print in a different order from the one the query returned.
                        For Each de As DictionaryEntry In YaziciYaziciIdleri
                            Dim ds As DataSet = TryCast(de.Value, DataSet)
                            ' Using disposes each report once its printer is done. The next
                            ' printer's report is loaded from the file again.
                            Using FrxReport As New Report()
                            FrxReport.Load(Dosya)
                            ' RegisterData exposes the DataSet's tables to the report under their
                            ' table names. The loop below enables each one, because FastReport
                            ' keeps registered data sources disabled until told otherwise.
                            FrxReport.RegisterData(ds)
                            For Each dt1 As DataTable In ds.Tables
                                DirectCast(FrxReport.GetDataSource(dt1.TableName), Data.DataComponentBase).Enabled = True
                            Next
                            ' UpdateRelations runs after the enable loop, so relations between the
                            ' newly registered tables are picked up by the report dictionary.
                            FrxReport.Dictionary.UpdateRelations()
                            ' The key is the integer printer id, so id 3 becomes the printer name
                            ' "3", the same string that FindYazici accepted.
                            FrxReport.PrintSettings.Printer = de.Key.ToString()
                            ' With ShowDialog off, Print goes straight to that printer without
                            ' asking the user.
                            FrxReport.PrintSettings.ShowDialog = False
                            If dizayn Then
                                ' Design mode opens the designer on the loaded data and leaves
                                ' kayit False. The method therefore returns False and marks no
                                ' lines.
                                FrxReport.Design()
                            Else
                                ' The copy count comes from MutfakKopyaSayisi. With a value of 0
                                ' or less the loop does not run, nothing is printed and the
                                ' lines are not marked.
                                For i As Integer = 1 To MutfakKopyaSayisi
                                    FrxReport.Print()
                                    kayit = True
                                Next
                            End If
                            End Using
                        Next
                        If kayit Then
                            ' The lines are marked YAZILDI = 1 only after the printers have
                            ' printed. If a print throws, they are not marked. Design mode never
                            ' marks them.
                            DblLocal.SaveRow("UPDATE POS_GECICI_DETAY SET YAZILDI = 1 WHERE YAZILDI=0 AND POS_GECICI = " & id, True)
                        End If
                    End If
                    YaziciYaziciIdleri.Clear()
                End If
                If kayit Then Return True

                Return False
            Catch ex As Exception
                ' Any exception is shown through Msg.Mesajiver with its full text and turned into
                ' False, so callers never see it thrown.
                Msg.Mesajiver(Mesajci.MesajTuru.Hata, ex.ToString)
                Return False
            End Try
        Else

            Msg.Mesajiver(Mesajci.MesajTuru.Hata, "DIZAYN_BULUNAMADI", Dosya)
            Return False
        End If

    End Function

    ''' <summary>
    ''' Runs only when MarsVar is set; otherwise it returns False without any message. Unlike
    ''' MutfagaYaz, each printer prints as soon as its DataSet arrives. A Nothing DataSet for a
    ''' later printer therefore returns False after earlier printers have printed but before the
    ''' MARS update runs, and those lines stay at MARS 1.
    ''' </summary>
    Public Function MutfagaYazMarsVar(ByVal id As Long, Optional dizayn As Boolean = False) As Boolean
        If Not MarsVar Then Return False

        Dim kayit As Boolean = False
        Dim Dosya As String = Application.StartupPath & "\rapor\mutfak-mars.frx"
        If System.IO.File.Exists(Dosya) Then
            Try
                Dim Hashtable As New Hashtable()
                Hashtable.Add("ID", id)
                ' Uses the _MARS variants of the printer and data queries with the KendiYazicisi
                ' suffix. Only ID and YAZICI are sent; there is no KAPANDI.
                Dim dt As DataTable = DblLocal.GetDataTable("POS_MUTFAK_YAZICILAR_MARS" & KendiYazicisi, Hashtable)
                If Not IsNothing(dt) Then
                    Hashtable.Add("YAZICI", 0)
                    For Each Dr As DataRow In dt.Rows
                        ' The printer name is Dr(0).ToString with no integer conversion, so a
                        ' printer id stored as text is passed on as it is.
                        If FindYazici(Dr(0).ToString) Then
                            Hashtable("YAZICI") = Dr(0).ToString
                            Dim MutfakDs As DataSet = DblLocal.GetDataset("POS_MUTFAK_MARS" & KendiYazicisi, Hashtable, "POS_MUTFAK_MARS")
                            If IsNothing(MutfakDs) Then
                                Msg.Mesajiver(Mesajci.MesajTuru.SqlBalantisorunu)
                                Return False
                            End If
                            If MutfakDs.Tables(0).Rows.Count > 0 Then
                                Dim FrxReport As New Report()
                                FrxReport.Load(Dosya)
                                FrxReport.RegisterData(MutfakDs)
                                For Each dt1 As DataTable In MutfakDs.Tables
                                    DirectCast(FrxReport.GetDataSource(dt1.TableName), Data.DataComponentBase).Enabled = True
                                Next
                                FrxReport.Dictionary.UpdateRelations()
                                FrxReport.PrintSettings.Printer = Dr(0).ToString
                                FrxReport.PrintSettings.ShowDialog = False
                                If dizayn Then
                                    FrxReport.Design()
                                Else
                                    For i As Integer = 1 To MutfakKopyaSayisi
                                        FrxReport.Print()
                                    Next
                                    ' kayit is set after the copy loop, so it becomes True even
                                    ' when MutfakKopyaSayisi is 0 and no copy printed. The MARS
                                    ' update below still runs in that case.
                                    kayit = True

                                End If
                            End If
                        End If

                    Next
                End If
                If kayit Then
                    ' Moves this record's lines from MARS 1 to MARS 2 and counts the send in
                    ' MARS_SAYISI, with NULL counted as 0, so a first send gives 1 and the next
                    ' gives 2. Only lines still at MARS 1 match, so a second call right afterwards
                    ' finds no rows to update.
                    DblLocal.SaveRow("UPDATE POS_GECICI_DETAY SET MARS = 2,MARS_SAYISI=ISNULL(MARS_SAYISI,0)+1 WHERE MARS=1 AND POS_GECICI = " & id, True)
                    Return True
                End If

                Return False
            Catch ex As Exception
                Msg.Mesajiver(Mesajci.MesajTuru.Hata, ex.ToString)
                Return False
            End Try
        Else

            Msg.Mesajiver(Mesajci.MesajTuru.Hata, "DIZAYN_BULUNAMADI", Dosya)
            Return False
        End If
    End Function

    ''' <summary>
    ''' Prints one summary copy for record id on a single printer and, like MutfagaYazMarsVar, does
    ''' nothing unless MarsVar is set. It returns True only right after Print. Design mode, a
    ''' missing printer and an empty DataSet all leave the Try and end the function with its default
    ''' False; a missing printer gives no message.
    ''' </summary>
    Public Function MutfagaYazOzet(ByVal id As Long, ByVal masaId As Long, Optional dizayn As Boolean = False) As Boolean
        If Not MarsVar Then Return False

        Dim Dosya As String = Application.StartupPath & "\rapor\mutfak-ozet.frx"
        If System.IO.File.Exists(Dosya) Then
            Try
                Dim Printer As Integer
                ' A printer named 101 takes priority when FindYazici accepts it. Otherwise the
                ' table's printer comes from POS_MASA_ADISYON_YAZICALARI for masaId.
                If FindYazici(101.ToString) Then
                    Printer = 101
                Else
                    ' If the procedure returns 0, FindYazici is asked about "0" below. When
                    ' FindYazici rejects it, nothing prints.
                    Printer = DblLocal.GetInt("EXEC POS_MASA_ADISYON_YAZICALARI @MASA_ID=" & masaId)
                End If

                Dim Hashtable As New Hashtable()
                Hashtable.Add("ID", id)
                If FindYazici(Printer.ToString) Then
                    ' This query has no KendiYazicisi suffix and receives ID only.
                    Dim MutfakDs As DataSet = DblLocal.GetDataset("POS_MUTFAK_OZET", Hashtable, "POS_MUTFAK_OZET")
                    If IsNothing(MutfakDs) Then
                        Msg.Mesajiver(Mesajci.MesajTuru.SqlBalantisorunu)
                        Return False
                    End If
                    If MutfakDs.Tables(0).Rows.Count > 0 Then
                        Dim FrxReport As New Report()
                        FrxReport.Load(Dosya)
                        FrxReport.RegisterData(MutfakDs)
                        For Each dt1 As DataTable In MutfakDs.Tables
                            DirectCast(FrxReport.GetDataSource(dt1.TableName), Data.DataComponentBase).Enabled = True
                        Next
                        FrxReport.Dictionary.UpdateRelations()
                        FrxReport.PrintSettings.Printer = Printer.ToString
                        FrxReport.PrintSettings.ShowDialog = False
                        If dizayn Then
                            FrxReport.Design()
                        Else
                            ' Exactly one copy is printed here; MutfakKopyaSayisi is not used.
                            FrxReport.Print()
                            Return True
                        End If
                    End If
                End If

            Catch ex As Exception
                Msg.Mesajiver(Mesajci.MesajTuru.Hata, ex.ToString)
                Return False
            End Try
        Else

            Msg.Mesajiver(Mesajci.MesajTuru.Hata, "DIZAYN_BULUNAMADI", Dosya)
            Return False
        End If
    End Function

    ''' <summary>
    ''' Sends the whole-record cancellation layout to each printer listed by
    ''' POS_MUTFAK_YAZICILAR_IPTAL, with the reason passed as SEBEP. Each printer prints as soon as
    ''' its data arrives, and no database row is changed afterwards. Returns True once any printer
    ''' has run its copy loop outside design mode, even when MutfakKopyaSayisi is 0.
    ''' </summary>
    Public Function MutfagaYazIptalMasa(ByVal id As Long, Optional dizayn As Boolean = False, Optional iptalSebebi As String = "") As Boolean
        Dim kayit As Boolean = False
        Dim Dosya As String = Application.StartupPath & "\rapor\mutfak-iptal-masa.frx"
        If System.IO.File.Exists(Dosya) Then
            Try
                Dim Hashtable As New Hashtable()
                Hashtable.Add("ID", id)
                Dim dt As DataTable = DblLocal.GetDataTable("POS_MUTFAK_YAZICILAR_IPTAL" & KendiYazicisi, Hashtable)
                If Not IsNothing(dt) Then
                    Hashtable.Add("YAZICI", 0)
                    ' When no reason is given, the query receives an empty string as SEBEP.
                    Hashtable.Add("SEBEP", iptalSebebi)
                    For Each Dr As DataRow In dt.Rows
                        If FindYazici(Dr(0).ToString) Then
                            Hashtable("YAZICI") = Dr(0).ToString
                            Dim MutfakDs As DataSet = DblLocal.GetDataset("POS_MUTFAK_IPTAL_MASA" & KendiYazicisi, Hashtable, "POS_MUTFAK_IPTAL_MASA")
                            If IsNothing(MutfakDs) Then
                                Msg.Mesajiver(Mesajci.MesajTuru.SqlBalantisorunu)
                                Return False
                            End If
                            If MutfakDs.Tables(0).Rows.Count > 0 Then
                                Dim FrxReport As New Report()
                                FrxReport.Load(Dosya)
                                FrxReport.RegisterData(MutfakDs)
                                For Each dt1 As DataTable In MutfakDs.Tables
                                    DirectCast(FrxReport.GetDataSource(dt1.TableName), Data.DataComponentBase).Enabled = True
                                Next
                                FrxReport.Dictionary.UpdateRelations()
                                FrxReport.PrintSettings.Printer = Dr(0).ToString
                                FrxReport.PrintSettings.ShowDialog = False
                                If dizayn Then
                                    FrxReport.Design()
                                Else
                                    For i As Integer = 1 To MutfakKopyaSayisi
                                        FrxReport.Print()
                                    Next
                                    kayit = True
                                    ' When MutfakIptalleriAdisyonYazicisindanDaCikar is set and
                                    ' printer "1" exists, the same report object prints one extra
                                    ' copy there, whatever MutfakKopyaSayisi is.
                                    If MutfakIptalleriAdisyonYazicisindanDaCikar Then
                                        If FindYazici(1.ToString) Then
                                            ' This runs inside the per-printer loop, so two
                                            ' printers with rows mean two extra copies on printer
                                            ' "1". The printer changes only after the loop copies
                                            ' are done, so those copies still go to the listed
                                            ' printer.
                                            FrxReport.PrintSettings.Printer = 1.ToString
                                            FrxReport.Print()
                                        End If
                                    End If
                                End If
                            End If
                        End If

                    Next
                End If
                If kayit Then Return True

                Return False
            Catch ex As Exception
                Msg.Mesajiver(Mesajci.MesajTuru.Hata, ex.ToString)
                Return False
            End Try
        Else

            Msg.Mesajiver(Mesajci.MesajTuru.Hata, "DIZAYN_BULUNAMADI", Dosya)
            Return False
        End If
    End Function

    ''' <summary>
    ''' Reprints for an id given as a string. The id goes to both the printer query and the data
    ''' query as ID, and posGecici goes to the data query only, as POS_GECICI. Otherwise it behaves
    ''' like MutfagaYazIptalMasa: each listed printer prints at once, nothing is written back, and
    ''' True means at least one printer ran its copy loop outside design mode.
    ''' </summary>
    Public Function MutfagaYazTekrar(ByVal id As String, ByVal posGecici As Long, Optional dizayn As Boolean = False) As Boolean
        Dim kayit As Boolean = False
        Dim Dosya As String = Application.StartupPath & "\rapor\mutfak-tekrar.frx"
        If System.IO.File.Exists(Dosya) Then
            Try
                Dim Hashtable As New Hashtable()
                Hashtable.Add("ID", id)
                Dim dt As DataTable = DblLocal.GetDataTable("POS_MUTFAK_TEKRAR_YAZICILAR" & KendiYazicisi, Hashtable)
                If Not IsNothing(dt) Then
                    Hashtable.Add("POS_GECICI", posGecici)
                    ' The YAZICI key is created with a Char and overwritten with the printer
                    ' string before every GetDataset call, so the Char itself is never sent.
                    Hashtable.Add("YAZICI", "0"c)
                    For Each Dr As DataRow In dt.Rows
                        If FindYazici(Dr(0).ToString) Then
                            Hashtable("YAZICI") = Dr(0).ToString
                            Dim MutfakDs As DataSet = DblLocal.GetDataset("POS_MUTFAK_TEKRAR" & KendiYazicisi, Hashtable, "POS_MUTFAK_TEKRAR")
                            If IsNothing(MutfakDs) Then
                                Msg.Mesajiver(Mesajci.MesajTuru.SqlBalantisorunu)
                                Return False
                            End If
                            If MutfakDs.Tables(0).Rows.Count > 0 Then
                                Dim FrxReport As New Report()
                                FrxReport.Load(Dosya)
                                FrxReport.RegisterData(MutfakDs)
                                For Each dt1 As DataTable In MutfakDs.Tables
                                    DirectCast(FrxReport.GetDataSource(dt1.TableName), Data.DataComponentBase).Enabled = True
                                Next
                                FrxReport.Dictionary.UpdateRelations()
                                FrxReport.PrintSettings.Printer = Dr(0).ToString
                                FrxReport.PrintSettings.ShowDialog = False
                                If dizayn Then
                                    FrxReport.Design()
                                Else
                                    For i As Integer = 1 To MutfakKopyaSayisi
                                        FrxReport.Print()
                                    Next
                                    kayit = True
                                End If
                            End If
                        End If

                    Next
                End If
                If kayit Then Return True

                Return False
            Catch ex As Exception
                Msg.Mesajiver(Mesajci.MesajTuru.Hata, ex.ToString)
                Return False
            End Try
        Else

            Msg.Mesajiver(Mesajci.MesajTuru.Hata, "DIZAYN_BULUNAMADI", Dosya)
            Return False
        End If

    End Function

    ''' <summary>
    ''' Prints the cancellation layout for id on each printer from POS_MUTFAK_YAZICILAR_IPTAL_SATIR.
    ''' There is no design parameter, so it always prints. It returns True whenever no exception
    ''' occurs and no DataSet is Nothing, including when the printer list is Nothing, no printer is
    ''' found or no rows come back.
    ''' </summary>
    Public Function MutfagaYazIptal(ByVal id As Long, Optional iptalSebebi As String = "") As Boolean
        Dim Dosya As String = Application.StartupPath & "\rapor\mutfak-iptal.frx"
        If System.IO.File.Exists(Dosya) Then
            Try
                Dim Hashtable As New Hashtable()
                Hashtable.Add("ID", id)
                Dim dt As DataTable = DblLocal.GetDataTable("POS_MUTFAK_YAZICILAR_IPTAL_SATIR" & KendiYazicisi, Hashtable)
                If Not IsNothing(dt) Then
                    ' SEBEP and YAZICI go only to POS_MUTFAK_IPTAL; the printer list query
                    ' received ID alone.
                    Hashtable.Add("SEBEP", iptalSebebi)
                    Hashtable.Add("YAZICI", 0)
                    For Each Dr As DataRow In dt.Rows
                        If FindYazici(Dr(0).ToString) Then
                            Hashtable("YAZICI") = Dr(0).ToString
                            Dim MutfakDs As DataSet = DblLocal.GetDataset("POS_MUTFAK_IPTAL" & KendiYazicisi, Hashtable, "POS_MUTFAK_IPTAL")
                            If IsNothing(MutfakDs) Then
                                Msg.Mesajiver(Mesajci.MesajTuru.SqlBalantisorunu)
                                Return False
                            End If
                            If MutfakDs.Tables(0).Rows.Count > 0 Then
                                Dim FrxReport As New Report()
                                FrxReport.Load(Dosya)
                                FrxReport.RegisterData(MutfakDs)
                                For Each dt1 As DataTable In MutfakDs.Tables
                                    DirectCast(FrxReport.GetDataSource(dt1.TableName), Data.DataComponentBase).Enabled = True
                                Next
                                FrxReport.Dictionary.UpdateRelations()
                                FrxReport.PrintSettings.Printer = Dr(0).ToString
                                FrxReport.PrintSettings.ShowDialog = False
                                For i As Integer = 1 To MutfakKopyaSayisi
                                    FrxReport.Print()
                                Next
                                ' This is the same extra single copy on printer "1" as in
                                ' MutfagaYazIptalMasa, printed once for each printer that had
                                ' rows.
                                If MutfakIptalleriAdisyonYazicisindanDaCikar Then
                                    If FindYazici(1.ToString) Then
                                        FrxReport.PrintSettings.Printer = 1.ToString
                                        FrxReport.Print()
                                    End If
                                End If
                            End If
                        End If

                    Next
                End If
                Return True
            Catch ex As Exception
                Msg.Mesajiver(Mesajci.MesajTuru.Hata, ex.ToString)
                Return False
            End Try
        Else

            Msg.Mesajiver(Mesajci.MesajTuru.Hata, "DIZAYN_BULUNAMADI", Dosya)
            Return False
        End If
    End Function

    ''' <summary>
    ''' Prints the bill for record id. paketmi picks the layout file and the printer rule, while
    ''' masaId picks the data query, so the two flags act independently. After a real print it
    ''' records the print and returns True. Design mode returns True without recording. An empty
    ''' DataSet or an unknown printer returns False.
    ''' </summary>
    Public Function AdisyonYaz(ByVal id As Long, ByVal masaId As Long, Optional dizayn As Boolean = False, Optional paketmi As Boolean = False, Optional elteminaliMi As Boolean = False, Optional ByVal yazdiran As Long = 0) As Boolean
        Dim Dosya As String = If(paketmi, Application.StartupPath & "\rapor\adisyon-Paket.frx", Application.StartupPath & "\rapor\adisyon.frx")
        If System.IO.File.Exists(Dosya) Then
            Try
                Dim Printer As Integer
                ' Printer selection works as follows. With elteminaliMi, the table's printer comes
                ' from POS_MASA_ADISYON_YAZICALARI. Otherwise, with paketmi, "100" is preferred
                ' and 1 is the fallback. Otherwise "101" is preferred and the table's printer is
                ' the fallback.
                If elteminaliMi Then
                    Printer = DblLocal.GetInt("EXEC POS_MASA_ADISYON_YAZICALARI @MASA_ID=" & masaId)
                Else
                    If paketmi Then
                        Dim sy As Integer = 100

                        If FindYazici(sy.ToString) Then
                            Printer = 100
                        Else
                            Printer = 1
                        End If
                    Else
                        Dim sy As Integer = 101
                        If FindYazici(sy.ToString) Then
                            Printer = 101
                        Else
                            Printer = DblLocal.GetInt("EXEC POS_MASA_ADISYON_YAZICALARI @MASA_ID=" & masaId)
                        End If

                    End If
                End If


                ' A 0 from the table procedure becomes printer 1, so Printer is never 0 after this
                ' point. The not-found message below is therefore always shown on that branch.
                If Printer = 0 Then Printer = 1
                If FindYazici(Printer.ToString) Then
                    Dim Hashtable As New Hashtable()
                    Hashtable.Add("ID", id)

                    Dim AdisyonDs As DataSet
                    ' A non-zero masaId reads POS_ADISYON. A masaId of 0 first gives the record a
                    ' daily number and then reads POS_ADISYON_PAKET.
                    If masaId <> 0 Then
                        AdisyonDs = DblLocal.GetDataset("POS_ADISYON", Hashtable, "")
                    Else
                        ' Sets PAKET_GUN_NO to one more than the highest number among POS_GECICI
                        ' rows dated today by the server clock, but only if this row has no number
                        ' yet. For example, if today's highest is 7, this row gets 8; a reprint
                        ' keeps 8 because the row no longer matches ISNULL(PAKET_GUN_NO,0)=0. The
                        ' first record of a day gets ISNULL(NULL,0)+1 = 1. This also runs in
                        ' design mode.
                        DblLocal.SaveRow("UPDATE POS_GECICI SET PAKET_GUN_NO=(SELECT ISNULL(MAX(PAKET_GUN_NO),0) AS G_N FROM POS_GECICI WHERE (DATEPART(year, TARIH) = DATEPART(year,GETDATE())) AND (DATEPART(month, TARIH) = DATEPART(month,GETDATE())) AND (DATEPART(day, TARIH) = DATEPART(day,GETDATE())))+1 WHERE ISNULL(PAKET_GUN_NO,0)=0 AND ID=" & id, True)

                        AdisyonDs = DblLocal.GetDataset("POS_ADISYON_PAKET", Hashtable, "")
                    End If

                    If IsNothing(AdisyonDs) Then
                        Msg.Mesajiver(Mesajci.MesajTuru.SqlBalantisorunu)
                        Return False
                    End If
                    If Not IsNothing(AdisyonDs) AndAlso AdisyonDs.Tables(0).Rows.Count > 0 Then
                        Dim FrxReport As New Report()
                        FrxReport.Load(Dosya)
                        FrxReport.RegisterData(AdisyonDs)
                        For Each dt As DataTable In AdisyonDs.Tables
                            DirectCast(FrxReport.GetDataSource(dt.TableName), Data.DataComponentBase).Enabled = True
                        Next
                        FrxReport.Dictionary.UpdateRelations()
                        FrxReport.PrintSettings.Printer = Printer.ToString
                        FrxReport.PrintSettings.ShowDialog = False
                        If dizayn Then
                            FrxReport.Design()
                        Else
                            ' With AdisyonKopyaSayisi at 0 or less no page prints, but the print
                            ' is still recorded and True is returned.
                            For i = 1 To AdisyonKopyaSayisi
                                FrxReport.Print()
                            Next
                        End If
                        If yazdiran = 0 Then yazdiran = Kullanici
                        ' The print is recorded as a whole bill (PARCALI_ADISYON = 0) by yazdiran,
                        ' or by Kullanici when yazdiran is 0. This runs only after printing, not
                        ' after Design.
                        If Not dizayn Then DblLocal.SaveRow("EXEC ADISYON_YAZILDI @PARCALI_ADISYON = 0, @ID=" & id & ",@KULLANICI=" & yazdiran, True)
                        Return True
                    End If
                    ' Zero rows return False with no message.
                    Return False
                Else
                    If Printer <> 0 Then Msg.Mesajiver(Mesajci.MesajTuru.Hata, "NOLU_YAZICI_BULUNAMADI", "", , , Printer.ToString)
                    Return False
                End If
            Catch ex As Exception
                Msg.Mesajiver(Mesajci.MesajTuru.Hata, ex.ToString)
                Return False
            End Try
        Else
            Msg.Mesajiver(Mesajci.MesajTuru.Hata, "DIZAYN_BULUNAMADI", Dosya)
            Return False
        End If
    End Function

    ''' <summary>
    ''' Prints the bill on the printer from POS_MASA_MALI_ADISYON_YAZICALARI, or on printer 1 when
    ''' masaId is 0. Dotmatrix chooses between normal printing and a plain-text path. As a Sub, it
    ''' reports failures only through messages. Apart from the daily number for masaId 0, nothing is
    ''' written to the database.
    ''' </summary>
    Public Sub AdisyonYazMali(ByVal id As Long, ByVal masaId As Long, Optional dizayn As Boolean = False, Optional paketmi As Boolean = False)
        Dim Dosya As String = If(paketmi, Application.StartupPath & "\rapor\adisyon-mali-Paket.frx", Application.StartupPath & "\rapor\adisyon-mali.frx")
        If System.IO.File.Exists(Dosya) Then
            Try
                Dim Printer As Long = 1
                If masaId <> 0 Then
                    ' There is no fallback here. A 0 from the procedure makes FindYazici check
                    ' "0"; if that fails, the message below is skipped because Printer is 0, and
                    ' nothing happens at all.
                    Printer = DblLocal.GetLong("EXEC POS_MASA_MALI_ADISYON_YAZICALARI @MASA_ID=" & masaId)
                End If
                If FindYazici(Printer.ToString) Then
                    Dim Hashtable As New Hashtable()
                    Hashtable.Add("ID", id)
                    Dim AdisyonDs As DataSet
                    If masaId <> 0 Then
                        AdisyonDs = DblLocal.GetDataset("POS_ADISYON", Hashtable, "")
                    Else
                        DblLocal.SaveRow("UPDATE POS_GECICI SET PAKET_GUN_NO=(SELECT ISNULL(MAX(PAKET_GUN_NO),0) AS G_N FROM POS_GECICI WHERE (DATEPART(year, TARIH) = DATEPART(year,GETDATE())) AND (DATEPART(month, TARIH) = DATEPART(month,GETDATE())) AND (DATEPART(day, TARIH) = DATEPART(day,GETDATE())))+1 WHERE ISNULL(PAKET_GUN_NO,0)=0 AND ID=" & id, True)

                        AdisyonDs = DblLocal.GetDataset("POS_ADISYON_PAKET", Hashtable, "")
                    End If

                    If IsNothing(AdisyonDs) Then
                        Msg.Mesajiver(Mesajci.MesajTuru.SqlBalantisorunu)
                        Exit Sub
                    End If
                    If Not IsNothing(AdisyonDs) AndAlso AdisyonDs.Tables(0).Rows.Count > 0 Then
                        Dim FrxReport As New Report()
                        FrxReport.Load(Dosya)
                        FrxReport.RegisterData(AdisyonDs)
                        For Each dt As DataTable In AdisyonDs.Tables
                            DirectCast(FrxReport.GetDataSource(dt.TableName), Data.DataComponentBase).Enabled = True
                        Next
                        FrxReport.Dictionary.UpdateRelations()
                        FrxReport.PrintSettings.Printer = Printer.ToString
                        FrxReport.PrintSettings.ShowDialog = False
                        If dizayn Then
                            FrxReport.Design()
                        Else
                            ' Any Dotmatrix value other than exactly "EVET", including the same
                            ' word in a different case, takes the normal print path.
                            If Dotmatrix <> "EVET" Then

                                For i = 1 To AdisyonKopyaSayisi
                                    FrxReport.Print()
                                Next
                            Else
                                ' The text path prepares the pages itself because Export works on
                                ' a prepared report. It ignores Printer and AdisyonKopyaSayisi and
                                ' sends one copy to the printer chosen in a dialog.
                                FrxReport.Prepare()
                                Dim textExport As New FastReport.Export.Text.TextExport()
                                ' EmptyLines keeps blank lines, so the vertical layout of the slip
                                ' survives in the text.
                                textExport.EmptyLines = True
                                ' export to TXT
                                Dim Dosya2 As String = Application.StartupPath & "\YAZ.TXT"
                                ' YAZ.TXT sits beside the executable and is reused by every call.
                                ' Any old copy is removed before the export writes a new one.
                                If System.IO.File.Exists(Dosya2) Then
                                    System.IO.File.Delete(Dosya2)
                                End If
                                textExport.Encoding = System.Text.Encoding.UTF8
                                FrxReport.Export(textExport, Dosya2)

                                Dim str As String = System.IO.File.ReadAllText(Dosya2)
                                ' Replaces twelve Turkish letters, six capitals and six small,
                                ' with plain ASCII base letters, so "ŞİŞ" becomes "SIS". Other
                                ' non-ASCII characters are left as they are.
                                str = str.Replace("Ü", "U").Replace("Ş", "S").Replace("Ç", "C").Replace("İ", "I").Replace("Ğ", "G").Replace("Ö", "O").Replace("ü", "u").Replace("ş", "s").Replace("ç", "c").Replace("ı", "i").Replace("ğ", "g").Replace("ö", "o")
                                ' The file is rewritten with UTF8Encoding(False), which writes no
                                ' byte-order mark, so the raw printer receives only the text
                                ' bytes.
                                System.IO.File.WriteAllText(Dosya2, str, New System.Text.UTF8Encoding(False))
                                ' A fresh PrinterSettings starts the dialog on the system default
                                ' printer. Cancel prints nothing and leaves YAZ.TXT on disk.
                                Dim pd As New PrintDialog
                                pd.PrinterSettings = New System.Drawing.Printing.PrinterSettings()
                                If pd.ShowDialog = System.Windows.Forms.DialogResult.OK Then

                                    ' Print the file
                                    RawPrinterHelper.SendFileToPrinter(pd.PrinterSettings.PrinterName, Dosya2)
                                End If
                            End If

                        End If
                    End If

                Else
                    If Printer <> 0 Then Msg.Mesajiver(Mesajci.MesajTuru.Hata, "NOLU_YAZICI_BULUNAMADI", "", , , Printer.ToString)
                End If
            Catch ex As Exception
                Msg.Mesajiver(Mesajci.MesajTuru.Hata, ex.ToString)
            End Try
        Else
            Msg.Mesajiver(Mesajci.MesajTuru.Hata, "DIZAYN_BULUNAMADI", Dosya)
        End If
    End Sub

    ''' <summary>
    ''' Reads POS_MASA_BASLANGIC_SERVIS once to get two printer numbers, SERVIS and BASLANGIC, then
    ''' prints servis.frx and baslangic.frx to them, each with a fresh fetch of the same query.
    ''' Neither layout file is checked before Load, so a missing file throws into the Catch.
    ''' SERVIS_YAZILDI is set whenever the query returned rows, even if neither printer was found or
    ''' design mode was used.
    ''' </summary>
    Public Sub ServisYaz(ByVal id As Long, Optional dizayn As Boolean = False)
        Try
            Dim Hashtable As New Hashtable()
            Hashtable.Add("ID", id)
            Dim dt As DataTable = DblLocal.GetDataTable("POS_MASA_BASLANGIC_SERVIS", Hashtable)
            If Not IsNothing(dt) AndAlso dt.Rows.Count > 0 Then
                Dim Printer As Long = 0
                ' Both printer numbers are read from the first row only; any further rows are
                ' ignored.
                If dt.Rows.Count > 0 Then Printer = Clng_(dt.Rows(0).Item("SERVIS"), 0)
                If FindYazici(Printer.ToString) Then
                    Dim FrxReport As New Report()
                    FrxReport.Load(Application.StartupPath & "\rapor\servis.frx")
                    ' The report registers a second fetch of the same query. Here the tables are
                    ' not enabled and UpdateRelations is not called, unlike in the other methods.
                    FrxReport.RegisterData(DblLocal.GetDataset("POS_MASA_BASLANGIC_SERVIS", Hashtable, ""))
                    FrxReport.PrintSettings.Printer = Printer.ToString
                    FrxReport.PrintSettings.ShowDialog = False
                    If dizayn Then
                        FrxReport.Design()
                    Else
                        FrxReport.Print()
                    End If
                End If
                Printer = 0
                If dt.Rows.Count > 0 Then Printer = Clng_(dt.Rows(0).Item("BASLANGIC"), 0)
                If FindYazici(Printer.ToString) Then
                    Dim FrxReport As New Report()
                    FrxReport.Load(Application.StartupPath & "\rapor\baslangic.frx")
                    FrxReport.RegisterData(DblLocal.GetDataset("POS_MASA_BASLANGIC_SERVIS", Hashtable, ""))
                    FrxReport.PrintSettings.Printer = Printer.ToString
                    FrxReport.PrintSettings.ShowDialog = False
                    If dizayn Then
                        FrxReport.Design()
                    Else
                        FrxReport.Print()
                    End If
                End If
                DblLocal.SaveRow("UPDATE POS_GECICI SET SERVIS_YAZILDI=1 WHERE ID=" & id, True)
            End If
        Catch ex As Exception
            Msg.Mesajiver(Mesajci.MesajTuru.Hata, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Prints the receipt for id on printer 1, using fis.frx or fis-market.frx depending on
    ''' RestorantMi. When the balance conditions hold, it waits for the server to know the receipt
    ''' and adds the customer's balances; otherwise both balances stay 0. The print is recorded with
    ''' ADISYON_YAZILDI even in design mode. The method returns nothing, and failures show only as
    ''' messages.
    ''' </summary>
    Public Sub FisYaz(ByVal id As Long, dizayn As Boolean, ByVal cari As Long, bekletmeFisi As Boolean, Optional ByVal yazdiran As Long = 0)
        Dim Dosya As String
        If RestorantMi Then
            Dosya = Application.StartupPath & "\rapor\fis.frx"

        Else
            Dosya = Application.StartupPath & "\rapor\fis-market.frx"

        End If

        If System.IO.File.Exists(Dosya) Then
            Try
                ' The printer is always 1. If FindYazici rejects it, the not-found message names 1
                ' and nothing prints.
                Dim Printer As Integer = 1


                If FindYazici(Printer.ToString) Then
                    Dim Hashtable As New Hashtable()
                    Hashtable.Add("ID", id)
                    If RestorantMi = True Then
                        Hashtable.Add("RESTORANT", 1)
                    Else
                        Hashtable.Add("RESTORANT", 0)
                    End If
                    ' Both balances start at 0, so POS_FIS always receives these keys whether or
                    ' not they are filled later.
                    Hashtable.Add("ESKI_BAKIYE", 0)
                    Hashtable.Add("YENI_BAKIYE", 0)

                    ' Balances are fetched only for a receipt that is not bekletmeFisi, with
                    ' PosFisteSonBakiyeYazilirMi on, and for a customer that is neither 0 nor
                    ' VarsayilanCari.
                    If bekletmeFisi = False AndAlso PosFisteSonBakiyeYazilirMi AndAlso cari <> 0 AndAlso cari <> VarsayilanCari Then
                        ' Windows Forms timers tick on the UI thread. The DoEvents calls here and
                        ' in the loop below are what let GONDER_TIMMER tick while this method
                        ' waits.
                        AnaFrm.GONDER_TIMMER.Interval = 1
                        AnaFrm.GONDER_TIMMER.Start()
                        Application.DoEvents()

                        Dim fisId As Long = 0
                        Dim sw As Stopwatch = Stopwatch.StartNew()
                        ' Keeps pumping messages until the server has a FIS row for this till
                        ' (PcId) and this receipt number, for at most 10000 ms. A receipt not
                        ' found by then is printed with both balances at 0.
                        While fisId = 0 AndAlso sw.ElapsedMilliseconds < 10000
                            Application.DoEvents()
                            ' Each pass queries DblServer rather than DblLocal, with no pause
                            ' between attempts.
                            fisId = DblServer.GetLong("SELECT ID FROM FIS WHERE YAZAR_KASA_NO=" & PcId & " AND YAZAR_KASA_FIS_NO =" & id)
                        End While
                        If fisId > 0 Then
                            Dim hshCommand As New Hashtable
                            hshCommand.Add("CARI", cari)
                            hshCommand.Add("FIS", fisId)
                            ' POS_CARI_BAKIYE is called twice with the same CARI: first with FIS
                            ' set to the found receipt id for ESKI_BAKIYE, then with FIS set to -1
                            ' for YENI_BAKIYE.
                            Hashtable.Item("ESKI_BAKIYE") = DblServer.GetDecimalProcedure("POS_CARI_BAKIYE", hshCommand)
                            hshCommand.Item("FIS") = -1
                            Hashtable.Item("YENI_BAKIYE") = DblServer.GetDecimalProcedure("POS_CARI_BAKIYE", hshCommand)
                        End If
                    End If

                    ' POS_FIS receives ID, RESTORANT and both balances.
                    Dim Ds As DataSet = DblLocal.GetDataset("POS_FIS", Hashtable, "")
                    If IsNothing(Ds) Then
                        Msg.Mesajiver(Mesajci.MesajTuru.SqlBalantisorunu)
                        Exit Sub
                    End If
                    If Ds.Tables(0).Rows.Count > 0 Then
                        Dim FrxReport As New Report()
                        FrxReport.Load(Dosya)
                        FrxReport.RegisterData(Ds)
                        For Each dt As DataTable In Ds.Tables
                            DirectCast(FrxReport.GetDataSource(dt.TableName), Data.DataComponentBase).Enabled = True
                        Next
                        FrxReport.Dictionary.UpdateRelations()
                        FrxReport.PrintSettings.Printer = Printer.ToString
                        FrxReport.PrintSettings.ShowDialog = False
                        If dizayn Then
                            FrxReport.Design()
                        Else
                            ' The receipt takes its copy count from AdisyonKopyaSayisi.
                            For i = 1 To AdisyonKopyaSayisi
                                FrxReport.Print()
                            Next
                        End If
                        If yazdiran = 0 Then yazdiran = Kullanici
                        ' Unlike in AdisyonYaz, this also runs after Design, always with
                        ' PARCALI_ADISYON = 0.
                        DblLocal.SaveRow("EXEC ADISYON_YAZILDI @PARCALI_ADISYON = 0, @ID=" & id & ",@KULLANICI=" & yazdiran, True)

                    End If

                Else
                    Msg.Mesajiver(Mesajci.MesajTuru.Hata, "NOLU_YAZICI_BULUNAMADI", "", , , Printer.ToString)

                End If
            Catch ex As Exception
                Msg.Mesajiver(Mesajci.MesajTuru.Hata, ex.ToString)

            End Try
        Else
            Msg.Mesajiver(Mesajci.MesajTuru.Hata, "DIZAYN_BULUNAMADI", Dosya)

        End If
    End Sub

    ''' <summary>
    ''' Prints only the detail lines given in posGeciciId for record id, using adisyon-Secilen.frx,
    ''' then records a partial bill with PARCALI_ADISYON = 1. The printer is 1 when masaId is 0;
    ''' otherwise it is the table's printer from POS_MASA_ADISYON_YAZICALARI, with no fallback.
    ''' Recording also happens in design mode and is followed by True. Exceptions are shown with
    ''' MsgBox instead of Msg.Mesajiver.
    ''' </summary>
    Public Function AdisyonYazSecilenler(ByVal id As Long, ByVal posGeciciId As String, ByVal masaId As Long, Optional dizayn As Boolean = False, Optional ByVal yazdiran As Long = 0) As Boolean
        Dim Dosya As String = Application.StartupPath & "\rapor\adisyon-Secilen.frx"
        If System.IO.File.Exists(Dosya) Then
            Try
                Dim Printer As Long
                If masaId = 0 Then
                    Printer = 1
                Else
                    Printer = DblLocal.GetLong("EXEC POS_MASA_ADISYON_YAZICALARI @MASA_ID=" & masaId)
                End If
                If FindYazici(Printer.ToString) Then
                    Dim Hashtable As New Hashtable()
                    Hashtable.Add("ID", id)
                    ' posGeciciId is passed as a string under POS_GECICI_DETAY;
                    ' POS_ADISYON_SECILEN decides how that string selects the lines.
                    Hashtable.Add("POS_GECICI_DETAY", posGeciciId)
                    Dim AdisyonDs As DataSet = DblLocal.GetDataset("POS_ADISYON_SECILEN", Hashtable, "")
                    If IsNothing(AdisyonDs) Then
                        Msg.Mesajiver(Mesajci.MesajTuru.SqlBalantisorunu)
                        Return False
                    End If
                    If AdisyonDs.Tables(0).Rows.Count > 0 Then
                        Dim FrxReport As New Report()
                        FrxReport.Load(Dosya)
                        FrxReport.RegisterData(AdisyonDs)
                        For Each dt As DataTable In AdisyonDs.Tables
                            DirectCast(FrxReport.GetDataSource(dt.TableName), Data.DataComponentBase).Enabled = True
                        Next
                        FrxReport.Dictionary.UpdateRelations()
                        FrxReport.PrintSettings.Printer = Printer.ToString
                        FrxReport.PrintSettings.ShowDialog = False
                        If dizayn Then
                            FrxReport.Design()
                        Else
                            For i = 1 To AdisyonKopyaSayisi
                                FrxReport.Print()
                            Next
                        End If
                        If yazdiran = 0 Then yazdiran = Kullanici
                        DblLocal.SaveRow("EXEC ADISYON_YAZILDI @PARCALI_ADISYON = 1, @ID=" & id & ",@KULLANICI=" & yazdiran, True)
                        Return True
                    End If
                    Return False
                Else
                    ' A 0 from the procedure fails FindYazici and returns False with no message.
                    If Printer <> 0 Then Msg.Mesajiver(Mesajci.MesajTuru.Hata, "NOLU_YAZICI_BULUNAMADI", "", , , Printer.ToString)
                    Return False
                End If
            Catch ex As Exception
                MsgBox(ex.ToString)
                Return False
            End Try
        Else
            Msg.Mesajiver(Mesajci.MesajTuru.Hata, "DIZAYN_BULUNAMADI", Dosya)
            Return False

        End If
    End Function

    ''' <summary>
    ''' Uses the same printer rule and the same POS_ADISYON_SECILEN data as AdisyonYazSecilenler but
    ''' prints degisim.frx. It records nothing, returns nothing, and skips an unknown printer
    ''' without any message.
    ''' </summary>
    Public Sub DegisimFisiYaz(ByVal id As Long, ByVal posGeciciId As String, ByVal masaId As Long, Optional dizayn As Boolean = False)
        Dim Dosya As String = Application.StartupPath & "\rapor\degisim.frx"
        If System.IO.File.Exists(Dosya) Then
            Try
                Dim Printer As Long
                If masaId = 0 Then
                    Printer = 1
                Else
                    Printer = DblLocal.GetLong("EXEC POS_MASA_ADISYON_YAZICALARI @MASA_ID=" & masaId)
                End If
                If FindYazici(Printer.ToString) Then
                    Dim Hashtable As New Hashtable()
                    Hashtable.Add("ID", id)
                    Hashtable.Add("POS_GECICI_DETAY", posGeciciId)
                    Dim AdisyonDs As DataSet = DblLocal.GetDataset("POS_ADISYON_SECILEN", Hashtable, "")
                    If IsNothing(AdisyonDs) Then
                        Msg.Mesajiver(Mesajci.MesajTuru.SqlBalantisorunu)
                        Exit Sub
                    End If
                    If AdisyonDs.Tables(0).Rows.Count > 0 Then
                        Dim FrxReport As New Report()
                        FrxReport.Load(Dosya)
                        FrxReport.RegisterData(AdisyonDs)
                        For Each dt As DataTable In AdisyonDs.Tables
                            DirectCast(FrxReport.GetDataSource(dt.TableName), Data.DataComponentBase).Enabled = True
                        Next
                        FrxReport.Dictionary.UpdateRelations()
                        FrxReport.PrintSettings.Printer = Printer.ToString
                        FrxReport.PrintSettings.ShowDialog = False
                        If dizayn Then
                            FrxReport.Design()
                        Else
                            For i = 1 To AdisyonKopyaSayisi
                                FrxReport.Print()
                            Next
                        End If
                    End If
                End If

            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try
        Else
            Msg.Mesajiver(Mesajci.MesajTuru.Hata, "DIZAYN_BULUNAMADI", Dosya)
        End If
    End Sub

    ''' <summary>
    ''' Shows an existing receipt on screen instead of printing it. The report is prepared into a
    ''' preview control inside a FisIcerigi form, which is opened modally with id, lokayon, tarih,
    ''' cari, fisiEkranaAlma and zno. giderPrulasi selects gider_pusulası.frx before the RestorantMi
    ''' choice is made. Balances are always sent as 0 here.
    ''' </summary>
    Public Sub FisYazEski(ByVal id As Long, ByVal giderPrulasi As Boolean, ByVal tutar As Decimal, ByVal tarih As Date, ByVal lokayon As Long, ByVal cari As Long, Optional ByVal zno As Integer = 0, Optional fisiEkranaAlma As Boolean = True)
        Dim Dosya As String
        If giderPrulasi Then
            Dosya = Application.StartupPath & "\rapor\gider_pusulası.frx"
        ElseIf RestorantMi Then
            Dosya = Application.StartupPath & "\rapor\fis.frx"
        Else
            Dosya = Application.StartupPath & "\rapor\fis-market.frx"
        End If

        If System.IO.File.Exists(Dosya) Then
            Try
                Dim Printer As Integer = 1

                ' Printer 1 must pass FindYazici even though this path only previews. Otherwise
                ' the not-found message shows and no preview opens.
                If FindYazici(Printer.ToString) Then
                    Dim Hashtable As New Hashtable()
                    Hashtable.Add("ID", id)
                    If RestorantMi = True Then
                        Hashtable.Add("RESTORANT", 1)
                    Else
                        Hashtable.Add("RESTORANT", 0)
                    End If
                    Hashtable.Add("ESKI_BAKIYE", 0)
                    Hashtable.Add("YENI_BAKIYE", 0)

                    Dim Ds As DataSet = DblLocal.GetDataset("POS_FIS", Hashtable, "")
                    If IsNothing(Ds) Then
                        Msg.Mesajiver(Mesajci.MesajTuru.SqlBalantisorunu)
                        Exit Sub
                    End If
                    If Ds.Tables(0).Rows.Count > 0 Then
                        Dim FrxReport As New Report()
                        FrxReport.Load(Dosya)
                        FrxReport.RegisterData(Ds)
                        For Each dt As DataTable In Ds.Tables
                            DirectCast(FrxReport.GetDataSource(dt.TableName), Data.DataComponentBase).Enabled = True
                        Next
                        FrxReport.Dictionary.UpdateRelations()
                        FrxReport.PrintSettings.Printer = Printer.ToString
                        FrxReport.PrintSettings.ShowDialog = False
                        Using nform As New FisIcerigi(id, lokayon, tarih, cari, fisiEkranaAlma, zno)
                            ' The control is parented to the form, so it is disposed with the form
                            ' when the Using block ends.
                            Dim prv As New FastReport.Preview.PreviewControl
                            prv.Parent = nform
                            prv.Dock = DockStyle.Fill

                            ' Assigning Preview before ShowPrepared sends the prepared pages into
                            ' this control instead of a separate preview window. Prepare must run
                            ' first, because ShowPrepared only displays pages that are already
                            ' built.
                            FrxReport.Preview = prv
                            FrxReport.Prepare()
                            FrxReport.ShowPrepared()
                            ' ShowDialog blocks until the user closes the form, so the method
                            ' returns only after that.
                            nform.ShowDialog()
                        End Using
                    End If

                Else

                    Msg.Mesajiver(Mesajci.MesajTuru.Hata, "NOLU_YAZICI_BULUNAMADI", "", , , Printer.ToString)
                End If
            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try
        Else
            Msg.Mesajiver(Mesajci.MesajTuru.Hata, "DIZAYN_BULUNAMADI", Dosya)
        End If
    End Sub

    ''' <summary>
    ''' Previews the package bill for id in a FisIcerigi form, using adisyon-Paket.frx and
    ''' POS_ADISYON_PAKET. Unlike AdisyonYaz, it does not assign PAKET_GUN_NO, so the bill shows
    ''' whatever number the record already holds. Printer "100" is preferred, else 1, and the chosen
    ''' printer must exist for the preview to open.
    ''' </summary>
    Public Sub FisYazEskiPaket(ByVal id As Long, ByVal tutar As Decimal, ByVal tarih As Date, ByVal lokayon As Long, ByVal cari As Long, Optional ByVal zno As Integer = 0, Optional fisiEkranaAlma As Boolean = True)
        Dim Dosya As String = Application.StartupPath & "\rapor\adisyon-Paket.frx"

        If System.IO.File.Exists(Dosya) Then
            Try
                Dim Printer As Integer

                If FindYazici(100.ToString) Then
                    Printer = 100
                Else
                    Printer = 1
                End If

                If FindYazici(Printer.ToString) Then
                    Dim Hashtable As New Hashtable()
                    Hashtable.Add("ID", id)

                    Dim Ds As DataSet = DblLocal.GetDataset("POS_ADISYON_PAKET", Hashtable, "")
                    If IsNothing(Ds) Then
                        Msg.Mesajiver(Mesajci.MesajTuru.SqlBalantisorunu)
                        Exit Sub
                    End If
                    If Ds.Tables(0).Rows.Count > 0 Then
                        ' Here Using disposes the report once the preview form has closed.
                        Using FrxReport As New Report()
                            FrxReport.Load(Dosya)
                            FrxReport.RegisterData(Ds)
                            For Each dt As DataTable In Ds.Tables
                                DirectCast(FrxReport.GetDataSource(dt.TableName), Data.DataComponentBase).Enabled = True
                            Next
                            FrxReport.Dictionary.UpdateRelations()
                            FrxReport.PrintSettings.Printer = Printer.ToString
                            FrxReport.PrintSettings.ShowDialog = False

                            Using nform As New FisIcerigi(id, lokayon, tarih, cari, fisiEkranaAlma, zno)
                                Dim prv As New FastReport.Preview.PreviewControl
                                prv.Parent = nform
                                prv.Dock = DockStyle.Fill

                                FrxReport.Preview = prv
                                FrxReport.Prepare()
                                FrxReport.ShowPrepared()
                                nform.ShowDialog()
                            End Using
                        End Using
                    End If
                Else
                    Msg.Mesajiver(Mesajci.MesajTuru.Hata, "NOLU_YAZICI_BULUNAMADI", "", , , Printer.ToString)
                End If
            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try
        Else
            Msg.Mesajiver(Mesajci.MesajTuru.Hata, "DIZAYN_BULUNAMADI", Dosya)
        End If
    End Sub

    ''' <summary>
    ''' Turns a 7-character numeric scale barcode into a full one before printing. The first two
    ''' characters are compared with the scale flags, five digits are appended, and Barkod_Checksum
    ''' is asked for a 13-character result. Any other barcode, or one with no matching flag, goes to
    ''' the label as given. miktari is used only for this encoding.
    ''' </summary>
    Public Sub EtiketYaz(ByVal barkod As String, miktari As Decimal, fiyat As Decimal, ByVal dizaynMi As Boolean, id As Long)
        If barkod.Length = 7 Then
            Dim bitimi = Mid(barkod, 1, 2)
            Dim yenimiktar As Double = CDbl_(miktari, 0)

            ' The weight flag is tested first and with Contains, while the price and count flags
            ' need an exact match. A prefix that matches the weight flag is therefore encoded as
            ' weight even if it also equals another flag.
            If IsNumeric(barkod) AndAlso Terazitartimbayragi.Contains(bitimi) Then
                ' Weight is scaled by 1000 and rounded by CLng before the first five digits are
                ' taken. For example, 1.25 gives 1250, padded to "01250", and 123.456 gives
                ' 123456, cut to "12345".
                yenimiktar = yenimiktar * 1000
                Dim cevir As String = Mid(CLng(yenimiktar).ToString, 1, 5).PadLeft(5, "0"c)
                ' barkod & cevir is 12 characters (7 + 5); it is passed to Barkod_Checksum
                ' together with 13.
                barkod = Barkod_Checksum(barkod & cevir, 13)

            ElseIf IsNumeric(barkod) AndAlso bitimi = Terazitutarbayragi Then
                ' Price is fiyat times 1000, formatted with Double.ToString. For example, 12.5
                ' becomes "12500", and 0.75 becomes "750", padded to "00750".
                yenimiktar = CDbl(fiyat * 1000)
                Dim cevir As String = Mid(yenimiktar.ToString, 1, 5).PadLeft(5, "0"c)
                barkod = Barkod_Checksum(barkod & cevir, 13)

            ElseIf IsNumeric(barkod) AndAlso bitimi = Teraziadetbayragi Then
                ' For a count-coded barcode the quantity is used as it is.
                yenimiktar = CDbl_(miktari, 0)
                ' A count of 3 becomes "00003".
                Dim cevir As String = Mid(yenimiktar.ToString, 1, 5).PadLeft(5, "0"c)
                barkod = Barkod_Checksum(barkod & cevir, 13)
            End If

        End If
        ' The arguments are reordered for the private overload, with fiyat and id before the
        ' design flag, and miktari is not passed on.
        EtiketYaz(barkod, fiyat, id, dizaynMi)
    End Sub

    ''' <summary>
    ''' Prints pos_etiket.frx on the printer named "etiket" when FindYazici finds it, else on
    ''' printer 1; if neither exists it returns without a message. The data comes from POS_ETIKET by
    ''' BARKOD and FIYAT, while id reaches the layout only as a report parameter.
    ''' </summary>
    Private Sub EtiketYaz(ByVal barkod As String, ByVal fiyat As Decimal, id As Long, Optional dizayn As Boolean = False)
        Dim Dosya As String = Application.StartupPath & "\rapor\pos_etiket.frx"

        If System.IO.File.Exists(Dosya) Then
            Try
                Dim Hashtable As New Hashtable()
                Hashtable.Add("BARKOD", barkod)
                Hashtable.Add("FIYAT", fiyat)
                Dim printer As String = "etiket"
                ' pVar skips the second lookup when "etiket" was already found; otherwise
                ' FindYazici is asked about "1".
                Dim pVar As Boolean = False
                If Not FindYazici(printer) Then
                    printer = "1"
                Else
                    pVar = True
                End If
                If pVar OrElse FindYazici(printer) Then
                    Dim EtiketDs As DataSet = DblLocal.GetDataset("POS_ETIKET", Hashtable, "POS_ETIKET")
                    If IsNothing(EtiketDs) Then
                        Msg.Mesajiver(Mesajci.MesajTuru.SqlBalantisorunu)
                        Exit Sub
                    End If

                    If EtiketDs.Tables(0).Rows.Count > 0 Then
                        Dim FrxReport As New FastReport.Report()
                        FrxReport.Load(Dosya)
                        FrxReport.RegisterData(EtiketDs)
                        For Each dt As DataTable In EtiketDs.Tables
                            DirectCast(FrxReport.GetDataSource(dt.TableName), Data.DataComponentBase).Enabled = True
                        Next
                        FrxReport.Dictionary.UpdateRelations()
                        FrxReport.PrintSettings.Printer = printer
                        FrxReport.PrintSettings.ShowDialog = False

                        ' Clearing drops any parameters stored in the layout file, so after this
                        ' the layout sees exactly BARKOD and ID.
                        FrxReport.Dictionary.Parameters.Clear()
                        Dim prm As FastReport.Data.Parameter
                        Dim oneMore As FastReport.Data.Parameter

                        ' The report evaluates parameter expressions, so the barcode is wrapped in
                        ' double quotes to be read as a string literal. ID is given as a bare
                        ' number, so 42 becomes the expression 42.
                        prm = New FastReport.Data.Parameter With {.Name = "BARKOD", .Expression = """" & barkod & """"}
                        oneMore = New FastReport.Data.Parameter With {.Name = "ID", .Expression = id.ToString}

                        FrxReport.Dictionary.Parameters.Add(prm)
                        FrxReport.Dictionary.Parameters.Add(oneMore)

                        If dizayn Then
                            FrxReport.Design()
                        Else

                            ' Copies come from EtiketKopyaSayisi, not from the kitchen or bill
                            ' counts.
                            For i = 1 To EtiketKopyaSayisi
                                FrxReport.Print()
                            Next
                        End If
                    End If
                End If
            Catch ex As Exception
                Msg.Mesajiver(Mesajci.MesajTuru.Hata, ex.ToString)

            End Try
        Else
            Msg.Mesajiver(Mesajci.MesajTuru.Hata, "DIZAYN_BULUNAMADI", Dosya)
        End If
    End Sub

    ''' <summary>
    ''' Prints the cancellation bill for id with adisyon-iptal.frx, using printer 1 for masaId 0 or
    ''' the table's printer otherwise. It uses the same daily PAKET_GUN_NO step and data queries as
    ''' AdisyonYaz. After printing, and also after Design, it sets SURE_DURDUR = 1 on every detail
    ''' line of the record and returns True.
    ''' </summary>
    Public Function AdisyonYazIptal(ByVal id As Long, ByVal masaId As Long, Optional dizayn As Boolean = False) As Boolean
        Dim Dosya As String = Application.StartupPath & "\rapor\adisyon-iptal.frx"
        If System.IO.File.Exists(Dosya) Then
            Try
                Dim Printer As Long
                If masaId = 0 Then
                    Printer = 1
                Else
                    Printer = DblLocal.GetLong("EXEC POS_MASA_ADISYON_YAZICALARI @MASA_ID=" & masaId)
                End If
                If FindYazici(Printer.ToString) Then
                    Dim Hashtable As New Hashtable()
                    Hashtable.Add("ID", id)
                    Dim AdisyonDs As DataSet
                    If masaId <> 0 Then
                        AdisyonDs = DblLocal.GetDataset("POS_ADISYON", Hashtable, "")
                    Else
                        DblLocal.SaveRow("UPDATE POS_GECICI SET PAKET_GUN_NO=(SELECT ISNULL(MAX(PAKET_GUN_NO),0) AS G_N FROM POS_GECICI WHERE (DATEPART(year, TARIH) = DATEPART(year,GETDATE())) AND (DATEPART(month, TARIH) = DATEPART(month,GETDATE())) AND (DATEPART(day, TARIH) = DATEPART(day,GETDATE())))+1 WHERE ISNULL(PAKET_GUN_NO,0)=0 AND ID=" & id, True)

                        AdisyonDs = DblLocal.GetDataset("POS_ADISYON_PAKET", Hashtable, "")
                    End If

                    If IsNothing(AdisyonDs) Then
                        Msg.Mesajiver(Mesajci.MesajTuru.SqlBalantisorunu)
                        Return False
                    End If
                    If Not IsNothing(AdisyonDs) AndAlso AdisyonDs.Tables(0).Rows.Count > 0 Then
                        Dim FrxReport As New Report()
                        FrxReport.Load(Dosya)
                        FrxReport.RegisterData(AdisyonDs)
                        For Each dt As DataTable In AdisyonDs.Tables
                            DirectCast(FrxReport.GetDataSource(dt.TableName), Data.DataComponentBase).Enabled = True
                        Next
                        FrxReport.Dictionary.UpdateRelations()
                        FrxReport.PrintSettings.Printer = Printer.ToString
                        FrxReport.PrintSettings.ShowDialog = False
                        If dizayn Then
                            FrxReport.Design()
                        Else
                            For i = 1 To AdisyonKopyaSayisi
                                FrxReport.Print()
                            Next
                        End If
                        ' This update has no YAZILDI or MARS condition, so every line of the
                        ' record is changed, including lines already printed.
                        DblLocal.SaveRow("UPDATE POS_GECICI_DETAY SET SURE_DURDUR=1 WHERE POS_GECICI=" & id, True)
                        Return True
                    End If
                    Return False
                Else
                    If Printer <> 0 Then Msg.Mesajiver(Mesajci.MesajTuru.Hata, "NOLU_YAZICI_BULUNAMADI", "", , , Printer.ToString)
                    Return False
                End If
            Catch ex As Exception
                Msg.Mesajiver(Mesajci.MesajTuru.Hata, ex.ToString)
                Return False
            End Try
        Else
            Msg.Mesajiver(Mesajci.MesajTuru.Hata, "DIZAYN_BULUNAMADI", Dosya)
            Return False
        End If
    End Function

    ''' <summary>
    ''' Prints the note layout for id on the single printer named by yazici, using the same
    ''' collect-then-print shape as MutfagaYaz. It returns True whenever no exception occurs and the
    ''' DataSet is not Nothing, even when the printer is unknown, no rows come back or design mode
    ''' is used. Nothing is written back.
    ''' </summary>
    Public Function MutfagaNotYaz(ByVal id As Long, ByVal yazici As String, Optional dizayn As Boolean = False) As Boolean
        Dim Dosya As String = Application.StartupPath & "\rapor\mutfak_not.frx"
        If System.IO.File.Exists(Dosya) Then
            Try
                Dim Hashtable As New Hashtable()
                Hashtable.Add("ID", id)
                Dim YaziciYaziciIdleri As Hashtable = New Hashtable()
                If FindYazici(yazici.ToString) Then
                    ' POS_MUTFAK_NOT receives ID only; unlike in MutfagaYaz, neither the printer
                    ' nor KendiYazicisi is part of the query.
                    Dim MutfakDs As DataSet = DblLocal.GetDataset("POS_MUTFAK_NOT", Hashtable, "POS_MUTFAK_NOT")
                    If IsNothing(MutfakDs) Then
                        Msg.Mesajiver(Mesajci.MesajTuru.SqlBalantisorunu)
                        YaziciYaziciIdleri.Clear()
                        Return False
                    End If
                    If MutfakDs.Tables(0).Rows.Count > 0 Then
                        ' With a single printer name there is at most one entry, so the loop below
                        ' runs once or not at all.
                        YaziciYaziciIdleri.Add(yazici, MutfakDs)
                    End If
                End If
                If YaziciYaziciIdleri.Count > 0 Then
                    For Each de As DictionaryEntry In YaziciYaziciIdleri
                        Dim ds As DataSet = TryCast(de.Value, DataSet)
                        Dim FrxReport As New Report()
                        FrxReport.Load(Dosya)
                        FrxReport.RegisterData(ds)
                        For Each dt1 As DataTable In ds.Tables
                            DirectCast(FrxReport.GetDataSource(dt1.TableName), Data.DataComponentBase).Enabled = True
                        Next
                        FrxReport.Dictionary.UpdateRelations()
                        FrxReport.PrintSettings.Printer = de.Key.ToString()
                        FrxReport.PrintSettings.ShowDialog = False
                        If dizayn Then
                            FrxReport.Design()
                        Else
                            For i As Integer = 1 To MutfakKopyaSayisi
                                FrxReport.Print()
                            Next
                        End If
                    Next
                End If
                YaziciYaziciIdleri.Clear()
                Return True
            Catch ex As Exception
                Msg.Mesajiver(Mesajci.MesajTuru.Hata, ex.ToString)
                Return False
            End Try
        Else

            Msg.Mesajiver(Mesajci.MesajTuru.Hata, "DIZAYN_BULUNAMADI", Dosya)
            Return False
        End If
    End Function

    ''' <summary>
    ''' Prints kupon.frx for id with data from POS_TAHSILAT_KUPON on printer "101" when it exists,
    ''' else on printer 1. Copies follow AdisyonKopyaSayisi, and nothing is recorded. True is
    ''' returned after printing or design; an empty DataSet returns False.
    ''' </summary>
    Public Function Kupon(ByVal id As Long, Optional dizayn As Boolean = False) As Boolean
        Dim Dosya As String = Application.StartupPath & "\rapor\kupon.frx"
        If System.IO.File.Exists(Dosya) Then
            Try
                Dim Printer As Integer = 1
                Dim sy As Integer = 101
                If FindYazici(sy.ToString) Then
                    Printer = 101
                End If

                If FindYazici(Printer.ToString) Then
                    Dim Hashtable As New Hashtable()
                    Hashtable.Add("ID", id)

                    Dim AdisyonDs As DataSet = DblLocal.GetDataset("POS_TAHSILAT_KUPON", Hashtable, "")
                    If IsNothing(AdisyonDs) Then
                        Msg.Mesajiver(Mesajci.MesajTuru.SqlBalantisorunu)
                        Return False
                    End If
                    If Not IsNothing(AdisyonDs) AndAlso AdisyonDs.Tables(0).Rows.Count > 0 Then
                        Dim FrxReport As New Report()
                        FrxReport.Load(Dosya)
                        FrxReport.RegisterData(AdisyonDs)
                        For Each dt As DataTable In AdisyonDs.Tables
                            DirectCast(FrxReport.GetDataSource(dt.TableName), Data.DataComponentBase).Enabled = True
                        Next
                        FrxReport.Dictionary.UpdateRelations()
                        FrxReport.PrintSettings.Printer = Printer.ToString
                        FrxReport.PrintSettings.ShowDialog = False
                        If dizayn Then
                            FrxReport.Design()
                        Else
                            For i = 1 To AdisyonKopyaSayisi
                                FrxReport.Print()
                            Next
                        End If
                        Return True
                    End If
                    Return False
                Else
                    ' Printer is 101 or 1 here, never 0, so an unknown printer always gets the
                    ' message.
                    If Printer <> 0 Then Msg.Mesajiver(Mesajci.MesajTuru.Hata, "NOLU_YAZICI_BULUNAMADI", "", , , Printer.ToString)
                    Return False
                End If
            Catch ex As Exception
                Msg.Mesajiver(Mesajci.MesajTuru.Hata, ex.ToString)
                Return False
            End Try
        Else
            Msg.Mesajiver(Mesajci.MesajTuru.Hata, "DIZAYN_BULUNAMADI", Dosya)
            Return False
        End If
    End Function

#Region "IDisposable Support"
    ' Bu kod, Dispose işleminin doğru uygulanması için Visual Basic tarafından eklendi.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Delegates to Dispose(True), then calls SuppressFinalize as the usual IDisposable pattern
        ' does.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' Only marks the instance as disposed, once. The reports and DataSets the methods create are
    ''' local to each call and are not kept on the instance, so there is nothing else to release
    ''' here.
    ''' </summary>
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not _disposed Then
            _disposed = True
        End If
    End Sub
#End Region

End Class
