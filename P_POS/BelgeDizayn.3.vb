' Loads report designs stored as text in RAPOR_BELGE and, depending on an Aksiyon value, previews
' them, opens them in the FastReport designer and saves them back, prints them, or turns them into
' plain text for raw printing or for Sabitler.Pbt990. Each public method follows the same path:
' read the design string, point the report's connection at a configured connection string, set
' report parameters, then branch on the action. Receipt printing then marks the FIS row as
' printed. The X/Z report path may first mail a PDF through EmailGonder, which prepares the report
' and tells the caller so the text path can skip a second Prepare. YaziciSor and SqlId are shared
' helpers.
Imports System.IO
Imports FastReport
Imports FastReport.Data
Imports FastReport.Export.Pdf
Imports FastReport.Utils
Imports System.Drawing.Printing
Imports FastReport.Export
Imports FastReport.Export.Email
Imports FastReport.Export.Text
Imports System.Configuration

Public Class BelgeDizayn
    Implements IDisposable
    ''' <summary>
    ''' The only state the class keeps; it records that Dispose ran and guards nothing else.
    ''' </summary>
    Private _disposed As Boolean = False

    Public Sub New()
        ' This is a process-wide FastReport setting, so it turns off the progress window for every
        ' report in the application, not just those opened here.
        Config.ReportSettings.ShowProgress = False
    End Sub

    ''' <summary>
    ''' Opens the receipt design dizaynId and binds it to the FIS row islemId through the FISID
    ''' parameter. The omitted islemId is Nothing, which for Long is 0, so the parameter becomes
    ''' "0". kopyaSayisi sets how many times the print cases repeat.
    ''' </summary>
    Public Sub DizaynAc(ByVal dizaynId As String, ByVal act As Aksiyon, Optional ByVal islemId As Long = Nothing, Optional ByVal kopyaSayisi As Integer = 1)
        Dim fasReport As New Report

        Try
            ' SqlId turns a non-numeric id into 0, so a bad id matches no row, and the empty
            ' design path below builds a blank report instead.
            Dim dosya = Sabitler.DblServer.Degerver("SELECT DOSYA FROM RAPOR_BELGE  WHERE ID=" & SqlId(dizaynId))
            Dim connection As MsSqlDataConnection

            If dosya <> "" Then
                ' A stored design must already contain at least one connection, because the next
                ' line indexes Connections(0). Without one, the exception is caught below and
                ' shown to the user.
                fasReport.LoadFromString(dosya)
                'Connection noktalarını Sabitlerdeki bağlantı notktasına aktarıyorum.
                fasReport.Dictionary.Connections(0).ConnectionString = ConfigurationManager.ConnectionStrings(Sabitler.DblServer.Server).ConnectionString
            Else
                ' With no stored design, a blank report gets a single connection, so the designer
                ' opens with a usable data source.
                connection = New MsSqlDataConnection()
                connection.Name = "ERP12ConStr"
                connection.LoginPrompt = False
                connection.CommandTimeout = 30
                connection.ConnectionString = ConfigurationManager.ConnectionStrings(Sabitler.DblServer.Server).ConnectionString
                fasReport.Dictionary.Connections.Add(connection)
            End If
            ' Clearing first leaves FISID as the only parameter, whatever parameters the stored
            ' design declared.
            fasReport.Dictionary.Parameters.Clear()
            fasReport.Dictionary.Parameters.Add(New Parameter() With {.Name = "FISID", .Expression = islemId.ToString})
            Select Case act
                Case Aksiyon.Onizleme
                    fasReport.Show()

                Case Aksiyon.Dizayn
                    Dim fasRportDesign As New FastReport.Design.StandardDesigner.DesignerForm()
                    fasRportDesign.Designer.AskSave = False
                    fasRportDesign.Designer.Report = fasReport
                    fasRportDesign.ShowDialog()
                    fasRportDesign.Dispose()

                    ' The save question is asked only after the designer closes. The design is
                    ' written back as Base64 text, which LoadFromString later reads.
                    Using My.Forms.SorMesajciFrm
                        SorMesajciFrm.MesajMetni = "DIZAYNI_KAYDI_SORUSU"
                        If SorMesajciFrm.ShowDialog = Windows.Forms.DialogResult.OK Then
                            Sabitler.DblServer.SaveRow("UPDATE RAPOR_BELGE SET DOSYA='" & fasReport.SaveToStringBase64 & "' WHERE ID=" & SqlId(dizaynId))
                        End If
                    End Using
                Case Aksiyon.YazdirDirek
                    ' Returning here means the user cancelled printer selection, so the receipt is
                    ' neither printed nor marked as printed.
                    If YaziciSor(fasReport) = False Then Return
                    For i = 1 To kopyaSayisi
                        fasReport.Print()
                    Next
                    ' Runs after the print loop, so YAZILDI is set once however many copies were
                    ' printed.
                    Sabitler.DblServer.SaveRow("UPDATE FIS SET YAZILDI=1 WHERE ID=" & islemId)

                ' Behaves the same as YazdirDirek in this method: printer choice, kopyaSayisi
                ' copies, then the FIS row is marked.
                Case Aksiyon.Yazdir
                    If YaziciSor(fasReport) = False Then Return

                    For n = 1 To kopyaSayisi
                        fasReport.Print()
                    Next
                    Sabitler.DblServer.SaveRow("UPDATE FIS SET YAZILDI=1 WHERE ID=" & islemId)

                Case Aksiyon.Dotmatrix
                    ' Prepare builds the pages that TextExport writes out; export needs a prepared
                    ' report.
                    fasReport.Prepare()

                    Dim export As New FastReport.Export.Text.TextExport() With {.EmptyLines = True}
                    ' A fixed file in the application folder is reused for each run. It is deleted
                    ' first so the export does not leave behind content from an earlier receipt.
                    Dim yazmaDosyasi As String = Application.StartupPath & "\YAZ.TXT"
                    If System.IO.File.Exists(yazmaDosyasi) Then
                        System.IO.File.Delete(yazmaDosyasi)
                    End If
                    export.Encoding = System.Text.Encoding.UTF8
                    fasReport.Export(export, yazmaDosyasi)

                    Dim sonuc As String = IO.File.ReadAllText(yazmaDosyasi)

                    ' Turkish letters are mapped to ASCII before the raw send: "İ" becomes "I"
                    ' and "ı" becomes "i".
                    sonuc = sonuc.Replace("Ü", "U").Replace("Ş", "S").Replace("Ç", "C").Replace("İ", "I").Replace("Ğ", "G").Replace("Ö", "O").Replace("ü", "u").Replace("ş", "s").Replace("ç", "c").Replace("ı", "i").Replace("ğ", "g").Replace("ö", "o")
                    ' The file is rewritten in place, and that rewritten file is what goes to the
                    ' printer below.
                    System.IO.File.WriteAllText(yazmaDosyasi, sonuc, System.Text.Encoding.UTF8)

                    ' Printer "1" is used unless more than one printer is installed. In that case
                    ' the user picks one, and an empty choice leaves the method without printing
                    ' or marking the row.
                    Dim yazici = 1.ToString

                    If PrinterSettings.InstalledPrinters.Count > 1 Then

                        Using instance As New YaziciSecimi
                            instance.ShowDialog()
                            If instance.SecilenYazici = String.Empty Then Exit Sub
                            yazici = instance.SecilenYazici
                        End Using
                    End If
                    For j = 1 To kopyaSayisi
                        ' SendFileToPrinter sends the file bytes as they are, so the FastReport
                        ' printer settings play no part in this case.
                        RawPrinterHelper.SendFileToPrinter(yazici, yazmaDosyasi)
                    Next
                    Sabitler.DblServer.SaveRow("UPDATE FIS SET YAZILDI=1 WHERE ID=" & islemId)
            End Select

            fasReport.Dispose()
        Catch ex As Exception
            Sabitler.GetLog(GetType(BelgeDizayn).ToString).WriteError(ex)
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Adds company constants (FirmaSabit) and the RAPOR_LISTE row that owns the design
    ''' (RaporBilgi) to the caller's dataSet, which changes that dataSet. The whole set is then
    ''' registered as RaporVeri and the report runs with a RaporFiltre parameter built from
    ''' filtreMetin.
    ''' </summary>
    Public Sub DizaynAcRapor(ByVal act As Aksiyon, ByVal dizaynId As String, ByVal dataSet As DataSet, Optional ByVal filtreMetin As String = "")
        Dim ds = Sabitler.DblServer.GetDataTableServer("SELECT * FROM FIRMASABITLERI ")
        Dim dsRapor = Sabitler.DblServer.GetDataTableServer("SELECT TOP 1 * FROM RAPOR_LISTE  WHERE ID=(SELECT TOP 1 RAPOR_ID FROM RAPOR_BELGE WHERE ID=" & SqlId(dizaynId) & ")")
        dataSet.Merge(ds)
        ' Renaming the last table relies on Merge having appended the merged table at the end of
        ' the collection.
        dataSet.Tables(dataSet.Tables.Count - 1).TableName = "FirmaSabit"
        dataSet.Merge(dsRapor)
        dataSet.Tables(dataSet.Tables.Count - 1).TableName = "RaporBilgi"
        Try
            Dim dosya = Sabitler.DblServer.Degerver("SELECT DOSYA FROM RAPOR_BELGE  WHERE ID=" & SqlId(dizaynId))
            Dim fasReport As New Report
            Dim connection As New MsSqlDataConnection()
            If dosya <> "" Then
                fasReport.LoadFromString(dosya)
                'Connection noktalarını Sabitlerdeki bağlantı notktasına aktarıyorum.

                If fasReport.Dictionary.Connections.Count = 0 Then

                    connection.Name = "ERP12ConStr"
                    connection.LoginPrompt = False
                    connection.CommandTimeout = 30
                    connection.ConnectionString = ConfigurationManager.ConnectionStrings(Sabitler.DblServer.Server).ConnectionString
                    fasReport.Dictionary.Connections.Add(connection)
                    fasReport.RegisterData(dataSet, "RaporVeri")
                End If
                fasReport.Dictionary.Connections(0).ConnectionString = ConfigurationManager.ConnectionStrings(Sabitler.DblServer.Server).ConnectionString
                fasReport.RegisterData(dataSet, "RaporVeri")

            Else
                connection.Name = "ERP12ConStr"
                connection.LoginPrompt = False
                connection.CommandTimeout = 30
                connection.ConnectionString = ConfigurationManager.ConnectionStrings(Sabitler.DblServer.Server).ConnectionString
                fasReport.Dictionary.Connections.Add(connection)
                fasReport.RegisterData(dataSet, "RaporVeri")
            End If

            ' An existing RaporFiltre is removed so that adding it again below leaves exactly one.
            ' Exit For is needed because RemoveAt shifts the indexes the loop is walking.
            If fasReport.Dictionary.Parameters.Count > 0 Then
                For i = 0 To fasReport.Dictionary.Parameters.Count - 1
                    If fasReport.Dictionary.Parameters(i).Name = "RaporFiltre" Then
                        fasReport.Dictionary.Parameters.RemoveAt(i)
                        Exit For
                    End If
                Next
            End If
            ' The filter text becomes a quoted string literal, with line breaks joined by
            ' semicolons. For example, "A=1" CRLF "B=2" gives the expression "A=1;B=2" wrapped in
            ' double quotes.
            fasReport.Dictionary.Parameters.Add(New Parameter() With {.Name = "RaporFiltre", .Expression = """" & Replace(filtreMetin, vbCrLf, ";") & """"})

            Select Case act
                Case Aksiyon.Onizleme
                    fasReport.Show()
                    ' After the preview call returns, the last page of the report is set visible.
                    fasReport.Pages(fasReport.Pages.Count - 1).Visible = True
                Case Aksiyon.Dizayn
                    Dim fasRportDesign As New FastReport.Design.StandardDesigner.DesignerForm()
                    fasRportDesign.Designer.AskSave = False
                    fasRportDesign.Designer.Report = fasReport
                    fasRportDesign.ShowDialog()
                    fasRportDesign.Dispose()
                    Using My.Forms.SorMesajciFrm
                        SorMesajciFrm.MesajMetni = "DIZAYNI_KAYDI_SORUSU"
                        If SorMesajciFrm.ShowDialog = Windows.Forms.DialogResult.OK Then
                            Sabitler.DblServer.SaveRow("UPDATE RAPOR_BELGE SET DOSYA='" & fasReport.SaveToStringBase64 & "' WHERE ID=" & SqlId(dizaynId))
                        End If
                    End Using
                ' Report printing prints one copy and does not update any FIS row.
                Case Aksiyon.YazdirDirek
                    If YaziciSor(fasReport) = False Then Return
                    fasReport.Print()
                Case Aksiyon.Yazdir
                    If YaziciSor(fasReport) = False Then Return
                    fasReport.Print()
            End Select
            fasReport.Dispose()
        Catch ex As Exception
            Sabitler.GetLog(GetType(BelgeDizayn).ToString).WriteError(ex)
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Works like DizaynAcRapor for X and Z reports, but reads and saves through a DataLayer and
    ''' binds the report to the "LOCAL" connection string. In the print cases it first may e-mail
    ''' the report as a PDF when zno is not blank. Copy counts come from Sabitler.RaporKopyaSayisi.
    ''' </summary>
    Public Sub DizaynAcXveZRaporu(ByVal act As Aksiyon, ByVal dizaynId As String, ByVal dataSet As DataSet, Optional ByVal filtreMetin As String = "", Optional zno As String = "")
        Dim dl = New DataLayer
        Dim ds = dl.GetDataTable("SELECT * FROM FIRMASABITLERI ")
        Dim dsRapor = dl.GetDataTable("SELECT TOP 1 * FROM RAPOR_LISTE  WHERE ID=(SELECT TOP 1 RAPOR_ID FROM RAPOR_BELGE WHERE ID=" & SqlId(dizaynId) & ")")
        dataSet.Merge(ds)
        dataSet.Tables(dataSet.Tables.Count - 1).TableName = "FirmaSabit"
        dataSet.Merge(dsRapor)
        dataSet.Tables(dataSet.Tables.Count - 1).TableName = "RaporBilgi"
        Try
            Dim dosya As String = dl.GetString("SELECT DOSYA FROM RAPOR_BELGE  WHERE ID=" & SqlId(dizaynId))
            Dim connection As New MsSqlDataConnection()
            Dim fasReport As New Report
            If dosya <> "" Then
                fasReport.LoadFromString(dosya)
                'Connection noktalarını Sabitlerdeki bağlantı notktasına aktarıyorum.
                If fasReport.Dictionary.Connections.Count = 0 Then
                    connection.Name = "ERP12ConStr"
                    connection.LoginPrompt = False
                    connection.CommandTimeout = 30
                    connection.ConnectionString = ConfigurationManager.ConnectionStrings("LOCAL").ConnectionString
                    fasReport.Dictionary.Connections.Add(connection)
                    fasReport.RegisterData(dataSet, "RaporVeri")
                End If
                fasReport.Dictionary.Connections(0).ConnectionString = ConfigurationManager.ConnectionStrings("LOCAL").ConnectionString
                fasReport.RegisterData(dataSet, "RaporVeri")
            Else
                connection.Name = "ERP12ConStr"
                connection.LoginPrompt = False
                connection.CommandTimeout = 30
                connection.ConnectionString = ConfigurationManager.ConnectionStrings("LOCAL").ConnectionString
                fasReport.Dictionary.Connections.Add(connection)
                fasReport.RegisterData(dataSet, "RaporVeri")
            End If

            If fasReport.Dictionary.Parameters.Count > 0 Then
                For i = 0 To fasReport.Dictionary.Parameters.Count - 1
                    If fasReport.Dictionary.Parameters(i).Name = "RaporFiltre" Then
                        fasReport.Dictionary.Parameters.RemoveAt(i)
                        Exit For
                    End If
                Next
            End If
            fasReport.Dictionary.Parameters.Add(New Parameter() With {.Name = "RaporFiltre", .Expression = """" & Replace(filtreMetin, vbCrLf, ";") & """"})

            ' Each case passes its own flag to EmailGonder. Only prepareYapildiMi is read
            ' afterwards, in the Pbt990 case.
            Dim emailYapildi As Boolean, hasYazdir As Boolean, otomatikYazdir As Boolean
            Dim prepareYapildiMi As Boolean
            Select Case act
                Case Aksiyon.Onizleme
                    fasReport.Show()
                    fasReport.Pages(fasReport.Pages.Count - 1).Visible = True
                Case Aksiyon.Dizayn
                    Dim fasRportDesign As New FastReport.Design.StandardDesigner.DesignerForm()
                    fasRportDesign.Designer.AskSave = False
                    fasRportDesign.Designer.Report = fasReport
                    fasRportDesign.ShowDialog()
                    fasRportDesign.Dispose()
                    Using My.Forms.SorMesajciFrm
                        SorMesajciFrm.MesajMetni = "DIZAYNI_KAYDI_SORUSU"
                        If SorMesajciFrm.ShowDialog = Windows.Forms.DialogResult.OK Then
                            dl.SaveRow("UPDATE RAPOR_BELGE SET DOSYA='" & fasReport.SaveToStringBase64 & "' WHERE ID=" & SqlId(dizaynId), True)
                        End If
                    End Using
                Case Aksiyon.YazdirDirek
                    If YaziciSor(fasReport) = False Then Return
                    ' Mailing happens before printing, and EmailGonder reports send errors itself,
                    ' so a failed mail still lets the copies print.
                    EmailGonder(fasReport, zno, emailYapildi)
                    For i = 1 To Sabitler.RaporKopyaSayisi
                        fasReport.Print()
                    Next
                Case Aksiyon.Yazdir
                    If YaziciSor(fasReport) = False Then Return
                    EmailGonder(fasReport, zno, hasYazdir)
                    For i = 1 To Sabitler.RaporKopyaSayisi
                        fasReport.Print()
                    Next
                Case Aksiyon.Otomatik
                    ' The printer is chosen without asking: "101" if Sabitler.FindYazici reports
                    ' it as present, otherwise "1".
                    fasReport.PrintSettings.ShowDialog = False
                    fasReport.PrintSettings.Printer = If(Sabitler.FindYazici("101"), "101", "1")
                    EmailGonder(fasReport, zno, otomatikYazdir)
                    For i = 1 To Sabitler.RaporKopyaSayisi
                        fasReport.Print()
                    Next
                Case Aksiyon.Pbt990
                    EmailGonder(fasReport, zno, prepareYapildiMi)
                    ' When EmailGonder already prepared the report for the PDF, it is not prepared
                    ' a second time before the text export.
                    If prepareYapildiMi = False Then fasReport.Prepare()
                    Dim export As New FastReport.Export.Text.TextExport() With {.EmptyLines = True}
                    Dim yazmaDosyasi As String = Application.StartupPath & "\YAZ.TXT"
                    If System.IO.File.Exists(yazmaDosyasi) Then
                        System.IO.File.Delete(yazmaDosyasi)
                    End If
                    export.Encoding = System.Text.Encoding.UTF8
                    fasReport.Export(export, yazmaDosyasi)
                    Dim yaziciSatirlari = New ArrayList
                    Using sr As New StreamReader(yazmaDosyasi)

                        While Not sr.EndOfStream
                            Dim line As String = sr.ReadLine.ToString
                            ' Blank and whitespace-only lines are dropped. Each remaining line
                            ' becomes one YaziciSatiri, and the same list is sent once per copy.
                            If line.Replace(vbNewLine, "").Trim <> "" Then
                                yaziciSatirlari.Add(New YaziciSatiri() With {.Text = line})
                            End If

                        End While

                        For i = 1 To Sabitler.RaporKopyaSayisi
                            Sabitler.Pbt990.FreFis(yaziciSatirlari)
                        Next
                    End Using
            End Select
            fasReport.Dispose()
        Catch ex As Exception
            Sabitler.GetLog(GetType(BelgeDizayn).ToString).WriteError(ex)
            MsgBox(ex.Message)
        Finally
            ' Finally also runs when a print case returns early after printer selection is
            ' cancelled, so the DataLayer is always disposed.
            dl.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' E-mails the prepared report as a PDF only when zno is not blank, the LOKASYON row for
    ''' Sabitler.Lokasyon exists, and both ZMAIL and EMAIL_ADRES are filled in. prepareYapildiMi is
    ''' reset to False on entry and becomes True only after Prepare runs, which happens just before
    ''' sending.
    ''' </summary>
    Private Sub EmailGonder(ByVal fasReport As Report, ByVal zno As String, ByRef prepareYapildiMi As Boolean)
        prepareYapildiMi = False
        If zno.Trim <> "" Then
            Dim bas = Sabitler.DblLocal.GetDataTable("SELECT EMAIL_ADRES,AD,EMAIL_HOST,EMAIL_PORTNO,EMAIL_USER,EMAIL_PASSWORD,ISNULL(SSL,0) AS SSL,ISNULL(ZMAIL,'') AS ZMAIL FROM LOKASYON " & _
                               " WHERE ID=" & Sabitler.Lokasyon)
            If bas.Rows.Count > 0 Then
                Dim aka As String = bas.Rows(0).Item("ZMAIL").ToString.Trim
                ' ZMAIL holds semicolon-separated recipients. The first becomes the To address and
                ' the others become CC. For "a@x;b@x;a@x", To is a@x and CC is b@x, because
                ' entries equal to the first are left out.
                Dim arrZmail() As String = Split(aka, ";")

                If aka <> "" AndAlso bas.Rows(0).Item("EMAIL_ADRES").ToString.Trim <> "" Then
                    ' Only the first recipient is checked with IsEmai. The CC entries are added as
                    ' written after trimming.
                    If Sabitler.IsEmai(arrZmail(0)) Then
                        If Sabitler.IsEmai(bas.Rows(0).Item("EMAIL_ADRES").ToString.Trim) Then
                            Dim pdfexp As New PDFExport()
                            Dim exp = New EmailExport()
                            exp.Account.Address = bas.Rows(0).Item("EMAIL_ADRES").ToString
                            exp.Account.Name = Sabitler.FirmaAdi & "/" & bas.Rows(0).Item("AD").ToString
                            exp.Account.Host = bas.Rows(0).Item("EMAIL_HOST").ToString
                            ' CInt_ gets 0 as its second argument, a port value for an
                            ' EMAIL_PORTNO that does not convert.
                            exp.Account.Port = Sabitler.CInt_(bas.Rows(0).Item("EMAIL_PORTNO"), 0)
                            exp.Account.UserName = bas.Rows(0).Item("EMAIL_USER").ToString
                            exp.Account.Password = bas.Rows(0).Item("EMAIL_PASSWORD").ToString
                            exp.Account.MessageTemplate = "XZReport"
                            exp.Account.EnableSSL = CBool(bas.Rows(0).Item("SSL"))
                            exp.Address = arrZmail(0).Trim
                            If InStr(aka, ";") > 0 Then
                                Dim arrCC As New ArrayList
                                For Each Adres In arrZmail
                                    If Adres.Trim <> arrZmail(0).Trim Then
                                        arrCC.Add(Adres.Trim)
                                    End If
                                Next
                                If arrCC.Count > 0 Then
                                    exp.CC = DirectCast(arrCC.ToArray(GetType(String)), String())
                                End If
                            End If
                            ' The subject combines zno, the current local time and the user name,
                            ' and zno alone is the body, so each X/Z mail can be told apart.
                            exp.Subject = zno & " tarih (" & Now.ToString & ") Kullanici (" & Sabitler.KullaniciAd & ")"
                            exp.MessageBody = zno
                            exp.Export = pdfexp
                            ' Prepare must run before SendEmail so the PDF export has pages. The
                            ' flag set next lets the Pbt990 case reuse this preparation.
                            fasReport.Prepare()
                            prepareYapildiMi = True
                            ' A mail that cannot be sent is reported, and the report is still
                            ' printed.
                            Try
                                exp.SendEmail(fasReport)
                            Catch ex As Exception
                                Sabitler.GetLog(GetType(BelgeDizayn).ToString).WriteError(ex)
                                MsgBox(ex.Message)
                            End Try
                        Else
                            Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.Hata, "GONDEREN_MAIL_ADRESI_YANLIS", bas.Rows(0).Item("EMAIL_ADRES").ToString.Trim, True, 4000, , , , Mesajci.MesajKonumu.Ustte)
                        End If
                    Else
                        Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.Hata, "GONDERILACEK_MAIL_ADRESI_YANLIS", bas.Rows(0).Item("ZMAIL").ToString.Trim, True, 4000, , , , Mesajci.MesajKonumu.Ustte)
                    End If
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Turns off FastReport's own print dialog. When more than one printer is installed, the user
    ''' picks one through YaziciSecimi, and an empty choice returns False so the caller stops. With
    ''' one printer or none, the report keeps its current printer setting and True is returned.
    ''' </summary>
    Private Function YaziciSor(ByVal fastReport As Report) As Boolean
        fastReport.PrintSettings.ShowDialog = False

        If PrinterSettings.InstalledPrinters.Count > 1 Then

            Using instance As New YaziciSecimi
                instance.ShowDialog()
                If instance.SecilenYazici = String.Empty Then Return False
                fastReport.PrintSettings.Printer = instance.SecilenYazici
            End Using
        End If
        Return True
    End Function

    ''' <summary>
    ''' Only an id that parses as a Long reaches SQL text, written back as digits. For example, "42"
    ''' gives "42", while "abc" or "12a" gives "0", which matches no row.
    ''' </summary>
    Private Shared Function SqlId(ByVal id As String) As String
        Dim sayi As Long
        If Long.TryParse(id, sayi) Then Return sayi.ToString
        Return "0"
    End Function

    ''' <summary>
    ''' Selects what the Dizayn methods do with the loaded report. Each method handles only some
    ''' values, and a value a method does not handle leaves the loaded report unused and disposes
    ''' it.
    ''' </summary>
    Public Enum Aksiyon
        Onizleme
        Yazdir
        YazdirDirek
        Dizayn
        Dotmatrix
        Pbt990
        Otomatik
    End Enum

    ''' <summary>
    ''' Follows the standard dispose pattern. SuppressFinalize is harmless here because the class
    ''' declares no finalizer.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
    ''' <summary>
    ''' Only sets _disposed. Reports, forms and the DataLayer are created and disposed inside each
    ''' method, so nothing is left to release here.
    ''' </summary>
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not _disposed Then
            _disposed = True
        End If
    End Sub

End Class
