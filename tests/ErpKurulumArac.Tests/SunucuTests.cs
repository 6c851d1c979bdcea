using System;
using System.Data;
using System.Windows.Forms;
using Xunit;

namespace ErpKurulumArac.Tests
{
    /// <summary>
    /// Against a catalog of the product's schema on the SQL Server stand-in (stubs/SqlServer), 127.0.0.1,1433.
    /// </summary>
    public class SunucuTests
    {
        const string Sunucu = "127.0.0.1,1433";
        const string Parola = "Erp.12345";
        const string Katalog = "ERPKURULUM_TEST";
        readonly DatabaseInfo db = new DatabaseInfo(DatabaseInfo.databasetype.MsSQL, Sunucu, "sa", Parola, Katalog);

        public SunucuTests()
        {
            ErpTestSema.Sema.Katalog(Katalog);
            // The IF NOT EXISTS guard keeps the two units from being inserted again when this runs
            // before the next test; DataReadsBack counts on exactly these two rows.
            Assert.True(DataLayer.SQLCalistir("IF NOT EXISTS (SELECT 1 FROM STOK_BIRIM WHERE ID = 1) INSERT INTO STOK_BIRIM (ID,AD) VALUES (1,N'Adet'),(2,N'Kg')", db), DataLayer.HataMesaj?.Message);
        }

        [Fact]
        public void BaglantiDeneListsUserDatabases()
        {
            // A DataServer carries its own server, user and password rather than a DatabaseInfo;
            // BaglantiDene connects with them and fills dbCatalaog with the server's databases,
            // leaving out master.
            DataServer ds = new DataServer { ServerName = Sunucu, UserName = "sa", Password = Parola };

            Assert.True(ds.BaglantiDene(), DataLayer.HataMesaj?.Message);
            Assert.Contains(Katalog, ds.dbCatalaog);
            Assert.DoesNotContain("master", ds.dbCatalaog);
        }

        [Fact]
        public void BaglantiDeneFailsWithWrongPasswordAndKeepsList()
        {
            DataServer ds = new DataServer { ServerName = Sunucu, UserName = "sa", Password = "yanlis" };
            // A name put in the list beforehand must still be the only entry after the failed
            // connect, so a failure leaves the list as it was.
            ds.dbCatalaog.Add("ESKI");

            Assert.False(ds.BaglantiDene());
            Assert.False(ds.BaglantiVar);
            Assert.Equal(new[] { "ESKI" }, ds.dbCatalaog);
        }

        [Fact]
        public void DataLayerReadsBack()
        {
            DataTable tb = new DataTable();
            DataLayer.TabloDoldur(ref tb, "SELECT ID,AD FROM STOK_BIRIM ORDER BY ID", db);

            Assert.Equal(2, tb.Rows.Count);
            Assert.Equal("Kg", tb.Rows[1]["AD"]);
            Assert.Equal(2, DataLayer.SQLInt32("SELECT ID FROM STOK_BIRIM WHERE AD='Kg'", -1, db));
            Assert.Equal(-1, DataLayer.SQLInt32("SELECT ID FROM STOK_BIRIM WHERE AD='Yok'", -1, db));
            // SQLKolonlar gives the query's column names, joined by commas in select order.
            Assert.Equal("ID,AD", DataLayer.SQLKolonlar("SELECT ID,AD FROM STOK_BIRIM", db));
        }

        [Fact]
        public void SQLCalistirKeepsTheServersErrorAsSqlException()
        {
            Assert.False(DataLayer.SQLCalistir("INSERT INTO YOK_TABLO VALUES (1)", db));

            // The failure is kept as the SqlException itself, so callers can read the server's
            // error number and message for the unknown table.
            var hata = Assert.IsType<System.Data.SqlClient.SqlException>(DataLayer.HataMesaj);
            Assert.Equal(208, hata.Number);
            Assert.Contains("YOK_TABLO", hata.Message);
        }

        [Fact]
        public void UretimFisiMaliyetlendirCostsProducedLinesInRange()
        {
            // Document 10, dated in March, has two consumed lines (2 at 5 and 3 at 2) and one
            // produced line of 4; document 11, dated in April, consumes 1 at 9 and produces 1.
            Assert.True(DataLayer.SQLCalistir("INSERT INTO FIS_DETAY (ID,FIS,FIS_TARIHI,URETILENMI,MIKTAR_GIRIS,MIKTAR_CIKIS,YEREL_KARSI_FIYAT) VALUES (1,10,'2024-03-05',0,0,2,5),(2,10,'2024-03-05',0,0,3,2),(3,10,'2024-03-05',1,4,0,0)," +
                                  "(4,11,'2024-04-05',0,0,1,9),(5,11,'2024-04-05',1,1,0,0)", db), DataLayer.HataMesaj?.Message);

            Assert.True(new UretimFisiMaliyetlendir { db = db }.Maliyetlendir(new DateTime(2024, 3, 1), new DateTime(2024, 3, 31)));

            // (2*5 + 3*2) / 4 = 4; the April document is outside the range.
            Assert.Equal(4m, DataLayer.SQLDecimal("SELECT YEREL_KARSI_FIYAT FROM FIS_DETAY WHERE ID=3", -1, db));
            Assert.Equal(0m, DataLayer.SQLDecimal("SELECT YEREL_KARSI_FIYAT FROM FIS_DETAY WHERE ID=5", -1, db));
        }

        [Fact]
        public void SqlRunnerFillsGrid()
        {
            using (Form form = new Form())
            {
                SplitContainer sc = new SplitContainer();
                form.Controls.Add(sc);
                new EkIslemler(db).SorguPanel(ref sc);
                ((TextBox)sc.Panel2.Controls.Find("txCommand", true)[0]).Text = "select * from STOK_BIRIM";

                // The private click handler is invoked by reflection on a second EkIslemler built
                // with null, with the Run button found under Panel2 as sender; its result is read
                // from the GRD grid and the txSonuc box of that panel.
                typeof(EkIslemler).GetMethod("sorguBaslat", System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Instance)
                    .Invoke(new EkIslemler(null), new object[] { sc.Panel2.Controls.Find("btCalistir", true)[0], EventArgs.Empty });

                DataTable sonuc = (DataTable)((DataGridView)sc.Panel2.Controls.Find("GRD", true)[0]).DataSource;
                Assert.Equal(2, sonuc.Rows.Count);
                Assert.Equal("2 kayıt listelendi.", sc.Panel2.Controls.Find("txSonuc", true)[0].Text);
            }
        }
    }
}
