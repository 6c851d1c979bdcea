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
            ' Only a SocketException leads to a skip.
            Skip = "No SQL Server listens at " & b.DataSource
        End Try
    End Sub
End Class

''' <summary>
''' Jobs that read the database, run against the SQL Server stand-in.
''' </summary>
<Collection("LuceneIndex")>
Public Class DatabaseTests

    ''' <summary>
    ''' Lazy runs Hazirla once, on the first read of Value, so every test in the class shares one
    ''' seeding of the rows.
    ''' </summary>
    Private Shared ReadOnly Hazir As New Lazy(Of Boolean)(AddressOf Hazirla)

    Private Shared Function Hazirla() As Boolean
        ' The catalog holds the product's schema (.ci/run loads it); the tests add their own rows.
        Start.SetConfig(ConfigurationManager.AppSettings("sqlServer"), "test")
        Dim db = DataLayer.GetInstance
        ' The deletes come before the inserts, so a rerun against the same catalog does not
        ' collide on the fixed IDs 101–105, 104–105 and 11–13.
        For Each komut As String In {"DELETE FROM STOK WHERE ID BETWEEN 101 AND 105", "DELETE FROM STOK_BARKOD WHERE ID BETWEEN 104 AND 105",
                         "DELETE FROM FIS WHERE ID IN (11, 12, 13)",
                         "INSERT INTO STOK (ID, AD, AKTIF) VALUES (101, 'KALEM KUTUSU', 1), (102, 'SU BARDAGI', 1), (103, 'KURSUN KALEM', 1), (104, 'Defter', 0), (105, 'Silgi', 0)",
                         "INSERT INTO STOK_BARKOD (ID, STOK, BARKOD) VALUES (104, 104, '869001'), (105, 105, '869002')",
                         "INSERT INTO FIS (ID, FIS_BASIM_TIPI, E_FATURA_GIDIS_KODU) VALUES (11, 4, 'uuid-arsiv'), (12, 10, 'uuid-irsaliye'), (13, 3, 'uuid-fatura')"}
            ' The command text is the assertion message, so a failure names the statement that
            ' failed.
            Assert.True(db.SaveRow(komut), komut)
        Next
        ' Each test asserts this value before it reads the seeded rows.
        Return True
    End Function

    <SqlServerFact>
    Public Sub DataLayer_ReadsTablesValuesAndMappedLists()
        Assert.True(Hazir.Value)
        Dim db = DataLayer.GetInstance
        Using dt = db.GetDataTable("SELECT * FROM STOK WHERE ID IN (104, 105) ORDER BY ID")
            Assert.True(dt.NotNothing)
            ' Ordering by ID makes Rows(1) the row with ID 105, "Silgi".
            Assert.Equal("Silgi", dt.Value.Rows(1)("AD"))
        End Using
        Assert.Equal(2, db.GetInt("SELECT COUNT(*) FROM STOK_BARKOD WHERE ID IN (104, 105)").Value)
        ' With the rows ordered by ID, the last row is ID 105, so the expected value is "Silgi".
        Assert.Equal("Silgi", db.GetStringLastRow("SELECT AD FROM STOK WHERE ID IN (104, 105) ORDER BY ID").Value)
        ' The alias gives the column the same name as the Barkod property that the assertion
        ' reads.
        Dim urunler = db.GetList(Of BurdanbiUrun)("SELECT BARKOD AS Barkod FROM STOK_BARKOD WHERE ID IN (104, 105) ORDER BY BARKOD")
        Assert.Equal({"869001", "869002"}, urunler.Select(Function(u) u.Barkod).ToArray())
        ' A missing table does not throw: the result reports IsError and holds no table.
        Using hatali = db.GetDataTable("SELECT * FROM YOK_BOYLE_TABLO")
            Assert.True(hatali.IsError)
            Assert.False(hatali.NotNothing)
        End Using
    End Sub

    <SqlServerFact>
    Public Sub GetBelgeTuru_ReadsThePrintTypeByIdOrByUuid()
        Assert.True(Hazir.Value)
        ' Seeded FIS row 11 has print type 4, which the test expects to map to ARSIV; row 12, with
        ' 10, is reached by its E_FATURA_GIDIS_KODU "uuid-irsaliye".
        Assert.Equal(Enumlar.EbelgeTuru.ARSIV, GetBelgeTuru.GetBelgeTuru(11L))
        Assert.Equal(Enumlar.EbelgeTuru.IRSALIYE, GetBelgeTuru.GetBelgeTuru("uuid-irsaliye"))
        Assert.Equal(Enumlar.EbelgeTuru.ARSIV, GetBelgeTuru.GetBelgeTuru("uuid-arsiv"))
        ' A code that matches no row is expected to fall back to FATURA.
        Assert.Equal(Enumlar.EbelgeTuru.FATURA, GetBelgeTuru.GetBelgeTuru("yok"))
    End Sub

    <SqlServerFact>
    Public Sub SearchEngine_LearnsTheProductsOfSearchView()
        Assert.True(Hazir.Value)
        ' "kalem" hits both KALEM KUTUSU (101) and KURSUN KALEM (103); the hits are sorted because
        ' their order is not fixed.
        Assert.Equal({101L, 103L}, SearchEngine.Instance.Search("kalem").OrderBy(Function(i) i).ToArray())
        Assert.Equal({102L}, SearchEngine.Instance.Search("bardagi").ToArray())
    End Sub

End Class
