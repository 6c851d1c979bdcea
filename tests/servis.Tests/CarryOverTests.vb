Imports System.Configuration
Imports System.Data.SqlClient
Imports System.IO
Imports System.Text.RegularExpressions
Imports servis
Imports Xunit

''' <summary>
''' The carry-over's data steps against the SQL Server stand-in on 127.0.0.1,1433: ERP_ESKI and ERP_YENI are made
''' fresh from master, and YENI gets the program's Database/Sequnces.sql.
''' </summary>
Public Class CarryOverTests
    Private Shared ReadOnly Hazir As New Lazy(Of Boolean)(AddressOf Hazirla)

    Private Shared Function Hazirla() As Boolean
        For Each ad In {"ESKI", "YENI"}
            Dim b As New SqlConnectionStringBuilder(ConfigurationManager.ConnectionStrings(ad).ConnectionString)
            Dim katalog = b.InitialCatalog
            b.InitialCatalog = "master"
            Calistir(b.ConnectionString, "IF DB_ID('" & katalog & "') IS NOT NULL DROP DATABASE [" & katalog & "]")
            Calistir(b.ConnectionString, "CREATE DATABASE [" & katalog & "]")
        Next
        Dim betik = File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Database", "Sequnces.sql"))
        For Each parca In Regex.Split(betik, "^\s*GO\s*$", RegexOptions.Multiline Or RegexOptions.IgnoreCase)
            If parca.Trim <> "" Then Calistir(Baglanti("YENI"), parca)
        Next
        Return True
    End Function

    Private Shared Function Baglanti(ad As String) As String
        Return ConfigurationManager.ConnectionStrings(ad).ConnectionString
    End Function

    Private Shared Sub Calistir(baglantiMetni As String, ParamArray komutlar As String())
        Using c As New SqlConnection(baglantiMetni)
            c.Open()
            For Each k In komutlar
                Using cmd As New SqlCommand(k, c)
                    cmd.ExecuteNonQuery()
                End Using
            Next
        End Using
    End Sub

    Private Shared Function Oku(ad As String, sql As String) As String()
        Dim sonuc As New List(Of String)
        Using c As New SqlConnection(Baglanti(ad)), cmd As New SqlCommand(sql, c)
            c.Open()
            Using r = cmd.ExecuteReader()
                While r.Read()
                    sonuc.Add(String.Join("|", Enumerable.Range(0, r.FieldCount).Select(Function(i) r(i).ToString)))
                End While
            End Using
        End Using
        Return sonuc.ToArray()
    End Function

    <Fact>
    Public Sub SequencesYenile_RebuildsSequncesFromTheListedTables()
        Assert.True(Hazir.Value)
        Calistir(Baglanti("YENI"),
                 "CREATE TABLE CARI (ID BIGINT, AD NVARCHAR(50))", "CREATE TABLE RESIM (IDX BIGINT)",
                 "INSERT INTO CARI VALUES (5, N'A'), (7, N'B')", "INSERT INTO RESIM VALUES (9)",
                 "INSERT INTO SEQUNCES_YENILEME_TABLOLARI VALUES ('CARI'), ('RESIM')",
                 "INSERT INTO SEQUNCES VALUES (99, 'ESKI_TABLO', 0)",
                 "INSERT INTO SEQUNCES_DEGISIKLIK (KOD_PC,SEQUNCES,KULLANICI,ISLEM,TABLO) VALUES (0,5,0,1,'CARI'), (0,99,0,1,'ESKI_TABLO')")
        Dim mesajlar As New List(Of String)
        Dim i As New ISLEMLER With {.Data = "YENI"}
        AddHandler i.Mesaj, Sub(m) mesajlar.Add(m)

        i.SequencesYenile()

        Assert.Equal("*** SEQUNCES alındı İşlem tamamlandı ***", mesajlar.Last())
        Assert.Equal({"5|CARI", "7|CARI", "9|RESIM"}, Oku("YENI", "SELECT ID, TABLO FROM SEQUNCES ORDER BY ID"))
        ' The change of a vanished ID is dropped; each ID keeps exactly one "added" change.
        Assert.Equal({"5|CARI", "7|CARI", "9|RESIM"}, Oku("YENI", "SELECT SEQUNCES, TABLO FROM SEQUNCES_DEGISIKLIK WHERE ISLEM=1 ORDER BY SEQUNCES"))
    End Sub

    <Fact>
    Public Sub DocumentStep_ProcedureWithDateReadsOldYear_BulkCopyWritesNewYear()
        Assert.True(Hazir.Value)
        Calistir(Baglanti("ESKI"),
                 "CREATE TABLE FIS (ID BIGINT, BELGENO NVARCHAR(20), TARIH DATETIME, ESKI_ALAN INT)",
                 "INSERT INTO FIS VALUES (1, N'A-1', '2023-12-30', 0), (2, N'A-2', '2024-01-02', 0)",
                 "CREATE PROCEDURE DEVIR_FIS @TARIH DATETIME AS SELECT ID, BELGENO, TARIH FROM FIS WHERE TARIH >= @TARIH")
        Calistir(Baglanti("YENI"), "CREATE TABLE FIS (ID BIGINT, BELGENO NVARCHAR(20), TARIH DATETIME)")
        Dim dbl As New DataLayer

        Using dt = dbl.GetDataTable("DEVIR_FIS", New Hashtable From {{"TARIH", New Date(2024, 1, 1).ToString()}}, "ESKI")
            Assert.Equal(1, dt.Rows.Count)
            Assert.True(dbl.BulkInsertDataTable("FIS", dt, "YENI"))
        End Using

        Assert.Equal({"2|A-2|2024-01-02"}, Oku("YENI", "SELECT ID, BELGENO, CONVERT(VARCHAR(10), TARIH, 120) FROM FIS"))
        Assert.Null(dbl.GetDataTable("DEVIR_YOK", New Hashtable From {{"TARIH", Date.Today.ToString()}}, "ESKI"))
    End Sub

    <Fact>
    Public Sub Save_GivesHeaderIdToDetails_AndRollsBackTheWholeBatchOnAnError()
        Assert.True(Hazir.Value)
        Calistir(Baglanti("YENI"), "CREATE TABLE FINANS (ID BIGINT, BELGENO NVARCHAR(5), TARIH DATETIME)",
                 "CREATE TABLE FINANS_DETAY (ID BIGINT, FINANS BIGINT, TUTAR DECIMAL(18,2), KAPALI BIT)")
        Dim dbl As New DataLayer
        Dim Parti = Function(detayTablo As String) New ArrayList From {
            New Hashtable From {{"ID", 0}, {"BELGENO", "DEVIR-2024"}, {"TARIH", ""}, {"IS", "S"}, {"TABLO", "FINANS"}},
            New Hashtable From {{"ID", 0}, {"FINANS", "FOREGEN_KEY"}, {"TUTAR", 250.5D.ToString("N2")}, {"KAPALI", "True"}, {"IS", "S"}, {"TABLO", detayTablo}}}

        dbl.Save(Parti("FINANS_DETAY"), "", "YENI")

        Dim baslik = Oku("YENI", "SELECT ID, BELGENO FROM FINANS")
        Assert.Equal({dbl.HataDurumu & "|DEVIR"}, baslik)
        Assert.Equal({dbl.HataDurumu & "|250.50|True"}, Oku("YENI", "SELECT FINANS, TUTAR, KAPALI FROM FINANS_DETAY"))

        dbl.Save(Parti("FINANS_DETAY_YOK"), "", "YENI")
        Assert.Equal("E", dbl.HataDurumu)
        Assert.Equal(baslik, Oku("YENI", "SELECT ID, BELGENO FROM FINANS"))
    End Sub
End Class
