/*
 * Drives EkIslemler screens without a visible window and checks the SQL they send by reading the
 * log that DataLayer writes. Each test owns a Form holding a SplitContainer. The constructor
 * deletes today's log and turns logging on, and Dispose turns it off again. Controls are found by
 * name anywhere under Panel2, and private handlers are invoked by reflection with the button as
 * sender, so each test follows the same path that a click on the screen would take.
 */
using System;
using System.Data;
using System.IO;
using System.Reflection;
using System.Windows.Forms;
using Xunit;

namespace ErpKurulumArac.Tests
{
    /// <summary>
    /// With no server listening (127.0.0.1,1) each command fails, and DataLayer's log
    /// (logYaz) records the exact SQL that the screen sent.
    /// </summary>
    public class EkIslemlerTests : IDisposable
    {
        /// <summary>
        /// Name built from today's date so it matches the file DataLayer appends to; deleting it
        /// lets each test read only its own SQL.
        /// </summary>
        static readonly string LogDosyasi = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ErpKurulumArac" + DateTime.Now.Date.ToString("yyyy-MM-dd") + ".txt");
        readonly Form form = new Form();
        SplitContainer sc = new SplitContainer();
        /// <summary>
        /// ErpUserId 7 and ErpKodPc 3 reappear in the expected SQL, for example "SELECT
        /// 3,ID,7,2,...", which ties those values to this object.
        /// </summary>
        readonly DatabaseInfo dbi = new DatabaseInfo(DatabaseInfo.databasetype.MsSQL, "127.0.0.1,1", "sa", "x", "ERP") { ErpUserId = 7, ErpKodPc = 3 };

        public EkIslemlerTests()
        {
            // Without this delete, SQL from an earlier test could satisfy Contains or break
            // DoesNotContain.
            if (File.Exists(LogDosyasi)) File.Delete(LogDosyasi);
            DataLayer.logYaz = true;
            form.Controls.Add(sc);
        }

        public void Dispose()
        {
            DataLayer.logYaz = false;
            form.Dispose();
        }

        /// <summary>
        /// Searches all nested children; if no control has the name, indexing the empty result
        /// throws and the test fails there.
        /// </summary>
        T Bul<T>(Control parent, string ad) where T : Control
        {
            return (T)parent.Controls.Find(ad, true)[0];
        }

        static void Cagir(object hedef, string metot, params object[] args)
        {
            // Looks for both static and instance non-public members, so one helper serves the
            // static price handlers and the instance SQL handler.
            MethodInfo mi = typeof(EkIslemler).GetMethod(metot, BindingFlags.NonPublic | BindingFlags.Static | BindingFlags.Instance);
            // Static methods get a null target; any exception thrown inside arrives wrapped in
            // TargetInvocationException.
            mi.Invoke(mi.IsStatic ? null : hedef, args);
        }

        [Fact]
        public void PriceListCopyWithIncreaseBuildsInsertAndUpdate()
        {
            DataTable fiyatAd = new DataTable();
            fiyatAd.Columns.Add("ID", typeof(long));
            fiyatAd.Columns.Add("AD", typeof(string));
            fiyatAd.Rows.Add(5L, "PERAKENDE");
            fiyatAd.Rows.Add(6L, "TOPTAN");
            sc.Tag = dbi;
            Cagir(null, "FiyatDegisimObjeCreate", sc, fiyatAd);

            // The expected SQL shows index 1 maps to ID 5 and index 2 to ID 6, so the list holds
            // one entry ahead of the table rows.
            Bul<ComboBox>(sc.Panel2, "cmbKaynakFiyat").SelectedIndex = 1;
            Bul<ComboBox>(sc.Panel2, "cmbHedefFiyat").SelectedIndex = 2;
            Bul<RadioButton>(sc.Panel2, "rbArtirKopyala").Checked = true;
            // A rate of 10 appears in the SQL as the multiplier 1.1.
            Bul<TextBox>(sc.Panel2, "txOran").Text = "10";
            // Unchecked, units already priced in the target list are updated, and units with no
            // target price are inserted.
            Bul<CheckBox>(sc.Panel2, "chkSadeceBosFiyat").Checked = false;
            Cagir(null, "FiyatKopyala", Bul<Button>(sc.Panel2, "btnBaslat"), EventArgs.Empty);

            string log = File.ReadAllText(LogDosyasi);
            // Copies source list 5 into target list 6 at 110 percent, only for units that have no
            // price in list 6 yet.
            Assert.Contains("6,(F.FIYAT)*1.1,F.KDV_DAHILMI FROM STOK_STOK_BIRIM_FIYAT F WHERE F.STOK_FIYAT_AD=5 AND F.STOK_STOK_BIRIM NOT IN (SELECT STOK_STOK_BIRIM FROM STOK_STOK_BIRIM_FIYAT WHERE STOK_FIYAT_AD=6)", log);
            Assert.Contains("SELECT ID,'STOK_STOK_BIRIM_FIYAT',3 FROM @LISTE", log);
            Assert.Contains("UPDATE HF SET HF.FIYAT=KF.FIYAT*1.1,", log);
            Assert.Contains("WHERE HF.STOK_FIYAT_AD=6 AND KF.STOK_FIYAT_AD=5", log);
            Assert.Contains("SELECT 3,ID,7,2,GETDATE(),'STOK_STOK_BIRIM_FIYAT' FROM STOK_STOK_BIRIM_FIYAT WHERE STOK_FIYAT_AD=6", log);
            // Only the chosen mode runs: the blank-list insert is not sent.
            Assert.DoesNotContain("0 FIYAT,1 KDV_DAHILMI", log);
        }

        [Fact]
        public void SqlRunnerSendsQueryToGridPathAndShowsError()
        {
            EkIslemler ek = new EkIslemler(dbi);
            ek.SorguPanel(ref sc);
            DataGridView grd = Bul<DataGridView>(sc.Panel2, "GRD");
            grd.DataSource = new DataTable();
            Bul<TextBox>(sc.Panel2, "txCommand").Text = "  with x as (select 1 a) select * from x";

            Cagir(ek, "sorguBaslat", Bul<Button>(sc.Panel2, "btCalistir"), EventArgs.Empty);

            // The failed query leaves the grid unbound rather than showing the old table.
            Assert.Null(grd.DataSource);
            // Tab 1 holds the result text, which shows the DataLayer error message.
            Assert.Equal(1, Bul<TabControl>(sc.Panel2, "tabControl1").SelectedIndex);
            Assert.Equal(DataLayer.HataMesaj.Message, Bul<TextBox>(sc.Panel2, "txSonuc").Text);
            Assert.Contains("with x as (select 1 a) select * from x", File.ReadAllText(LogDosyasi));
        }

        [Fact]
        public void SqlRunnerRunsOtherCommandsAsNonQuery()
        {
            EkIslemler ek = new EkIslemler(dbi);
            ek.SorguPanel(ref sc);
            DataGridView grd = Bul<DataGridView>(sc.Panel2, "GRD");
            // Kept so the test can prove that a non-query leaves the grid's binding untouched.
            DataTable onceki = new DataTable();
            grd.DataSource = onceki;
            Bul<TextBox>(sc.Panel2, "txCommand").Text = "UPDATE STOK SET AD='X'";

            Cagir(ek, "sorguBaslat", Bul<Button>(sc.Panel2, "btCalistir"), EventArgs.Empty);

            Assert.Same(onceki, grd.DataSource);
            Assert.Equal(1, Bul<TabControl>(sc.Panel2, "tabControl1").SelectedIndex);
            Assert.Contains("UPDATE STOK SET AD='X'", File.ReadAllText(LogDosyasi));
        }
    }
}
