Imports System.Data.SqlClient
Imports System.Configuration
Imports DevExpress.XtraEditors
''' <summary>
''' Maintenance jobs for the SQL Server database whose connection-string name is held in Data:
''' rebuilding indexes, emptying demo or all data, and rebuilding the SEQUNCES table. Index and
''' emptying jobs first call DosyayiNettenIndir to fetch a fresh script into the startup folder.
''' They then split the script into batches and run each one through DatadaYap on its own
''' connection. Errors and progress are reported through the Mesaj event, and an optional
''' ProgressBarControl advances once per non-blank batch. Data must be set before any public method
''' is called, because every query and connection looks it up.
''' </summary>
Public Class ISLEMLER
    Public ValueTable As Hashtable
#Region "Mecbur tablolar"
    'Sequeces ,replication ,trigger gibi nesnelere bağlı olan ve update,ınsert,delet işlemlerini yapamayan tablolar
    Public MecburiTablolar As New ArrayList
#End Region

    Public Sub New()
        MecburiTablolar.Add("MARKET_KASA_TERAZI_MARKALARI")
        MecburiTablolar.Add("POS_ALINACAK_TABLOLAR")
        MecburiTablolar.Add("STOK_KDV_SIRA")
        MecburiTablolar.Add("FIS_DETAY_SATIR_TURU")
        MecburiTablolar.Add("E_FATURA_TIPI")
        MecburiTablolar.Add("E_FATURA_KABUL_DURUMU")
        MecburiTablolar.Add("STOK_SEVIYE_UYARISI")
        MecburiTablolar.Add("SEQUNCES")
        MecburiTablolar.Add("RAPOR_BELGE")
        MecburiTablolar.Add("FINANS_ISLEM_TURU")
        MecburiTablolar.Add("POS_SIPARIS_TIPI")
        MecburiTablolar.Add("LOKASYON_TALEP_TIP")
        MecburiTablolar.Add("FIS_BASIM_TIPI")
        MecburiTablolar.Add("INTERNET_ODEME_SEKLI")
        MecburiTablolar.Add("CARI_PROTOKOL_TANIM")
        MecburiTablolar.Add("PC_AD")
        MecburiTablolar.Add("RECETE_TIPI")
        MecburiTablolar.Add("FIS_TURU")
        MecburiTablolar.Add("POS_PAKET_DURUMU")
        MecburiTablolar.Add("_EKTABLOLAR")
    End Sub

#Region "Fonksiyonlar"
    ''' <summary>
    ''' Name of an entry in the configuration ConnectionStrings section, not a connection string
    ''' itself. It is passed to DataLayer calls and used as the key in DatadaYap.
    ''' </summary>
    Private _Data As String
    Property Data() As String
        Set(ByVal value As String)
            _Data = value
        End Set
        Get
            Return _Data
        End Get
    End Property
    Public Event Mesaj(ByVal d As String)
    Public Event NumberReceived(ByVal d As Integer)
    Private Sub DegistiEvent(ByVal drm As String)
        RaiseEvent Mesaj(drm)
    End Sub
    ''' <summary>
    ''' The steps run in a fixed order: download the script, drop the current indexes, switch on
    ''' READ_COMMITTED_SNAPSHOT if it is off, then apply the script. If the download fails, nothing
    ''' is touched.
    ''' </summary>
    Public Sub Indexle(Optional p As ProgressBarControl = Nothing)
        Dim dosya As String = "INDEX" & EXE_VERSIYONU.ToString & ".txt"
        If DosyayiNettenIndir(dosya) Then

            If Not IsNothing(p) Then
                p.Reset()
                p.Position = 0
            End If
            RaiseEvent Mesaj("İndexler alınıyor")
            Dim dbl As New DataLayer
            IndexleriSil(dbl)
            RaiseEvent Mesaj("Kontroller yapılıyor")
            Dim dbname As String = String.Empty
            ' The database name comes from the InitialCatalog of the config entry named Data. If
            ' no entry matches, dbname stays empty and the snapshot step is skipped.
            For Each p2 As System.Configuration.ConnectionStringSettings In ConfigurationManager.ConnectionStrings
                If p2.Name = Data Then
                    Dim ConnectionString As String = p2.ToString
                    Dim builder As System.Data.SqlClient.SqlConnectionStringBuilder = New System.Data.SqlClient.SqlConnectionStringBuilder(ConnectionString)
                    dbname = builder.InitialCatalog
                End If
            Next
            If dbname <> "" Then
                ' Single quotes are doubled so the name stays a valid string literal inside the
                ' query.
                If Not dbl.GetBoolen("SELECT is_read_committed_snapshot_on FROM sys.databases WHERE name= '" + dbname.Replace("'", "''") + "'", Data) Then
                    RaiseEvent Mesaj("Set READ_COMMITTED_SNAPSHOT ON")
                    ' Closing brackets are doubled so the name stays a valid bracketed identifier.
                    Dim SQL As String = "ALTER DATABASE [" + dbname.Replace("]", "]]") + "] Set READ_COMMITTED_SNAPSHOT On"
                    dbl.SaveRow(SQL, Data)
                End If
            End If
            If Data <> "" Then
                RaiseEvent Mesaj("İndexler yeniden oluşturuluyor")
                Index_Uygula(dosya, "GO-GO", p)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Each row returned for ALL_KONTROL carries a ready-made statement in its ST column, and each
    ''' one is executed in turn. A statement that fails is reported by its own text, and the
    ''' remaining rows still run.
    ''' </summary>
    Private Sub IndexleriSil(Optional ByVal dbl As DataLayer = Nothing)
        If IsNothing(dbl) Then
            dbl = New DataLayer
        End If
        RaiseEvent Mesaj("İndexler alınıyor")
        Dim SQL As String = "ALL_KONTROL"
        Dim DrIndex As DataTable = dbl.GetDataTable(SQL, Data)
        RaiseEvent Mesaj("İndexler siliniyor")
        If DrIndex.Rows.Count > 0 Then
            For i As Integer = 0 To DrIndex.Rows.Count - 1
                SQL = DrIndex.Rows(i)("ST").ToString()
                If Not dbl.SaveRow(SQL, Data) Then
                    RaiseEvent Mesaj(DrIndex.Rows(i)("ST").ToString())
                End If
            Next
        End If
        ' Runs whether or not any drop statement failed.
        dbl.SaveRow("EXEC ALL_DELETE_STATISTIK", Data)
    End Sub
    ''' <summary>
    ''' Splits the file on the literal text in splt, which is a plain string split and not a regex.
    ''' With "GO-GO", the text "A GO-GO B" yields two batches. The progress maximum counts blank
    ''' pieces too, but only non-blank ones step the bar.
    ''' </summary>
    Private Sub Index_Uygula(ByVal dosya As String, Optional ByVal splt As String = "GO-GO", Optional ByVal p As ProgressBarControl = Nothing)
        Dim Sonuc As Boolean = True
        Try
            Dim lines As String()
            lines = Split(System.IO.File.ReadAllText(Application.StartupPath + "/" + dosya), splt)

            If Not IsNothing(p) Then
                p.Reset()
                p.Properties.Maximum = lines.Count
                p.Position = 0
            End If
            Dim sayi As Integer = 0
            For Each line As String In lines
                If line.Trim <> "" Then
                    Try
                        ' A batch that DatadaYap reports as failed only increments sayi. Sonuc
                        ' turns False only when an exception escapes DatadaYap or the file read.
                        If Not DatadaYap(line, Data, sayi) Then
                            sayi = sayi + 1
                        End If
                        If Not IsNothing(p) Then
                            p.PerformStep()
                            p.Update()
                        End If
                    Catch ex As Exception
                        Sonuc = False
                        RaiseEvent Mesaj(ex.Message)
                    End Try
                End If
            Next
        Catch ex As Exception
            Sonuc = False
        End Try
        If Sonuc Then
            RaiseEvent Mesaj("****** C O M P L A T E ******")
        Else
            RaiseEvent Mesaj("?????? E R R O R ??????")
        End If
    End Sub
    ''' <summary>
    ''' Same pattern as IndexleriSil, but it runs the ST statements returned for ALL_CONSTRAIT and
    ''' has no trailing statistics step.
    ''' </summary>
    Private Sub ConstraitSil(Optional ByVal dbl As DataLayer = Nothing)
        If IsNothing(dbl) Then
            dbl = New DataLayer
        End If
        RaiseEvent Mesaj("Constrait alınıyor")
        Dim SQL As String = "ALL_CONSTRAIT"
        Dim DrIndex As DataTable = dbl.GetDataTable(SQL, Data)
        RaiseEvent Mesaj("Constrait siliniyor")
        If DrIndex.Rows.Count > 0 Then
            For i As Integer = 0 To DrIndex.Rows.Count - 1
                SQL = DrIndex.Rows(i)("ST").ToString()
                If Not dbl.SaveRow(SQL, Data) Then
                    RaiseEvent Mesaj(DrIndex.Rows(i)("ST").ToString())
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' Re-add statements are captured through ALL_CONSTRAIT_ADD before any constraint is dropped,
    ''' so they can be replayed afterwards. The drop, run-script, re-add cycle then executes twice,
    ''' for sayfa 0 and 1. Returns False if the download fails, the file is absent, or any batch
    ''' throws.
    ''' </summary>
    Public Function DemoDatayiBosalt(Optional p As ProgressBarControl = Nothing) As Boolean
        Dim dosya As String = "demo_bosalt.txt"
        Dim hata As Boolean = False
        If DosyayiNettenIndir(dosya) Then
            If System.IO.File.Exists(Application.StartupPath + "/" + dosya) Then
                Dim dbl As New DataLayer
                Dim SQL As String = "ALL_CONSTRAIT_ADD"
                Dim DrConstraitler = dbl.GetDataTable(SQL, Data)
                Dim sayfa As Integer = 0
                ' The body runs exactly twice, once with sayfa 0 and once with sayfa 1.
                While sayfa <= 1
                    ConstraitSil(dbl)
                    Try
                        ' Multiline mode makes ^ and $ match at each line, so only a line holding
                        ' nothing but GO, in any case and with surrounding whitespace, separates
                        ' batches. A line such as "GO-GO" does not split.
                        Dim parts As String() = System.Text.RegularExpressions.Regex.Split(System.IO.File.ReadAllText(Application.StartupPath + "/" + dosya), "^\s*GO\s*$", Text.RegularExpressions.RegexOptions.IgnoreCase Or System.Text.RegularExpressions.RegexOptions.Multiline)
                        If Not IsNothing(p) Then
                            p.Reset()
                            p.Properties.Maximum = parts.Count
                            p.Position = 0
                        End If
                        ' Starts at the Integer default of 0 and counts batches that DatadaYap
                        ' reports as failed.
                        Dim sayi As Integer
                        For Each part As String In parts
                            If part.Trim <> "" Then
                                Try
                                    If Not DatadaYap(part, Data, sayi) Then
                                        sayi = sayi + 1
                                    End If
                                    If Not IsNothing(p) Then
                                        p.PerformStep()
                                        p.Update()
                                    End If
                                Catch ex As Exception
                                    hata = True
                                    RaiseEvent Mesaj(ex.Message)
                                End Try
                            End If
                        Next
                        If Not hata Then RaiseEvent Mesaj("*** Demo data boşaltıldı ***")
                    Catch ex As Exception
                        RaiseEvent Mesaj(ex.Message)
                    End Try
                    ' Replays the statements captured before the loop, so constraints dropped by
                    ' ConstraitSil come back even if the script threw. Failures here are not
                    ' reported.
                    If DrConstraitler.Rows.Count > 0 Then
                        For Each p1 As DataRow In DrConstraitler.Rows
                            SQL = p1("ST").ToString()
                            dbl.SaveRow(SQL, Data)
                        Next
                    End If
                    sayfa = sayfa + 1
                End While
                Return Not hata
            Else
                Return False
            End If
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Same two-pass cycle as DemoDatayiBosalt, plus one extra step. After the demo script, each
    ''' string in bosaltilacakTablolar is executed as SQL command text, so callers must pass full
    ''' statements rather than bare table names.
    ''' </summary>
    Public Function TumDatayiBosalt(ByVal bosaltilacakTablolar As List(Of String), Optional p As ProgressBarControl = Nothing) As Boolean
        Dim dosya As String = "demo_bosalt.txt"
        Dim hata As Boolean = False
        If DosyayiNettenIndir(dosya) Then
            If System.IO.File.Exists(Application.StartupPath + "/" + dosya) Then
                Dim dbl As New DataLayer
                Dim SQL As String = "ALL_CONSTRAIT_ADD"
                Dim DrConstraitler = dbl.GetDataTable(SQL, Data)
                Dim sayfa As Integer = 0
                While sayfa <= 1
                    ConstraitSil(dbl)
                    Try
                        Dim parts As String() = System.Text.RegularExpressions.Regex.Split(System.IO.File.ReadAllText(Application.StartupPath + "/" + dosya), "^\s*GO\s*$", Text.RegularExpressions.RegexOptions.IgnoreCase Or System.Text.RegularExpressions.RegexOptions.Multiline)
                        If Not IsNothing(p) Then
                            p.Reset()
                            ' The bar covers both the script batches and the caller's statements,
                            ' since both loops step it.
                            p.Properties.Maximum = parts.Count + bosaltilacakTablolar.Count
                            p.Position = 0
                        End If
                        Dim sayi As Integer
                        For Each part As String In parts
                            If part.Trim <> "" Then
                                Try
                                    If Not DatadaYap(part, Data, sayi) Then
                                        sayi = sayi + 1
                                    End If
                                    If Not IsNothing(p) Then
                                        p.PerformStep()
                                        p.Update()
                                    End If
                                Catch ex As Exception
                                    hata = True
                                    RaiseEvent Mesaj(ex.Message)
                                End Try
                            End If
                        Next
                        If Not hata Then RaiseEvent Mesaj("*** Demo data boşaltıldı ***")
                        ' Resets the failure counter so it counts only the caller's statements.
                        sayi = 0
                        For Each tablo In bosaltilacakTablolar
                            If tablo.Trim <> "" Then
                                Try
                                    If Not DatadaYap(tablo, Data, sayi) Then
                                        sayi = sayi + 1
                                    End If
                                    If Not IsNothing(p) Then
                                        p.PerformStep()
                                        p.Update()
                                    End If
                                Catch ex As Exception
                                    hata = True
                                    RaiseEvent Mesaj(ex.Message)
                                End Try
                            End If
                        Next
                        If Not hata Then RaiseEvent Mesaj("*** Tüm data boşaltıldı ***")
                    Catch ex As Exception
                        RaiseEvent Mesaj(ex.Message)
                    End Try
                    If DrConstraitler.Rows.Count > 0 Then
                        For Each p1 As DataRow In DrConstraitler.Rows
                            SQL = p1("ST").ToString()
                            dbl.SaveRow(SQL, Data)
                        Next
                    End If
                    sayfa = sayfa + 1
                End While
                Return Not hata
            Else
                Return False
            End If
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Opens a new connection from the config entry named firma and runs sql with no timeout, since
    ''' CommandTimeout 0 means wait indefinitely. The sayi argument is not read. On error there are
    ''' three outcomes. A message naming a table in MecburiTablolar returns True silently. A foreign
    ''' key added WITH CHECK is retried once as WITH NOCHECK. Anything else returns False.
    ''' </summary>
    Private Function DatadaYap(ByVal sql As String, ByVal firma As String, Optional ByVal sayi As Integer = 0) As Boolean
        Using baglanti As New SqlConnection(ConfigurationManager.ConnectionStrings(firma).ConnectionString)
            Try
                baglanti.Open()
                Using komut As New SqlCommand(sql, baglanti)
                    komut.CommandTimeout = 0
                    komut.ExecuteNonQuery()
                End Using
                Return True
            Catch ex As Exception
                Dim uygun As Boolean = True
                For Each ay As String In MecburiTablolar
                    If InStr(ex.Message, ay) > 0 Then
                        uygun = False
                        Exit For
                    End If
                Next

                If uygun = True Then

                    ' The match requires exactly two spaces between CHECK and ADD. The rewritten
                    ' text no longer contains this marker, so the recursive retry can fail at most
                    ' once more and cannot loop.
                    If InStr(sql, " FOREIGN KEY ") > 0 And InStr(sql, " WITH CHECK  ADD CONSTRAINT ") > 0 Then
                        RaiseEvent Mesaj("BUTUNLUK SORUNU :" + sql)
                        sql = sql.Replace(" WITH CHECK  ADD CONSTRAINT ", " WITH NOCHECK  ADD CONSTRAINT ")
                        If DatadaYap(sql, firma) Then
                            Return True
                        Else
                            Return False
                        End If
                    Else
                        ' Failures to drop a constraint return False without a message; all other
                        ' failures report the batch text with the error.
                        If InStr(ex.Message, "Could not drop constraint") = 0 Then
                            RaiseEvent Mesaj(sql + "   /   " + ex.Message)
                        End If
                        Return False
                    End If


                End If

                ' Reached only when the error message named a table in MecburiTablolar.
                Return True
            End Try
        End Using
    End Function
    ''' <summary>
    ''' Any local copy is deleted first so the script is always fetched fresh. If the delete did not
    ''' remove it, the method stops rather than reuse a stale file. The URL is the IndirmeAdresi app
    ''' setting with the file name appended. DownloadFile is called with its UI shown, a 500 ms
    ''' connection timeout and overwrite allowed.
    ''' </summary>
    Private Function DosyayiNettenIndir(ByVal dosya As String) As Boolean
        If IsConnectionNet() Then
            If System.IO.File.Exists(Application.StartupPath + "/" + dosya) Then
                System.IO.File.Delete(Application.StartupPath + "/" + dosya)
            End If
            If Not System.IO.File.Exists(Application.StartupPath + "/" + dosya) Then
                Try
                    RaiseEvent Mesaj("Dosya indiriliyor")
                    My.Computer.Network.DownloadFile(
                    System.Configuration.ConfigurationManager.AppSettings("IndirmeAdresi") + dosya,
                    Application.StartupPath + "/" + dosya, "", "", True, 500, True)
                    Return True
                Catch ex As Exception
                    RaiseEvent Mesaj("??? Dosya indirilemedi")
                    Return False
                End Try
            Else
                RaiseEvent Mesaj("??? Dosya silinemedi")
                Return False
            End If
        Else
            RaiseEvent Mesaj("??? Bu işlem İnternet bağlantısı gerektirir")
            Return False
        End If
    End Function
    ''' <summary>
    ''' SEQUNCES is rebuilt from scratch. For each table listed in SEQUNCES_YENILEME_TABLOLARI,
    ''' every positive ID becomes a row of (ID, table name, 0). For example, a row with ID 42 in
    ''' table T becomes (42, 'T', 0). RESIM is the one table read through its IDX column. After
    ''' that, SEQUNCES_DEGISIKLIK is aligned with the new rows. Nothing runs if SequencesSil fails.
    ''' </summary>
    Public Sub SequencesYenile()
        Dim dbl As New DataLayer
        If SequencesSil(dbl) Then
            RaiseEvent Mesaj("SEQUNCES alınıyor")
            Dim DrIndex As DataTable = dbl.GetDataTable("SELECT name FROM SEQUNCES_YENILEME_TABLOLARI", Data)
            For i As Integer = 0 To DrIndex.Rows.Count - 1
                Dim tb As String = DrIndex.Rows(i)("name").ToString
                Dim SQLkomut As String
                If tb <> "RESIM" Then
                    ' Only the TABLO literal is quote-escaped; tb is placed into the FROM clause
                    ' as it stands.
                    SQLkomut = "SELECT ID ,'" + tb.Replace("'", "''") + "' AS TABLO,CONVERT(BIGINT,0) AS KOD_PC FROM  " + tb + " WHERE ISNULL(ID,0)>0"
                Else
                    SQLkomut = "SELECT IDX AS ID,'" + tb.Replace("'", "''") + "' AS TABLO,CONVERT(BIGINT,0) AS KOD_PC FROM " + tb + " WHERE ISNULL(IDX,0)>0"
                End If
                Dim Dr As DataTable = dbl.GetDataTable(SQLkomut, Data)
                If Not IsNothing(Dr) Then
                    ' ID is the primary key of SEQUNCES, so a duplicate ID across tables fails the
                    ' whole bulk insert. The row-by-row fallback then inserts every
                    ' non-conflicting row, and individual failures are ignored.
                    If Not dbl.BulkInsertDataTable("SEQUNCES", Dr, Data) Then
                        RaiseEvent Mesaj(tb + " SEQUNCES TEK TEK ALINIYOR")
                        ' Lets the UI repaint and show the message before the potentially long
                        ' single-row loop.
                        Application.DoEvents()
                        For f As Integer = 0 To Dr.Rows.Count - 1
                            Dim seqid As Int64 = CType(Dr.Rows(f)("ID"), Int64)
                            Dim tablo As String = Dr.Rows(f)("TABLO").ToString
                            Dim sql As String = "INSERT INTO SEQUNCES (ID, TABLO,KOD_PC) VALUES(" + CStr(seqid) + ", '" + tablo.Replace("'", "''") + "',0)"
                            dbl.SaveRow(sql, Data)
                        Next
                    End If
                End If
            Next
            RaiseEvent Mesaj("SEQUNCES_DEGISIKLIK Kontrol ediliyor")
            ' Removes change records whose sequence no longer exists in the rebuilt SEQUNCES.
            If Not dbl.SaveRow("DELETE SD FROM SEQUNCES_DEGISIKLIK SD LEFT JOIN SEQUNCES AS S ON SD.SEQUNCES =S.ID WHERE S.ID IS NULL", Data) Then
                RaiseEvent Mesaj("??? SEQUNCES_DEGISIKLIK KONTROL EDILEMEDI ???")
            End If
            ' Selects every sequence that lacks an ISLEM=1 change record, shaped as new records
            ' with KULLANICI 0, ISLEM 1 and the current date, so each sequence ends up with at
            ' least one such record.
            DrIndex = dbl.GetDataTable("SELECT S.KOD_PC,S.ID AS SEQUNCES,0 AS KULLANICI,1 AS ISLEM,GETDATE() AS TARIH,S.TABLO,ALAN
                                  FROM SEQUNCES AS S LEFT JOIN  SEQUNCES_DEGISIKLIK AS SD ON S.ID =SD.SEQUNCES AND SD.ISLEM =1 
                                  WHERE SD.ID IS NULL ", Data)
            If Not IsNothing(DrIndex) Then
                If DrIndex.Rows.Count > 0 Then
                    dbl.BulkInsertDataTable("SEQUNCES_DEGISIKLIK", DrIndex, Data)
                End If
            End If
            ' Sequence ID 1 is reserved for FIRMASABITLERI. Change records for ID 1 under any
            ' other table are deleted, and the SEQUNCES row is relabelled to match.
            dbl.SaveRow("DELETE FROM SEQUNCES_DEGISIKLIK WHERE TABLO<>'FIRMASABITLERI' AND SEQUNCES =1", Data)
            dbl.SaveRow("UPDATE SEQUNCES SET TABLO ='FIRMASABITLERI' WHERE ID=1", Data)

            RaiseEvent Mesaj("*** SEQUNCES alındı İşlem tamamlandı ***")
        Else
            RaiseEvent Mesaj("??? SEQUNCES yenileme işlemi tamamlanamadı ???")
        End If

    End Sub
    ''' <summary>
    ''' Before the drop, table names from SEQUNCES are copied onto their ISLEM=1 change records so
    ''' the names survive the rebuild. Blank names never overwrite existing ones. The table is then
    ''' dropped and recreated empty with a nonclustered primary key on ID. Returns False if either
    ''' the drop or the create fails, for example when the table does not exist.
    ''' </summary>
    Private Function SequencesSil(Optional ByVal dbl As DataLayer = Nothing) As Boolean
        If IsNothing(dbl) Then
            dbl = New DataLayer
        End If
        RaiseEvent Mesaj("Tablo adları güncelleniyor")
        dbl.SaveRow("UPDATE SEQUNCES_DEGISIKLIK SET TABLO=S.TABLO  FROM SEQUNCES_DEGISIKLIK AS SD INNER JOIN SEQUNCES AS S ON SD.SEQUNCES =S.ID AND SD.ISLEM =1 AND ISNULL(S.TABLO,'')<>''", Data)
        RaiseEvent Mesaj("SEQUNCES Tablosu yeniden oluşturuluyor")
        Dim sql As String = "DROP TABLE SEQUNCES"
        If dbl.SaveRow(sql, Data) Then
            sql = "CREATE TABLE [dbo].[SEQUNCES](
	                        [ID] [bigint] NOT NULL,
	                        [TABLO] [nvarchar](50) NULL,
	                        [KOD_PC] [bigint] NULL,
                         CONSTRAINT [PK_SEQUNCES] PRIMARY KEY NONCLUSTERED 
                        (
	                        [ID] ASC
                        )WITH (PAD_INDEX = OFF, STATISTICS_NORECOMPUTE = OFF, IGNORE_DUP_KEY = OFF, ALLOW_ROW_LOCKS = ON, ALLOW_PAGE_LOCKS = ON) ON [PRIMARY]
                        ) ON [PRIMARY]"
            If dbl.SaveRow(sql, Data) Then
                Return True
            Else
                Return False
            End If
        Else
            Return False
        End If
    End Function
#End Region

End Class
