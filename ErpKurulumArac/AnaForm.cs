/*
 * Shows the connection entries filled by ErpAyarlar, lets the user edit one entry's server, user,
 * password and catalog, write them back with Uygula and save them with Kaydet. Choosing a tool on
 * the left stores the selected DatabaseInfo in the shared EkIslemler. It then builds that tool's
 * panel in the right pane or runs a DataLayer action at once. Every tool except the service tool
 * needs a selected database first. The sync panel's buttons each build a new EsZamanlama from the
 * current PC POS connection strings, so entries applied in between take effect on the next click.
 */
using System;
using System.Data;
using System.Windows.Forms;

namespace ErpKurulumArac
{
    /// <summary>
    /// Main window of the setup tool: the connections of ERP12.exe.config and P_POS.exe.Config on
    /// top, the list of tools on the left and the chosen tool's panel (SplitContainer Panel2) on
    /// the right.
    /// </summary>
    class AnaForm : Form
    {
        /// <summary>
        /// Stays null until the Load handler runs. The server, connect and apply handlers use it
        /// without a check, so they rely on the form having loaded.
        /// </summary>
        ErpAyarlar ayarlar;
        /// <summary>
        /// A single instance serves every tool. Its DBI is overwritten on each tool selection, so a
        /// panel built earlier works with whatever database was chosen last.
        /// </summary>
        EkIslemler ekIslemler = new EkIslemler(null);

        ListBox lbVeritabanlari = new ListBox();
        ListBox lbSunucular = new ListBox();
        ComboBox cmbSunucu = new ComboBox();
        TextBox txKullanici = new TextBox();
        TextBox txParola = new TextBox();
        ComboBox cmbVeritabani = new ComboBox();
        SplitContainer splitContainer1 = new SplitContainer();
        ListBox lstIslemler = new ListBox();
        StatusStrip statusStrip1 = new StatusStrip();
        ToolStripProgressBar pBar = new ToolStripProgressBar();

        // Eş zamanlama paneli
        TextBox txTablo = new TextBox();
        /// <summary>
        /// The sync panel controls are fields, so the same instances are re-added each time the
        /// panel is rebuilt and the click handlers can reach them.
        /// </summary>
        ListBox lsEsZamanlama = new ListBox();
        DataGridView grdEvrak = new DataGridView();
        TextBox txDuzeltSonuc = new TextBox();

        /// <summary>
        /// Each string is both the text of a tool list item and a switch label in islemSecildi. The
        /// item text must match the constant exactly for the tool to be found.
        /// </summary>
        const string IslemRaporExport = "Rapor Export";
        const string IslemFiyat = "Fiyat Listesi Kopyala";
        const string IslemServis = "ERP Servis";
        const string IslemSorgu = "Sorgu Çalıştır";
        const string IslemMaliyet = "Üretim Fişleri Maliyetlendir";
        const string IslemBarkod = "Barkodsuzlara Barkod Üret";
        const string IslemYedek = "Veritabanı Yedekle";
        const string IslemRaporEkle = "Rapor Kullanıcısı Ekle";
        const string IslemRaporSil = "Rapor Kullanıcısı Sil";
        const string IslemParola = "SQL Parola Değiştir";
        const string IslemEsZamanlama = "Eş Zamanlama / Problemli Evrak";

        public AnaForm()
        {
            InitializeComponent();
        }

        private void InitializeComponent()
        {
            Text = "ERP12 Kurulum Aracı";
            Size = new System.Drawing.Size(1000, 700);
            StartPosition = FormStartPosition.CenterScreen;

            GroupBox grpBaglanti = new GroupBox { Text = "Bağlantılar", Dock = DockStyle.Top, Height = 170 };
            lbVeritabanlari.SetBounds(10, 20, 420, 140);
            lbVeritabanlari.SelectedIndexChanged += veritabaniSecildi;
            Label lbSunucu = new Label { Text = "Sunucu", AutoSize = true, Location = new System.Drawing.Point(440, 23) };
            cmbSunucu.SetBounds(520, 20, 200, 21);
            Label lbKullanici = new Label { Text = "Kullanıcı", AutoSize = true, Location = new System.Drawing.Point(440, 50) };
            txKullanici.SetBounds(520, 47, 200, 21);
            Label lbParola = new Label { Text = "Parola", AutoSize = true, Location = new System.Drawing.Point(440, 77) };
            txParola.SetBounds(520, 74, 200, 21);
            txParola.UseSystemPasswordChar = true;
            Label lbVeritabani = new Label { Text = "Veritabanı", AutoSize = true, Location = new System.Drawing.Point(440, 104) };
            cmbVeritabani.SetBounds(520, 101, 200, 21);
            lbSunucular.SetBounds(730, 20, 250, 75);
            lbSunucular.SelectedIndexChanged += sunucuSecildi;
            Button btBaglan = new Button { Text = "Bağlantı Dene" };
            btBaglan.SetBounds(440, 132, 100, 28);
            btBaglan.Click += baglantiDene;
            Button btUygula = new Button { Text = "Uygula" };
            btUygula.SetBounds(545, 132, 80, 28);
            btUygula.Click += uygula;
            Button btKaydet = new Button { Text = "Kaydet" };
            btKaydet.SetBounds(630, 132, 80, 28);
            btKaydet.Click += kaydet;
            Button btYeniConfig = new Button { Text = "Yeni Config Oluştur" };
            btYeniConfig.SetBounds(730, 132, 150, 28);
            btYeniConfig.Click += yeniConfig;
            grpBaglanti.Controls.AddRange(new Control[] { lbVeritabanlari, lbSunucu, cmbSunucu, lbKullanici, txKullanici, lbParola, txParola,
                lbVeritabani, cmbVeritabani, lbSunucular, btBaglan, btUygula, btKaydet, btYeniConfig });

            splitContainer1.Dock = DockStyle.Fill;
            lstIslemler.Dock = DockStyle.Fill;
            lstIslemler.Items.AddRange(new object[] { IslemRaporExport, IslemFiyat, IslemServis, IslemSorgu, IslemMaliyet, IslemBarkod,
                IslemYedek, IslemRaporEkle, IslemRaporSil, IslemParola, IslemEsZamanlama });
            lstIslemler.SelectedIndexChanged += islemSecildi;
            splitContainer1.Panel1.Controls.Add(lstIslemler);

            statusStrip1.Items.Add(pBar);

            Controls.Add(splitContainer1);
            Controls.Add(grpBaglanti);
            Controls.Add(statusStrip1);
            Load += anaFormYuklendi;
        }

        void anaFormYuklendi(object sender, EventArgs e)
        {
            splitContainer1.SplitterDistance = 220;
            ayarlar = new ErpAyarlar();
            listeYukle();
            foreach (string sunucu in new DatabaseInfo().LocalServer())
                cmbSunucu.Items.Add(sunucu);
        }

        void listeYukle()
        {
            lbVeritabanlari.Items.Clear();
            // The list is cleared and refilled, and the two PC POS entries are then appended after
            // the ERP entries.
            ayarlar.DataBaseYukle(ref lbVeritabanlari);
            if (ayarlar.DBPcPosLocal != null) lbVeritabanlari.Items.Add(ayarlar.DBPcPosLocal);
            if (ayarlar.DBPcPosServer != null) lbVeritabanlari.Items.Add(ayarlar.DBPcPosServer);
        }

        DatabaseInfo seciliVeritabani()
        {
            DatabaseInfo db = lbVeritabanlari.SelectedItem as DatabaseInfo;
            // The message is shown here and null is returned, so each caller must stop on null.
            if (db == null)
                MessageBox.Show("Veritabanı Seçiniz");
            return db;
        }

        void veritabaniSecildi(object sender, EventArgs e)
        {
            DatabaseInfo db = lbVeritabanlari.SelectedItem as DatabaseInfo;
            if (db == null) return;
            cmbSunucu.Text = db.Host;
            txKullanici.Text = db.Userid;
            txParola.Text = db.Password;
            cmbVeritabani.Text = db.DataCatalog;
        }

        void sunucuSecildi(object sender, EventArgs e)
        {
            // There is no break, so when several entries share the selected name, the last match
            // sets the fields.
            foreach (DataServer ds in ayarlar.LsServer)
            {
                if (ds.ServerName == (string)lbSunucular.SelectedItem)
                {
                    cmbSunucu.Text = ds.ServerName;
                    txKullanici.Text = ds.UserName;
                    txParola.Text = ds.Password;
                    cmbVeritabani.Items.Clear();
                    cmbVeritabani.Items.AddRange(ds.dbCatalaog.ToArray());
                }
            }
        }

        void baglantiDene(object sender, EventArgs e)
        {
            DataServer ds = new DataServer { ServerName = cmbSunucu.Text, UserName = txKullanici.Text, Password = txParola.Text };
            Cursor = Cursors.WaitCursor;
            bool baglandi = ds.BaglantiDene();
            Cursor = Cursors.Default;
            if (!baglandi)
            {
                MessageBox.Show("Bağlantı Sağlanamadı..!\r\n" + (DataLayer.HataMesaj == null ? "" : DataLayer.HataMesaj.Message));
                return;
            }
            cmbVeritabani.Items.Clear();
            cmbVeritabani.Items.AddRange(ds.dbCatalaog.ToArray());
            // A server is added to LsServer only once per name, and lbSunucular is rebuilt only
            // when one is added.
            if (!ayarlar.ListedeServerVarmi(ds.ServerName))
            {
                ayarlar.LsServer.Add(ds);
                lbSunucular.Items.Clear();
                ayarlar.ServerYukle(ref lbSunucular);
            }
            MessageBox.Show("Bağlantı Sağlandı..!");
        }

        void uygula(object sender, EventArgs e)
        {
            DatabaseInfo db = seciliVeritabani();
            if (db == null) return;
            db.Host = cmbSunucu.Text;
            db.Userid = txKullanici.Text;
            db.Password = txParola.Text;
            db.DataCatalog = cmbVeritabani.Text;
            db.ConnectionStringCreate();
            // The comparison is by reference, so the flag is set only when the edited object is
            // one of the two PC POS entries.
            if (db == ayarlar.DBPcPosLocal || db == ayarlar.DBPcPosServer)
                ayarlar.PCPosDbDegisti = true;
            // Assigning the same object back at its index makes the list show the updated entry's
            // text.
            lbVeritabanlari.Items[lbVeritabanlari.SelectedIndex] = db;
        }

        void kaydet(object sender, EventArgs e)
        {
            try
            {
                ayarlar.Kaydet();
                MessageBox.Show("Ayarlar Kaydedildi");
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message);
            }
        }

        void yeniConfig(object sender, EventArgs e)
        {
            // Builds a config holding just this one connection, named after the catalog, from the
            // current fields. ayarlar and the entry list are not touched.
            DatabaseInfo db = new DatabaseInfo(DatabaseInfo.databasetype.MsSQL, cmbSunucu.Text, txKullanici.Text, txParola.Text, cmbVeritabani.Text);
            ConfigFile config = new ConfigFile();
            config.ConnectionStringAdd(cmbVeritabani.Text, db.ConnectionString);
            config.Save();
            MessageBox.Show("erp12.exe.config Oluşturuldu");
        }

        void islemSecildi(object sender, EventArgs e)
        {
            string islem = lstIslemler.SelectedItem as string;
            if (islem == null) return;
            DatabaseInfo db = null;
            // For the service tool db stays null, and DBI is set to null as well.
            if (islem != IslemServis)
            {
                db = seciliVeritabani();
                if (db == null) return;
            }
            ekIslemler.DBI = db;
            // Clearing the pane and both Tags before every tool keeps one tool's controls or state
            // from mixing with another's.
            splitContainer1.Panel2.Controls.Clear();
            splitContainer1.Panel2.Tag = null;
            splitContainer1.Tag = null;

            switch (islem)
            {
                case IslemRaporExport: ekIslemler.raporExportPanel(ref splitContainer1); break;
                case IslemFiyat: ekIslemler.fiyatDegisimExportPanel(ref splitContainer1); break;
                case IslemServis: ekIslemler.ServisPanel(ref splitContainer1); break;
                case IslemSorgu: ekIslemler.SorguPanel(ref splitContainer1); break;
                case IslemMaliyet: ekIslemler.UretimFisleriMaliyetlendir(ref splitContainer1); break;
                // This case and the ones after it run at once and leave the right pane empty.
                case IslemBarkod: ekIslemler.BarkodUret(); break;
                case IslemYedek:
                    string dosya = DataLayer.YedekAl(db);
                    if (dosya != "") MessageBox.Show("Yedek Alındı : " + dosya);
                    break;
                case IslemRaporEkle:
                    // The rapor user scripts run on masterDB, which takes the selected entry's
                    // settings with its catalog set to master.
                    masterAyarla(db);
                    MessageBox.Show(DataLayer.RaporUserEkle() ? "Rapor Kullanıcısı Eklendi" : "Rapor Kullanıcısı Eklenemedi");
                    break;
                case IslemRaporSil:
                    masterAyarla(db);
                    DataLayer.RaporUserTemizle();
                    MessageBox.Show("Rapor Kullanıcısı Silindi");
                    break;
                case IslemParola:
                    // Only the text box receives the new password. The selected entry keeps the
                    // old one until Uygula is pressed, and the file keeps it until Kaydet.
                    txParola.Text = DataLayer.SQLUserPasswordChange(db.Host, db.Userid);
                    break;
                case IslemEsZamanlama: esZamanlamaPanel(); break;
            }
        }

        static void masterAyarla(DatabaseInfo db)
        {
            DataLayer.masterDB = db.Copy();
            DataLayer.masterDB.DataCatalog = "master";
            DataLayer.masterDB.ConnectionStringCreate();
        }

        EsZamanlama esZamanlama()
        {
            // A missing PC POS entry is passed on as an empty connection string.
            string local = ayarlar.DBPcPosLocal == null ? "" : ayarlar.DBPcPosLocal.ConnectionString;
            string server = ayarlar.DBPcPosServer == null ? "" : ayarlar.DBPcPosServer.ConnectionString;
            return new EsZamanlama(local, server, lsEsZamanlama);
        }

        void esZamanlamaPanel()
        {
            Panel ust = new Panel { Dock = DockStyle.Top, Height = 36 };
            txTablo.SetBounds(4, 6, 160, 21);
            Button btTablo = new Button { Text = "Tablo Güncelle" };
            btTablo.SetBounds(170, 4, 110, 26);
            // The table name is trimmed, so " STOK " is sent as "STOK".
            btTablo.Click += (s, a) => esZamanlama().TabloGuncelle(txTablo.Text.Trim(), ref pBar);
            Button btListe = new Button { Text = "Problemli Evraklar" };
            btListe.SetBounds(290, 4, 130, 26);
            btListe.Click += (s, a) => esZamanlama().problemliEvrakListe(ref grdEvrak);
            Button btDuzelt = new Button { Text = "Evrakları Düzelt" };
            btDuzelt.SetBounds(430, 4, 130, 26);
            btDuzelt.Click += evrakDuzelt;
            ust.Controls.AddRange(new Control[] { txTablo, btTablo, btListe, btDuzelt });

            lsEsZamanlama.Dock = DockStyle.Bottom;
            lsEsZamanlama.Height = 100;
            txDuzeltSonuc.Dock = DockStyle.Bottom;
            txDuzeltSonuc.Multiline = true;
            txDuzeltSonuc.Height = 60;
            grdEvrak.Dock = DockStyle.Fill;
            grdEvrak.ReadOnly = true;

            // WinForms docks controls in reverse order of addition. ust, added last, takes the top
            // first. Then the list takes the bottom and the text box sits above it. The grid,
            // added first, fills what is left.
            splitContainer1.Panel2.Controls.Add(grdEvrak);
            splitContainer1.Panel2.Controls.Add(txDuzeltSonuc);
            splitContainer1.Panel2.Controls.Add(lsEsZamanlama);
            splitContainer1.Panel2.Controls.Add(ust);
        }

        void evrakDuzelt(object sender, EventArgs e)
        {
            // The grid holds a DataTable only after the problem list button has filled it.
            // Otherwise fixing is refused.
            DataTable tb = grdEvrak.DataSource as DataTable;
            if (tb == null || tb.Rows.Count == 0)
            {
                MessageBox.Show("Önce Problemli Evrakları Listeleyiniz");
                return;
            }
            esZamanlama().problemliEvrakDuzelt(ref tb, ref txDuzeltSonuc);
        }
    }
}
