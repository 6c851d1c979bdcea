' Loads FastReport designs stored as text in the RAPOR_BELGE table, then previews, edits, prints
' or e-mails them according to an Aksiyon value. A single shared instance, created lazily under a
' lock, turns off FastReport's progress window when it is created. Each public entry point reads
' the design by id, attaches a SQL Server connection (the server one, or the local one for X/Z
' reports), sets report parameters and then branches on the action. The design action writes the
' edited report back to the same row if the user confirms. Printer choice goes through YaziciSor
' or DotmatriXYaz, and the X/Z path first sends a PDF through EmailGonder; the report is disposed
' in a Finally block, and errors are logged and shown in a message box.
Imports P_POS.BelgeDizayn.Aksiyon
Imports System.Drawing.Printing
Imports FastReport
Imports Extensions
Imports Utility

Public Class BelgeDizayn

    ''' <summary>
    ''' Private, so instances come only from GetInstance; the FastReport setting is static and is
    ''' applied when the single instance is first built.
    ''' </summary>
    Private Sub New()
        FastReport.Utils.Config.ReportSettings.ShowProgress = False
    End Sub

    ''' <summary>
    ''' Stays Nothing until the first read of GetInstance, then holds that object for the life of
    ''' the process.
    ''' </summary>
    Private Shared _instance As BelgeDizayn
    Private Shared ReadOnly Lock As New Object()
    ''' <summary>
    ''' The lock makes the check and the creation one step, so two threads reading at once get the
    ''' same object and the constructor runs once.
    ''' </summary>
    Public Shared ReadOnly Property GetInstance As BelgeDizayn
        Get
            SyncLock Lock
                If IsNothing(_instance) Then _instance = New BelgeDizayn
            End SyncLock
            Return _instance
        End Get
    End Property

    ''' <summary>
    ''' The value 5 is skipped. A method whose Select does not list a value does nothing for it
    ''' beyond loading and disposing the report; for example, DizaynAc has no OTOMATIK branch.
    ''' </summary>
    Public Enum Aksiyon
        ONIZLEME = 0
        YAZDIR = 1
        YAZDIR_DIREK = 2
        DIZAYN = 3
        DOTMATRIX = 4
        OTOMATIK = 6
    End Enum

    ''' <summary>
    ''' In DizaynAc only BIR changes the printer logic; any other value goes through YaziciSor.
    ''' </summary>
    Public Enum Yazici
        BIR = 1
        DIGER = 2
        ' Yaz.vb's names for the two: a receipt goes to printer "1", an invoice to the one asked for.
        FIS = BIR
        FATURA = DIGER
    End Enum

    ''' <summary>
    ''' dizaynId is concatenated into the SQL text, so it must be a numeric id. islemId is both the
    ''' FISID report parameter and the FIS row marked YAZILDI=1 after printing. Copies run 1 To
    ''' kopyaSayisi, so 2 prints twice, while 0 or less prints nothing and still marks the row.
    ''' </summary>
    Public Sub DizaynAc(dizaynId As String, act As Aksiyon, Optional islemId As Long = 0, Optional kopyaSayisi As Int32 = 1, Optional yazici As BelgeDizayn.Yazici = BelgeDizayn.Yazici.DIGER)
        ' Created before Try so that Finally can dispose it even when loading fails.
        Dim report As New Report
        Try
            ' An empty or whitespace DOSYA value is treated as having no saved design, and a blank
            ' report with a fresh connection is used instead.
            Dim strInitReport = Sabitler.DblServer.Degerver("SELECT DOSYA FROM RAPOR_BELGE  WHERE ID=" & dizaynId)
            Dim con As FastReport.Data.MsSqlDataConnection
            If Not String.IsNullOrWhiteSpace(strInitReport) Then
                report.LoadFromString(strInitReport)
                ' Only the first connection's string is replaced, so the string stored in the
                ' design is not used at run time. A saved design with no connection makes
                ' Connections(0) throw, which ends in the Catch below.
                report.Dictionary.Connections(0).ConnectionString = Sabitler.DblServer.ServerConnectionStringBuilder.ConnectionString
            Else
                ' Same connection name and settings as in the other two methods: no login prompt
                ' and a 30-second command timeout.
                con = New FastReport.Data.MsSqlDataConnection With {.Name = "ERP12ConStr", .LoginPrompt = False, .CommandTimeout = 30,
                    .ConnectionString = Sabitler.DblServer.ServerConnectionStringBuilder.ConnectionString}
                report.Dictionary.Connections.Add(con)
            End If

            ' Clearing drops any parameters stored in the design, so FISID is the only one left.
            ' Its expression is islemId as text; for example, 42 gives the expression "42".
            report.Dictionary.Parameters.Clear()
            report.Dictionary.Parameters.Add(New FastReport.Data.Parameter With {.Name = "FISID", .Expression = islemId.ToString})

            Select Case act
                Case Aksiyon.ONIZLEME
                    report.Show()
                Case Aksiyon.DIZAYN
                    ' The designer edits this same report object, and AskSave False suppresses its
                    ' own save prompt, so the question below is the only one the user sees.
                    Using designerForm = New FastReport.Design.StandardDesigner.DesignerForm()
                        designerForm.Designer.AskSave = False
                        designerForm.Designer.Report = report
                        designerForm.ShowDialog()
                    End Using
                    ' The form is used through its class name; Using disposes it once the answer
                    ' is read.
                    Using SorMesajciFrm
                        SorMesajciFrm.MesajMetni = "DIZAYNI_KAYDI_SORUSU"
                        If SorMesajciFrm.ShowDialog = Windows.Forms.DialogResult.OK Then
                            ' Writes the design back to the same DOSYA column that is read at the
                            ' top. Base64 text contains no single quote, so it fits inside the
                            ' quoted SQL literal.
                            Sabitler.DblServer.SaveRow("UPDATE RAPOR_BELGE SET DOSYA='" & report.SaveToStringBase64() & "' WHERE ID=" & dizaynId, True)
                        End If
                    End Using
                Case Aksiyon.YAZDIR_DIREK
                    ' Receipt path: for BIR, when Sabitler.HasYazici finds a printer named "1",
                    ' that printer is used without asking. Otherwise YaziciSor decides, and an
                    ' empty choice leaves before anything is printed.
                    If yazici = BelgeDizayn.Yazici.BIR AndAlso Sabitler.HasYazici("1") Then
                        report.PrintSettings.Printer = "1"
                    ElseIf Not YaziciSor(report) Then
                        ' Exit Sub inside Try still runs Finally, so the report is disposed and
                        ' the FIS row is left unmarked.
                        Exit Sub
                    End If
                    For index = 1 To kopyaSayisi
                        report.Print()
                    Next
                    ' Runs after every copy has printed. If Print throws, the Catch is reached
                    ' first and the row is not marked.
                    Sabitler.DblServer.SaveRow("UPDATE FIS SET YAZILDI=1 WHERE ID=" & islemId, True)
                ' Same steps as YAZDIR_DIREK; in this method the two actions differ only in their
                ' value.
                Case Aksiyon.YAZDIR
                    If yazici = BelgeDizayn.Yazici.BIR AndAlso Sabitler.HasYazici("1") Then
                        report.PrintSettings.Printer = "1"
                    ElseIf Not YaziciSor(report) Then
                        Exit Sub
                    End If
                    For index = 1 To kopyaSayisi
                        report.Print()
                    Next
                    Sabitler.DblServer.SaveRow("UPDATE FIS SET YAZILDI=1 WHERE ID=" & islemId, True)
                Case Aksiyon.DOTMATRIX
                    ' kopyaSayisi is not used on this path, so the text is sent through once.
                    DotmatriXYaz(report)
                    Sabitler.DblServer.SaveRow("UPDATE FIS SET YAZILDI=1 WHERE ID=" & islemId, True)
            End Select
        Catch ex As Exception
            ' The log is named after the full type name. The user also sees the raw exception
            ' message.
            Sabitler.GetLog(GetType(BelgeDizayn).ToString).WriteError(ex)
            MsgBox(ex.Message)
        Finally
            report.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Renders the report as plain text and sends it line by line to the chosen printer, pausing at
    ''' each page break so the user can load paper. The printer is "1" unless more than one printer
    ''' is installed, in which case the YaziciSecimi form supplies it.
    ''' </summary>
    Private Sub DotmatriXYaz(fastReport As Report)
        Dim tmpYazici = "1"
        If PrinterSettings.InstalledPrinters.Count > 1 Then
            YaziciSecimi.ShowDialog()
            tmpYazici = YaziciSecimi.SecilenYazici.ToString()
        End If

        fastReport.SmoothGraphics = False
        fastReport.TextQuality = TextQuality.Regular
        fastReport.PrintSettings.Printer = tmpYazici
        fastReport.Prepare()
        ' PageBreaks True writes a form feed between pages, and the loop below uses that character
        ' to find where each page ends. EmptyLines False drops blank lines, and TextFrames draws
        ' frame lines as characters.
        Dim exp = New Export.Text.TextExport() With {.EmptyLines = False, .TextFrames = True, .PageBreaks = True, .DataOnly = False, .Encoding = System.Text.Encoding.UTF8}
        ' The fixed file in the startup folder is deleted first, so no text from an earlier run
        ' can be read back.
        Dim fisDosyasi As String = Application.StartupPath & "\YAZ.TXT"
        If IO.File.Exists(fisDosyasi) Then
            IO.File.Delete(fisDosyasi)
        End If
        fastReport.Export(exp, fisDosyasi)
        ' Turkish letters are turned into ASCII, so "ŞİŞLİ ÖZ" is sent as "SISLI OZ".
        Dim satirlar As List(Of String) = Sabitler.StringToListf(Of String)(IO.File.ReadAllText(fisDosyasi).Replace("Ü", "U").Replace("Ş", "S").Replace("Ç", "C").Replace("İ", "I").Replace("Ğ", "G").Replace("Ö", "O").Replace("ü", "u").Replace("ş", "s").Replace("ç", "c").Replace("ı", "i").Replace("ğ", "g").Replace("ö", "o"))
        Dim sayi = satirlar.Count - 1
        ' Page counter shown in the paper prompt; it starts at 1, so the first prompt shows 2.
        Dim sayfaGirenAdam As Int32
        Dim labelObj As New RawPrinterHelper
        ' Each page is sent between an OpenPrint and a ClosePrint call. A new OpenPrint is made
        ' only after the paper prompt for the next page.
        labelObj.OpenPrint(tmpYazici)
        sayfaGirenAdam = 1
        For Each _str As String In satirlar
            labelObj.SendStringToPrinter(tmpYazici, _str)
            sayi -= 1
            If _str.Contains(ControlChars.FormFeed) Then
                labelObj.ClosePrint()
                If sayi > 0 Then
                    sayfaGirenAdam += 1
                    ' Sending resumes when the prompt returns; its answer does not change the
                    ' flow.
                    Sabitler.SorSoru("DIGER_SAYFA_ICIN_KAGIT_YERLESTIRIN", "DIKKAT", sayfaGirenAdam.ToString(), False, False, False, "EVET", "HAYIR", 0)
                    labelObj.OpenPrint(tmpYazici)
                End If
            End If
        Next
        labelObj.ClosePrint()
        satirlar.Clear()
    End Sub

    ''' <summary>
    ''' Adds two server tables to the caller's dataSet: FIRMASABITLERI, renamed FirmaSabit, and the
    ''' RAPOR_LISTE row linked to this design, renamed RaporBilgi. Each rename takes the last table
    ''' of the set, which is the one Merge has just added when the set has no table of that name
    ''' yet.
    ''' </summary>
    Public Sub DizaynAcRaporServer(act As Aksiyon, dizaynId As String, dataSet As DataSet, Optional filtreMetin As String = "")
        Dim dt As DataTable = Sabitler.DblServer.GetDataTableServer("SELECT * FROM FIRMASABITLERI ").Value
        Dim dtReport As DataTable = Sabitler.DblServer.GetDataTableServer("SELECT TOP 1 * FROM RAPOR_LISTE  WHERE ID=(SELECT TOP 1 RAPOR_ID FROM RAPOR_BELGE WHERE ID=" + dizaynId + ")").Value
        dataSet.Merge(dt)
        dataSet.Tables(dataSet.Tables.Count - 1).TableName = "FirmaSabit"
        dataSet.Merge(dtReport)
        dataSet.Tables(dataSet.Tables.Count - 1).TableName = "RaporBilgi"

        ' The queries above run outside Try, so their exceptions reach the caller instead of being
        ' logged here.
        Dim _report As New Report
        Try
            Dim strReportLocal As String = Sabitler.DblServer.Degerver("SELECT DOSYA FROM RAPOR_BELGE  WHERE ID=" & dizaynId)
            Dim con As New FastReport.Data.MsSqlDataConnection
            If Not String.IsNullOrWhiteSpace(strReportLocal) Then
                _report.LoadFromString(strReportLocal)
                ' A loaded design without a connection gets the default one, so the Connections(0)
                ' assignment below has a target.
                If _report.Dictionary.Connections.Count = 0 Then
                    con.Name = "ERP12ConStr"
                    con.LoginPrompt = False
                    con.CommandTimeout = 30
                    con.ConnectionString = Sabitler.DblServer.ServerConnectionStringBuilder.ConnectionString
                    _report.Dictionary.Connections.Add(con)
                    _report.RegisterData(dataSet, "RaporVeri")
                End If
                _report.Dictionary.Connections(0).ConnectionString = Sabitler.DblServer.ServerConnectionStringBuilder.ConnectionString
                ' Makes dataSet, including FirmaSabit and RaporBilgi, available to the report's
                ' data dictionary under the name RaporVeri.
                _report.RegisterData(dataSet, "RaporVeri")
            Else
                con.Name = "ERP12ConStr"
                con.LoginPrompt = False
                con.CommandTimeout = 30
                con.ConnectionString = Sabitler.DblServer.ServerConnectionStringBuilder.ConnectionString
                _report.Dictionary.Connections.Add(con)

                _report.RegisterData(dataSet, "RaporVeri")
            End If
            ' Removes the first RaporFiltre parameter, if any, so the Add below leaves one. Exit
            ' For stops right after RemoveAt, so the index never runs past the shortened
            ' collection.
            If _report.Dictionary.Parameters.Count > 0 Then
                For i As Int32 = 0 To _report.Dictionary.Parameters.Count - 1
                    If _report.Dictionary.Parameters(i).Name = "RaporFiltre" Then
                        _report.Dictionary.Parameters.RemoveAt(i)
                        Exit For
                    End If
                Next
            End If
            ' The double quotes make FastReport evaluate the filter as a string literal. Line
            ' breaks become semicolons, so "A" CRLF "B" is shown as "A;B".
            _report.Dictionary.Parameters.Add(New FastReport.Data.Parameter With {.Name = "RaporFiltre", .Expression = ControlChars.Quote + Replace(filtreMetin, vbCrLf, ";") + ControlChars.Quote})
            Select Case act
                Case Aksiyon.ONIZLEME
                    _report.Show()
                    _report.Pages(_report.Pages.Count - 1).Visible = True
                ' Same edit-and-confirm flow as in DizaynAc, writing to the server's RAPOR_BELGE
                ' table.
                Case Aksiyon.DIZAYN
                    Using designerForm = New FastReport.Design.StandardDesigner.DesignerForm()
                        designerForm.Designer.AskSave = False
                        designerForm.Designer.Report = _report
                        designerForm.ShowDialog()
                    End Using
                    Using SorMesajciFrm
                        SorMesajciFrm.MesajMetni = "DIZAYNI_KAYDI_SORUSU"
                        If SorMesajciFrm.ShowDialog = Windows.Forms.DialogResult.OK Then
                            Sabitler.DblServer.SaveRow("UPDATE RAPOR_BELGE SET DOSYA='" & _report.SaveToStringBase64() & "' WHERE ID=" & dizaynId, True)
                        End If
                    End Using
                ' Here both print actions go through YaziciSor and print one copy, and no FIS row
                ' is updated.
                Case Aksiyon.YAZDIR_DIREK
                    If Not YaziciSor(_report) Then
                        Exit Sub
                    End If
                    _report.Print()
                Case Aksiyon.YAZDIR
                    If Not YaziciSor(_report) Then
                        Exit Sub
                    End If
                    _report.Print()
            End Select
        Catch ex As Exception
            Sabitler.GetLog(GetType(BelgeDizayn).ToString).WriteError(ex)
            MsgBox(ex.Message)
        Finally
            _report.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Follows DizaynAcRaporServer, but reads and saves through a new LocalDataLayer and uses the
    ''' local connection string. Print actions first e-mail the report when zno has text, then print
    ''' Sabitler.RaporKopyaSayisi copies.
    ''' </summary>
    Public Sub DizaynAcXveZRaporu(act As Aksiyon, dizaynId As String, dataSet As DataSet, Optional filtreMetin As String = "", Optional zno As String = "")
        Dim dbl As New LocalDataLayer
        Dim dt As DataTable = dbl.GetDataTable("SELECT * FROM FIRMASABITLERI ").Value
        Dim dtReport As DataTable = dbl.GetDataTable("SELECT TOP 1 * FROM RAPOR_LISTE  WHERE ID=(SELECT TOP 1 RAPOR_ID FROM RAPOR_BELGE WHERE ID=" + dizaynId + ")").Value
        dataSet.Merge(dt)
        dataSet.Tables(dataSet.Tables.Count - 1).TableName = "FirmaSabit"
        dataSet.Merge(dtReport)
        dataSet.Tables(dataSet.Tables.Count - 1).TableName = "RaporBilgi"

        Dim _report As New Report
        Try

            Dim strReportLocal As String = dbl.GetString("SELECT DOSYA FROM RAPOR_BELGE  WHERE ID=" & dizaynId)
            Dim con As New FastReport.Data.MsSqlDataConnection
            If Not String.IsNullOrWhiteSpace(strReportLocal) Then
                _report.LoadFromString(strReportLocal)
                If _report.Dictionary.Connections.Count = 0 Then
                    con.Name = "ERP12ConStr"
                    con.LoginPrompt = False
                    con.CommandTimeout = 30
                    con.ConnectionString = Sabitler.DblLocal.LocalConnectionStringBuilder.ConnectionString
                    _report.Dictionary.Connections.Add(con)
                    _report.RegisterData(dataSet, "RaporVeri")
                End If
                _report.Dictionary.Connections(0).ConnectionString = Sabitler.DblLocal.LocalConnectionStringBuilder.ConnectionString

                _report.RegisterData(dataSet, "RaporVeri")
            Else
                con.Name = "ERP12ConStr"
                con.LoginPrompt = False
                con.CommandTimeout = 30
                con.ConnectionString = Sabitler.DblLocal.LocalConnectionStringBuilder.ConnectionString
                _report.Dictionary.Connections.Add(con)

                _report.RegisterData(dataSet, "RaporVeri")
            End If
            If _report.Dictionary.Parameters.Count > 0 Then
                For i As Int32 = 0 To _report.Dictionary.Parameters.Count - 1
                    If _report.Dictionary.Parameters(i).Name = "RaporFiltre" Then
                        _report.Dictionary.Parameters.RemoveAt(i)
                        Exit For
                    End If
                Next
            End If
            _report.Dictionary.Parameters.Add(New FastReport.Data.Parameter With {.Name = "RaporFiltre", .Expression = ControlChars.Quote + Replace(filtreMetin, vbCrLf, ";") + ControlChars.Quote})

            Select Case act
                Case Aksiyon.ONIZLEME
                    _report.Show()
                    _report.Pages(_report.Pages.Count - 1).Visible = True
                Case Aksiyon.DIZAYN
                    Using designerForm = New FastReport.Design.StandardDesigner.DesignerForm()
                        designerForm.Designer.AskSave = False
                        designerForm.Designer.Report = _report
                        designerForm.ShowDialog()
                    End Using
                    Using SorMesajciFrm
                        SorMesajciFrm.MesajMetni = "DIZAYNI_KAYDI_SORUSU"
                        If SorMesajciFrm.ShowDialog = Windows.Forms.DialogResult.OK Then
                            ' Saved through dbl, the same layer the design was read from at the
                            ' top.
                            dbl.SaveRow("UPDATE RAPOR_BELGE SET DOSYA='" & _report.SaveToStringBase64() & "' WHERE ID=" & dizaynId, True)
                        End If
                    End Using
                Case Aksiyon.YAZDIR_DIREK
                    If Not YaziciSor(_report) Then
                        Exit Sub
                    End If
                    Dim prepareYapildiMi As Boolean
                    ' A failed e-mail is reported inside EmailGonder, and the copies are still
                    ' printed.
                    EmailGonder(_report, zno, prepareYapildiMi)
                    ' The copy count comes from Sabitler.RaporKopyaSayisi; 0 or less prints
                    ' nothing, even though the e-mail may already have gone out.
                    For i As Int32 = 1 To Sabitler.RaporKopyaSayisi
                        _report.Print()
                    Next

                Case Aksiyon.YAZDIR
                    If Not YaziciSor(_report) Then
                        Exit Sub
                    End If
                    Dim prepareYapildiMi As Boolean
                    EmailGonder(_report, zno, prepareYapildiMi)
                    For i As Int32 = 1 To Sabitler.RaporKopyaSayisi
                        _report.Print()
                    Next

                ' OTOMATIK resolves without the Aksiyon prefix through the Imports at the top.
                ' This path shows no dialog and uses printer "101" when Sabitler.HasYazici finds
                ' it, otherwise "1".
                Case OTOMATIK
                    _report.PrintSettings.ShowDialog = False
                    _report.PrintSettings.Printer = If(Sabitler.HasYazici("101"), "101", "1")
                    Dim prepareYapildiMi As Boolean
                    EmailGonder(_report, zno, prepareYapildiMi)

                    For i As Int32 = 1 To Sabitler.RaporKopyaSayisi
                        _report.Print()
                    Next
            End Select
        Catch ex As Exception
            Sabitler.GetLog(GetType(BelgeDizayn).ToString).WriteError(ex)
            MsgBox(ex.Message)
        Finally
            _report.Dispose()
            ' Runs after every branch and after errors, releasing the local data layer together
            ' with the report.
            dbl.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Does nothing unless zno has text. It reads the current LOKASYON row for the sender account
    ''' and the ZMAIL recipients, which are separated by ";". The first recipient goes in To, and
    ''' the others, trimmed and without blanks or repeats of the first, go in CC: "A;B;;A" gives To
    ''' A and CC B.
    ''' </summary>
    Private Sub EmailGonder(fasReport As Report, zno As String, ByRef prepareYapildiMi As Boolean)
        prepareYapildiMi = False
        If Not String.IsNullOrWhiteSpace(zno) Then
            Using dt = Sabitler.DblLocal.GetDataTable("SELECT EMAIL_ADRES,AD,EMAIL_HOST,EMAIL_PORTNO,EMAIL_USER,EMAIL_PASSWORD,ISNULL(SSL,0) AS SSL,ISNULL(ZMAIL,'') AS ZMAIL FROM LOKASYON  WHERE ID=" & Sabitler.Lokasyon)
                If dt.NotNothing Then
                    ' ZMAIL is wrapped in ISNULL in the query, so a NULL arrives as an empty
                    ' string rather than DBNull.
                    Dim sendingMailAdress = dt.Value.Rows(0)("ZMAIL").ToString.Trim
                    Dim gonderilecekAdresLISTE As String() = Split(sendingMailAdress, ";")
                    ' If either the recipient list or the sender address is blank, the method
                    ' returns with no message. Only the first recipient is checked with
                    ' Sabitler.IsEmai.
                    If Not String.IsNullOrWhiteSpace(sendingMailAdress) AndAlso Not String.IsNullOrWhiteSpace(dt.Value.Rows(0)("EMAIL_ADRES").ToString) Then
                        If Sabitler.IsEmai(gonderilecekAdresLISTE(0)) Then
                            If Sabitler.IsEmai(dt.Value.Rows(0)("EMAIL_ADRES").ToString.Trim) Then
                                Dim pdfExport = New Export.Pdf.PDFExport()
                                Dim eMail = New Export.Email.EmailExport()
                                eMail.Account.Address = dt.Value.Rows(0)("EMAIL_ADRES").ToString
                                eMail.Account.Name = Sabitler.FirmaAdi & "/" & dt.Value.Rows(0)("AD").ToString
                                eMail.Account.Host = dt.Value.Rows(0)("EMAIL_HOST").ToString
                                eMail.Account.Port = Sabitler.CInt_(dt.Value.Rows(0)("EMAIL_PORTNO"), 0)
                                eMail.Account.UserName = dt.Value.Rows(0)("EMAIL_USER").ToString
                                eMail.Account.Password = dt.Value.Rows(0)("EMAIL_PASSWORD").ToString
                                eMail.Account.MessageTemplate = "XZReport"
                                ' SSL is wrapped in ISNULL as 0 in the query, so a missing value
                                ' becomes False instead of failing on DBNull.
                                eMail.Account.EnableSSL = dt.Value.Rows(0)("SSL")
                                eMail.Address = gonderilecekAdresLISTE(0).Trim
                                If InStr(sendingMailAdress, ";") > 0 Then
                                    Dim arrList = New ArrayList()
                                    For Each addr As String In gonderilecekAdresLISTE
                                        ' Compares trimmed values, so " A" after the first address
                                        ' "A" is not copied again.
                                        If addr.Trim <> gonderilecekAdresLISTE(0).Trim AndAlso Not String.IsNullOrWhiteSpace(addr) Then arrList.Add(addr.Trim)
                                    Next
                                    If arrList.Count > 0 Then eMail.CC = arrList.ToArray(GetType(String))
                                End If
                                ' The subject holds zno, the current time in the culture's default
                                ' format and the user name; the body is zno alone.
                                eMail.Subject = zno + " tarih (" + Now.ToString + ") Kullanici (" + Sabitler.KullaniciAd + ")"
                                eMail.MessageBody = zno
                                eMail.Export = pdfExport
                                ' Prepare runs before SendEmail, and prepareYapildiMi turns True
                                ' at this point even if sending then fails.
                                fasReport.Prepare()
                                prepareYapildiMi = True
                                ' A mail that cannot be sent is reported, and the report is still
                                ' printed.
                                Try
                                    eMail.SendEmail(fasReport)
                                Catch ex As Exception
                                    Sabitler.GetLog(GetType(BelgeDizayn).ToString).WriteError(ex)
                                    MsgBox(ex.Message)
                                End Try
                            Else
                                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, "GONDEREN_MAIL_ADRESI_YANLIS", dt.Value.Rows(0)("EMAIL_ADRES").ToString.Trim, True, 4000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                            End If
                        Else
                            ' Shown when the first ZMAIL entry fails Sabitler.IsEmai; the whole
                            ' ZMAIL text is passed to the message.
                            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, "GONDERILACEK_MAIL_ADRESI_YANLIS", dt.Value.Rows(0)("ZMAIL").ToString.Trim, True, 4000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                        End If
                    End If
                End If
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Returns True when the report can be printed. With one printer or none installed, the
    ''' report's current printer is kept without asking. With more, the YaziciSecimi form is shown,
    ''' and an empty choice returns False, which the callers treat as a cancel.
    ''' </summary>
    Private Function YaziciSor(fastReport As Report) As Boolean
        ' Set before the printer count check, so FastReport's own print dialog is off on both
        ' paths.
        fastReport.PrintSettings.ShowDialog = False
        If PrinterSettings.InstalledPrinters.Count > 1 Then

            Using secimForm = New YaziciSecimi
                secimForm.ShowDialog()
                If secimForm.SecilenYazici.ExEmpty Then
                    Return False
                Else
                    fastReport.PrintSettings.Printer = secimForm.SecilenYazici
                End If
            End Using
        End If
        Return True
    End Function


End Class
