Imports FastReport
Imports FastReport.Data
Imports FastReport.Utils
Imports FastReport.Export.Email
Imports Extensions

Public Class BelgeDizayn

#Region "Common"

    ''' <summary>
    ''' Lists the actions the open methods accept. Each method handles only some of them:
    ''' DizaynAcRaporServer has no case for DOTMATRIX or OTOMATIK, and DizaynAcXveZRaporu has none
    ''' for DOTMATRIX. With an unhandled value, the method only loads the layout and disposes it.
    ''' </summary>
    Public Enum Aksiyon
        ONIZLEME
        YAZDIR
        YAZDIR_DIREK
        DIZAYN
        DOTMATRIX
        OTOMATIK = 6
    End Enum

    ''' <summary>
    ''' Used by DizaynAc's print cases. BIR prints to the printer named "1" when Sabitler.HasYazici
    ''' reports it; any other case goes through YaziciSor.
    ''' </summary>
    Public Enum Yazici
        BIR = 1
        DIGER = 2
    End Enum

#End Region

#Region "Singleton"
    ''' <summary>
    ''' Created lazily on first access to GetInstance and shared after that.
    ''' </summary>
    Private Shared _instance As BelgeDizayn
    Private Shared ReadOnly [Lock] As Object = New Object()

    ''' <summary>
    ''' Private, so GetInstance is the only way to get an instance. FastReport's progress window is
    ''' a global setting, switched off once when the first instance is built.
    ''' </summary>
    Private Sub New()
        Config.ReportSettings.ShowProgress = False
    End Sub
    Public Shared ReadOnly Property GetInstance As BelgeDizayn
        Get
            ' The lock makes threads that race on first access all get the same object.
            SyncLock [Lock]
                If IsNothing(_instance) Then
                    _instance = New BelgeDizayn()
                End If
            End SyncLock
            Return _instance
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Loads a stored document layout by id and runs the chosen action, passing islemId to the
    ''' report as the FISID parameter. Every print path then marks that FIS row with YAZILDI=1.
    ''' Errors inside the try are logged and shown in a message box, not raised.
    ''' </summary>
    Public Sub DizaynAc(dizaynId As String, act As BelgeDizayn.Aksiyon, Optional islemId As Long = 0, Optional kopyaSayisi As Integer = 1, Optional yazici As BelgeDizayn.Yazici = BelgeDizayn.Yazici.DIGER)
        Dim fastReport = New Report
        Try
            ' An empty DOSYA means no layout has been saved yet. A blank report with a fresh
            ' connection is built instead, which the DIZAYN action can then fill and save.
            Dim b64 As String = Sabitler.DblServer.Degerver("SELECT DOSYA FROM RAPOR_BELGE  WHERE ID=" & DizaynNo(dizaynId))

            If Not String.IsNullOrWhiteSpace(b64) Then

                fastReport.LoadFromString(b64)
                ' Connections(0) requires the saved layout to hold at least one connection. Its
                ' connection string is replaced with the current server's, whatever the layout
                ' stored.
                fastReport.Dictionary.Connections(0).ConnectionString = Sabitler.DblServer.ServerConnectionStringBuilder.ConnectionString
            Else

                ' Uses the same name and settings as the connections built by the other open
                ' methods.
                Dim mssqlDataConnection As New MsSqlDataConnection With {
        .Name = "ERP12ConStr",
        .LoginPrompt = False,
        .CommandTimeout = 30,
        .ConnectionString = Sabitler.DblServer.ServerConnectionStringBuilder.ConnectionString
    }
                Dim cnn = mssqlDataConnection

                fastReport.Dictionary.Connections.Add(cnn)
            End If

            ' Clearing first makes FISID the only parameter the report sees, even if the saved
            ' layout defined others.
            fastReport.Dictionary.Parameters.Clear()
            fastReport.Dictionary.Parameters.Add(New FastReport.Data.Parameter() With {.Name = "FISID", .Expression = islemId.ToString()})
            Select Case act
                Case Aksiyon.ONIZLEME

                    fastReport.Show()
                    Exit Select

                Case Aksiyon.DIZAYN

                    ' The designer edits this report object in memory. Because AskSave is off,
                    ' closing it never prompts, and whether to save depends only on the question
                    ' that follows.
                    Dim dsgn As New FastReport.Design.StandardDesigner.DesignerForm
                    dsgn.Designer.AskSave = False
                    dsgn.Designer.Report = fastReport
                    dsgn.ShowDialog()
                    dsgn.Dispose()

                    ' The Using block disposes the form's default instance after the answer is
                    ' read.
                    Using SorMesajciFrm
                        SorMesajciFrm.MesajMetni = "DIZAYNI_KAYDI_SORUSU"
                        Dim dr = SorMesajciFrm.ShowDialog()
                        Select Case dr
                            Case DialogResult.OK
                                ' On OK, the edited layout is serialized to Base64 and written
                                ' into DOSYA, the same column the load reads back.
                                Sabitler.DblServer.SaveRow("UPDATE RAPOR_BELGE SET DOSYA='" & fastReport.SaveToStringBase64 & "' WHERE ID=" & DizaynNo(dizaynId), True)
                        End Select
                    End Using

                    Exit Select
                Case Aksiyon.YAZDIR_DIREK


                    ' With BIR and an existing printer "1", printing goes there without asking.
                    ' Otherwise, if YaziciSor returns False, the method leaves without printing or
                    ' marking the receipt.
                    If (yazici = BelgeDizayn.Yazici.BIR) AndAlso Sabitler.HasYazici("1") Then

                        fastReport.PrintSettings.Printer = "1"
                    Else
                        If Not YaziciSor(fastReport) Then Exit Sub
                    End If
                    ' A kopyaSayisi of 0 or less prints nothing, yet the receipt is still marked
                    ' as printed. islemId defaults to 0 when not passed.
                    For i = 1 To kopyaSayisi
                        fastReport.Print()
                    Next
                    Sabitler.DblServer.SaveRow("UPDATE FIS SET YAZILDI=1 WHERE ID=" & islemId, True)

                    Exit Select
                ' Runs the same steps as YAZDIR_DIREK.
                Case Aksiyon.YAZDIR
                    If (yazici = BelgeDizayn.Yazici.BIR) AndAlso Sabitler.HasYazici("1") Then
                        fastReport.PrintSettings.Printer = "1"
                    Else
                        If Not YaziciSor(fastReport) Then Exit Sub
                    End If
                    For i = 1 To kopyaSayisi
                        fastReport.Print()
                    Next
                    Sabitler.DblServer.SaveRow("UPDATE FIS SET YAZILDI=1 WHERE ID=" & islemId, True)
                    Exit Select
                ' Sends raw text instead of a graphic print job. There is no cancel path before
                ' the receipt is marked.
                Case Aksiyon.DOTMATRIX

                    DotmatriXYaz(fastReport)
                    Sabitler.DblServer.SaveRow("UPDATE FIS SET YAZILDI=1 WHERE ID=" & islemId, True)
                    Exit Select
            End Select
        Catch ex As Exception
            Sabitler.GetLog.Item(GetType(BelgeDizayn).ToString).WriteError(ex)
            MsgBox(ex.Message)
        Finally
            fastReport.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Turns the report into plain text and sends it to a raw printer piece by piece. Each form
    ''' feed ends a print job, and the user is prompted to load paper before the next page.
    ''' </summary>
    Private Sub DotmatriXYaz(fastReport As Report)
        ' Uses the printer named "1" by default; when more than one printer is installed, the
        ' choice comes from the YaziciSecimi dialog.
        Dim yaziciAdi = 1.ToString()
        If System.Drawing.Printing.PrinterSettings.InstalledPrinters.Count > 1 Then
            YaziciSecimi.ShowDialog()
            yaziciAdi = YaziciSecimi.SecilenYazici.ToString()
        End If

        ' These rendering settings are applied before Prepare so the prepared pages use them.
        fastReport.SmoothGraphics = False
        fastReport.TextQuality = FastReport.TextQuality.Regular
        fastReport.PrintSettings.Printer = yaziciAdi
        fastReport.Prepare()

        ' The export keeps text frames and page breaks, so page ends reach the text file as
        ' form-feed characters, which the loop below watches for.
        Dim exPdf As New FastReport.Export.Text.TextExport With {
            .EmptyLines = False,
            .TextFrames = True,
            .PageBreaks = True,
            .DataOnly = False,
            .Encoding = System.Text.Encoding.UTF8
        }

        ' Any earlier YAZ.TXT in the startup folder is deleted before the export writes a new one,
        ' which is then read back whole. Every call uses this same path.
        Dim fileName = Application.StartupPath & "\YAZ.TXT"
        If IO.File.Exists(fileName) Then IO.File.Delete(fileName)
        fastReport.Export(exPdf, fileName)
        Dim fileTextAll = IO.File.ReadAllText(fileName)


        ' Turkish letters are mapped to plain ASCII before raw sending; for example, "Şeker"
        ' becomes "Seker". İ becomes I and ı becomes i.
        fileTextAll = fileTextAll.Replace("Ü", "U").Replace("Ş", "S").Replace("Ç", "C").Replace("İ", "I").Replace("Ğ", "G").Replace("Ö", "O").Replace("ü", "u").Replace("ş", "s").Replace("ç", "c").Replace("ı", "i").Replace("ğ", "g").Replace("ö", "o")
        Dim arrayFileText = Sabitler.StringToListf(Of String)(fileTextAll)
        ' totalLen starts at the piece count minus one and drops after each send. With 5 pieces it
        ' is 1 after the third, so a form feed there triggers the paper prompt; after the fourth
        ' it is 0, and no prompt appears.
        Dim totalLen = arrayFileText.Count - 1
        Dim rawHelper = New RawPrinterHelper
        rawHelper.OpenPrint(yaziciAdi)
        ' total is the page number shown in the paper prompt, so the first prompt shows 2.
        Dim total = 1

        For Each fileText As String In arrayFileText
            rawHelper.SendStringToPrinter(yaziciAdi, fileText)
            totalLen -= 1
            ' A piece containing a form feed closes the current raw job. A new job opens only when
            ' more pieces remain.
            If fileText.Contains(vbFormFeed) Then
                rawHelper.ClosePrint()
                If totalLen > 0 Then
                    total += 1
                    ' The answer is not read, so the question only pauses printing until the user
                    ' dismisses it.
                    Sabitler.SorSoru("DIGER_SAYFA_ICIN_KAGIT_YERLESTIRIN", "DIKKAT", total.ToString, False, False, False, "EVET", "HAYIR", 0, False)
                    rawHelper.OpenPrint(yaziciAdi)
                End If
            End If
        Next
        rawHelper.ClosePrint()
        arrayFileText.Clear()


    End Sub
    ''' <summary>
    ''' Opens a server report layout over the caller's data. Company constants and the report's
    ''' RAPOR_LISTE row are merged into dataSet as FirmaSabit and RaporBilgi, the whole set is
    ''' registered as RaporVeri, and filtreMetin is passed in as the RaporFiltre parameter. The
    ''' caller's dataSet keeps the added tables.
    ''' </summary>
    Public Sub DizaynAcRaporServer(act As BelgeDizayn.Aksiyon, dizaynId As String, dataSet As DataSet, Optional ByVal filtreMetin As String = "")
        ' These queries and the merges run before the try, so their exceptions reach the caller
        ' instead of being logged and shown.
        Dim dtSfirm = Sabitler.DblServer.GetDataTableServer("SELECT * FROM FIRMASABITLERI ").Value
        Dim dtRaporBilgi = Sabitler.DblServer.GetDataTableServer("SELECT TOP 1 * FROM RAPOR_LISTE  WHERE ID=(SELECT TOP 1 RAPOR_ID FROM RAPOR_BELGE WHERE ID=" & DizaynNo(dizaynId) & ")").Value

        dataSet.Merge(dtSfirm)
        ' Renames the last table in dataSet. That table is the merged one only when Merge added a
        ' new table, not when it merged into an existing table with the same name.
        dataSet.Tables(dataSet.Tables.Count - 1).TableName = "FirmaSabit"
        dataSet.Merge(dtRaporBilgi)
        dataSet.Tables(dataSet.Tables.Count - 1).TableName = "RaporBilgi"
        Try
            Dim b64 As String = Sabitler.DblServer.Degerver("SELECT DOSYA FROM RAPOR_BELGE  WHERE ID=" & DizaynNo(dizaynId))

            Dim fastReport = New Report
            Dim mssqlDataConnection As New MsSqlDataConnection
            If Not String.IsNullOrWhiteSpace(b64) Then

                fastReport.LoadFromString(b64)
                ' A saved layout with no connections gets one added, so Connections(0) below
                ' always exists.
                If fastReport.Dictionary.Connections.Count = 0 Then

                    mssqlDataConnection.Name = "ERP12ConStr"
                    mssqlDataConnection.LoginPrompt = False
                    mssqlDataConnection.CommandTimeout = 30
                    mssqlDataConnection.ConnectionString = Sabitler.DblServer.ServerConnectionStringBuilder.ConnectionString
                    Dim cnn = mssqlDataConnection

                    fastReport.Dictionary.Connections.Add(cnn)

                    fastReport.RegisterData(dataSet, "RaporVeri")

                End If
                ' Points the first connection at the current server. RegisterData then runs for
                ' every saved layout, including those that just registered above.
                fastReport.Dictionary.Connections(0).ConnectionString = Sabitler.DblServer.ServerConnectionStringBuilder.ConnectionString
                fastReport.RegisterData(dataSet, "RaporVeri")


            Else

                Dim mssqlDataConnection2 As New MsSqlDataConnection With {
    .Name = "ERP12ConStr",
    .LoginPrompt = False,
    .CommandTimeout = 30,
    .ConnectionString = Sabitler.DblServer.ServerConnectionStringBuilder.ConnectionString
}
                Dim cnn = mssqlDataConnection2

                fastReport.Dictionary.Connections.Add(cnn)

                fastReport.RegisterData(dataSet, "RaporVeri")

            End If
            ' Removes the first saved RaporFiltre so the parameter added below replaces it. Exit
            ' For matters because RemoveAt shifts later items while the loop bound stays fixed.
            If fastReport.Dictionary.Parameters.Count > 0 Then

                For i = 0 To fastReport.Dictionary.Parameters.Count - 1
                    If fastReport.Dictionary.Parameters(i).Name = "RaporFiltre" Then
                        fastReport.Dictionary.Parameters.RemoveAt(i)
                        Exit For
                    End If
                Next
            End If

            ' The filter becomes a quoted string expression, with each line break turned into a
            ' semicolon; for example, "Kasa: 2" newline "Depo: 5" becomes "Kasa: 2;Depo: 5".
            fastReport.Dictionary.Parameters.Add(New FastReport.Data.Parameter() With {.Name = "RaporFiltre", .Expression = """" & Replace(filtreMetin, vbNewLine, ";") & """"})

            Select Case act
                Case Aksiyon.ONIZLEME

                    fastReport.Show()
                    With fastReport.Pages(fastReport.Pages.Count - 1)

                        .Visible = True
                    End With
                    Exit Select

                Case Aksiyon.DIZAYN

                    Dim dsgn As New FastReport.Design.StandardDesigner.DesignerForm
                    dsgn.Designer.AskSave = False
                    dsgn.Designer.Report = fastReport
                    dsgn.ShowDialog()
                    dsgn.Dispose()

                    Using SorMesajciFrm
                        SorMesajciFrm.MesajMetni = "DIZAYNI_KAYDI_SORUSU"
                        Dim dr = SorMesajciFrm.ShowDialog()
                        Select Case dr
                            Case DialogResult.OK
                                Sabitler.DblServer.SaveRow("UPDATE RAPOR_BELGE SET DOSYA='" & fastReport.SaveToStringBase64 & "' WHERE ID=" & DizaynNo(dizaynId), True)
                        End Select
                    End Using

                    Exit Select
                ' Unlike DizaynAc, both print cases here print one copy and mark no receipt. A
                ' False from YaziciSor leaves without printing.
                Case Aksiyon.YAZDIR_DIREK

                    If Not YaziciSor(fastReport) Then Exit Sub

                    fastReport.Print()
                    Exit Select
                Case Aksiyon.YAZDIR

                    If Not YaziciSor(fastReport) Then Exit Sub
                    fastReport.Print()
                    Exit Select
            End Select
            fastReport.Dispose()
        Catch ex As Exception
            Sabitler.GetLog.Item(GetType(BelgeDizayn).ToString).WriteError(ex)
            MsgBox(ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Parses the id as an invariant-culture integer and writes it back. Only a plain number
    ''' reaches the SQL text: " 0042 " gives "42", and "12a" throws a FormatException before any
    ''' query runs.
    ''' </summary>
    Private Shared Function DizaynNo(dizaynId As String) As String
        Return Long.Parse(dizaynId, System.Globalization.NumberStyles.Integer, System.Globalization.CultureInfo.InvariantCulture).ToString(System.Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Turns off FastReport's own print dialog. When the setting is off, printer "1" is used
    ''' without asking. With one or no installed printers, the report's current printer is kept.
    ''' Returns False only when the selection dialog ends with an empty choice.
    ''' </summary>
    Private Function YaziciSor(fastReport As Report) As Boolean
        fastReport.PrintSettings.ShowDialog = False
        If Not Sabitler.PosRaporlardaYaziciSor Then
            fastReport.PrintSettings.Printer = "1"
            Return True
        End If

        If System.Drawing.Printing.PrinterSettings.InstalledPrinters.Count > 1 Then
            Using yazicim As YaziciSecimi = New YaziciSecimi
                yazicim.ShowDialog()
                If yazicim.SecilenYazici.ExEmpty Then Return False
                fastReport.PrintSettings.Printer = yazicim.SecilenYazici
            End Using

        End If
        Return True
    End Function

    ''' <summary>
    ''' Works like DizaynAcRaporServer, but reads the constants, report info and layout from the
    ''' local database. Its print cases first email the report as PDF when zno is given, then print
    ''' Sabitler.RaporKopyaSayisi copies.
    ''' </summary>
    Public Sub DizaynAcXveZRaporu(act As Aksiyon, dizaynId As String, dataSet As DataSet, Optional ByVal filtreMetin As String = "", Optional ByVal zno As String = "")
        ' lData stays open for the whole method, so a DIZAYN save writes to the local RAPOR_BELGE,
        ' not to the server.
        Using lData = New LocalDataLayer
            Dim dtSfirm = lData.GetDataTable("SELECT * FROM FIRMASABITLERI ").Value
            Dim dtRaporBilgi = lData.GetDataTable("SELECT TOP 1 * FROM RAPOR_LISTE  WHERE ID=(SELECT TOP 1 RAPOR_ID FROM RAPOR_BELGE WHERE ID=" & DizaynNo(dizaynId) & ")").Value

            dataSet.Merge(dtSfirm)
            dataSet.Tables(dataSet.Tables.Count - 1).TableName = "FirmaSabit"
            dataSet.Merge(dtRaporBilgi)
            dataSet.Tables(dataSet.Tables.Count - 1).TableName = "RaporBilgi"

            Dim fastReport = New Report
            Try
                Dim b64 As String = lData.GetString("SELECT DOSYA FROM RAPOR_BELGE  WHERE ID=" & DizaynNo(dizaynId))

                Dim mssqlDataConnection As New MsSqlDataConnection
                If Not String.IsNullOrWhiteSpace(b64) Then

                    fastReport.LoadFromString(b64)
                    If fastReport.Dictionary.Connections.Count = 0 Then

                        mssqlDataConnection.Name = "ERP12ConStr"
                        mssqlDataConnection.LoginPrompt = False
                        mssqlDataConnection.CommandTimeout = 30
                        mssqlDataConnection.ConnectionString = Sabitler.DblLocal.LocalConnectionStringBuilder.ConnectionString
                        Dim cnn = mssqlDataConnection

                        fastReport.Dictionary.Connections.Add(cnn)

                        fastReport.RegisterData(dataSet, "RaporVeri")
                    End If

                    ' The connection points at the local database, unlike the server variant.
                    fastReport.Dictionary.Connections(0).ConnectionString = Sabitler.DblLocal.LocalConnectionStringBuilder.ConnectionString
                    fastReport.RegisterData(dataSet, "RaporVeri")

                Else

                    Dim cnn As New MsSqlDataConnection With {
        .Name = "ERP12ConStr",
        .LoginPrompt = False,
        .CommandTimeout = 30,
        .ConnectionString = Sabitler.DblLocal.LocalConnectionStringBuilder.ConnectionString
    }

                    fastReport.Dictionary.Connections.Add(cnn)

                    fastReport.RegisterData(dataSet, "RaporVeri")

                End If
                If fastReport.Dictionary.Parameters.Count > 0 Then

                    For i = 0 To fastReport.Dictionary.Parameters.Count - 1
                        If fastReport.Dictionary.Parameters(i).Name = "RaporFiltre" Then
                            fastReport.Dictionary.Parameters.RemoveAt(i)
                            Exit For
                        End If
                    Next
                End If
                fastReport.Dictionary.Parameters.Add(New FastReport.Data.Parameter() With {.Name = "RaporFiltre", .Expression = """" & Replace(filtreMetin, vbNewLine, ";") & """"})

                Select Case act
                    Case Aksiyon.ONIZLEME
                        fastReport.Show()
                        With fastReport.Pages(fastReport.Pages.Count - 1)
                            .Visible = True
                        End With
                        Exit Select

                    Case Aksiyon.DIZAYN

                        Dim dsgn As New FastReport.Design.StandardDesigner.DesignerForm
                        dsgn.Designer.AskSave = False
                        dsgn.Designer.Report = fastReport
                        dsgn.ShowDialog()
                        dsgn.Dispose()

                        Using SorMesajciFrm
                            SorMesajciFrm.MesajMetni = "DIZAYNI_KAYDI_SORUSU"
                            Dim dr = SorMesajciFrm.ShowDialog()
                            Select Case dr
                                Case DialogResult.OK
                                    lData.SaveRow("UPDATE RAPOR_BELGE SET DOSYA='" & fastReport.SaveToStringBase64 & "' WHERE ID=" & DizaynNo(dizaynId), True)
                            End Select
                        End Using

                        Exit Select
                    Case Aksiyon.YAZDIR_DIREK

                        If Not YaziciSor(fastReport) Then Exit Sub
                        Dim prepareYapildiMi As Boolean
                        ' The email goes out before printing; a failed send is reported in
                        ' EmailGonder and the copies still print.
                        EmailGonder(fastReport, zno, prepareYapildiMi)

                        For i = 1 To Sabitler.RaporKopyaSayisi
                            fastReport.Print()
                        Next
                        Exit Select
                    Case Aksiyon.YAZDIR

                        If Not YaziciSor(fastReport) Then Exit Sub
                        Dim prepareYapildiMi As Boolean
                        EmailGonder(fastReport, zno, prepareYapildiMi)
                        For i = 1 To Sabitler.RaporKopyaSayisi
                            fastReport.Print()
                        Next
                        Exit Select
                    ' Prints without any prompt: to printer "101" if it exists, otherwise to "1".
                    Case Aksiyon.OTOMATIK
                        fastReport.PrintSettings.ShowDialog = False
                        fastReport.PrintSettings.Printer = If(Sabitler.HasYazici("101"), "101", "1")
                        Dim prepareYapildiMi As Boolean
                        EmailGonder(fastReport, zno, prepareYapildiMi)
                        For i = 1 To Sabitler.RaporKopyaSayisi
                            fastReport.Print()
                        Next

                End Select
            Catch ex As Exception
                Sabitler.GetLog.Item(GetType(BelgeDizayn).ToString).WriteError(ex)
                MsgBox(ex.Message)
            Finally
                fastReport.Dispose()
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Mails the report as PDF using the location's mail account, only when zno is non-empty. The
    ''' first ZMAIL address is the To address and the others go to CC. An invalid sender or first
    ''' recipient shows an error message instead of sending.
    ''' </summary>
    Private Sub EmailGonder(fasReport As Report, zno As String, ByRef prepareYapildiMi As Boolean)
        prepareYapildiMi = False

        If Not String.IsNullOrWhiteSpace(zno) Then
            Using result = Sabitler.DblLocal.GetDataTable("SELECT EMAIL_ADRES,AD,EMAIL_HOST,EMAIL_PORTNO,EMAIL_USER,EMAIL_PASSWORD,ISNULL(SSL,0) AS SSL,ISNULL(ZMAIL,'') AS ZMAIL FROM LOKASYON  WHERE ID=" & Sabitler.Lokasyon)
                If result.NotNothing Then
                    ' Rows(0) requires the LOKASYON query to return a row.
                    Dim email = result.Value.Rows(0)("ZMAIL").ToString.Trim
                    Dim mls As String() = Split(email, ";")
                    ' If ZMAIL or the sender address is blank, nothing is sent and no message
                    ' appears.
                    If (Not String.IsNullOrWhiteSpace(email) AndAlso Not String.IsNullOrWhiteSpace(result.Value.Rows(0)("EMAIL_ADRES").ToString)) Then
                        ' Only the first recipient is checked with IsEmai; the CC entries are not.
                        If Sabitler.IsEmai(mls(0)) Then
                            If Sabitler.IsEmai(result.Value.Rows(0)("EMAIL_ADRES").ToString.Trim()) Then

                                Dim pdfExport As New FastReport.Export.Pdf.PDFExport
                                Dim emailexp As FastReport.Export.Email.EmailExport = New FastReport.Export.Email.EmailExport()
                                emailexp.Account.Address = result.Value.Rows(0)("EMAIL_ADRES").ToString()
                                emailexp.Account.Name = Sabitler.FirmaAdi & "/" & result.Value.Rows(0)("AD").ToString()
                                emailexp.Account.Host = result.Value.Rows(0)("EMAIL_HOST").ToString()
                                emailexp.Account.Port = Sabitler.CInt_(result.Value.Rows(0)("EMAIL_PORTNO"), 0)
                                emailexp.Account.UserName = result.Value.Rows(0)("EMAIL_USER").ToString()
                                emailexp.Account.Password = result.Value.Rows(0)("EMAIL_PASSWORD").ToString()
                                emailexp.Account.MessageTemplate = "XZReport"
                                emailexp.Account.EnableSSL = CBool(result.Value.Rows(0)("SSL"))
                                emailexp.Address = mls(0).Trim

                                ' Entries equal to the first address are left out of CC; for
                                ' example, "a@x;b@y;a@x" gives CC "b@y" only.
                                If InStr(email, ";") > 0 Then
                                    Dim arrList As New ArrayList

                                    For Each el In mls
                                        If el.Trim <> mls(0).Trim AndAlso Not String.IsNullOrWhiteSpace(el) Then
                                            arrList.Add(el.Trim)
                                        End If
                                    Next
                                    If arrList.Count > 0 Then
                                        emailexp.CC = CType(arrList.ToArray(GetType(String)), String())
                                    End If

                                End If


                                ' The subject combines zno, the current time and the user name;
                                ' the body is zno alone.
                                emailexp.Subject = zno & " tarih (" & Now().ToString & ") Kullanici (" & Sabitler.KullaniciAd & ")"
                                emailexp.MessageBody = zno
                                emailexp.Export = pdfExport
                                ' Prepare runs here so the export has pages to send. The later
                                ' Print calls use the same report object.
                                fasReport.Prepare()
                                prepareYapildiMi = True
                                ' A mail that cannot be sent is reported, and the report is still
                                ' printed.
                                Try
                                    emailexp.SendEmail(fasReport)
                                Catch ex As Exception
                                    Sabitler.GetLog.Item(GetType(BelgeDizayn).ToString).WriteError(ex)
                                    MsgBox(ex.Message)
                                End Try
                            Else
                                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, "GONDEREN_MAIL_ADRESI_YANLIS", result.Value.Rows(0)("EMAIL_ADRES").ToString.Trim, True, 4000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                            End If
                        Else
                            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, "GONDERILACEK_MAIL_ADRESI_YANLIS", result.Value.Rows(0)("ZMAIL").ToString.Trim, True, 4000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                        End If
                    End If

                End If
            End Using
        End If

    End Sub


End Class
