/*
 * Tests DataBaseLayer against the ERPSERVIS_TEST catalog. It checks the connection, runs inserts,
 * and reads a string, a bool, a first-row dictionary and a procedure's table. It also checks that
 * a missing table or a failed login gives false, the caller's default or null rather than an
 * exception. Calistir is the seeding helper that the other test files also use.
 */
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
    /// <summary>The service's data access against a catalog of the product's schema on the SQL Server stand-in (127.0.0.1,1433).</summary>
    public class DatabaseTests
    {
        /// <summary>
        /// The prefix ends in "Initial Catalog=", so a catalog name is appended to it.
        /// </summary>
        internal const string Sunucu = ErpTestSema.Sema.Sunucu;
        static readonly dbItem Db = new dbItem { Name = "ERPSERVIS_TEST", ConnectionString = ErpTestSema.Sema.Katalog("ERPSERVIS_TEST") };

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
            var dbl = new DataBaseLayer();
            Assert.True(dbl.ConnectionTest(Db));
            Assert.True(dbl.Exec(Db, "INSERT INTO LOKASYON (AD, EMAIL_HOST, SSL, STOK_FIYAT_AD) VALUES (N'dbl-kasa', N'K1', 1, 1), (N'dbl-depo', N'D1', 0, 1)"));

            Assert.Equal("K1", dbl.GetString(Db, "SELECT EMAIL_HOST FROM LOKASYON WHERE AD='dbl-kasa'", "-"));
            Assert.Equal("-", dbl.GetString(Db, "SELECT EMAIL_HOST FROM LOKASYON WHERE AD='dbl-yok'", "-"));
            Assert.True(dbl.GetBool(Db, "SELECT SSL FROM LOKASYON WHERE AD='dbl-kasa'", false));
            // GetDict gives the first row as a column-to-value map, and ordered by AD, 'dbl-depo'
            // comes before 'dbl-kasa', so the value is D1.
            Assert.Equal("D1", dbl.GetDict(Db, "SELECT AD, EMAIL_HOST FROM LOKASYON WHERE AD LIKE 'dbl-%' ORDER BY AD")["EMAIL_HOST"]);
            Assert.True(dbl.Exec(Db, "INSERT INTO STOK (ID, AD, WEBDEYAYINLANIRMI) VALUES (901, N'dbl-stok', 1); INSERT INTO STOK_STOK_BIRIM (ID, STOK, CARPAN) VALUES (902, 901, 1); "
                + "INSERT INTO STOK_BARKOD (ID, STOK_STOK_BIRIM, BARKOD) VALUES (903, 902, N'dbl-2'), (904, 902, N'dbl-1')"));
            DataTable tb = null;
            Assert.True(dbl.DataTableFill(Db, ref tb, "EXEC ZenlenixStokMiktar"));
            // The procedure's first two rows are expected in barcode order, dbl-1 then dbl-2,
            // although dbl-2 was inserted first.
            Assert.Equal(new object[] { "dbl-1", "dbl-2" }, new[] { tb.Rows[0]["Barkod"], tb.Rows[1]["Barkod"] });

            Assert.False(dbl.Exec(Db, "INSERT INTO YOK_TABLO VALUES (1)"));
            Assert.Null(dbl.GetDict(Db, "SELECT * FROM YOK_TABLO"));
            // The password in the server prefix is replaced, so the login fails and ConnectionTest
            // returns false instead of throwing.
            Assert.False(dbl.ConnectionTest(new dbItem { Name = "x", ConnectionString = Sunucu.Replace("Erp.12345", "yanlis") + "master" }));
        }
    }
}
