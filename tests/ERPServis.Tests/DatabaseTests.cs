using System;
using System.Data;
using System.Data.SqlClient;
using System.Linq;
using System.Reflection;
using System.Threading;
using ERPServis.Data;
using Xunit;

namespace ERPServis.Tests
{
    /// <summary>The service's data access against the SQL Server stand-in on 127.0.0.1,1433 (catalog made fresh from master).</summary>
    public class DatabaseTests
    {
        internal const string Sunucu = "Data Source=127.0.0.1,1433;User ID=sa;Password=Erp.12345;Initial Catalog=";
        static readonly Lazy<bool> Hazir = new Lazy<bool>(() =>
        {
            Calistir("master", "IF DB_ID('ERPSERVIS_TEST') IS NOT NULL DROP DATABASE ERPSERVIS_TEST", "CREATE DATABASE ERPSERVIS_TEST");
            return true;
        });
        static readonly dbItem Db = new dbItem { Name = "ERPSERVIS_TEST", ConnectionString = Sunucu + "ERPSERVIS_TEST" };

        /// <summary>Runs the commands on the catalog; gives the first value of the last one.</summary>
        internal static object Calistir(string katalog, params string[] komutlar)
        {
            object son = null;
            using (var c = new SqlConnection(Sunucu + katalog))
            {
                c.Open();
                foreach (var k in komutlar) using (var cmd = new SqlCommand(k, c)) son = cmd.ExecuteScalar();
            }
            return son;
        }

        [Fact]
        public void DataBaseLayer_RunsCommandsReadsValuesAndProcedures_FailuresGiveDefaults()
        {
            Assert.True(Hazir.Value);
            var dbl = new DataBaseLayer();
            Assert.True(dbl.ConnectionTest(Db));
            Assert.True(dbl.Exec(Db, "CREATE TABLE AYAR (AD NVARCHAR(20), DEGER NVARCHAR(20), ACIK BIT)"));
            Assert.True(dbl.Exec(Db, "INSERT INTO AYAR VALUES (N'kasa', N'K1', 1), (N'depo', N'D1', 0)"));
            Assert.True(dbl.Exec(Db, "CREATE PROCEDURE AYAR_LISTE AS SELECT AD, DEGER FROM AYAR ORDER BY AD"));

            Assert.Equal("K1", dbl.GetString(Db, "SELECT DEGER FROM AYAR WHERE AD='kasa'", "-"));
            Assert.Equal("-", dbl.GetString(Db, "SELECT DEGER FROM AYAR WHERE AD='yok'", "-"));
            Assert.True(dbl.GetBool(Db, "SELECT ACIK FROM AYAR WHERE AD='kasa'", false));
            Assert.Equal("D1", dbl.GetDict(Db, "SELECT AD, DEGER FROM AYAR ORDER BY AD")["DEGER"]);
            DataTable tb = null;
            Assert.True(dbl.DataTableFill(Db, ref tb, "EXEC AYAR_LISTE"));
            Assert.Equal(new object[] { "depo", "kasa" }, new[] { tb.Rows[0]["AD"], tb.Rows[1]["AD"] });

            Assert.False(dbl.Exec(Db, "INSERT INTO YOK_TABLO VALUES (1)"));
            Assert.Null(dbl.GetDict(Db, "SELECT * FROM YOK_TABLO"));
            Assert.False(dbl.ConnectionTest(new dbItem { Name = "x", ConnectionString = Sunucu.Replace("Erp.12345", "yanlis") + "master" }));
        }

        [Fact]
        public void StockCosting_MatchesIssuesToReceiptsFirstInFirstOut()
        {
            Assert.True(Hazir.Value);
            Calistir("ERPSERVIS_TEST",
                "CREATE TABLE FIS_TURU (ID INT, IADE BIT)",
                "CREATE TABLE FIS_DETAY (ID BIGINT, STOK BIGINT, LOKASYON BIGINT, FIS_TARIHI DATETIME, FIS BIGINT, FIS_TURU INT, MIKTAR_GIRIS DECIMAL(18,4), MIKTAR_CIKIS DECIMAL(18,4), FATRALANDIRILMIS_IRSALIYEMI BIT)",
                "CREATE TABLE FIS_DETAY_MALIYET (ID BIGINT IDENTITY(1,1), STOK BIGINT, FIS_DETAY_GIRIS BIGINT, FIS_DETAY_CIKIS BIGINT, MIKTAR_GIRIS DECIMAL(18,4), MIKTAR_CIKIS DECIMAL(18,4), MIKTAR DECIMAL(18,4), MIKTAR_KALAN DECIMAL(18,4))",
                "INSERT INTO FIS_TURU VALUES (1, 0), (2, 0)",
                // Receipts 1 (10) and 2 (5), issues 3 (4) and 4 (8) of product 7; an allocation of a deleted issue line.
                "INSERT INTO FIS_DETAY VALUES (1,7,1,'2024-01-01',1,1,10,0,0), (2,7,1,'2024-01-02',2,1,5,0,0), (3,7,1,'2024-01-03',3,2,0,4,0), (4,7,1,'2024-01-04',4,2,0,8,0)",
                "INSERT INTO FIS_DETAY_MALIYET (STOK,FIS_DETAY_GIRIS,FIS_DETAY_CIKIS,MIKTAR_GIRIS,MIKTAR_CIKIS,MIKTAR,MIKTAR_KALAN) VALUES (7,1,99,10,1,1,9)");
            var sm = new StokMaliyetlendir();

            sm.MaliyetOlustur(Sunucu + "ERPSERVIS_TEST");
            foreach (var gorev in new[] { "Task1", "Task2", "Task3", "Task4" })
                Assert.True(((Thread)typeof(StokMaliyetlendir).GetField(gorev, BindingFlags.NonPublic | BindingFlags.Instance).GetValue(sm)).Join(30000));

            var tb = sm.GetTable("SELECT FIS_DETAY_GIRIS, FIS_DETAY_CIKIS, MIKTAR, MIKTAR_KALAN FROM FIS_DETAY_MALIYET ORDER BY ID", Sunucu + "ERPSERVIS_TEST");
            Assert.Equal(new[] { "1,3,4,6", "1,4,6,0", "2,4,2,3" },
                tb.Select().Select(r => string.Join(",", r.ItemArray.Select(v => Convert.ToDecimal(v).ToString("0")))).ToArray());
        }
    }
}
