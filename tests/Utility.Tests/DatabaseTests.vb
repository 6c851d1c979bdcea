Imports System.Configuration
Imports System.Net.Sockets
Imports Utility

''' <summary>A test that needs the SQL Server stand-in named by the sqlServer setting; skipped while nothing listens there.</summary>
Public Class SqlServerFactAttribute
    Inherits FactAttribute

    Public Sub New()
        Dim b As New Data.SqlClient.SqlConnectionStringBuilder(ConfigurationManager.AppSettings("sqlServer"))
        Dim adres = b.DataSource.Split(","c)
        Try
            Using c As New TcpClient()
                c.Connect(adres(0), If(adres.Length > 1, Integer.Parse(adres(1)), 1433))
            End Using
        Catch ex As SocketException
            Skip = "No SQL Server listens at " & b.DataSource
        End Try
    End Sub
End Class

''' <summary>
''' Jobs that read the database, run against the SQL Server stand-in.
''' </summary>
<Collection("LuceneIndex")>
Public Class DatabaseTests

    Private Shared ReadOnly Hazir As New Lazy(Of Boolean)(AddressOf Hazirla)

    Private Shared Function Hazirla() As Boolean
        ' The catalog is made from master first, as a fresh server needs.
        Dim b As New Data.SqlClient.SqlConnectionStringBuilder(ConfigurationManager.AppSettings("sqlServer"))
        Dim katalog = b.InitialCatalog
        b.InitialCatalog = "master"
        Using baglanti As New Data.SqlClient.SqlConnection(b.ConnectionString), komut = baglanti.CreateCommand
            baglanti.Open()
            komut.CommandText = "SELECT DB_ID(@ad)"
            komut.Parameters.AddWithValue("@ad", katalog)
            If IsDBNull(komut.ExecuteScalar) Then
                komut.CommandText = "CREATE DATABASE [" & katalog & "]"
                komut.ExecuteNonQuery()
            End If
        End Using
        Start.SetConfig(ConfigurationManager.AppSettings("sqlServer"), "test")
        Dim db = DataLayer.GetInstance
        For Each komut As String In {"DROP TABLE IF EXISTS SearchView", "DROP TABLE IF EXISTS BANKA_URUN",
                         "CREATE TABLE SearchView (ID BIGINT, AD NVARCHAR(200))",
                         "CREATE TABLE BANKA_URUN (Barkod NVARCHAR(20), Ad NVARCHAR(50), Fiyat DECIMAL(18,2))",
                         "INSERT INTO SearchView VALUES (1, 'KALEM KUTUSU'), (2, 'SU BARDAGI'), (3, 'KURSUN KALEM')",
                         "INSERT INTO BANKA_URUN VALUES ('869001', 'Defter', 12.50), ('869002', 'Silgi', 3.25)"}
            Assert.True(db.SaveRow(komut), komut)
        Next
        For Each komut As String In {"DROP TABLE IF EXISTS FIS", "CREATE TABLE FIS (ID BIGINT, FIS_BASIM_TIPI INT, E_FATURA_GIDIS_KODU NVARCHAR(50))",
                         "INSERT INTO FIS VALUES (11, 4, 'uuid-arsiv'), (12, 10, 'uuid-irsaliye'), (13, 3, 'uuid-fatura')"}
            Assert.True(db.SaveRow(komut), komut)
        Next
        Return True
    End Function

    <SqlServerFact>
    Public Sub DataLayer_ReadsTablesValuesAndMappedLists()
        Assert.True(Hazir.Value)
        Dim db = DataLayer.GetInstance
        Using dt = db.GetDataTable("SELECT * FROM BANKA_URUN ORDER BY Barkod")
            Assert.True(dt.NotNothing)
            Assert.Equal("Silgi", dt.Value.Rows(1)("Ad"))
        End Using
        Assert.Equal(2, db.GetInt("SELECT COUNT(*) FROM BANKA_URUN").Value)
        Assert.Equal("Silgi", db.GetStringLastRow("SELECT Ad FROM BANKA_URUN ORDER BY Barkod").Value)
        Dim urunler = db.GetList(Of BurdanbiUrun)("SELECT Barkod FROM BANKA_URUN ORDER BY Barkod")
        Assert.Equal({"869001", "869002"}, urunler.Select(Function(u) u.Barkod).ToArray())
        Using hatali = db.GetDataTable("SELECT * FROM YOK_BOYLE_TABLO")
            Assert.True(hatali.IsError)
            Assert.False(hatali.NotNothing)
        End Using
    End Sub

    <SqlServerFact>
    Public Sub GetBelgeTuru_ReadsThePrintTypeByIdOrByUuid()
        Assert.True(Hazir.Value)
        Assert.Equal(Enumlar.EbelgeTuru.ARSIV, GetBelgeTuru.GetBelgeTuru(11L))
        Assert.Equal(Enumlar.EbelgeTuru.IRSALIYE, GetBelgeTuru.GetBelgeTuru("uuid-irsaliye"))
        Assert.Equal(Enumlar.EbelgeTuru.ARSIV, GetBelgeTuru.GetBelgeTuru("uuid-arsiv"))
        Assert.Equal(Enumlar.EbelgeTuru.FATURA, GetBelgeTuru.GetBelgeTuru("yok"))
    End Sub

    <SqlServerFact>
    Public Sub SearchEngine_LearnsTheProductsOfSearchView()
        Assert.True(Hazir.Value)
        Assert.Equal({1L, 3L}, SearchEngine.Instance.Search("kalem").OrderBy(Function(i) i).ToArray())
        Assert.Equal({2L}, SearchEngine.Instance.Search("bardagi").ToArray())
    End Sub

End Class
