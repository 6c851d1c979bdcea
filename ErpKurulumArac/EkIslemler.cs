/*
 * Builds the tool screens of the setup utility into Panel2 of a SplitContainer supplied by the
 * caller, and runs their database work through DataLayer. The screens cover report export,
 * price-list creation and copying, Windows service control, free SQL execution, production-slip
 * re-costing and barcode generation. Each panel method puts its context on SplitContainer.Tag: the
 * DatabaseInfo for most screens and the ERPServis for the service screen. Event handlers get that
 * context back by walking Parent links from the sender, and they fetch sibling controls by Name
 * through nesneBul, so the control nesting and Name strings set here must stay as they are. The
 * price and barcode writes are sent as single SQL batches that also log each new or changed record
 * in SEQUNCES and SEQUNCES_DEGISIKLIK.
 */
using System;
using System.Data;
using System.Linq;
using System.Text;
using System.Windows.Forms;
using System.Drawing;
using System.ComponentModel;
using System.Globalization;
using System.ServiceProcess;

namespace ErpKurulumArac
{
    /// <summary>
    /// Holds the database description shared by the panels and a service wrapper that is created on
    /// demand. Every panel method adds new controls to the container it is given, so calling one
    /// twice on the same container adds a second set of controls.
    /// </summary>
    class EkIslemler
    {
        /// <summary>
        /// Connection info for every panel except the service screen; panel methods place it on
        /// SplitContainer.Tag so the static handlers can reach it.
        /// </summary>
        public DatabaseInfo DBI;
        /// <summary>
        /// Stays null until the first ServisPanel call and is reused after that; the service button
        /// handlers act on this field, not on the container's Tag.
        /// </summary>
        ERPServis SRV;

        /// <summary>
        /// Only stores the database info; nothing touches the database until a panel method runs.
        /// </summary>
        public EkIslemler(DatabaseInfo dbi)
        {
            this.DBI = dbi;
        }
        #region RaporExport
        /// <summary>
        /// Loads the report list and hands the table and container to RaporExportObjeCreate; the
        /// DatabaseInfo goes onto SContainer.Tag before the controls are built.
        /// </summary>
        public void raporExportPanel(ref SplitContainer SContainer)
        {
            DataTable TBL = new DataTable();
            // The first SELECT joins on the always-false condition 1=0, so it yields one row per
            // FIRMASABITLERI row with every RAPOR_LISTE column null; raporSecildi treats a row
            // with a null ID as "no report chosen".
            DataLayer.TabloDoldur(ref TBL, "SELECT R.* FROM FIRMASABITLERI F LEFT JOIN RAPOR_LISTE R ON 1=0" +
                    " UNION ALL" +
                    " SELECT * FROM RAPOR_LISTE" +
                    " SELECT * FROM RAPOR_LISTE ORDER BY RAPOR_ADI",DBI);
            // btExportEt reads this back as btExport.Parent.Parent.Tag (button → Panel2 →
            // SplitContainer).
            SContainer.Tag = DBI;

            RaporExportObjeCreate(SContainer, TBL);
        }
        /// <summary>
        /// Creates and wires the picker controls. Afterwards Panel2.Tag holds the DataRow of the
        /// chosen report, which is the only link between the combo box handler and the export
        /// button handler.
        /// </summary>
        private static void RaporExportObjeCreate(SplitContainer SContainer, DataTable TBL)
        {
            Label lbRapor = new Label();
            ComboBox cmbRaporList = new ComboBox();
            Button btExport = new Button();
            Label lbBilgi = new Label();

            //
            // lbRapor
            //
            lbRapor.AutoSize = true;
            lbRapor.Location = new System.Drawing.Point(14, 16);
            lbRapor.Name = "lbRapor";
            lbRapor.Size = new System.Drawing.Size(54, 13);
            lbRapor.TabIndex = 0;
            lbRapor.Text = "Rapor Bul";
            // 
            // cmbRaporList
            // 
            cmbRaporList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            cmbRaporList.FormattingEnabled = true;
            cmbRaporList.Location = new System.Drawing.Point(74, 13);
            cmbRaporList.Name = "cmbRaporList";
            cmbRaporList.Size = new System.Drawing.Size(258, 21);
            cmbRaporList.TabIndex = 4;
            // 
            // btExport
            // 
            btExport.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            btExport.Location = new System.Drawing.Point(338, 12);
            btExport.Name = "btExport";
            btExport.Size = new System.Drawing.Size(96, 22);
            btExport.TabIndex = 2;
            btExport.Text = "Rapor Export";
            btExport.UseVisualStyleBackColor = true;
            // 
            // lbBilgi
            // 
            lbBilgi.AutoSize = true;
            lbBilgi.ForeColor = System.Drawing.Color.Gray;
            lbBilgi.Location = new System.Drawing.Point(71, 36);
            // raporSecildi looks this label up by the Name "lbBilgi"; if the name changed, the
            // handler would find null and simply skip updating the text.
            lbBilgi.Name = "lbBilgi";
            lbBilgi.Size = new System.Drawing.Size(65, 13);
            lbBilgi.TabIndex = 3;
            lbBilgi.Text = "Rapor Bilgisi";

            //
            // Ekranlara Aktarma
            //
            SContainer.Panel2.Controls.Add(lbBilgi);
            SContainer.Panel2.Controls.Add(cmbRaporList);
            SContainer.Panel2.Controls.Add(lbRapor);
            SContainer.Panel2.Controls.Add(btExport);

            //Liste doldurma
            TBL.DefaultView.Sort = "RAPOR_ADI";
            // Binding a DataTable goes through its DefaultView, so the RAPOR_ADI sort above
            // decides the order shown; DataView places DBNull before any value, so rows with a
            // null name come first.
            cmbRaporList.DataSource = TBL;
            cmbRaporList.DisplayMember = "RAPOR_ADI";
            cmbRaporList.ValueMember = "ID";
            //Olaylar
            cmbRaporList.SelectedIndexChanged += new EventHandler(raporSecildi);
            btExport.Click += new EventHandler(btExportEt);
        }
        /// <summary>
        /// Exports the report whose DataRow raporSecildi stored in Panel2.Tag. When no row is
        /// stored, or the row's ID does not parse to a positive int, the click does nothing.
        /// </summary>
        static void btExportEt(object sender, EventArgs e)
        {
            Button btExport = (Button)sender;
            // Button → Panel2 → SplitContainer, whose Tag raporExportPanel set to the
            // DatabaseInfo.
            DatabaseInfo dbi = (DatabaseInfo)btExport.Parent.Parent.Tag;

            if (btExport.Parent.Tag != null)
            {
                DataRow row = (DataRow)btExport.Parent.Tag;

                int ID;
                // A null or non-numeric ID fails to parse and becomes 0, which the ID > 0 check
                // below turns away.
                if (!(int.TryParse(row["ID"].ToString(), out ID)))
                    ID = 0;
                string dosyaadi = FileNameClear(row["RAPOR_ADI"].ToString());

                // Cancelling the save dialog also skips the export; nothing is written until a
                // file name is confirmed.
                if (ID > 0)
                {
                    string dosya = "";
                    using (SaveFileDialog sfDialog = new SaveFileDialog())
                    {
                        sfDialog.Title = "ERP12 Rapor Export";
                        sfDialog.Filter = "ERP12 Rapor Dosyası|*.erpRapor";
                        // The dialog opens in the user's Documents folder
                        // (SpecialFolder.Personal).
                        sfDialog.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.Personal);
                        // Example: a report named "Stok/Satış, Özet" becomes "StokSatış Özet"
                        // after FileNameClear, and then "StokSatışÖzet" once the spaces are
                        // removed here.
                        sfDialog.FileName = dosyaadi.Replace("..!", "").Replace(" ", "");
                        if (sfDialog.ShowDialog() == DialogResult.OK)
                        {
                            dosya = sfDialog.FileName;
                            // RaporTransfer receives the report ID, the connection string and the
                            // chosen path, and writes the export file.
                            RaporTransfer rt = new RaporTransfer();
                            rt.RaporExport(ID, dbi.ConnectionString, dosya);
                        }
                    }
                }
            }


        }
        /// <summary>
        /// Removes every occurrence of the characters &gt; ! = &amp; + / . and , and leaves all
        /// other characters. Because '.' is removed too, "Rapor 1.2" becomes "Rapor 12".
        /// </summary>
        public static String FileNameClear(string v)
        {
            return v.Replace(">", "").Replace("!", "").Replace("=", "").Replace("&", "").Replace("+", "").Replace("/", "").Replace(".", "").Replace(",", "");
        }
        /// <summary>
        /// Runs on each selection change: it looks the chosen ID up in the bound table, stores the
        /// matching DataRow in Parent.Tag for btExportEt and shows that row's ACIKLAMA in lbBilgi.
        /// </summary>
        static void raporSecildi(object sender, EventArgs e)
        {
            ComboBox cmbRaporList = (ComboBox)sender;
            Label lbBilgi = (Label)nesneBul(cmbRaporList.Parent, "lbBilgi");
            if (cmbRaporList.SelectedIndex > -1)
            {
                DataTable TBL = (DataTable)cmbRaporList.DataSource;
                long secilenId;
                // For the blank row, SelectedValue is DBNull, which Convert.ToString turns into an
                // empty string. TryParse then fails, no rows are selected and the else branch
                // clears the stored row.
                DataRow[] rows = long.TryParse(Convert.ToString(cmbRaporList.SelectedValue), out secilenId) ? TBL.Select("ID=" + secilenId.ToString()) : new DataRow[0];

                if (rows.Length > 0)
                {
                    // Parent is Panel2, the same control that btExportEt reads as
                    // btExport.Parent.Tag.
                    cmbRaporList.Parent.Tag = rows[0];
                    if (lbBilgi != null)
                        lbBilgi.Text = rows[0]["ACIKLAMA"].ToString();
                }
                else
                {
                    // Clearing the Tag makes the export button do nothing until a real report is
                    // picked again.
                    cmbRaporList.Parent.Tag = null;
                    if (lbBilgi != null)
                        lbBilgi.Text = "Rapor Seçiniz";
                }
            }
        }
        /// <summary>
        /// Searches only the direct children of Parent and returns the first one whose Name matches
        /// exactly, or null. Nested controls are not found, so callers must pass the container that
        /// directly holds the target.
        /// </summary>
        static Control nesneBul(Control Parent, string Name)
        {
            foreach (Control Rslt in Parent.Controls)
            {
                if (Rslt.Name == Name)
                {
                    return Rslt;
                }
            }
            return null;
        }
        #endregion

        #region Fiyat Değişimi Kopyalama
        /// <summary>
        /// Loads all price names from STOK_FIYAT_AD and stores DBI on the container, where
        /// FiyatKopyala and hedefFiyatSecildi reach it via Parent.Parent.Tag.
        /// </summary>
        public void fiyatDegisimExportPanel(ref SplitContainer SContainer)
        {
            SContainer.Tag = DBI;
            DataTable tbFiyatAd = new DataTable();
            DataLayer.TabloDoldur(ref tbFiyatAd, "SELECT * FROM STOK_FIYAT_AD",DBI);

            FiyatDegisimObjeCreate(SContainer, tbFiyatAd);
        }

        private static void FiyatDegisimObjeCreate(SplitContainer SContainer, DataTable tbFiyatAd)
        {
            // Two separate copies, so the extra rows added to one list do not appear in the other
            // and each combo box has its own data source and selection.
            DataTable tbKaynakFiyatAd = tbFiyatAd.Copy();
            DataTable tbHedefFiyatAd = tbFiyatAd.Copy();

            // Placeholder for "no source"; its ID of -1 still parses in FiyatKopyala, so
            // kaynakFiyatAdId is -1 while it is selected.
            DataRow row = tbKaynakFiyatAd.NewRow();
            row["ID"] = -1;
            row["AD"] = "Kaynak Seçilmedi";
            tbKaynakFiyatAd.Rows.Add(row);
            // Sorting by ID ascending puts the -1 row first whenever all real IDs are larger; the
            // SelectedIndex == 0 checks in kaynakFiyatSecildi and FiyatKopyala depend on that.
            tbKaynakFiyatAd.DefaultView.Sort = "ID ASC";

            // Placeholder for "no target", which FiyatKopyala rejects at index 0.
            row = tbHedefFiyatAd.NewRow();
            row["ID"] = -1;
            row["AD"] = "Hedef Seçilmedi";
            tbHedefFiyatAd.Rows.Add(row);

            row = tbHedefFiyatAd.NewRow();
            // Sentinel row: when all real IDs are smaller, the ascending sort puts it last.
            // hedefFiyatSecildi compares SelectedValue's text with "900000000000000000" to open
            // the new-name prompt, and FiyatKopyala refuses to run while this row is selected.
            row["ID"] = 900000000000000000;
            row["AD"] = "Yeni Fiyat Oluştur";
            tbHedefFiyatAd.Rows.Add(row);
            tbHedefFiyatAd.DefaultView.Sort = "ID ASC";

            Label lbKaynakFiyatAd = new Label();
            ComboBox cmbKaynakFiyatAd = new ComboBox();
            Label lbHedefFiyatAd = new Label();
            ComboBox cmbHedefFiyatAd = new ComboBox();
            RadioButton rbBosFiyat = new RadioButton();
            RadioButton rbFiyatKopyala = new RadioButton();
            RadioButton rbArtirKopyala = new RadioButton();
            RadioButton rbAzaltKopyala = new RadioButton();
            TextBox txOran = new TextBox();
            Label lbOran = new Label();
            CheckBox chkSadeceBosFiyat = new CheckBox();
            Button btnBaslat = new Button();
            //
            // lbKaynakFiyatAd
            //
            lbKaynakFiyatAd.AutoSize = true;
            lbKaynakFiyatAd.Location = new System.Drawing.Point(33, 9);
            // The labels get generic names. Only the Names passed to nesneBul (cmbKaynakFiyat,
            // cmbHedefFiyat, the four radio buttons, txOran, chkSadeceBosFiyat) have to stay as
            // they are.
            lbKaynakFiyatAd.Name = "label1";
            lbKaynakFiyatAd.Size = new System.Drawing.Size(87, 13);
            lbKaynakFiyatAd.TabIndex = 0;
            lbKaynakFiyatAd.Text = "Kaynak Fiyat Adı";
            // 
            // cmbKaynakFiyatAd
            // 
            cmbKaynakFiyatAd.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            cmbKaynakFiyatAd.FormattingEnabled = true;
            cmbKaynakFiyatAd.Location = new System.Drawing.Point(126, 6);
            // Handlers find this control by the Name "cmbKaynakFiyat", not by the variable name.
            cmbKaynakFiyatAd.Name = "cmbKaynakFiyat";
            cmbKaynakFiyatAd.Size = new System.Drawing.Size(237, 21);
            cmbKaynakFiyatAd.TabIndex = 1;
            // Subscribed before DataSource is assigned, unlike the report panel, so a selection
            // change raised by the binding also reaches this handler.
            cmbKaynakFiyatAd.SelectedIndexChanged += new System.EventHandler(kaynakFiyatSecildi);
            // 
            // lbHedefFiyatAd
            // 
            lbHedefFiyatAd.AutoSize = true;
            lbHedefFiyatAd.Location = new System.Drawing.Point(39, 36);
            lbHedefFiyatAd.Name = "label2";
            lbHedefFiyatAd.Size = new System.Drawing.Size(81, 13);
            lbHedefFiyatAd.TabIndex = 2;
            lbHedefFiyatAd.Text = "Hedef Fiyat Adı";
            // 
            // cmbHedefFiyatAd
            // 
            cmbHedefFiyatAd.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            cmbHedefFiyatAd.FormattingEnabled = true;
            cmbHedefFiyatAd.Location = new System.Drawing.Point(126, 33);
            cmbHedefFiyatAd.Name = "cmbHedefFiyat";
            cmbHedefFiyatAd.Size = new System.Drawing.Size(237, 21);
            cmbHedefFiyatAd.TabIndex = 3;
            cmbHedefFiyatAd.SelectedIndexChanged += new System.EventHandler(hedefFiyatSecildi);
            // 
            // rbBosFiyat
            // 
            rbBosFiyat.AutoSize = true;
            // Starts checked, which matches the initial disabled txOran and checked, disabled
            // chkSadeceBosFiyat that FiyatIslemTuruSecildi sets for this mode.
            rbBosFiyat.Checked = true;
            rbBosFiyat.Location = new System.Drawing.Point(126, 67);
            rbBosFiyat.Name = "rbBosFiyat";
            rbBosFiyat.Size = new System.Drawing.Size(139, 17);
            rbBosFiyat.TabIndex = 11;
            rbBosFiyat.Text = "Boş Fiyat Listesi Oluştur";
            rbBosFiyat.UseVisualStyleBackColor = true;
            // All four radio buttons share FiyatIslemTuruSecildi. Because they sit in the same
            // Panel2, WinForms keeps at most one of them checked, so at most one mode block in
            // FiyatKopyala runs.
            rbBosFiyat.CheckedChanged += new EventHandler(FiyatIslemTuruSecildi);
            // 
            // rbFiyatKopyala
            // 
            rbFiyatKopyala.AutoSize = true;
            rbFiyatKopyala.Checked = false;
            rbFiyatKopyala.Location = new System.Drawing.Point(126, 90);
            rbFiyatKopyala.Name = "rbFiyatKopyala";
            rbFiyatKopyala.Size = new System.Drawing.Size(63, 17);
            rbFiyatKopyala.TabIndex = 4;
            rbFiyatKopyala.TabStop = true;
            rbFiyatKopyala.Text = "Kopyala";
            rbFiyatKopyala.UseVisualStyleBackColor = true;
            rbFiyatKopyala.CheckedChanged += new EventHandler(FiyatIslemTuruSecildi);
            // 
            // rbArtirKopyala
            // 
            rbArtirKopyala.AutoSize = true;
            rbArtirKopyala.Location = new System.Drawing.Point(126, 113);
            rbArtirKopyala.Name = "rbArtirKopyala";
            rbArtirKopyala.Size = new System.Drawing.Size(122, 17);
            rbArtirKopyala.TabIndex = 5;
            rbArtirKopyala.Text = "% Artırarak Kopyala";
            rbArtirKopyala.UseVisualStyleBackColor = true;
            rbArtirKopyala.CheckedChanged += new EventHandler(FiyatIslemTuruSecildi);
            // 
            // rbAzaltKopyala
            // 
            rbAzaltKopyala.AutoSize = true;
            rbAzaltKopyala.Location = new System.Drawing.Point(126, 136);
            rbAzaltKopyala.Name = "rbAzaltKopyala";
            rbAzaltKopyala.Size = new System.Drawing.Size(125, 17);
            rbAzaltKopyala.TabIndex = 6;
            rbAzaltKopyala.Text = "% Azaltarak Kopyala";
            rbAzaltKopyala.UseVisualStyleBackColor = true;
            rbAzaltKopyala.CheckedChanged += new EventHandler(FiyatIslemTuruSecildi);
            // 
            // txOran
            // 
            txOran.Location = new System.Drawing.Point(126, 159);
            txOran.Name = "txOran";
            txOran.Size = new System.Drawing.Size(88, 21);
            // Enabled only when a percentage mode is chosen; FiyatIslemTuruSecildi then sets its
            // text to "0".
            txOran.Enabled = false;
            txOran.TabIndex = 7;
            // 
            // lbOran
            // 
            lbOran.AutoSize = true;
            lbOran.Location = new System.Drawing.Point(75, 162);
            lbOran.Name = "label3";
            lbOran.Size = new System.Drawing.Size(45, 13);
            lbOran.TabIndex = 8;
            lbOran.Text = "% Oran";
            // 
            // chkSadeceBosFiyat
            // 
            chkSadeceBosFiyat.AutoSize = true;
            chkSadeceBosFiyat.Location = new System.Drawing.Point(126, 186);
            chkSadeceBosFiyat.Name = "chkSadeceBosFiyat";
            chkSadeceBosFiyat.Size = new System.Drawing.Size(126, 17);
            chkSadeceBosFiyat.TabIndex = 9;
            chkSadeceBosFiyat.Text = "Sadece Boş Fiyatlara";
            // When checked, the copy modes only add prices missing from the target list; when
            // cleared, they also overwrite existing target prices. It stays checked and locked
            // while the empty-list mode is active.
            chkSadeceBosFiyat.Enabled = false;
            chkSadeceBosFiyat.Checked = true;
            chkSadeceBosFiyat.UseVisualStyleBackColor = true;
            // 
            // btnBaslat
            // 
            btnBaslat.Location = new System.Drawing.Point(126, 209);
            btnBaslat.Name = "btnBaslat";
            btnBaslat.Size = new System.Drawing.Size(237, 38);
            btnBaslat.TabIndex = 10;
            btnBaslat.Text = "Başlat";
            btnBaslat.UseVisualStyleBackColor = true;
            btnBaslat.Click += new EventHandler(FiyatKopyala);
            //
            // Ekranlara Aktarma
            //
            SContainer.Panel2.Controls.Add(lbKaynakFiyatAd);
            SContainer.Panel2.Controls.Add(lbHedefFiyatAd);
            SContainer.Panel2.Controls.Add(lbOran);
            SContainer.Panel2.Controls.Add(cmbKaynakFiyatAd);
            SContainer.Panel2.Controls.Add(cmbHedefFiyatAd);
            SContainer.Panel2.Controls.Add(rbBosFiyat);
            SContainer.Panel2.Controls.Add(rbFiyatKopyala);
            SContainer.Panel2.Controls.Add(rbArtirKopyala);
            SContainer.Panel2.Controls.Add(rbAzaltKopyala);
            SContainer.Panel2.Controls.Add(chkSadeceBosFiyat);
            SContainer.Panel2.Controls.Add(txOran);
            SContainer.Panel2.Controls.Add(btnBaslat);
            //
            // Liste Doldurma
            //
            cmbKaynakFiyatAd.DataSource = tbKaynakFiyatAd;
            cmbKaynakFiyatAd.DisplayMember = "AD";
            cmbKaynakFiyatAd.ValueMember = "ID";

            cmbHedefFiyatAd.DataSource = tbHedefFiyatAd;
            cmbHedefFiyatAd.DisplayMember = "AD";
            cmbHedefFiyatAd.ValueMember = "ID";
        }
        /// <summary>
        /// Index 0 is the "Kaynak Seçilmedi" row. With no source, all four radio buttons are
        /// disabled and rbBosFiyat, the one mode that does not read a source list, is forced on.
        /// Choosing any real source enables them again.
        /// </summary>
        private static void kaynakFiyatSecildi(object sender, EventArgs e)
        {
            ComboBox cmbKaynakFiyat = (ComboBox)sender;
            // These lookups return null if the Names set in FiyatDegisimObjeCreate change, and the
            // Enabled assignments below would then throw.
            RadioButton rbBosFiyat = (RadioButton)nesneBul(cmbKaynakFiyat.Parent, "rbBosFiyat");
            RadioButton rbFiyatKopyala = (RadioButton)nesneBul(cmbKaynakFiyat.Parent, "rbFiyatKopyala");
            RadioButton rbArtirKopyala = (RadioButton)nesneBul(cmbKaynakFiyat.Parent, "rbArtirKopyala");
            RadioButton rbAzaltKopyala = (RadioButton)nesneBul(cmbKaynakFiyat.Parent, "rbAzaltKopyala");

            if (cmbKaynakFiyat.SelectedIndex == 0)
            {
                rbBosFiyat.Enabled = false;
                rbFiyatKopyala.Enabled = false;
                rbArtirKopyala.Enabled = false;
                rbAzaltKopyala.Enabled = false;
                // If rbBosFiyat was not already checked, this also raises FiyatIslemTuruSecildi,
                // which resets txOran and chkSadeceBosFiyat.
                rbBosFiyat.Checked = true;
            }
            else
            {
                rbBosFiyat.Enabled = true;
                rbFiyatKopyala.Enabled = true;
                rbArtirKopyala.Enabled = true;
                rbAzaltKopyala.Enabled = true;
            }
        }
        private static void FiyatKopyala(object sender, EventArgs e)
        {
            Button btnBaslat = (Button)sender;
            DatabaseInfo dbi = (DatabaseInfo)btnBaslat.Parent.Parent.Tag;
            // All lookups use btnBaslat.Parent, which is Panel2, where every control of this
            // screen was added directly.
            ComboBox cmbKaynakFiyat = (ComboBox)nesneBul(btnBaslat.Parent, "cmbKaynakFiyat");
            ComboBox cmbHedefFiyat = (ComboBox)nesneBul(btnBaslat.Parent, "cmbHedefFiyat");
            RadioButton rbBosFiyat = (RadioButton)nesneBul(btnBaslat.Parent, "rbBosFiyat");
            RadioButton rbFiyatKopyala = (RadioButton)nesneBul(btnBaslat.Parent, "rbFiyatKopyala");
            RadioButton rbArtirKopyala = (RadioButton)nesneBul(btnBaslat.Parent, "rbArtirKopyala");
            RadioButton rbAzaltKopyala = (RadioButton)nesneBul(btnBaslat.Parent, "rbAzaltKopyala");
            TextBox txOran = (TextBox)nesneBul(btnBaslat.Parent, "txOran");
            CheckBox chkSadeceBosFiyat = (CheckBox)nesneBul(btnBaslat.Parent, "chkSadeceBosFiyat");

            // Zero means not set yet: the first KULLANICI_BILGILERI ID is read and stored on dbi,
            // so later clicks on the same DatabaseInfo skip the query once it holds a non-zero
            // value. The value fills KULLANICI in every SEQUNCES_DEGISIKLIK row below.
            if (dbi.ErpUserId == 0)
                dbi.ErpUserId = DataLayer.SQLInt32("SELECT TOP 1 ID FROM KULLANICI_BILGILERI", 437809, dbi);

            // Same pattern for the PC ID from PC_AD, which fills KOD_PC in both log tables.
            if (dbi.ErpKodPc == 0)
                dbi.ErpKodPc = DataLayer.SQLInt32("SELECT TOP 1 ID FROM PC_AD", 1, dbi);

            // Index 0 is the "Hedef Seçilmedi" placeholder.
            if (cmbHedefFiyat.SelectedIndex == 0)
            {
                MessageBox.Show("Hedef Fiyat Seçmelisiniz");
                return;
            }

            long kaynakFiyatAdId;
            // IDs are bigint in the database. A missing source ID becomes 0.
            if (!(long.TryParse(cmbKaynakFiyat.SelectedValue.ToString(), out kaynakFiyatAdId)))
                kaynakFiyatAdId = 0;

            long hedefFiyatAdId;
            // Besides a parse failure, this turns away the "Yeni Fiyat Oluştur" sentinel, which
            // stays selected when the new-name prompt was cancelled or gave a duplicate name.
            if (!(long.TryParse(cmbHedefFiyat.SelectedValue.ToString(), out hedefFiyatAdId)) || hedefFiyatAdId == 900000000000000000)
            {
                MessageBox.Show("Hedef Fiyat Seçmelisiniz");
                return;
            }

            // The @LISTE table variable lives only for the batch it appears in, so each mode
            // prepends it to its own statements. The later INSERT ... SELECT * FROM @LISTE relies
            // on its column order matching the column list given for STOK_STOK_BIRIM_FIYAT.
            string selectListeTemp = "DECLARE @LISTE TABLE (\r\n\t" +
                                            "[ID] [bigint] NOT NULL,\r\n\t" +
                                            "[STOK_STOK_BIRIM] [bigint] NULL,\r\n\t" +
                                            "[DOVIZ_AD] [bigint] NULL,\r\n\t" +
                                            "[STOK_FIYAT_AD] [bigint] NULL,\r\n\t" +
                                            "[FIYAT] [decimal](18, 8) NULL,\r\n\t" +
                                            "[KDV_DAHILMI] [bit] NULL)";

            //Hedefi Boş Fiyat Oluştur
            StringBuilder SQLCommand = new StringBuilder();
            // The only mode that can be active while the source placeholder is selected; it does
            // not use kaynakFiyatAdId.
            if (rbBosFiyat.Checked)
            {
                SQLCommand.AppendLine(selectListeTemp);
                // Adds one zero-price row for each stock's default unit (VARSAYILAN=1) that has no
                // price in the target list yet, with DOVIZ_AD 1 and KDV_DAHILMI 1. Because of the
                // NOT IN filter, running it twice adds nothing the second time.
                SQLCommand.AppendLine("INSERT INTO @LISTE (ID,STOK_STOK_BIRIM,DOVIZ_AD,STOK_FIYAT_AD,FIYAT,KDV_DAHILMI) SELECT NEXT VALUE FOR ID ID, SSB.ID STOK_STOK_BIRIM,1 DOVIZ_AD,"
                                                            + hedefFiyatAdId.ToString() + " STOK_FIYAT_AD,0 FIYAT,1 KDV_DAHILMI FROM STOK S INNER JOIN STOK_STOK_BIRIM SSB ON SSB.STOK=S.ID AND SSB.VARSAYILAN=1 WHERE SSB.ID NOT IN (SELECT STOK_STOK_BIRIM FROM STOK_STOK_BIRIM_FIYAT WHERE STOK_FIYAT_AD=" +
                                                            hedefFiyatAdId + ")");

                // Copies the prepared rows with their pre-drawn IDs into the real price table.
                SQLCommand.AppendLine("INSERT INTO STOK_STOK_BIRIM_FIYAT (ID,STOK_STOK_BIRIM,DOVIZ_AD,STOK_FIYAT_AD,FIYAT,KDV_DAHILMI) SELECT * FROM @LISTE");

                // Registers each new ID in SEQUNCES under this PC and logs it in
                // SEQUNCES_DEGISIKLIK with ISLEM 1. Every insert in this method uses ISLEM 1, and
                // the overwrites below use ISLEM 2.
                SQLCommand.AppendLine("INSERT INTO SEQUNCES (ID,TABLO,KOD_PC) SELECT ID,'STOK_STOK_BIRIM_FIYAT'," + dbi.ErpKodPc.ToString() + " FROM @LISTE");
                SQLCommand.AppendLine("INSERT INTO SEQUNCES_DEGISIKLIK(KOD_PC, SEQUNCES, KULLANICI, ISLEM, TARIH, TABLO) SELECT " + dbi.ErpKodPc.ToString() + ",ID," + dbi.ErpUserId.ToString() + ",1,GETDATE(),'STOK_STOK_BIRIM_FIYAT' FROM @LISTE");

                // The batch holds the declaration and all inserts, so they reach the server in one
                // call.
                if (DataLayer.SQLCalistir(SQLCommand.ToString(),dbi))
                    MessageBox.Show("İşlem Tamamlandı", "TAMAM", MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1);
            }
            //Hedefe Kopyala
            if (rbFiyatKopyala.Checked)
            {
                // Copy mode: every row of the source list whose unit has no price in the target
                // list is inserted with the source price, currency and VAT flag unchanged.
                SQLCommand.AppendLine(selectListeTemp);
                SQLCommand.AppendLine("INSERT INTO @LISTE (ID,STOK_STOK_BIRIM,DOVIZ_AD,STOK_FIYAT_AD,FIYAT,KDV_DAHILMI) SELECT NEXT VALUE FOR ID," +
                                            "F.STOK_STOK_BIRIM,F.DOVIZ_AD," + hedefFiyatAdId + ",F.FIYAT,F.KDV_DAHILMI " +
                                            "FROM STOK_STOK_BIRIM_FIYAT F " +
                                            "WHERE F.STOK_FIYAT_AD=" + kaynakFiyatAdId + " AND F.STOK_STOK_BIRIM NOT IN (SELECT STOK_STOK_BIRIM FROM STOK_STOK_BIRIM_FIYAT WHERE STOK_FIYAT_AD=" + hedefFiyatAdId + ")");
                SQLCommand.AppendLine("INSERT INTO STOK_STOK_BIRIM_FIYAT (ID,STOK_STOK_BIRIM,DOVIZ_AD,STOK_FIYAT_AD,FIYAT,KDV_DAHILMI) SELECT * FROM @LISTE");

                SQLCommand.AppendLine("INSERT INTO SEQUNCES (ID,TABLO,KOD_PC) SELECT ID,'STOK_STOK_BIRIM_FIYAT'," + dbi.ErpKodPc.ToString() + " FROM @LISTE");
                SQLCommand.AppendLine("INSERT INTO SEQUNCES_DEGISIKLIK(KOD_PC, SEQUNCES, KULLANICI, ISLEM, TARIH, TABLO) SELECT " + dbi.ErpKodPc.ToString() + ",ID," + dbi.ErpUserId.ToString() + ",1,GETDATE(),'STOK_STOK_BIRIM_FIYAT' FROM @LISTE");

                if (!chkSadeceBosFiyat.Checked)
                {
                    SQLCommand.AppendLine("UPDATE HF SET HF.FIYAT=KF.FIYAT,HF.DOVIZ_AD=KF.DOVIZ_AD,HF.KDV_DAHILMI=KF.KDV_DAHILMI " +
                                                    "FROM STOK_STOK_BIRIM_FIYAT HF INNER JOIN STOK_STOK_BIRIM_FIYAT KF ON KF.STOK_STOK_BIRIM=HF.STOK_STOK_BIRIM " +
                                                    "WHERE HF.STOK_FIYAT_AD=" + hedefFiyatAdId + " AND KF.STOK_FIYAT_AD=" + kaynakFiyatAdId);
                    // Logs ISLEM 2 for every row now in the target list, including rows inserted
                    // earlier in this same batch, not only the ones whose values changed.
                    SQLCommand.AppendLine("INSERT INTO SEQUNCES_DEGISIKLIK(KOD_PC, SEQUNCES, KULLANICI, ISLEM, TARIH, TABLO) SELECT " + dbi.ErpKodPc.ToString() + ",ID," + dbi.ErpUserId.ToString() + ",2,GETDATE(),'STOK_STOK_BIRIM_FIYAT' FROM STOK_STOK_BIRIM_FIYAT WHERE STOK_FIYAT_AD=" + hedefFiyatAdId);
                }
                if (DataLayer.SQLCalistir(SQLCommand.ToString(),dbi))
                    MessageBox.Show("İşlem Tamamlandı", "TAMAM", MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1);
            }
            //Hedefe Artırarak KOpyala
            if (rbArtirKopyala.Checked)
            {
                decimal oran;
                // decimal.TryParse uses the current culture, so the decimal separator must follow
                // the machine's settings; text that does not parse counts as 0.
                if (!(decimal.TryParse(txOran.Text, out oran)))
                    oran = 0;
                // Factor applied to source prices: oran 15 gives (100 + 15) / 100 = 1.15, so a
                // price of 200 becomes 230. Oran 0 gives a factor of 1, which makes this a plain
                // copy.
                decimal oranCpr = (100 + oran) / 100;

                SQLCommand.AppendLine(selectListeTemp);
                // DataLayer.RakamSQL renders the factor as the number literal placed into the SQL
                // text.
                SQLCommand.AppendLine("INSERT INTO @LISTE (ID,STOK_STOK_BIRIM,DOVIZ_AD,STOK_FIYAT_AD,FIYAT,KDV_DAHILMI) SELECT NEXT VALUE FOR ID," +
                                            "F.STOK_STOK_BIRIM,F.DOVIZ_AD," + hedefFiyatAdId + ",(F.FIYAT)*" + DataLayer.RakamSQL(oranCpr) + ",F.KDV_DAHILMI " +
                                            "FROM STOK_STOK_BIRIM_FIYAT F " +
                                            "WHERE F.STOK_FIYAT_AD=" + kaynakFiyatAdId + " AND F.STOK_STOK_BIRIM NOT IN (SELECT STOK_STOK_BIRIM FROM STOK_STOK_BIRIM_FIYAT WHERE STOK_FIYAT_AD=" + hedefFiyatAdId + ")");
                SQLCommand.AppendLine("INSERT INTO STOK_STOK_BIRIM_FIYAT (ID,STOK_STOK_BIRIM,DOVIZ_AD,STOK_FIYAT_AD,FIYAT,KDV_DAHILMI) SELECT * FROM @LISTE");

                SQLCommand.AppendLine("INSERT INTO SEQUNCES (ID,TABLO,KOD_PC) SELECT ID,'STOK_STOK_BIRIM_FIYAT'," + dbi.ErpKodPc.ToString() + " FROM @LISTE");
                SQLCommand.AppendLine("INSERT INTO SEQUNCES_DEGISIKLIK(KOD_PC, SEQUNCES, KULLANICI, ISLEM, TARIH, TABLO) SELECT " + dbi.ErpKodPc.ToString() + ",ID," + dbi.ErpUserId.ToString() + ",1,GETDATE(),'STOK_STOK_BIRIM_FIYAT' FROM @LISTE");

                if (!chkSadeceBosFiyat.Checked)
                {
                    // With "Sadece Boş Fiyatlara" cleared, existing target prices are overwritten
                    // with the source price times the same factor.
                    SQLCommand.AppendLine("UPDATE HF SET HF.FIYAT=KF.FIYAT*" + DataLayer.RakamSQL(oranCpr) + ",HF.DOVIZ_AD=KF.DOVIZ_AD,HF.KDV_DAHILMI=KF.KDV_DAHILMI " +
                                                    "FROM STOK_STOK_BIRIM_FIYAT HF INNER JOIN STOK_STOK_BIRIM_FIYAT KF ON KF.STOK_STOK_BIRIM=HF.STOK_STOK_BIRIM " +
                                                    "WHERE HF.STOK_FIYAT_AD=" + hedefFiyatAdId + " AND KF.STOK_FIYAT_AD=" + kaynakFiyatAdId);
                    SQLCommand.AppendLine("INSERT INTO SEQUNCES_DEGISIKLIK(KOD_PC, SEQUNCES, KULLANICI, ISLEM, TARIH, TABLO) SELECT " + dbi.ErpKodPc.ToString() + ",ID," + dbi.ErpUserId.ToString() + ",2,GETDATE(),'STOK_STOK_BIRIM_FIYAT' FROM STOK_STOK_BIRIM_FIYAT WHERE STOK_FIYAT_AD=" + hedefFiyatAdId);
                }
                if (DataLayer.SQLCalistir(SQLCommand.ToString(),dbi))
                    MessageBox.Show("İşlem Tamamlandı", "TAMAM", MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1);
            }
            //Hedefe Azaltarak Kopyala
            if (rbAzaltKopyala.Checked)
            {
                decimal oran;
                if (!(decimal.TryParse(txOran.Text, out oran)))
                    oran = 0;
                // The same factor is used here as a divisor: oran 15 turns 200 into 200 / 1.15 ≈
                // 173.91, not 170. This reverses an increase of the same percentage rather than
                // taking 15% off.
                decimal oranCpr = (100 + oran) / 100;

                SQLCommand.AppendLine(selectListeTemp);
                SQLCommand.AppendLine("INSERT INTO @LISTE (ID,STOK_STOK_BIRIM,DOVIZ_AD,STOK_FIYAT_AD,FIYAT,KDV_DAHILMI) SELECT NEXT VALUE FOR ID," +
                                            "F.STOK_STOK_BIRIM,F.DOVIZ_AD," + hedefFiyatAdId + ",(F.FIYAT)/" + DataLayer.RakamSQL(oranCpr) + ",F.KDV_DAHILMI " +
                                            "FROM STOK_STOK_BIRIM_FIYAT F " +
                                            "WHERE F.STOK_FIYAT_AD=" + kaynakFiyatAdId + " AND F.STOK_STOK_BIRIM NOT IN (SELECT STOK_STOK_BIRIM FROM STOK_STOK_BIRIM_FIYAT WHERE STOK_FIYAT_AD=" + hedefFiyatAdId + ")");
                SQLCommand.AppendLine("INSERT INTO STOK_STOK_BIRIM_FIYAT (ID,STOK_STOK_BIRIM,DOVIZ_AD,STOK_FIYAT_AD,FIYAT,KDV_DAHILMI) SELECT * FROM @LISTE");

                SQLCommand.AppendLine("INSERT INTO SEQUNCES (ID,TABLO,KOD_PC) SELECT ID,'STOK_STOK_BIRIM_FIYAT'," + dbi.ErpKodPc.ToString() + " FROM @LISTE");
                SQLCommand.AppendLine("INSERT INTO SEQUNCES_DEGISIKLIK(KOD_PC, SEQUNCES, KULLANICI, ISLEM, TARIH, TABLO) SELECT " + dbi.ErpKodPc.ToString() + ",ID," + dbi.ErpUserId.ToString() + ",1,GETDATE(),'STOK_STOK_BIRIM_FIYAT' FROM @LISTE");

                if (!chkSadeceBosFiyat.Checked)
                {
                    // With "Sadece Boş Fiyatlara" cleared, existing target prices are overwritten
                    // with the source price divided by the factor.
                    SQLCommand.AppendLine("UPDATE HF SET HF.FIYAT=KF.FIYAT/" + DataLayer.RakamSQL(oranCpr) + ",HF.DOVIZ_AD=KF.DOVIZ_AD,HF.KDV_DAHILMI=KF.KDV_DAHILMI " +
                                                    "FROM STOK_STOK_BIRIM_FIYAT HF INNER JOIN STOK_STOK_BIRIM_FIYAT KF ON KF.STOK_STOK_BIRIM=HF.STOK_STOK_BIRIM " +
                                                    "WHERE HF.STOK_FIYAT_AD=" + hedefFiyatAdId + " AND KF.STOK_FIYAT_AD=" + kaynakFiyatAdId);
                    SQLCommand.AppendLine("INSERT INTO SEQUNCES_DEGISIKLIK(KOD_PC, SEQUNCES, KULLANICI, ISLEM, TARIH, TABLO) SELECT " + dbi.ErpKodPc.ToString() + ",ID," + dbi.ErpUserId.ToString() + ",2,GETDATE(),'STOK_STOK_BIRIM_FIYAT' FROM STOK_STOK_BIRIM_FIYAT WHERE STOK_FIYAT_AD=" + hedefFiyatAdId);
                }
                if (DataLayer.SQLCalistir(SQLCommand.ToString(),dbi))
                    MessageBox.Show("İşlem Tamamlandı", "TAMAM", MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1);
            }
        }
        /// <summary>
        /// Runs for both the button being checked and the one being cleared, and does not read
        /// Checked, so the final state of txOran and chkSadeceBosFiyat follows whichever call comes
        /// last. Every mode turns the checkbox back on; only the two percentage modes enable
        /// txOran.
        /// </summary>
        private static void FiyatIslemTuruSecildi(object sender, EventArgs e)
        {
            RadioButton selected = (RadioButton)sender;
            TextBox txOran = (TextBox)nesneBul(selected.Parent, "txOran");
            CheckBox chkSadeceBosFiyat = (CheckBox)nesneBul(selected.Parent, "chkSadeceBosFiyat");
            if (selected.Name == "rbBosFiyat")
            {
                chkSadeceBosFiyat.Enabled = false; chkSadeceBosFiyat.Checked = true;
                txOran.Enabled = false;
                txOran.Text = "";
            }
            else if (selected.Name == "rbFiyatKopyala")
            {
                chkSadeceBosFiyat.Enabled = true; chkSadeceBosFiyat.Checked = true;
                txOran.Enabled = false;
                txOran.Text = "";
            }
            else
            {
                chkSadeceBosFiyat.Enabled = true; chkSadeceBosFiyat.Checked = true;
                txOran.Enabled = true;
                txOran.Text = "0";
            }
        }
        /// <summary>
        /// Does work only when the "Yeni Fiyat Oluştur" sentinel is selected. It prompts for a
        /// name; a blank answer, or one already in the target list, leaves everything unchanged
        /// with the sentinel still selected.
        /// </summary>
        private static void hedefFiyatSecildi(object sender, EventArgs e)
        {
            ComboBox cmbHedefFiyat = (ComboBox)sender;
            if (cmbHedefFiyat.SelectedIndex > -1)
            {
                if (cmbHedefFiyat.SelectedValue.ToString().Equals("900000000000000000"))
                {
                    // Interaction.InputBox returns an empty string on Cancel, which the check
                    // below treats like a blank name.
                    string yeniFiyatAd = Microsoft.VisualBasic.Interaction.InputBox("Yeni Fiyat Adı", "Fiyat Tanımla", "");
                    if (yeniFiyatAd.Trim().Equals(string.Empty))
                        return;
                    else
                    {
                        DataTable tbHedefFiyatAd = (DataTable)cmbHedefFiyat.DataSource;
                        // Single quotes are doubled for the DataTable filter syntax. DataTable
                        // comparisons are case-insensitive by default, so names that differ only
                        // in case count as duplicates.
                        if (tbHedefFiyatAd.Select("AD='" + yeniFiyatAd.Replace("'", "''") + "'").Length > 0)
                        {
                            MessageBox.Show("Fiyat Adı Zaten Var");
                            return;
                        }
                        else
                        {
                            // Panel2 → SplitContainer, whose Tag fiyatDegisimExportPanel set.
                            DatabaseInfo dbi = (DatabaseInfo)cmbHedefFiyat.Parent.Parent.Tag;
                            // DataLayer.SQLSequences supplies the new STOK_FIYAT_AD ID. The INSERT
                            // below doubles the quotes again, this time for the T-SQL N'' literal.
                            int newFiyatAdID = DataLayer.SQLSequences("STOK_FIYAT_AD", dbi);
                            if (DataLayer.SQLCalistir("INSERT INTO STOK_FIYAT_AD (ID,AD,KDV_DAHILMI) VALUES (" + newFiyatAdID.ToString() + ",N'" + yeniFiyatAd.Replace("'", "''") + "',1)", dbi))
                            {
                                // Only the target list gets the new row, and only after the INSERT
                                // succeeded; the source combo box works on its own copy and lacks
                                // the row until the panel is built again.
                                DataRow newRow = tbHedefFiyatAd.NewRow();
                                newRow["ID"] = newFiyatAdID;
                                newRow["AD"] = yeniFiyatAd;
                                tbHedefFiyatAd.Rows.Add(newRow);
                            }
                        }

                    }
                }

            }
        }
        #endregion

        #region Servis Ekranı
        /// <summary>
        /// Creates the ERPServis on the first call and reuses it afterwards; the button handlers
        /// use this same field.
        /// </summary>
        public void ServisPanel(ref SplitContainer SContainer)
        {
            if (SRV == null)
                SRV = new ERPServis();

            ServisObjeCreate(SContainer, SRV);
        }

        /// <summary>
        /// Lays out three action buttons above a parameters group, then sets which buttons can be
        /// used from the install and run state that ERPServis reports.
        /// </summary>
        private void ServisObjeCreate(SplitContainer sContainer, ERPServis SRV)
        {
            TableLayoutPanel tableLayoutPanel1 = new TableLayoutPanel();
            Button btnServisKur = new Button();
            Button btnServisBaslat = new Button();
            Button btnServisDurdur = new Button();
            GroupBox groupBox1 = new GroupBox();
            Label label1 = new Label();
            TextBox textBox1 = new TextBox();
            Label label2 = new Label();
            Button button1 = new Button();

            sContainer.Panel2.Controls.Add(tableLayoutPanel1);
            // Servis Bölgesi
            tableLayoutPanel1.ColumnCount = 3;
            tableLayoutPanel1.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 33.33333F));
            tableLayoutPanel1.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 33.33334F));
            tableLayoutPanel1.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 33.33334F));
            // Column positions 0 to 2 hold install, start and stop; the group box in row 1 spans
            // all three columns.
            tableLayoutPanel1.Controls.Add(btnServisDurdur, 2, 0);
            tableLayoutPanel1.Controls.Add(btnServisBaslat, 1, 0);
            tableLayoutPanel1.Controls.Add(btnServisKur, 0, 0);
            tableLayoutPanel1.Controls.Add(groupBox1, 0, 1);
            tableLayoutPanel1.Location = new Point(28, 12);
            tableLayoutPanel1.Name = "tableLayoutPanel1";
            tableLayoutPanel1.RowCount = 2;
            tableLayoutPanel1.RowStyles.Add(new RowStyle(SizeType.Absolute, 64F));
            tableLayoutPanel1.RowStyles.Add(new RowStyle(SizeType.Percent, 100F));
            tableLayoutPanel1.RowStyles.Add(new RowStyle(SizeType.Absolute, 20F));
            tableLayoutPanel1.Size = new System.Drawing.Size(594, 334);
            tableLayoutPanel1.TabIndex = 1;
            //
            // btnServisKur
            //
            btnServisKur.Dock = DockStyle.Fill;
            btnServisKur.ImageAlign = ContentAlignment.MiddleLeft;
            btnServisKur.Location = new Point(3, 3);
            btnServisKur.Name = "btnServisKur";
            btnServisKur.Padding = new Padding(5, 0, 0, 0);
            btnServisKur.Size = new Size(191, 58);
            btnServisKur.TabIndex = 0;
            btnServisKur.Text = "Servis Kur";
            btnServisKur.UseVisualStyleBackColor = true;
            btnServisKur.Click += new EventHandler(servisKurCalistir);
            //
            // btnServisBaslat
            //
            btnServisBaslat.Dock = DockStyle.Fill;
            btnServisBaslat.Location = new Point(200, 3);
            btnServisBaslat.Name = "btnServisBaslat";
            btnServisBaslat.Size = new Size(192, 58);
            btnServisBaslat.TabIndex = 1;
            btnServisBaslat.Text = "Servis Başlat";
            btnServisBaslat.UseVisualStyleBackColor = true;
            btnServisBaslat.Click += new EventHandler(servisBaslat);
            //
            // btnServisDurdur
            //
            btnServisDurdur.Dock = DockStyle.Fill;
            btnServisDurdur.Location = new Point(398, 3);
            btnServisDurdur.Name = "btnServisDurdur";
            btnServisDurdur.Size = new Size(193, 58);
            btnServisDurdur.TabIndex = 2;
            btnServisDurdur.Text = "Servis Durdur";
            btnServisDurdur.UseVisualStyleBackColor = true;
            btnServisDurdur.Click += new EventHandler(servisDurdur);
            // 
            // groupBox1
            // 
            tableLayoutPanel1.SetColumnSpan(groupBox1, 3);
            groupBox1.Controls.Add(button1);
            groupBox1.Controls.Add(label2);
            groupBox1.Controls.Add(textBox1);
            groupBox1.Controls.Add(label1);
            groupBox1.Dock = DockStyle.Fill;
            groupBox1.Location = new Point(3, 67);
            groupBox1.Name = "groupBox1";
            groupBox1.Size = new Size(588, 264);
            groupBox1.TabIndex = 3;
            groupBox1.TabStop = false;
            groupBox1.Text = "Parametreler";
            // 
            // label1
            // 
            label1.AutoSize = true;
            label1.Location = new Point(18, 27);
            label1.Name = "label1";
            label1.Size = new Size(112, 13);
            label1.TabIndex = 0;
            label1.Text = "Maliyetlendir Periyodu";
            // 
            // textBox1
            // 
            textBox1.Location = new Point(136, 24);
            textBox1.Name = "textBox1";
            textBox1.Size = new Size(79, 21);
            textBox1.TabIndex = 1;
            textBox1.Text = "5";
            textBox1.TextAlign = HorizontalAlignment.Center;
            // 
            // label2
            // 
            label2.AutoSize = true;
            label2.Location = new Point(221, 27);
            label2.Name = "label2";
            label2.Size = new Size(22, 13);
            label2.TabIndex = 2;
            label2.Text = "dk.";
            //
            // button1
            //
            button1.Anchor = ((AnchorStyles)((AnchorStyles.Top | AnchorStyles.Right)));
            button1.Location = new Point(507, 22);
            button1.Name = "button1";
            button1.Size = new Size(75, 23);
            button1.TabIndex = 3;
            button1.Text = "Kaydet";
            button1.UseVisualStyleBackColor = true;

            // When the service is not installed, only the install button works. When it is
            // installed, that button reads "Servis Kaldır": while the service runs only stop is
            // enabled, otherwise start and uninstall are. The parameters group is disabled in both
            // branches.
            if (!SRV.GetServisVar())
            {
                groupBox1.Enabled = false;
                btnServisBaslat.Enabled = false;
                btnServisDurdur.Enabled = false;
                btnServisKur.Text = "Servis Kur";
            }
            else
            {
                groupBox1.Enabled = false;
                btnServisKur.Text = "Servis Kaldır";
                if (SRV.GetServisStatus().Equals(ServiceControllerStatus.Running))
                {
                    btnServisBaslat.Enabled = false;
                    btnServisDurdur.Enabled = true;
                    btnServisKur.Enabled = false;
                }
                else
                {
                    btnServisBaslat.Enabled = true;
                    btnServisDurdur.Enabled = false;
                    btnServisKur.Enabled = true;
                }
            }
            // Unlike the other panels, the container's Tag here holds the ERPServis, not the
            // DatabaseInfo.
            sContainer.Tag = SRV;
        }

        /// <summary>
        /// All three buttons are direct children of tableLayoutPanel1, so btn.Parent is where
        /// nesneBul finds the siblings.
        /// </summary>
        void servisDurdur(object sender, EventArgs e)
        {
            Button btn = (Button)sender;
            Button Baslat = (Button)nesneBul(btn.Parent, "btnServisBaslat");
            Button Kur = (Button)nesneBul(btn.Parent, "btnServisKur");

            SRV.ServisStop();
            // The status is read right after ServisStop returns. StopPending counts the same as
            // Stopped; any other status leaves the buttons as they were.
            if (SRV.GetServisStatus() == ServiceControllerStatus.StopPending || SRV.GetServisStatus() == ServiceControllerStatus.Stopped)
            {
                btn.Enabled = false;
                Baslat.Enabled = true;
                Kur.Enabled = true;
            }
        }

        void servisBaslat(object sender, EventArgs e)
        {
            Button btn = (Button)sender;
            Button Durdur = (Button)nesneBul(btn.Parent, "btnServisDurdur");
            SRV.ServisStart();
            // Only a Running status read right after ServisStart changes the buttons; a service
            // still in StartPending leaves them unchanged.
            if (SRV.GetServisStatus() == ServiceControllerStatus.Running)
            {
                btn.Enabled = false;
                Durdur.Enabled = true;
            }
        }

        void servisKurCalistir(object sender, EventArgs e)
        {
            Button btn = (Button)sender;
            Button Baslat = (Button)nesneBul(btn.Parent, "btnServisBaslat");
            Button Durdur = (Button)nesneBul(btn.Parent, "btnServisDurdur");

            // The button text holds the install state: "Servis Kur" installs and any other text
            // uninstalls. The texts set here and in ServisObjeCreate must therefore stay
            // identical.
            if (btn.Text.Equals("Servis Kur"))
            {
                SRV.Install();
                btn.Text = "Servis Kaldır";
                // A freshly installed service is taken to be stopped, so only start is enabled.
                Baslat.Enabled = true;
                Durdur.Enabled = false;
            }
            else
            {
                SRV.UnInstall();
                btn.Text = "Servis Kur";
                // After uninstalling, neither start nor stop has a service to act on.
                Baslat.Enabled = false;
                Durdur.Enabled = false;
            }
        }
        #endregion

        #region Sorgu Çalıştır
        /// <summary>
        /// Stores DBI where sorguBaslat finds it, three Parent steps up from the Çalıştır button.
        /// </summary>
        public void SorguPanel(ref SplitContainer SContainer)
        {
            SContainer.Tag = DBI;
            SorguCalistirObjeCreate(SContainer);
        }

        private void SorguCalistirObjeCreate(SplitContainer sContainer)
        {
            TextBox txCommand = new TextBox();
            TabControl tabControl1 = new TabControl();
            TabPage tabSonuc = new TabPage();
            TabPage tabBilgi = new TabPage();
            TextBox txSonuc = new TextBox();
            DataGridView GRD = new DataGridView();
            Panel panel1 = new Panel();
            Button btTemizle = new Button();
            Button btCalistir = new Button();
            Label label1 = new Label();

            // The add order matters for docking. WinForms docks from the end of the Controls
            // collection, so panel1 takes the top edge, txCommand sits below it and tabControl1
            // fills the rest.
            sContainer.Panel2.Controls.Add(tabControl1);
            sContainer.Panel2.Controls.Add(txCommand);
            sContainer.Panel2.Controls.Add(panel1);

            //
            // txCommand 
            // 
            txCommand.Dock = DockStyle.Top;
            txCommand.Location = new Point(0, 36);
            txCommand.Multiline = true;
            txCommand.Name = "txCommand";
            txCommand.ScrollBars = ScrollBars.Both;
            txCommand.Size = new System.Drawing.Size(668, 128);
            txCommand.TabIndex = 0;
            // 
            // tabControl1
            // 
            tabControl1.Controls.Add(tabSonuc);
            tabControl1.Controls.Add(tabBilgi);
            tabControl1.Dock = DockStyle.Fill;
            tabControl1.Location = new Point(0, 164);
            tabControl1.Name = "tabControl1";
            tabControl1.SelectedIndex = 0;
            tabControl1.Size = new Size(668, 230);
            tabControl1.TabIndex = 1;
            // 
            // tabSonuc
            // 
            tabSonuc.Controls.Add(GRD);
            tabSonuc.Location = new Point(4, 22);
            tabSonuc.Name = "tabSonuc";
            tabSonuc.Padding = new Padding(3);
            tabSonuc.Size = new System.Drawing.Size(660, 204);
            tabSonuc.TabIndex = 0;
            tabSonuc.Text = "İşlem Sonucu";
            tabSonuc.UseVisualStyleBackColor = true;
            // 
            // tabBilgi
            // 
            tabBilgi.Controls.Add(txSonuc);
            tabBilgi.Location = new Point(4, 22);
            tabBilgi.Name = "tabBilgi";
            tabBilgi.Padding = new Padding(3);
            tabBilgi.Size = new System.Drawing.Size(660, 204);
            tabBilgi.TabIndex = 1;
            tabBilgi.Text = "Bilgi";
            tabBilgi.UseVisualStyleBackColor = true;
            // 
            // txSonuc
            // 
            txSonuc.BackColor = Color.LightGray;
            txSonuc.Dock = DockStyle.Fill;
            txSonuc.Location = new Point(3, 3);
            txSonuc.Multiline = true;
            txSonuc.Name = "txSonuc";
            txSonuc.ScrollBars = ScrollBars.Both;
            txSonuc.Size = new System.Drawing.Size(654, 198);
            txSonuc.TabIndex = 1;
            //ContextMenu
            ContextMenuStrip contextMenuStrip1 = new ContextMenuStrip();
            contextMenuStrip1.Name = "menu";
            // Both menu items find the grid through the menu's SourceControl rather than a
            // captured reference.
            contextMenuStrip1.Items.Add("Kopyala", null, gridKopyala);
            contextMenuStrip1.Items.Add("Tümünü Seç", null, gridTumSec);

            //GRD
            GRD.AllowUserToAddRows = false;
            GRD.AllowUserToDeleteRows = false;
            GRD.AllowUserToOrderColumns = true;
            GRD.BackgroundColor = Color.WhiteSmoke;
            GRD.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize;
            GRD.Dock = DockStyle.Fill;
            GRD.Location = new Point(3, 3);
            GRD.Name = "GRD";
            // The grid is read-only; results can only be selected and copied through the context
            // menu.
            GRD.ReadOnly = true;
            GRD.Size = new System.Drawing.Size(654, 198);
            GRD.TabIndex = 0;
            GRD.ContextMenuStrip = contextMenuStrip1;
            // 
            // panel1
            // 
            panel1.Controls.Add(btCalistir);
            panel1.Controls.Add(btTemizle);
            panel1.Controls.Add(label1);
            panel1.Dock = DockStyle.Top;
            panel1.Location = new Point(0, 0);
            panel1.Name = "panel1";
            panel1.Padding = new Padding(4);
            panel1.Size = new System.Drawing.Size(668, 36);
            panel1.TabIndex = 2;
            // 
            // label1
            // 
            label1.Dock = DockStyle.Left;
            label1.Font = new Font("Tahoma", 11.25F, FontStyle.Regular, GraphicsUnit.Point, ((byte)(162)));
            label1.ForeColor = Color.DimGray;
            label1.Location = new Point(4, 4);
            label1.Name = "label1";
            label1.Size = new Size(90, 28);
            label1.TabIndex = 3;
            label1.Text = "Sorgu Çalıştır";
            label1.TextAlign = ContentAlignment.MiddleLeft;
            // 
            // btCalistir
            // 
            btCalistir.Dock = DockStyle.Right;
            btCalistir.Location = new Point(589, 4);
            btCalistir.Name = "btCalistir";
            btCalistir.Size = new Size(75, 28);
            btCalistir.TabIndex = 4;
            btCalistir.Text = "Çalıştır";
            btCalistir.UseVisualStyleBackColor = true;
            btCalistir.Click += new EventHandler(sorguBaslat);
            // 
            // btTemizle
            // 
            btTemizle.Dock = DockStyle.Right;
            btTemizle.Location = new Point(514, 4);
            btTemizle.Name = "btTemizle";
            btTemizle.Size = new Size(75, 28);
            btTemizle.TabIndex = 5;
            btTemizle.Text = "Temizle";
            btTemizle.UseVisualStyleBackColor = true;
            btTemizle.Click += new EventHandler(sorguTemizle);

            tabControl1.ResumeLayout(false);
            txCommand.ResumeLayout(false);
            panel1.ResumeLayout(false);
        }

        void gridTumSec(object sender, EventArgs e)
        {
            // SourceControl is the control the menu was opened on; it can be null when the menu
            // was shown some other way, hence the check.
            DataGridView obj = (DataGridView)((ContextMenuStrip)((ToolStripMenuItem)sender).GetCurrentParent()).SourceControl;
            if (obj != null)
                obj.SelectAll();
        }
        void gridKopyala(object sender, EventArgs e)
        {
            DataGridView obj = (DataGridView)((ContextMenuStrip)((ToolStripMenuItem)sender).GetCurrentParent()).SourceControl;
            if (obj != null)
            {
                // Cells are copied without column headers, and passing true to SetDataObject keeps
                // the data on the clipboard after the application exits.
                obj.ClipboardCopyMode = DataGridViewClipboardCopyMode.EnableWithoutHeaderText;
                Clipboard.SetDataObject(obj.GetClipboardContent(), true);
            }

        }
        #endregion

        #region Üretim Fişleri Yeniden Maliyetlendir
        /// <summary>
        /// Builds a date-range form for re-costing production slips. Both pickers start at the
        /// current date and time, shown to the second, so the default range covers almost no time.
        /// </summary>
        internal void UretimFisleriMaliyetlendir(ref SplitContainer SContainer)
        {
            SContainer.Tag = DBI;
            Label label1 = new Label();
            DateTimePicker dpTarih1 = new DateTimePicker();
            Label label2 = new Label();
            DateTimePicker dpTarih2 = new DateTimePicker();
            Button btnBaslat = new Button();

            //                 
            // label1          
            //                 
            label1.AutoSize = true;
            label1.Location = new Point(33, 9);
            label1.Name = "label1";
            label1.Size = new Size(87, 13);
            label1.TabIndex = 0;
            label1.Text = "İlk Tarih";
            // 
            // dpTarih1       
            // 
            dpTarih1.Location = new Point(126, 6);
            dpTarih1.Name = "dpTarih1";
            dpTarih1.Size = new Size(237, 21);
            dpTarih1.TabIndex = 1;
            dpTarih1.Format = DateTimePickerFormat.Custom;
            dpTarih1.CustomFormat = "dd.MM.yyyy HH:mm:ss";
            dpTarih1.Value = DateTime.Now;
            //                 
            // label2          
            //                 
            label2.AutoSize = true;
            label2.Location = new Point(39, 36);
            label2.Name = "label2";
            label2.Size = new Size(81, 13);
            label2.TabIndex = 2;
            label2.Text = "Son Tarih";
            // 
            // dpTarih2     
            // 
            dpTarih2.Location = new Point(126, 33);
            dpTarih2.Name = "dpTarih2";
            dpTarih2.Size = new Size(237, 21);
            dpTarih2.TabIndex = 3;
            dpTarih2.Format = DateTimePickerFormat.Custom;
            dpTarih2.CustomFormat = "dd.MM.yyyy HH:mm:ss";
            dpTarih2.Value = DateTime.Now;
            // 
            // btnBaslat
            // 
            btnBaslat.Location = new Point(126, 68);
            btnBaslat.Name = "btnBaslat";
            btnBaslat.Size = new Size(237, 38);
            btnBaslat.TabIndex = 10;
            btnBaslat.Text = "Başlat";
            btnBaslat.UseVisualStyleBackColor = true;
            btnBaslat.Click += new EventHandler(UretimFisMaliyetlendirBaslat);

            SContainer.Panel2.Controls.Add(label1);
            SContainer.Panel2.Controls.Add(label2);
            SContainer.Panel2.Controls.Add(dpTarih1);
            SContainer.Panel2.Controls.Add(dpTarih2);
            SContainer.Panel2.Controls.Add(btnBaslat);
        }
        /// <summary>
        /// Asks for confirmation, with No as the default button, then calls
        /// UretimFisiMaliyetlendir.Maliyetlendir with both picker values including their time
        /// parts. The call runs on the UI thread, and the button stays disabled until it returns.
        /// </summary>
        private void UretimFisMaliyetlendirBaslat(object sender, EventArgs e)
        {
            Button btnBaslat = (Button)sender;
            // Button → Panel2 → SplitContainer, whose Tag UretimFisleriMaliyetlendir set.
            DatabaseInfo dbi = (DatabaseInfo)btnBaslat.Parent.Parent.Tag;
            DateTimePicker dpTarih1 = (DateTimePicker)nesneBul(btnBaslat.Parent, "dpTarih1");
            DateTimePicker dpTarih2 = (DateTimePicker)nesneBul(btnBaslat.Parent, "dpTarih2");

            UretimFisiMaliyetlendir UFM = new UretimFisiMaliyetlendir();
            UFM.db = dbi;
            if (MessageBox.Show("Üretim Fişleri Yeniden Maliyetlendirilsin mi?", "UYARI", MessageBoxButtons.YesNo, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button2) == DialogResult.Yes)
            {
                btnBaslat.Text = "Bekleyiniz";
                btnBaslat.Enabled = false;
                UFM.Maliyetlendir(dpTarih1.Value, dpTarih2.Value);
                btnBaslat.Enabled = true;
                btnBaslat.Text = "İşlem Tamamlandı";
            }
        }

        #endregion

        /// <summary>
        /// Clears the SQL text, the grid's data and the message text box. It relies on each tab
        /// page having exactly one child, reached as Controls[0].
        /// </summary>
        private void sorguTemizle(object sender, EventArgs e)
        {
            Button btn = (Button)sender;
            TextBox txCommand = (TextBox)nesneBul(btn.Parent.Parent, "txCommand");
            TabControl tabControl1 = (TabControl)nesneBul(btn.Parent.Parent, "tabControl1");
            // TabPages[0] and [1] are tabSonuc and tabBilgi, in the order SorguCalistirObjeCreate
            // added them.
            TabPage tabSonuc = tabControl1.TabPages[0];
            TabPage tabBilgi = tabControl1.TabPages[1];
            DataGridView grd = (DataGridView)tabSonuc.Controls[0];
            TextBox txSonuc = (TextBox)tabBilgi.Controls[0];

            grd.DataSource = null;
            txCommand.Text = "";
            txSonuc.Text = "";
        }

        /// <summary>
        /// Chooses how to run the text in txCommand by its first keyword. Text starting with
        /// SELECT, EXEC or WITH is read into a DataTable and shown in the grid; anything else is
        /// executed as a command. Messages go to the "Bilgi" tab, which is brought forward unless
        /// rows were loaded.
        /// </summary>
        private void sorguBaslat(object sender, EventArgs e)
        {
            Button btn = (Button)sender;
            // Button → panel1 → Panel2 → SplitContainer, whose Tag SorguPanel set.
            DatabaseInfo dbi = (DatabaseInfo)btn.Parent.Parent.Parent.Tag;
            TextBox txCommand = (TextBox)nesneBul(btn.Parent.Parent, "txCommand");
            TabControl tabControl1 = (TabControl)nesneBul(btn.Parent.Parent, "tabControl1");
            TabPage tabSonuc = tabControl1.TabPages[0];
            TabPage tabBilgi = tabControl1.TabPages[1];
            DataGridView grd = (DataGridView)tabSonuc.Controls[0];
            TextBox txSonuc = (TextBox)tabBilgi.Controls[0];
            // Uppercasing with an English culture keeps "with" matching "WITH"; under Turkish
            // rules its 'i' would become 'İ' and the test would fail.
            CultureInfo TR = new CultureInfo("en");


            if (txCommand.Text.Trim().ToUpper(TR).StartsWith("SELECT") | txCommand.Text.Trim().ToUpper(TR).StartsWith("EXEC") | txCommand.Text.Trim().ToUpper(TR).StartsWith("WITH"))
            {
                grd.DataSource = null;
                DataTable dt = new DataTable();
                DataLayer.TabloDoldur(ref dt, txCommand.Text, dbi);
                // A table with no columns, such as the result of an EXEC that returns no result
                // set, is handled here as a failure and shows DataLayer.HataMesaj.
                if (dt != null && dt.Columns.Count > 0)
                {
                    grd.DataSource = dt;
                    tabControl1.SelectedIndex = 0;
                    // For example, 12 returned rows give "12 kayıt listelendi."
                    txSonuc.Text = dt.Rows.Count.ToString() + " kayıt listelendi.";
                }
                else
                {
                    txSonuc.Text = DataLayer.HataMesaj.Message;
                    tabControl1.SelectedIndex = 1;
                }
            }
            else
            {
                // Leading whitespace is trimmed before the test, but a leading comment is not, so
                // a SELECT preceded by a comment runs here through SQLCalistir and reports only
                // success or the error message.
                if (DataLayer.SQLCalistir(txCommand.Text, dbi))
                {
                    txSonuc.Text = "Komut Çalıştı";
                    tabControl1.SelectedIndex = 1;
                }
                else
                {
                    txSonuc.Text = DataLayer.HataMesaj.Message;
                    tabControl1.SelectedIndex = 1;
                }
            }

        }

        /// <summary>
        /// Creates the scalar function CheckDigitBarkod and the procedure BARKODSUZLARA_BARKOD_URET
        /// when the database lacks them, then runs the procedure to give a barcode to every stock
        /// unit that has none. Both objects are created only when absent, so changing their SQL
        /// text here does not alter a database where they already exist.
        /// </summary>
        public void BarkodUret(){

            // A result of 0 means no object with that name exists; 0 is also the value passed to
            // SQLInt32 along with the query.
            if (DataLayer.SQLInt32("SELECT TOP 1 object_id FROM sys.all_objects where name='CheckDigitBarkod'",0,DBI)==0)
            {
                // Weights the digits 1, 3, 1, 3… from the left, sums them and appends the last
                // digit of 10 minus the sum modulo 10. For "12": 1×1 + 2×3 = 7 and 10 − 7 = 3,
                // giving "123"; a sum of 20 gives 10 − 0 = 10, and RIGHT keeps "0". For a 12-digit
                // input this is the EAN-13 check digit.
                DataLayer.SQLCalistir(
@"CREATE FUNCTION [dbo].[CheckDigitBarkod](@BARKOD NVARCHAR(20)) RETURNS NVARCHAR(20) AS
BEGIN
	Declare @Sira Int =1
	Declare @Toplam Int=0
	Declare @Harf Char(1)
	WHILE @Sira<=LEN(RTRIM(@BARKOD))
	BEGIN
		Set @Harf=SUBSTRING(@BARKOD,@Sira,1)
		Set @Toplam=@Toplam+(Cast(@Harf as Int)*IIF((@Sira % 2)=0,3,1)) 
		Set @Sira=@Sira+1
	END
	RETURN @BARKOD+ RIGHT(CAST(10-(@Toplam % 10) AS NVARCHAR(2)),1)
END",DBI);
            }

            // Same existence test as above, run against sys.procedures.
            if (DataLayer.SQLInt32("select object_id from SYS.procedures WHERE name='BARKODSUZLARA_BARKOD_URET'", 0, DBI) == 0)
            {
                // Collects every STOK_STOK_BIRIM without a STOK_BARKOD row into #YeniBarkodlar,
                // each with a new ID from the ID sequence. Units named 'Kg' get a code built on
                // TERAZITARTIMBAYRAGI1 and the highest 7-character numeric barcode under it. Other
                // units build on the highest 13-character numeric barcode under
                // FIRMAN_BARKOD_BASLANGIGI, or a fixed start, plus ROW_NUMBER, and go through
                // CheckDigitBarkod. Units with CARPAN > 1 then take IC_BARKOD from a barcode of
                // the same stock's CARPAN = 1 unit, and all new rows are logged.
                DataLayer.SQLCalistir(
@"CREATE PROCEDURE BARKODSUZLARA_BARKOD_URET AS 
BEGIN

DECLARE @PC BIGINT=COALESCE((SELECT TOP 1 ID FROM PC_AD),1)
DECLARE @KULLANICI BIGINT=COALESCE((SELECT TOP 1 CARI FROM CARI_PERSONEL),437809)

SELECT 
NEXT VALUE FOR ID AS ID, 
SSB.ID STOK_STOK_BIRIM,
CASE WHEN SB.AD='Kg' THEN 
FS.TERAZITARTIMBAYRAGI1+COALESCE(RIGHT((SELECT TOP 1 MAX(BARKOD) FROM STOK_BARKOD WHERE BARKOD LIKE FS.TERAZITARTIMBAYRAGI1+'%' AND LEN(BARKOD)=7 AND ISNUMERIC(BARKOD)=1),5),'00000')+ROW_NUMBER() OVER (PARTITION BY CASE WHEN SB.AD='Kg' THEN 'A' ELSE 'B' END ORDER BY SSB.ID)
ELSE
Dbo.CheckDigitBarkod(COALESCE(LEFT((SELECT TOP 1 MAX(BARKOD) FROM STOK_BARKOD WHERE BARKOD LIKE FS.FIRMAN_BARKOD_BASLANGIGI+'%' AND LEN(BARKOD)=13 AND ISNUMERIC(BARKOD)=1),12),'999800000001') +ROW_NUMBER() OVER (PARTITION BY CASE WHEN SB.AD='Kg' THEN 'A' ELSE 'B' END ORDER BY SB.ID,SSB.ID))
END YBARKOD
,'' IC_BARKOD 
,0 STOK_RENK,0 STOK_BEDEN,0 STOK_DROP,0 MIKTAR,1 KISAYOL,1 AKTIF
,SSB.CARPAN
,SSB.STOK
INTO #YeniBarkodlar
FROM STOK_STOK_BIRIM SSB
LEFT JOIN STOK_BIRIM SB ON SB.ID=SSB.STOK_BIRIM
LEFT JOIN STOK_BARKOD BAR ON BAR.STOK_STOK_BIRIM=SSB.ID
CROSS JOIN FIRMASABITLERI FS
WHERE BAR.ID IS NULL


INSERT INTO STOK_BARKOD (ID,STOK_STOK_BIRIM,BARKOD,IC_BARKOD,STOK_RENK,STOK_BEDEN,STOK_DROP,MIKTAR,KISAYOL,AKTIF) SELECT ID,STOK_STOK_BIRIM,YBARKOD,IC_BARKOD,STOK_RENK,STOK_BEDEN,STOK_DROP,MIKTAR,KISAYOL,AKTIF FROM #YeniBarkodlar

UPDATE YB SET YB.IC_BARKOD=B.BARKOD
FROM (
SELECT Y.ID,B.BARKOD ,ROW_NUMBER() OVER (PARTITION BY Y.ID ORDER BY SSB.VARSAYILAN DESC,B.ID ASC) SIRA
FROM #YeniBarkodlar Y
INNER JOIN STOK_STOK_BIRIM SSB ON SSB.STOK=Y.STOK AND SSB.CARPAN=1 AND Y.ID<>Y.STOK_STOK_BIRIM
INNER JOIN STOK_BARKOD B ON B.STOK_STOK_BIRIM=SSB.ID
WHERE Y.CARPAN>1) AS B
INNER JOIN STOK_BARKOD YB ON YB.ID=B.ID
WHERE B.SIRA=1

INSERT INTO SEQUNCES (ID,TABLO) SELECT ID,'STOK_BARKOD' FROM #YeniBarkodlar

INSERT INTO SEQUNCES_DEGISIKLIK (KOD_PC,SEQUNCES,KULLANICI,ISLEM,TARIH,TABLO) SELECT @PC,ID,@KULLANICI,1,GETDATE(),'STOK_BARKOD' FROM #YeniBarkodlar

DROP TABLE #YeniBarkodlar

END
", DBI);
            }

            // The message appears only when DataLayer.SQLCalistir reports success for the EXEC.
            if (DataLayer.SQLCalistir("EXEC BARKODSUZLARA_BARKOD_URET", DBI))
            {
                MessageBox.Show("Barkod Üretildi");
            }
        }
    }
}
