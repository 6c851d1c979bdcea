/*
 * Copies one table from a server database into the local database through a staging table, then
 * repairs local point-of-sale receipts that are closed but not yet processed so that their
 * references match the server. TabloGuncelle loads every server row and writes the rows into the
 * staging table in multi-row INSERT batches. It then updates the local rows that share an ID with
 * the staging table and inserts the staging rows whose ID is missing locally. problemliEvrakListe
 * selects the pending receipts into a grid. problemliEvrakDuzelt takes a table with those same
 * columns and checks each referenced terminal, account, staff member, table, unit, stock and
 * barcode against the server, creating or repointing rows through the private helpers. Every query
 * goes through DataLayer with one of the two DatabaseInfo objects, which the constructor fills.
 */
using System;
using System.Linq;
using System.Text;
using System.Data;
using System.Windows.Forms;

namespace ErpKurulumArac
{
    /// <summary>
    /// Each instance pairs one local and one server database; EzLocal is used for the local copy
    /// and the receipts, and EzServer for lookups and for the rows created on the server.
    /// </summary>
    class EsZamanlama
    {
        /// <summary>
        /// Receives the status messages of TabloGuncelle; without a supplied list it is a ListBox
        /// that is never shown, so the Items.Add calls still succeed.
        /// </summary>
        ListBox Ls;

        DatabaseInfo EzLocal = new DatabaseInfo();

        DatabaseInfo EzServer = new DatabaseInfo();

        /// <summary>
        /// Messages go to a new ListBox that nothing displays, so only the database effects remain
        /// visible.
        /// </summary>
        public EsZamanlama(string csLocal, string csServer)
        {
            Ls = new ListBox();

            EzLocal.ConnectionString = csLocal;

            EzServer.ConnectionString = csServer;
        }

        public EsZamanlama(string csLocal, string csServer, ListBox lb)
        {
            Ls = lb;
            // A null list is replaced rather than kept, so later Ls.Items.Add calls never meet a
            // null field.
            if (lb == null) { Ls = new ListBox(); }

            EzLocal.ConnectionString = csLocal;

            EzServer.ConnectionString = csServer;
        }

        /// <summary>
        /// Local deki tabloyu Serverdan çekerek günceller.
        /// </summary>
        public void TabloGuncelle(string TabloAd, ref ToolStripProgressBar PBar)
        {
            // Columns are grouped by DataType.Name, and the group decides how each non-null value
            // is written as a SQL literal in the generated INSERT statements.
            string[] i64 = new string[] { "Int32", "Int64", "Int16", "Integer", "Byte" };
            string[] cr = new string[] { "Char", "String", "Guid" };
            string[] fl = new string[] { "Double", "Decimal", "Single" };
            string[] tm = new string[] { "DateTime", "TimeSpan" };

            // The yyMMddHHmm suffix gives ten digits, so a table T is staged as T_ followed by
            // year, month, day, hour and minute, each in two digits.
            String GecTablo = TabloAd + "_" + DateTime.Now.ToString("yyMMddHHmm");

            // Without a local connection nothing can be staged, so the method stops here; a failed
            // server connection is only reported, and the table lookup below decides whether to go
            // on.
            if (!DataLayer.BaglantiTest(EzLocal))
            {
                Ls.Items.Add("Yerel Veritabanı Bağlantısı Sağlanamadı..!");
                return;
            }
            else
                Ls.Items.Add("Yerel Veritabanı Bağlantısı Sağlandı..!");

            if (!DataLayer.BaglantiTest(EzServer))
                Ls.Items.Add("Sunucu Veritabanı Bağlantısı Sağlanamadı..!");
            else
                Ls.Items.Add("Sunucu Veritabanı Bağlantısı Sağlandı..!");

            // The single quotes in the name are doubled inside the literal, and -1 is passed as
            // the value to use when no object_id comes back; the table must exist on both sides
            // before anything is created.
            if (DataLayer.SQLInt32("select object_id From sys.tables where name='" + TabloAd.Replace("'", "''") + "'", -1, EzServer) == -1)
            {
                Ls.Items.Add("Sunucu Veritabanında " + TabloAd + " tablosu bulunamadı..!");
                return;
            }

            if (DataLayer.SQLInt32("select object_id From sys.tables where name='" + TabloAd.Replace("'", "''") + "'", -1, EzLocal) == -1)
            {
                Ls.Items.Add("Yerel Veritabanında " + TabloAd + " tablosu bulunamadı..!");
                return;
            }

            // Lets the form repaint the new list entries before the possibly long fetch of the
            // whole server table.
            Application.DoEvents();

            DataTable TB = new DataTable();
            // Every server row is held in memory at once, and this table is the source of all
            // values written below.
            DataLayer.TabloDoldur(ref TB, "SELECT * FROM " + TabloAd, EzServer);
            if (TB != null && TB.Rows.Count > 0)
            {
                Ls.Items.Add(string.Concat(TabloAd, " > ", GecTablo, " Kayıt Sayısı : ", TB.Rows.Count));
                // SELECT INTO with WHERE 1=0 creates an empty table with the local table's columns
                // and types. That is why the later INSERT ... SELECT L.* can rely on the same
                // column order.
                if (!DataLayer.SQLCalistir("SELECT * INTO " + GecTablo + " FROM " + TabloAd + " WHERE 1=0", EzLocal))
                {
                    Ls.Items.Add("Yerel Veritabanında " + GecTablo + " tablosu oluşturulamadı..!");
                    return;
                }

                // The empty staging table is read only for its column list. Column names and types
                // therefore come from the local schema, while values are read from the server rows
                // by the same names.
                DataTable dummy = new DataTable();
                DataLayer.TabloDoldur(ref dummy, "SELECT * FROM " + GecTablo, EzLocal);

                StringBuilder SB = new StringBuilder();
                int i = 0; string kol = "";
                // Set false by the first batch that fails; later batches are not sent.
                bool aktarildi = true;

                // The bar counts rows: its maximum is the row count, and it rises by one per row.
                PBar.Maximum = TB.Rows.Count;
                PBar.Minimum = 0;
                PBar.Value = 0;
                foreach (DataRow DR in TB.Rows)
                {
                    PBar.Value++;
                    i++;
                    // Both lists start with "(", and a comma is added before an item only when the
                    // text no longer ends in "(". kol is rebuilt for every row and comes out the
                    // same each time, so the last one built is used in each batch statement.
                    string values = "(";
                    kol = "(";
                    foreach (DataColumn SKOL in dummy.Columns)
                    {
                        if (!kol.EndsWith("(")) { kol += ","; }
                        kol += SKOL.ColumnName;
                        // A null is written as the keyword null whatever the column type, so no
                        // parsing is attempted.
                        if (DR.IsNull(SKOL.ColumnName))
                        {
                            if (!values.EndsWith("(")) { values += ","; }
                            values += "null";
                        }
                        else
                        {

                            // The value goes through its string form into an Int64; text that does
                            // not parse becomes 0. For example, 42 gives "42", and "#0" writes no
                            // group separators.
                            if ((i64).Contains(SKOL.DataType.Name))
                            {
                                Int64 sl;
                                if (!Int64.TryParse(Convert.ToString(DR[SKOL.ColumnName]), out sl)) { sl = 0; }
                                if (!values.EndsWith("(")) { values += ","; }
                                values += sl.ToString("#0").Replace(",", ".");
                            }

                            // Char, String and Guid values are quoted, with inner quotes doubled:
                            // it's becomes 'it''s'.
                            if ((cr).Contains(SKOL.DataType.Name))
                            {
                                if (!values.EndsWith("(")) { values += ","; }
                                values += "'" + Convert.ToString(DR[SKOL.ColumnName]).Replace("'", "''") + "'";
                            }

                            // The value is re-parsed from its current-culture string, and the
                            // current time is used when parsing fails; the fixed yyyy-MM-dd
                            // HH:mm:ss pattern keeps the literal independent of the culture.
                            if ((tm).Contains(SKOL.DataType.Name))
                            {
                                DateTime dtm;
                                if (!DateTime.TryParse(Convert.ToString(DR[SKOL.ColumnName]), out dtm)) { dtm = DateTime.Now; }
                                if (!values.EndsWith("(")) { values += ","; }
                                values += "'" + dtm.ToString("yyyy-MM-dd HH:mm:ss") + "'";
                            }

                            // Values that fail to parse become 0. Any comma in the formatted
                            // number becomes a dot, so output from a culture that uses a comma
                            // decimal separator is still read by SQL as a decimal.
                            if ((fl).Contains(SKOL.DataType.Name))
                            {
                                decimal fl4;
                                if (!decimal.TryParse(Convert.ToString(DR[SKOL.ColumnName]), out fl4)) { fl4 = 0; }
                                if (!values.EndsWith("(")) { values += ","; }
                                values += fl4.ToString("#0.#000000").Replace(",", ".");
                            }

                            // The string form True or False parses to a bool, which is written as
                            // 1 or 0; anything else is written as 0.
                            if (SKOL.DataType.Name == "Boolean")
                            {
                                bool bl4;
                                if (!bool.TryParse(Convert.ToString(DR[SKOL.ColumnName]), out bl4)) { bl4 = false; }
                                if (!values.EndsWith("(")) { values += ","; }
                                values += (bl4 ? "1" : "0");
                            }

                            // Binary values are written as a 0x hex literal.
                            if (SKOL.DataType.Name == "Byte[]")
                            {
                                if (!values.EndsWith("(")) { values += ","; }
                                // BitConverter gives pairs such as 0A-FF; with the dashes removed
                                // this becomes 0x0AFF.
                                values += "0x" + BitConverter.ToString((byte[])DR[SKOL.ColumnName]).Replace("-", "");
                            }
                        }
                    }
                    // Each row closes as "(...)," and is appended to the current batch.
                    values += "),"; SB.Append(values);
                    // Every 500th row flushes the batch. The trailing comma is cut, and kol lacks
                    // its closing bracket, so the statement reads INSERT INTO X (ID,AD) VALUES
                    // (1,'a'),(2,'b'). SQL Server accepts at most 1000 rows in one VALUES list, so
                    // 500 stays under that limit.
                    if (i % 500 == 0)
                    {
                        string qry = SB.ToString();
                        if (qry.Trim().EndsWith(",")) { qry = qry.Trim().Substring(0, qry.Trim().Length - 1); }
                        aktarildi = aktarildi && DataLayer.SQLCalistir("INSERT INTO " + GecTablo + " " + kol + ") VALUES " + qry, EzLocal);
                        SB.Clear();
                        Application.DoEvents();
                    }
                }

                // Sends the rows left after the last full batch; for 1234 rows, batches go at rows
                // 500 and 1000, and the remaining 234 go here.
                if (SB.Length > 0)
                { string qry = SB.ToString(); if (qry.Trim().EndsWith(",")) { qry = (qry.Trim()).Substring(0, qry.Trim().Length - 1); } aktarildi = aktarildi && DataLayer.SQLCalistir("INSERT INTO " + GecTablo + " " + kol + ") VALUES " + qry, EzLocal); SB.Clear(); }

                // A failed batch leaves rows out of the staging table, so nothing is updated or
                // added from it and the update is not reported as done.
                if (!aktarildi)
                {
                    // The staging table is dropped and the bar reset before returning, so a failed
                    // transfer leaves no staging table behind when the DROP succeeds.
                    Ls.Items.Add("Yerel Veritabanında " + GecTablo + " tablosuna kayıtlar aktarılamadı..! " + DataLayer.HataMesaj.Message);
                    DataLayer.SQLCalistir("DROP TABLE " + GecTablo, EzLocal);
                    PBar.Value = 0;
                    return;
                }

                // Builds one UPDATE that copies every column except ID from staging to local,
                // joined on ID. For columns ID, AD and KOD it reads UPDATE L SET  L.AD = S.AD,
                // L.KOD = S.KOD FROM T L INNER JOIN T_x S ON S.ID=L.ID.
                string qry1 = "UPDATE L SET ";
                foreach (DataColumn dtc in dummy.Columns)
                {
                    if (!dtc.ColumnName.Equals("ID"))
                    {
                        if (!qry1.EndsWith("SET ")) { qry1 += ","; }
                        qry1 += " L." + dtc.ColumnName + " = S." + dtc.ColumnName;
                    }

                }
                qry1 += " FROM " + TabloAd + " L INNER JOIN " + GecTablo + " S ON S.ID=L.ID";
                if (DataLayer.SQLCalistir(qry1, EzLocal))
                    Ls.Items.Add(TabloAd + " Güncelleme İşlem Tamamlandı..!");
                // Here L is the staging table. The anti-join keeps only the IDs that are absent
                // locally, and SELECT L.* lines up with the local columns because the staging
                // table was created from them.
                if (DataLayer.SQLCalistir("INSERT INTO " + TabloAd + " SELECT L.* FROM " + GecTablo + " L LEFT JOIN " + TabloAd + " S ON S.ID=L.ID WHERE S.ID IS NULL", EzLocal))
                    Ls.Items.Add(TabloAd + " Ekleme İşlem Tamamlandı..!");

                // The staging table is dropped whether or not the update and insert succeeded.
                if (DataLayer.SQLCalistir("DROP TABLE " + GecTablo, EzLocal)) Ls.Items.Add(GecTablo + " Temizlendi..!");
                PBar.Value = 0;
            }
            else
            {
                // An empty server table changes nothing: no staging table is created and no local
                // rows are touched.
                Ls.Items.Add("Server Veritabanında " + TabloAd + " tablosunda kayıt bulunamadı..!");
            }
            // Added after both the copy branch and the empty-table branch, but not after any early
            // return.
            Ls.Items.Add("Stok Güncelleme TAMAMLANDI...!");

        }

        /// <summary>
        /// Reads from the local database the receipts with KAPANDI=1 and ANA_DATAYA_ISLENDI=0. The
        /// LEFT JOINs keep receipts whose location, account, table, terminal or staff row is
        /// missing, showing null names for them, and the returned columns are the ones
        /// problemliEvrakDuzelt reads.
        /// </summary>
        public void problemliEvrakListe(ref DataGridView GRD)
        {

            string qrs = "SELECT \r\n" +
            "PG.ID,L.AD LOKASYON,PG.TARIH,PG.BELGE_NUMARASI\r\n,C.AD CARI_AD,PG.CARI_ADRES\r\n" +
            ",PG.MASA,MASA.AD MASA_AD\r\n,PG.PERSONEL,P.AD PERSONEL_AD\r\n" +
            ",PG.PC_ID,PC.KOD PC_KOD,PC.AD PC_AD\r\n,PG.LOKASYON LOKASYON_ID,PG.CARI\r\n" +
            "FROM POS_GECICI PG\r\n" +
            "LEFT JOIN LOKASYON L ON PG.LOKASYON=L.ID \r\n" +
            "LEFT JOIN CARI C ON C.ID=PG.CARI\r\n" +
            "LEFT JOIN POS_MASA MASA ON MASA.ID=PG.MASA\r\n" +
            "LEFT JOIN PC_AD PC ON PC.ID=PG.PC_ID\r\n" +
            "LEFT JOIN CARI P ON P.ID=PG.PERSONEL\r\n" +
            "WHERE KAPANDI=1 AND ANA_DATAYA_ISLENDI=0";

            DataTable TB = new DataTable();

            DataLayer.TabloDoldur(ref TB, qrs, EzLocal);

            GRD.DataSource = TB;
        }

        public void problemliEvrakDuzelt(ref DataTable TB, ref TextBox TX)
        {
            // ToTable(true, ...) keeps one row per distinct terminal ID, code and name, so each
            // terminal is checked once however many receipts use it.
            DataTable GrupPC = TB.DefaultView.ToTable(true, new string[] { "PC_ID", "PC_KOD", "PC_AD" });
            if (TX != null)
                TX.Text = "PC Ad & Id Kontrol\r\n";
            int r = 0;
            foreach (DataRow GR in GrupPC.Rows)
            {
                // A terminal passes only if the server has a row with both the same code and the
                // same ID; r counts the terminals that fail this check.
                int GrPCId = DataLayer.SQLInt32("SELECT TOP 1 ID FROM PC_AD WHERE KOD='" + GR["PC_KOD"].ToString().Replace("'", "''") + "' AND ID=" + GR["PC_ID"].ToString(), -1, EzServer);
                if (GrPCId == -1)
                {
                    r++;
                    // Takes the server's ID for this code; if the code is not on the server this
                    // is -1 and the terminal is left as it is.
                    GrPCId = DataLayer.SQLInt32("SELECT TOP 1 ID FROM PC_AD WHERE KOD='" + GR["PC_KOD"].ToString().Replace("'", "''") + "'", -1, EzServer);
                    // The server ID is inserted locally first, then receipts are repointed to it,
                    // and only then is the old local row deleted, so receipts never reference a
                    // missing terminal in between; a failed insert leaves all as it was.
                    if (GrPCId != -1 && DataLayer.SQLCalistir("INSERT INTO PC_AD (ID,AD,KOD) VALUES (" + GrPCId.ToString() + ",'" + GR["PC_AD"].ToString().Replace("'", "''") + "','" + GR["PC_KOD"].ToString().Replace("'", "''") + "')", EzLocal))
                    {
                        // Every local receipt that uses the old terminal ID is moved to the
                        // server's ID.
                        DataLayer.SQLCalistir("UPDATE POS_GECICI SET PC_ID=" + GrPCId.ToString() + " WHERE PC_ID=" + GR["PC_ID"].ToString(), EzLocal);
                        DataLayer.SQLCalistir("DELETE FROM PC_AD WHERE ID=" + GR["PC_ID"].ToString(), EzLocal);
                        TX.Text += "PC ID Düzeltildi [" + GR["PC_AD"].ToString() + "]...!\r\n";
                    }
                }
            }
            // The no-problem line is written only when every terminal passed.
            if (r == 0)
                TX.Text += "PC ID Problemi Bulunamadı...!";


            // Accounts are grouped by ID and name, and an account counts as missing when its ID is
            // absent from the server's CARI table.
            DataTable GrupCari = TB.DefaultView.ToTable(true, new string[] { "CARI", "CARI_AD" });
            if (TX != null)
                TX.Text += "Cari Kart Kontrol\r\n";
            r = 0;
            foreach (DataRow GR in GrupCari.Rows)
            {
                if (DataLayer.SQLInt32("SELECT TOP 1 ID FROM CARI WHERE ID=" + GR["CARI"].ToString(), -1, EzServer) == -1)
                {
                    r++;
                    // A null name is replaced on the grouped copy only; the receipt table passed
                    // in is not changed.
                    if (GR["CARI_AD"].Equals(DBNull.Value))
                        GR["CARI_AD"] = GR["CARI"].ToString() + " Id li Cari";
                    int cariId;
                    // A null or non-numeric ID parses to 0, and only positive IDs are created,
                    // through cariEkle with the default type 1.
                    if (!int.TryParse(GR["CARI"].ToString(), out cariId)) { cariId = 0; }
                    if (cariId > 0)
                    {
                        cariEkle(cariId, GR["CARI_AD"].ToString());
                    }
                    TX.Text += "Server'a Cari Eklendi \r\n";
                }

            }
            if (r == 0)
                TX.Text += "Cari Problemi Bulunamadı...!";

            // Staff are also looked up in CARI and are created with type 2, so cariEkle copies a
            // type-2 template row.
            DataTable GrupPersonel = TB.DefaultView.ToTable(true, new string[] { "PERSONEL", "PERSONEL_AD" });
            if (TX != null)
                TX.Text += "Personel Kart Kontrol\r\n";
            r = 0;
            foreach (DataRow GR in GrupPersonel.Rows)
            {
                if (DataLayer.SQLInt32("SELECT TOP 1 ID FROM CARI WHERE ID=" + GR["PERSONEL"].ToString(), -1, EzServer) == -1)
                {
                    r++;
                    if (GR["PERSONEL_AD"].Equals(DBNull.Value))
                        GR["PERSONEL_AD"] = GR["PERSONEL"].ToString() + " Id li Personel";
                    int perId;
                    if (!int.TryParse(GR["PERSONEL"].ToString(), out perId)) { perId = 0; }
                    if (perId > 0)
                    {
                        cariEkle(perId, GR["PERSONEL_AD"].ToString(), 2);
                    }
                    TX.Text += "Server'a Personel Eklendi \r\n";
                }

            }
            if (r == 0)
            {
                TX.Text += "Personel Problemi Bulunamadı...!\r\n";
            }




            // Tables are checked in POS_MASA and created through masaEkle when their positive ID
            // is missing on the server.
            DataTable GrupMasa = TB.DefaultView.ToTable(true, new string[] { "MASA", "MASA_AD" });
            if (TX != null)
                TX.Text += "Masa Kart Kontrol\r\n";
            r = 0;
            foreach (DataRow GR in GrupMasa.Rows)
            {
                if (DataLayer.SQLInt32("SELECT TOP 1 ID FROM POS_MASA WHERE ID=" + GR["MASA"].ToString(), -1, EzServer) == -1)
                {
                    r++;
                    if (GR["MASA_AD"].Equals(DBNull.Value))
                        GR["MASA_AD"] = GR["MASA"].ToString() + " ID Masa";
                    int msId;
                    if (!int.TryParse(GR["MASA"].ToString(), out msId)) { msId = 0; }
                    if (msId > 0)
                    {
                        masaEkle(msId, GR["MASA_AD"].ToString());
                    }
                    TX.Text += "Server'a Masa Eklendi \r\n";
                }

            }
            if (r == 0)
            {
                TX.Text += "Masa Problemi Bulunamadı...!";
            }

            if (TX != null)
                TX.Text += "Stok ve Birim Kontrol\r\n";

            // Lists the distinct detail lines of the same pending receipts. The INNER JOIN to STOK
            // drops lines whose stock has no local row, while the LEFT JOIN to STOK_BIRIM keeps
            // lines with an unknown unit and a null unit name.
            string qb = "SELECT \r\n" +
                        "DISTINCT D.STOK,D.BARKOD,D.STOK_BIRIM,D.CARPAN,D.GARSON,S.KOD,S.AD,SB.AD STOK_BIRIM_AD\r\n" +
                        "FROM POS_GECICI_DETAY D\r\n" +
                        "INNER JOIN POS_GECICI G ON G.ID=D.POS_GECICI\r\n" +
                        "INNER JOIN STOK S ON S.ID=D.STOK\r\n" +
                        "LEFT JOIN STOK_BIRIM SB ON SB.ID=D.STOK_BIRIM\r\n" +
                        "WHERE G.KAPANDI=1 AND G.ANA_DATAYA_ISLENDI=0";

            DataTable _tb = new DataTable();
            DataLayer.TabloDoldur(ref _tb, qb, EzLocal);

            r = 0;
            foreach (DataRow GR in _tb.Rows)
            {
                string barkod = GR["BARKOD"].ToString();
                string stokAd = GR["AD"].ToString();
                int stokId;
                // IDs that do not parse become 0, and a multiplier that does not parse defaults to
                // 1.
                if (!int.TryParse(GR["STOK"].ToString(), out stokId)) { stokId = 0; }
                int stokBirim;
                if (!int.TryParse(GR["STOK_BIRIM"].ToString(), out stokBirim)) { stokBirim = 0; }
                string BirimAd = GR["STOK_BIRIM_AD"].ToString();
                int garson;
                if (!int.TryParse(GR["GARSON"].ToString(), out garson)) { garson = 0; }
                Decimal carpan;
                if (!Decimal.TryParse(GR["CARPAN"].ToString(), out carpan)) { carpan = 1; }




                #region Stok Birim Kontrol

                // A unit whose ID is missing on the server takes the server's unit of the same
                // name, compared in upper case, or else a new one.
                if (DataLayer.SQLInt32("SELECT TOP 1 ID FROM STOK_BIRIM WHERE ID=" + stokBirim, -1, EzServer) == -1)
                {
                    // UPPER on both sides makes the name match ignore case.
                    int birimId = DataLayer.SQLInt32("SELECT TOP 1 ID FROM STOK_BIRIM WHERE UPPER(AD)='" + BirimAd.ToUpper().Replace("'", "''") + "'", -1, EzServer);
                    // The new unit takes the server's next sequence ID; the unit is copied locally
                    // under the server's ID so both sides agree. A failed creation changes nothing.
                    if (birimId == -1) { birimId = yeniBirimSunucu(BirimAd); }
                    if (birimId != -1)
                    {
                        yeniBirimLocal(birimId, BirimAd);
                        // All local detail lines with the old unit ID are repointed, not only this
                        // stock's. stokBirim switches to the new ID so that the barcode checks
                        // below use it.
                        DataLayer.SQLCalistir("UPDATE POS_GECICI_DETAY SET STOK_BIRIM=" + birimId.ToString() + " WHERE STOK_BIRIM=" + stokBirim.ToString(), EzLocal);
                        stokBirim = birimId;
                    }
                }



                #endregion

                #region Stok ve Barkod Kontrol

                // Four server lookups, each -1 when nothing is found: the barcode anywhere, the
                // stock by ID, the stock-unit pair, and the barcode on that pair. A missing stock
                // makes the pair lookup search STOK=-1, so the later lookups also give -1.
                int brkdId = DataLayer.SQLInt32("SELECT TOP 1 ID FROM STOK_BARKOD WHERE BARKOD='" + barkod.Replace("'", "''") + "'", -1, EzServer);
                int stokSunucu = DataLayer.SQLInt32("SELECT TOP 1 ID FROM STOK WHERE ID=" + stokId, -1, EzServer);
                int stokStokBirimSunucu = DataLayer.SQLInt32("SELECT TOP 1 ID FROM STOK_STOK_BIRIM WHERE STOK=" + stokSunucu + " AND STOK_BIRIM=" + stokBirim, -1, EzServer);
                int barkodSksb = DataLayer.SQLInt32("SELECT TOP 1 ID FROM STOK_BARKOD WHERE STOK_STOK_BIRIM=" + stokStokBirimSunucu + " AND BARKOD='" + barkod.Replace("'", "''") + "'", -1, EzServer);

                // The server does not know the barcode. A missing stock is created on the server
                // with its pair and barcode; otherwise the pair is created when absent, then the
                // barcode is added to it.
                if (brkdId == -1)
                {
                    if (stokSunucu == -1)
                    {
                        // No continue follows. When stokEkle succeeded, the barkodSksb == -1 block
                        // below finds the new barcode and repoints the lines to the same stock and
                        // unit IDs.
                        stokEkle(stokId, stokAd, barkod, stokBirim, EzServer);
                    }
                    else
                    {
                        if (stokSunucu > 0 && (stokStokBirimSunucu == -1))
                        {
                            // The new pair takes a sequence ID from the server, with multiplier 1,
                            // marked as default, and zero sizes.
                            int ss = DataLayer.SQLSequences("STOK_STOK_BIRIM", EzServer);
                            string qrsunbarekle = "INSERT INTO STOK_STOK_BIRIM (ID,STOK,STOK_BIRIM,CARPAN,VARSAYILAN,AGIRLIK,HACIM,EN,BOY,YUKSEKLIK) VALUES (";
                            qrsunbarekle += ss.ToString() + "," + stokSunucu.ToString() + "," + stokBirim.ToString() + ",1,1,0,0,0,0,0)";
                            if (DataLayer.SQLCalistir(qrsunbarekle, EzServer))
                                stokStokBirimSunucu = ss;
                            else
                                MessageBox.Show(DataLayer.HataMesaj.Message);
                        }

                        if (stokSunucu > 0 && stokStokBirimSunucu > 0)
                        {
                            brkdId = DataLayer.SQLSequences("STOK_BARKOD", EzServer);
                            string qrsunbarekle = "INSERT INTO STOK_BARKOD (ID,STOK_STOK_BIRIM,BARKOD,KISAYOL,AKTIF) VALUES (";
                            qrsunbarekle += brkdId.ToString() + "," + stokStokBirimSunucu + ",'" + barkod.Replace("'", "''") + "',1,1)";
                            // Once the barcode is on the server pair, nothing else needs checking
                            // for this line, so the loop moves to the next one.
                            if (DataLayer.SQLCalistir(qrsunbarekle, EzServer))
                                continue;
                        }
                    }

                }

                // The barcode exists and sits on this stock-unit pair. The query below then takes
                // the first server pair that carries the barcode, with no ORDER BY, and compares
                // its stock and unit with the receipt line.
                if (brkdId > 0
                    && brkdId == barkodSksb)
                {

                    DataTable __tb = new DataTable();
                    DataLayer.TabloDoldur(ref __tb, "SELECT TOP 1 SSB.STOK,SSB.STOK_BIRIM,SSB.CARPAN,B.BARKOD FROM STOK_STOK_BIRIM SSB LEFT JOIN STOK_BARKOD B ON B.STOK_STOK_BIRIM= SSB.ID WHERE B.BARKOD='" + barkod.Replace("'", "''") + "'", EzServer);
                    if (__tb != null && __tb.Rows.Count > 0)
                    {
                        int sid;
                        if (!int.TryParse(__tb.Rows[0]["STOK"].ToString(), out sid)) { sid = 0; }
                        int sb;
                        if (!int.TryParse(__tb.Rows[0]["STOK_BIRIM"].ToString(), out sb)) { sb = 0; }
                        Decimal crpn;
                        if (!decimal.TryParse(__tb.Rows[0]["CARPAN"].ToString(), out crpn)) { crpn = 0; }

                        // The server links the barcode to another stock. That stock is created
                        // locally under the server's ID by copying a local template, and the
                        // matching lines are moved to it.
                        if (stokId != sid)
                        {
                            stokEkle(sid, stokAd, barkod, sb, EzLocal);
                            if (DataLayer.SQLCalistir($"UPDATE POS_GECICI_DETAY SET STOK={sid}, STOK_BIRIM={sb} WHERE STOK={stokSunucu} AND STOK_BIRIM={stokBirim} AND BARKOD='{barkod.Replace("'", "''")}'", EzLocal))
                            {
                            }
                        }
                        else if (stokBirim != sb)
                        {
                            if (DataLayer.SQLCalistir($"UPDATE STOK_STOK_BIRIM SET STOK_BIRIM={sb},CARPAN={crpn.ToString("#0.#00000").Replace(",", ".")} WHERE STOK={stokSunucu} AND STOK_BIRIM={stokBirim}", EzLocal))
                            {
                                DataLayer.SQLCalistir($"UPDATE POS_GECICI_DETAY SET STOK_BIRIM={sb} WHERE STOK={stokSunucu} AND STOK_BIRIM={stokBirim}", EzLocal);
                            }
                        }


                    }

                }

                // The barcode is not linked to this stock-unit pair on the server; the receipt
                // lines of this stock, unit and barcode are moved to whatever stock and unit the
                // server links the barcode to, if any.
                if (barkodSksb == -1)
                {
                    DataTable __tb = new DataTable();
                    DataLayer.TabloDoldur(ref __tb, "SELECT SSB.STOK_BIRIM,SSB.STOK FROM STOK_STOK_BIRIM SSB LEFT JOIN STOK_BARKOD B ON B.STOK_STOK_BIRIM=SSB.ID WHERE B.BARKOD='" + barkod.Replace("'", "''") + "'", EzServer);

                    if (__tb != null && __tb.Rows.Count > 0)
                    {
                        int sid;
                        if (!int.TryParse(__tb.Rows[0]["STOK"].ToString(), out sid)) { sid = 0; }
                        int sb;
                        if (!int.TryParse(__tb.Rows[0]["STOK_BIRIM"].ToString(), out sb)) { sb = 0; }

                        // Lines are moved only when both parsed IDs are positive; a failed update
                        // is shown in a message box.
                        if (sid > 0 && sb > 0)
                        {
                            if (!DataLayer.SQLCalistir($"UPDATE POS_GECICI_DETAY SET STOK={sid} , STOK_BIRIM={sb} WHERE STOK={stokId} AND STOK_BIRIM={stokBirim} AND BARKOD='{barkod.Replace("'", "''")}'", EzLocal))
                            {
                                MessageBox.Show(DataLayer.HataMesaj.ToString());
                            }
                        }
                    }
                }

                #endregion
            }



            // The closing text is written to the box once every check has run.
            if (TX != null)
                TX.Text += "TÜM KONTROLLER TAMAMLANDI.\r\nListedeki fişler ilk veri gönderiminde Merkez server'a gönderilecektir.\r\nAksi durumda ERP12 bayi veya destek ekibi ile görüşünüz. \r\n";
        }

        /// <summary>
        /// Creates a unit on the server under the next STOK_BIRIM sequence ID, with multiplier 1,
        /// NOKTALI 1 and zero weight and volume. It returns that ID, or -1 when the insert fails,
        /// which the caller tests before copying the unit locally.
        /// </summary>
        int yeniBirimSunucu(string stokBirimAd)
        {
            int sqid = DataLayer.SQLSequences("STOK_BIRIM", EzServer);
            if (DataLayer.SQLCalistir("INSERT INTO STOK_BIRIM (ID,AD,CARPAN,NOKTALI,AGIRLIK,HACIM) VALUES (" + sqid.ToString() + ",'" + stokBirimAd.Replace("'", "''") + "',1,1,0,0)", EzServer))
                return sqid;

            return (-1);
        }

        /// <summary>
        /// Inserts the unit locally under the given server ID with the same defaults, and returns
        /// the ID or -1.
        /// </summary>
        int yeniBirimLocal(int id, string stokBirimAd)
        {
            if (DataLayer.SQLCalistir("INSERT INTO STOK_BIRIM (ID,AD,CARPAN,NOKTALI,AGIRLIK,HACIM) VALUES (" + id.ToString() + ",'" + stokBirimAd.Replace("'", "''") + "',1,1,0,0)",
                               EzLocal))
                return id;

            return (-1);
        }

        /// <summary>
        /// Clones a server table row whose ID and USTID are both positive. Every column except ID
        /// and AD is copied by name in INSERT ... SELECT, so for columns ID, USTID and AD the
        /// statement reads INSERT INTO POS_MASA (ID,USTID,AD) SELECT 7,USTID,'name' FROM POS_MASA
        /// WHERE ID=&lt;template&gt;. Without a template row it returns false and inserts nothing.
        /// </summary>
        bool masaEkle(int Id, string Ad)
        {
            DataTable tb = new DataTable();
            DataLayer.TabloDoldur(ref tb, "SELECT TOP 1 * FROM POS_MASA WHERE ID>0 AND USTID>0", EzServer);
            string qr = "INSERT INTO POS_MASA (";
            string qr2 = "";
            if (tb != null && tb.Rows.Count > 0)
            {
                foreach (DataColumn dc in tb.Columns)
                {
                    qr += dc.ColumnName + ",";
                    if (dc.ColumnName.Equals("ID"))
                        qr2 += Id.ToString() + ",";
                    else if (dc.ColumnName.Equals("AD"))
                        qr2 += "'" + Ad.Replace("'", "''") + "',";
                    else
                        qr2 += dc.ColumnName + ",";
                }
                qr = qr.TrimEnd(',') + ") SELECT " + qr2.TrimEnd(',') + " FROM POS_MASA WHERE ID=" + tb.Rows[0]["ID"].ToString();
                if (DataLayer.SQLCalistir(qr, EzServer))
                    return true;
                else
                    return false;

            }
            return false;
        }

        /// <summary>
        /// Clones the first server account whose CARI_TUR equals tur; problemliEvrakDuzelt passes 1
        /// for accounts and 2 for staff. ID and AD take the given values and KOD becomes XCari-
        /// plus the ID, so 57 gives 'XCari-57'. It returns false when no template exists or the
        /// insert fails.
        /// </summary>
        public bool cariEkle(int cariId, string cariAd, int tur = 1)
        {
            DataTable tb = new DataTable();
            DataLayer.TabloDoldur(ref tb, "SELECT TOP 1 * FROM CARI WHERE CARI_TUR=" + tur.ToString(), EzServer);
            string qr = "INSERT INTO CARI (";
            string qr2 = "";
            if (tb != null && tb.Rows.Count > 0)
            {
                foreach (DataColumn dc in tb.Columns)
                {
                    qr += dc.ColumnName + ",";
                    if (dc.ColumnName.Equals("ID"))
                        qr2 += cariId.ToString() + ",";
                    else if (dc.ColumnName.Equals("AD"))
                        qr2 += "'" + cariAd.Replace("'", "''") + "',";
                    else if (dc.ColumnName.Equals("KOD"))
                        qr2 += "'XCari-" + cariId.ToString() + "',";
                    else
                        qr2 += dc.ColumnName + ",";
                }
                qr = qr.TrimEnd(',') + ") SELECT " + qr2.TrimEnd(',') + " FROM CARI WHERE ID=" + tb.Rows[0]["ID"].ToString();
                if (DataLayer.SQLCalistir(qr, EzServer))
                    return true;
                else
                    return false;

            }
            return false;
        }

        /// <summary>
        /// Works on whichever database is passed in. It clones a stock with STOK_CINSI=1, setting
        /// KOD to STKX- plus the ID, then adds a default stock-unit pair with multiplier 1. Finally
        /// it adds the barcode to that pair, or moves an existing barcode to it. It returns true
        /// only when all three steps succeed; a later failure leaves the rows from the earlier
        /// steps in place.
        /// </summary>
        public bool stokEkle(int Id, string ad, string barkod, int stokBirim, DatabaseInfo skDBI)
        {
            DataTable tb = new DataTable();
            DataLayer.TabloDoldur(ref tb, "SELECT TOP 1 * FROM STOK WHERE STOK_CINSI=1", skDBI);
            string qr = "INSERT INTO STOK (";
            string qr2 = "";
            if (tb != null && tb.Rows.Count > 0)
            {
                foreach (DataColumn dc in tb.Columns)
                {
                    qr += dc.ColumnName + ",";
                    if (dc.ColumnName.Equals("ID"))
                        qr2 += Id.ToString() + ",";
                    else if (dc.ColumnName.Equals("AD"))
                        qr2 += "'" + ad.Replace("'", "''") + "',";
                    else if (dc.ColumnName.Equals("KOD"))
                        qr2 += "'STKX-" + Id.ToString() + "',";
                    else
                        qr2 += dc.ColumnName + ",";
                }
                qr = qr.TrimEnd(',') + ") SELECT " + qr2.TrimEnd(',') + " FROM STOK WHERE ID=" + tb.Rows[0]["ID"].ToString();
                if (DataLayer.SQLCalistir(qr, skDBI))
                {
                    int stokBirimId = DataLayer.SQLSequences("STOK_STOK_BIRIM", skDBI);
                    string qrSsb = "INSERT INTO STOK_STOK_BIRIM (ID,STOK,STOK_BIRIM,CARPAN,VARSAYILAN,AGIRLIK,HACIM,EN,BOY,YUKSEKLIK) VALUES (";
                    qrSsb += stokBirimId.ToString() + "," + Id.ToString() + "," + stokBirim.ToString() + ",1,1,0,0,0,0,0)";
                    if (DataLayer.SQLCalistir(qrSsb, skDBI))
                    {
                        int barkodId = DataLayer.SQLInt32("SELECT TOP 1 ID FROM STOK_BARKOD WHERE BARKOD='" + barkod.Replace("'", "''") + "'", -1, skDBI);
                        string qrBakod = "";
                        if (barkodId == -1)
                        {
                            barkodId = DataLayer.SQLSequences("STOK_BARKOD", skDBI);
                            qrBakod = "INSERT INTO STOK_BARKOD (ID,STOK_STOK_BIRIM,BARKOD,KISAYOL,AKTIF) VALUES (";
                            qrBakod += barkodId.ToString() + "," + stokBirimId + ",'" + barkod.Replace("'", "''") + "',1,1)";
                        }
                        else
                        {
                            // A barcode already present in this database is taken off its previous
                            // pair and linked to the new one.
                            qrBakod = "UPDATE STOK_BARKOD SET STOK_STOK_BIRIM=" + stokBirimId + " WHERE ID=" + barkodId;
                        }


                        if (DataLayer.SQLCalistir(qrBakod, skDBI))
                            return true;
                        else
                            return false;

                    }
                    else
                        return false;
                }
                else
                    return false;
            }
            return false;
        }
    }
}
