Imports System.Configuration
Imports System.Data.SqlClient
Imports System.IO
Imports System.Text.RegularExpressions
Imports servis
Imports Xunit

' The tests share ERP_ESKI and ERP_YENI, and the carry-over empties and rebuilds the new one: one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The carry-over's data steps against the SQL Server stand-in on 127.0.0.1,1433: ERP_ESKI and ERP_YENI are made fresh
''' from master, each with the product's schema (the Database folder's scripts, as the stand-in loads them).
''' </summary>
Public Class CarryOverTests
    ''' <summary>
    ''' The Lazy runs Hazirla at most once per process. If Hazirla throws, the Lazy keeps the
    ''' exception and throws it again on every later read.
    ''' </summary>
    Private Shared ReadOnly Hazir As New Lazy(Of Boolean)(AddressOf Hazirla)

    ''' <summary>Both catalogs, once per run, fresh with the product's schema.</summary>
    Friend Shared Sub SemaHazir()
        ' Every test calls this first, so the first test to run pays the cost of building the
        ' schema.
        Assert.True(Hazir.Value)
    End Sub

    Private Shared Function Hazirla() As Boolean
        ' No pooled connection may still hold a catalog that is dropped.
        SqlConnection.ClearAllPools()
        For Each ad In {"ESKI", "YENI"}
            Dim b As New SqlConnectionStringBuilder(Baglanti(ad))
            ' The catalog named in the config is kept, and the connection is then pointed at
            ' master, because the catalog being dropped and recreated cannot be the one connected
            ' to.
            Dim katalog = b.InitialCatalog
            b.InitialCatalog = "master"
            Calistir(b.ConnectionString, "IF DB_ID('" & katalog & "') IS NOT NULL DROP DATABASE [" & katalog & "]")
            Calistir(b.ConnectionString, "CREATE DATABASE [" & katalog & "]")
            ' The scripts are sorted ordinally by path, so they run in the same order on every
            ' machine and file system.
            For Each betik In Directory.GetFiles(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Database"), "*.sql").OrderBy(Function(f) f, StringComparer.Ordinal)
                ' A piece ends only at a line that holds GO alone, in any case. Multiline lets ^
                ' and $ match at line breaks, so a word such as "CATEGORY GO" inside a line does
                ' not split the script. Blank pieces are dropped before they are sent.
                Calistir(Baglanti(ad), Regex.Split(File.ReadAllText(betik), "^\s*GO\s*$", RegexOptions.Multiline Or RegexOptions.IgnoreCase).Where(Function(p) p.Trim <> "").ToArray())
            Next
        Next
        Return True
    End Function

    Friend Shared Function Baglanti(ad As String) As String
        ' A name missing from the config gives Nothing here, so reading its ConnectionString
        ' throws.
        Return ConfigurationManager.ConnectionStrings(ad).ConnectionString
    End Function

    ''' <summary>
    ''' The commands run in order on one connection with no transaction. If one fails, the exception
    ''' stops the rest, but the commands before it stay applied.
    ''' </summary>
    Friend Shared Sub Calistir(baglantiMetni As String, ParamArray komutlar As String())
        Using c As New SqlConnection(baglantiMetni)
            c.Open()
            For Each k In komutlar
                Using cmd As New SqlCommand(k, c)
                    cmd.ExecuteNonQuery()
                End Using
            Next
        End Using
    End Sub

    Friend Shared Function Oku(ad As String, sql As String) As String()
        Dim sonuc As New List(Of String)
        Using c As New SqlConnection(Baglanti(ad)), cmd As New SqlCommand(sql, c)
            c.Open()
            Using r = cmd.ExecuteReader()
                While r.Read()
                    ' Each row becomes its fields joined with "|". A NULL becomes an empty field,
                    ' so "5||" means the last two columns were NULL.
                    sonuc.Add(String.Join("|", Enumerable.Range(0, r.FieldCount).Select(Function(i) r(i).ToString)))
                End While
            End Using
        End Using
        Return sonuc.ToArray()
    End Function

    <Fact>
    Public Sub SequencesYenile_RebuildsSequncesFromTheListedTables()
        SemaHazir()
        ' ESKI_TABLO is not in the list of tables to rebuild, so its sequence row and its change
        ' row both belong to an ID that should vanish.
        Calistir(Baglanti("YENI"),
                 "INSERT INTO CARI (ID, AD) VALUES (900005, N'A'), (900007, N'B')",
                 "INSERT INTO RESIM (AD, IDX) VALUES (N'R', 900009)",
                 "INSERT INTO SEQUNCES_YENILEME_TABLOLARI VALUES ('CARI'), ('RESIM')",
                 "INSERT INTO SEQUNCES VALUES (900099, 'ESKI_TABLO', 0)",
                 "INSERT INTO SEQUNCES_DEGISIKLIK (KOD_PC,SEQUNCES,KULLANICI,ISLEM,TABLO) VALUES (0,900005,0,1,'CARI'), (0,900099,0,1,'ESKI_TABLO')")
        Dim mesajlar As New List(Of String)
        Dim i As New ISLEMLER With {.Data = "YENI"}
        ' Progress is reported only through the Mesaj event, so the messages are collected here to
        ' check the last one.
        AddHandler i.Mesaj, Sub(m) mesajlar.Add(m)

        i.SequencesYenile()

        Assert.Equal("*** SEQUNCES alındı İşlem tamamlandı ***", mesajlar.Last())
        ' The filter on IDs 900000 to 909999 leaves out any rows the schema scripts added.
        Assert.Equal({"900005|CARI", "900007|CARI", "900009|RESIM"}, Oku("YENI", "SELECT ID, TABLO FROM SEQUNCES WHERE ID BETWEEN 900000 AND 909999 ORDER BY ID"))
        ' The change of a vanished ID is dropped; each ID keeps exactly one "added" change.
        Assert.Equal({"900005|CARI", "900007|CARI", "900009|RESIM"}, Oku("YENI", "SELECT SEQUNCES, TABLO FROM SEQUNCES_DEGISIKLIK WHERE ISLEM=1 AND SEQUNCES BETWEEN 900000 AND 909999 ORDER BY SEQUNCES"))
    End Sub

    <Fact>
    Public Sub DocumentStep_ProcedureWithDateReadsOldYear_BulkCopyWritesNewYear()
        SemaHazir()
        Calistir(Baglanti("ESKI"), "INSERT INTO FIS (ID, BELGENO, FIS_TARIHI) VALUES (910001, N'A-1', '2031-12-30'), (910002, N'A-2', '2032-01-02')")
        Dim dbl As New DataLayer

        ' The TARIH parameter is passed as a date turned into text in the current culture. Of the
        ' two receipts, only the one dated after that day comes back.
        Using dt = dbl.GetDataTable("DEVIR_FIS", New Hashtable From {{"TARIH", New Date(2032, 1, 1).ToString()}}, "ESKI")
            Assert.Equal({910002L}, dt.Rows.Cast(Of DataRow).Select(Function(r) CLng(r("ID"))).Where(Function(id) id >= 910000 AndAlso id < 920000).ToArray())
            ' The rows read from ESKI are written into YENI with their own IDs.
            Assert.True(dbl.BulkInsertDataTable("FIS", dt, "YENI"))
        End Using

        ' Style 120, cut to 10 characters, gives yyyy-mm-dd, so the comparison does not depend on
        ' the culture.
        Assert.Equal({"910002|A-2|2032-01-02"}, Oku("YENI", "SELECT ID, BELGENO, CONVERT(VARCHAR(10), FIS_TARIHI, 120) FROM FIS WHERE ID BETWEEN 910000 AND 919999"))
        ' A procedure that does not exist gives Nothing instead of an exception.
        Assert.Null(dbl.GetDataTable("DEVIR_YOK", New Hashtable From {{"TARIH", Date.Today.ToString()}}, "ESKI"))
    End Sub

    <Fact>
    Public Sub Save_GivesHeaderIdToDetails_AndRollsBackTheWholeBatchOnAnError()
        SemaHazir()
        Dim dbl As New DataLayer
        ' BELGENO is NVARCHAR(500): a longer number is cut to it.
        Dim Parti = Function(detayTablo As String) New ArrayList From {
            New Hashtable From {{"ID", 0}, {"BELGENO", "DEVIR-" & New String("9"c, 500)}, {"TARIH", ""}, {"IS", "S"}, {"TABLO", "FINANS"}},
            New Hashtable From {{"ID", 0}, {"FINANS", "FOREGEN_KEY"}, {"TUTAR", 250.5D.ToString("N2")}, {"SECIM", "True"}, {"IS", "S"}, {"TABLO", detayTablo}}}

        ' The detail's FINANS value, FOREGEN_KEY, is replaced with the header's new ID, and that
        ' ID is then left in HataDurumu.
        dbl.Save(Parti("FINANS_DETAY"), "", "YENI")

        Dim baslik = Oku("YENI", "SELECT ID, LEN(BELGENO), LEFT(BELGENO, 6) FROM FINANS WHERE ID = " & dbl.HataDurumu)
        Assert.Equal({dbl.HataDurumu & "|500|DEVIR-"}, baslik)
        ' The amount arrives as culture-formatted text and is stored as 250.5000. The text "True"
        ' is stored as a bit.
        Assert.Equal({"250.5000|True"}, Oku("YENI", "SELECT TUTAR, SECIM FROM FINANS_DETAY WHERE FINANS = " & dbl.HataDurumu))

        Dim sayi = Oku("YENI", "SELECT COUNT(*) FROM FINANS")
        ' The detail table does not exist, so the batch fails. HataDurumu becomes "E", and the
        ' header already written is rolled back, which leaves the FINANS count unchanged.
        dbl.Save(Parti("FINANS_DETAY_YOK"), "", "YENI")
        Assert.Equal("E", dbl.HataDurumu)
        Assert.Equal(sayi, Oku("YENI", "SELECT COUNT(*) FROM FINANS"))
    End Sub

    <Fact>
    Public Sub Save_LeavesTheCallersRecords_SoTheSameBatchSavesAgain()
        SemaHazir()
        Dim dbl As New DataLayer
        Dim parti As New ArrayList From {
            New Hashtable From {{"ID", 0}, {"BELGENO", "DEVIR-TEKRAR"}, {"TARIH", ""}, {"IS", "S"}, {"TABLO", "FINANS"}},
            New Hashtable From {{"ID", 0}, {"FINANS", "FOREGEN_KEY"}, {"TUTAR", "10"}, {"IS", "S"}, {"TABLO", "FINANS_DETAY"}}}

        dbl.Save(parti, "", "YENI")
        Dim id = dbl.HataDurumu
        ' The caller's hashtable still holds the document number it gave, so the same batch can be
        ' passed to Save again.
        Assert.Equal("DEVIR-TEKRAR", DirectCast(parti(0), Hashtable)("BELGENO"))

        ' Saved again, the records now carry their IDs and are updated.
        DirectCast(parti(0), Hashtable)("BELGENO") = "DEVIR-TEKRAR-2"
        dbl.Save(parti, "", "YENI")
        ' The second save updates the existing header instead of inserting a new one, so the ID
        ' stays the same.
        Assert.Equal(id, dbl.HataDurumu)
        Assert.Equal({"DEVIR-TEKRAR-2"}, Oku("YENI", "SELECT BELGENO FROM FINANS WHERE ID = " & id))
    End Sub
End Class
