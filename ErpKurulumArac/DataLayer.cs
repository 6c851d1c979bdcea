/*
 * Static helpers that run SQL Server command text against a DatabaseInfo's connection string and
 * turn the result into plain .NET values: a first value, a first row, a column list or a whole
 * table. Alongside them sit number, phone, date and quote formatting helpers and a few server
 * administration routines: backup, the rapor login and a login password change. Each query method
 * opens and disposes its own connection, so no connection or transaction spans two calls. Most
 * query methods catch exceptions themselves: the exception goes into the shared HataMesaj field,
 * is written to Log when logYaz is set, and the method returns a fallback such as -1, false, null,
 * an empty string or the caller's default. HataMesaj is never reset, so read it only after a call
 * has reported failure.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Data.SqlClient;
using System.Linq;
using System.Text;
using System.Windows;
using System.Windows.Forms;
using ErpKurulumArac.Properties;
using System.ServiceProcess;
using System.Data;
using System.Data.Sql;

namespace ErpKurulumArac
{
    class DataLayer
    {
        //Kullanılan OndalikAyirici
        public static string Ondalik = System.Globalization.CultureInfo.CurrentUICulture.NumberFormat.NumberDecimalSeparator;
        //SQL Bilgileri
        public static List<DataKayit> SQListe = new List<DataKayit>();

        public static DatabaseInfo AktifDB = new DatabaseInfo();
        /// <summary>
        /// Target of RaporUserEkle and RaporUserTemizle; RaporUserTemizle rebuilds its connection
        /// string first, while RaporUserEkle uses it as already built.
        /// </summary>
        public static DatabaseInfo masterDB = new DatabaseInfo();
        public static string YeniDataAdi = string.Empty;

        /// <summary>
        /// Last exception caught by any method here; each failure overwrites it and a later success
        /// leaves it as it was.
        /// </summary>
        public static Exception HataMesaj;

        //Tabloların bilgisi
        public static Hashtable htTablolar = new Hashtable();

        /// <summary>
        /// Off by default, so failures are only kept in HataMesaj unless a caller switches this on.
        /// </summary>
        public static bool logYaz = false;

        /// <summary>
        /// Loads a two-column query into HTB, with the first column as key and the second as value.
        /// HTB is emptied before the query runs, so old entries are gone even if the query fails.
        /// When the query fails or returns no rows, the caller's reference is set to null rather
        /// than left empty. A one-column result or a repeated key makes the row indexer or
        /// Hashtable.Add throw, and that exception is not caught here.
        /// </summary>
        public static void HashDoldur(ref Hashtable HTB, string Komut, DatabaseInfo DBI)
        {
            DataTable TBL = new DataTable();
            if (HTB == null) HTB = new Hashtable();
            HTB.Clear();

            TabloDoldur(ref TBL, Komut, DBI);
            if (TBL != null && TBL.Columns.Count > 0 && TBL.Rows.Count > 0)
            {
                foreach (DataRow DR in TBL.Rows)
                {
                    HTB.Add(DR[0], DR[1]);
                }
            }
            else
            {
                HTB = null;
            }
        }

        /// <summary>
        /// Fills TB with the result of Komut. SqlDataAdapter.Fill opens and closes the connection
        /// itself, which is why there is no CN.Open. A SqlException leaves TB in place, while any
        /// other exception replaces it with null, so callers test for both null and rows.
        /// </summary>
        public static void TabloDoldur(ref DataTable TB, string Komut, DatabaseInfo DBI)
        {
            // A null argument gets a fresh table; a table that already holds data is not cleared
            // before Fill adds to it.
            if (TB == null) TB = new DataTable();

            try
            {
                using (SqlConnection CN = new SqlConnection(DBI.ConnectionString))
                using (SqlCommand CM = new SqlCommand(Komut, CN))
                {
                    // Allows up to 300 seconds per command, against the SqlCommand default of 30.
                    CM.CommandTimeout = 300;
                    SqlDataAdapter SA = new SqlDataAdapter(CM);
                    SA.Fill(TB);
                }
            }
            catch (SqlException Ex)
            {
                HataMesaj = Ex;
                if (logYaz)
                    Log.Add("Hata SQL", Komut, Ex.Message);
            }
            catch (Exception Ex)
            {
                HataMesaj = Ex;
                TB = null;
                if (logYaz)
                    Log.Add("Hata EXP", Komut, Ex.Message);
            }
        }

        /// <summary>
        /// Returns the result's column names joined by commas, e.g. SELECT ID, AD FROM T gives
        /// "ID,AD". Only the schema matters, so a result with no rows still yields its names. An
        /// empty string comes back when the command fails or returns no result set.
        /// </summary>
        public static string SQLKolonlar(string Komut, DatabaseInfo DBI)
        {
            string Kolon = string.Empty;

            DataTable TB = new DataTable();
            try
            {
                using (SqlConnection CN = new SqlConnection(DBI.ConnectionString))
                using (SqlCommand CM = new SqlCommand(Komut, CN))
                {
                    CM.CommandTimeout = 300;
                    SqlDataAdapter SA = new SqlDataAdapter(CM);
                    SA.Fill(TB);
                    if (TB != null && TB.Columns.Count > 0)
                    {
                        foreach(DataColumn DC in TB.Columns)
                        {
                            // The first name is taken alone so that the list has no leading comma.
                            if (Kolon == "")
                            {
                                Kolon = DC.ColumnName;
                            }
                            else
                            {
                                Kolon = Kolon + "," + DC.ColumnName;
                            }
                        }
                        return Kolon;
                    }
                }
            }
            catch (SqlException Ex)
            {
                HataMesaj = Ex;
                if (logYaz)
                    Log.Add("Hata SQL", Komut, Ex.Message);
            }
            catch (Exception Ex)
            {
                HataMesaj = Ex;
                if (logYaz)
                    Log.Add("Hata EXP", Komut, Ex.Message);
            }
            return Kolon;
        }
        
        /// <summary>
        /// Gets the next id for TabloAdi from the SEQUENS_VER procedure, passing ErpUserId as
        /// KOD_PC, then records the id in SQListe and inserts a matching SEQUNCES row. Returns -1
        /// when the procedure fails, returns NULL or returns text that is not an integer. The
        /// INSERT's outcome is not checked, so the id is returned whether or not that row was
        /// written.
        /// </summary>
        public static int SQLSequences(string TabloAdi,DatabaseInfo DBI)
        {
            // When no user id is set yet, the first ID in KULLANICI_BILGILERI is used; if that
            // query finds nothing, the id stays 0.
            if (DBI.ErpUserId == 0)
            {
                DBI.ErpUserId = SQLInt32("SELECT TOP 1 ID FROM KULLANICI_BILGILERI", 0, DBI);
            }

            // Single quotes are doubled so the name is embedded as one string literal in both
            // commands; a null name becomes empty.
            string TabloSQL = (TabloAdi ?? "").Replace("'", "''");
            string cKomut = "EXEC SEQUENS_VER @TABLO='" + TabloSQL + "', @KOD_PC=" + DBI.ErpUserId.ToString();
            try
            {
                using (SqlConnection CN = new SqlConnection(DBI.ConnectionString))
                using (SqlCommand CM = new SqlCommand(cKomut, CN))
                {
                    CN.Open();
                    // A NULL scalar makes ToString throw and a non-integer result makes int.Parse
                    // throw; both end in the general catch and give -1.
                    int nId = int.Parse(CM.ExecuteScalar().ToString());
                    SQListe.Add(new DataKayit(TabloAdi, nId.ToString()));
                    // Runs on a second connection of its own while CN is still open.
                    SQLCalistir("INSERT INTO SEQUNCES (ID,TABLO,KOD_PC) VALUES (" + nId.ToString() + ",'" + TabloSQL + "'," + DBI.ErpUserId.ToString()+")", DBI);
                    return nId;
                }
            }
            catch (SqlException Ex)
            {
                HataMesaj = Ex;
                if (logYaz)
                    Log.Add("Hata SQL", cKomut, Ex.Message);
            }
            catch (Exception Ex)
            {
                HataMesaj = Ex;
                if (logYaz)
                    Log.Add("Hata EXP", cKomut, Ex.Message);
            }
            return -1;
        }

        //Verilen Komuttaki ilk Satir ilk Kolonu sonuc verir
        public static int SQLInt32(string Komut, int Varsayilan,DatabaseInfo DBI)
        {
            try
            {
                using (SqlConnection CN = new SqlConnection(DBI.ConnectionString))
                using (SqlCommand CM = new SqlCommand(Komut, CN))
                {
                    CN.Open();
                    // Only the first row's first column is used: text that Int32.TryParse accepts
                    // is returned, e.g. 42, while NULL (read as an empty string) or 12.5 gives
                    // Varsayilan, as do no rows and any failure.
                    SqlDataReader SR = CM.ExecuteReader();
                    while (SR.Read())
                    {
                        int SON = 0;
                        if (Int32.TryParse(SR[0].ToString(), out SON))
                        {
                            return SON;
                        }
                        else
                        {
                            return Varsayilan;
                        }
                    }
                    return Varsayilan;
                }
            }
            catch (SqlException Ex)
            {
                HataMesaj = Ex;
                if (logYaz)
                    Log.Add("Hata SQL", Komut, Ex.Message);
            }
            catch (Exception Ex)
            {
                HataMesaj = Ex;
                if (logYaz)
                    Log.Add("Hata EXP", Komut, Ex.Message);
            }
            return Varsayilan;
        }

        /// <summary>
        /// Returns the first column of the first row through GetDecimal, which needs a decimal
        /// value: an int column or NULL makes it throw, and the catch returns Varsayilan, as it
        /// also does when there are no rows.
        /// </summary>
        public static decimal SQLDecimal(string Komut, decimal Varsayilan,DatabaseInfo DBI)
        {
            try
            {
                using (SqlConnection CN = new SqlConnection(DBI.ConnectionString))
                using (SqlCommand CM = new SqlCommand(Komut, CN))
                {
                    CN.Open();
                    SqlDataReader SR = CM.ExecuteReader();
                    while (SR.Read())
                    {
                        return SR.GetDecimal(0);

                    }
                    return Varsayilan;
                }
            }
            catch (SqlException Ex)
            {
                HataMesaj = Ex;
                if (logYaz)
                    Log.Add("Hata SQL", Komut, Ex.Message);
            }
            catch (Exception Ex)
            {
                HataMesaj = Ex;
                if (logYaz)
                    Log.Add("Hata EXP", Komut, Ex.Message);
            }
            return Varsayilan;
        }

        //Verilen Komutu Çalıştırıp sonucu bool olarak döndürür
        public static bool SQLCalistir(string Komut, DatabaseInfo DBI)
        {
            // True means ExecuteNonQuery finished without an exception, whatever the number of
            // affected rows; this command keeps the default 30-second timeout.
            try
            {
                using (SqlConnection CN = new SqlConnection(DBI.ConnectionString))
                using (SqlCommand CM = new SqlCommand(Komut, CN))
                {
                    CN.Open();
                    CM.ExecuteNonQuery();
                    return true;
                }
            }
            catch (SqlException Ex)
            {
                HataMesaj = Ex;
                if (logYaz)
                    Log.Add("Hata SQL", Komut, Ex.Message);
            }
            catch (Exception Ex)
            {
                HataMesaj = Ex;
                if (logYaz)
                    Log.Add("Hata EXP", Komut, Ex.Message);
            }
            return false;
        }

        //Verilen Komutlari çalıştırıp sonucu bool olarak döndürür
        public static bool SQLCalistir(List<string> Komutlar, DatabaseInfo DBI)
        {
            // Runs the commands in order on one connection without a transaction, so those before
            // a failure stay applied and the rest are skipped. An empty list still opens the
            // connection and returns true.
            try
            {
                using (SqlConnection CN = new SqlConnection(DBI.ConnectionString))
                using (SqlCommand CM = new SqlCommand())
                {
                    CN.Open();
                    CM.Connection = CN;
                    foreach (string komut in Komutlar)
                    {
                        CM.CommandText = komut;
                        CM.ExecuteNonQuery();
                    }
                    return true;
                }
            }
            catch (SqlException Ex)
            {
                HataMesaj = Ex;
                if (logYaz)
                    Log.Add("Hata SQL", Komutlar.ToString(), Ex.Message);
            }
            catch (Exception Ex)
            {
                HataMesaj = Ex;
                if (logYaz)
                    Log.Add("Hata EXP", Komutlar.ToString(), Ex.Message);
            }
            return false;
        }

        /// <summary>
        /// GetString needs a string value; NULL or another type throws, and Varsayilan comes back,
        /// as it does with no rows.
        /// </summary>
        public static string SQLString(string Komut, string Varsayilan, DatabaseInfo DBI)
        {
            try
            {
                using (SqlConnection CN = new SqlConnection(DBI.ConnectionString))
                using (SqlCommand CM = new SqlCommand(Komut, CN))
                {
                    CN.Open();
                    SqlDataReader SR = CM.ExecuteReader();
                    while (SR.Read())
                    {
                        return SR.GetString(0);
                    }
                    return Varsayilan;
                }
            }
            catch (SqlException Ex)
            {
                HataMesaj = Ex;
                if (logYaz)
                    Log.Add("Hata SQL", Komut, Ex.Message);
            }
            catch (Exception Ex)
            {
                HataMesaj = Ex;
                if (logYaz)
                    Log.Add("Hata EXP", Komut, Ex.Message);
            }
            return Varsayilan;
        }          

        /// <summary>
        /// Returns -1 for a name missing from htTablolar; a stored value that is not an integer
        /// makes int.Parse throw to the caller.
        /// </summary>
        public static int TabloIdBul(string TabloAdi)
        {
            Object htTB = htTablolar[TabloAdi];
            if (htTB == null)
                return -1;
            else
                return int.Parse(htTB.ToString());
        }

        /// <summary>
        /// Strips one leading and one trailing single quote: "'abc'" becomes "abc" and "'a" becomes
        /// "a". TirnakSag is taken before the left strip, so "''" goes to "'" and then to an empty
        /// string. A one-character input only loses a quote.
        /// </summary>
        public static string TirnakTemizle(string Metin)
        {
            if (Metin.Length > 1)
            {
                string TirnakSol = Metin.Substring(0, 1);
                string TirnakSag = Metin.Substring(Metin.Length - 1, 1);
                if (TirnakSol == "'") Metin = Metin.Substring(1, Metin.Length - 1);
                if (TirnakSag == "'") Metin = Metin.Substring(0, Metin.Length - 1);
                return Metin;
            }
            else
                return Metin.Replace("'", "");
        }

        /// <summary>
        /// Opens and disposes a connection without querying anything; true only if Open succeeded.
        /// </summary>
        public static bool BaglantiTest(DatabaseInfo DBI)
        {
            try
            {
                using (SqlConnection CN = new SqlConnection(DBI.ConnectionString))
                {
                    CN.Open();
                }
                return true;
            }
            catch (SqlException Ex)
            {
                HataMesaj = Ex;
                if (logYaz)
                    Log.Add("Hata SQL", "Bağlantı Test", Ex.Message);
            }
            catch (Exception Ex)
            {
                HataMesaj = Ex;
                if (logYaz)
                    Log.Add("Hata EXP", "Bağlantı Test", Ex.Message);
            }
            return false;
        }

        /// <summary>
        /// Builds a numeric literal that does not depend on the culture: the value is rounded to
        /// eight decimal places, a comma separator becomes a dot, and RakamTemizle drops trailing
        /// zeros. In a comma culture 12.5 gives "12,50000000", then "12.50000000", then "12.5"; 3
        /// ends as "3".
        /// </summary>
        public static string RakamSQL(decimal Rakam)
        {
            return RakamTemizle(Rakam.ToString("#0.#0000000").Replace(",", "."));
        }

        /// <summary>
        /// Walks back from the last character. Zeros are skipped; the first nonzero digit ends the
        /// scan and is kept, and a non-digit such as the dot ends it and is dropped. "12.50000000"
        /// gives "12.5" and "3.00000000" gives "3". The first character is never examined, so text
        /// without a dot, such as "100", comes back unchanged.
        /// </summary>
        public static string RakamTemizle(string Rakam)
        {
            if (Rakam == "")
                return "";

            for (int i = Rakam.Length - 1; i > 0; i--)
            {
                string KarakterKontrol = Rakam.Substring(i, 1);
                int KarakterNumerik = 0;
                if (!int.TryParse(KarakterKontrol, out KarakterNumerik) || KarakterKontrol == ".")
                    return Rakam.Substring(0, i);
                if (KarakterNumerik > 0)
                    return Rakam.Substring(0, i + 1);
            }
            return Rakam;
        }

        /// <summary>
        /// Returns the ID of the first row where Alan equals Deger. It returns -1 when the table is
        /// null or empty, lacks an ID or Alan column, or has no match. Deger goes into the filter
        /// as written, so a text value must arrive already quoted, e.g. "'ABC'"; an invalid filter
        /// makes Select throw to the caller.
        /// </summary>
        public static int IdBulDataTable(DataTable TB, string Alan, string Deger)
        {
            if (TB != null && TB.Columns.Contains("ID") && TB.Columns.Contains(Alan) && TB.Rows.Count > 0)
            {
                DataRow[] drSonuc = TB.Select(Alan + "=" + Deger);
                if (drSonuc.Length == 0)
                    return -1;
                else
                    return int.Parse(drSonuc[0]["ID"].ToString());
            }
            return -1;
        }

        /// <summary>
        /// Same lookup with a whole DataTable.Select filter, but here any failure, including a null
        /// table or a bad filter, is caught and gives -1.
        /// </summary>
        public static int IdBulDataTable(DataTable TB, string Sart)
        {
            try
            {
                DataRow[] drSonuc = TB.Select(Sart);
                if (drSonuc.Length == 0)
                    return -1;
                else
                    return int.Parse(drSonuc[0]["ID"].ToString());
            }
            catch (Exception Ex)
            {
                DataLayer.HataMesaj = Ex;
                return -1;
            }
        }

        /// <summary>
        /// Parses with the current culture before formatting, so in a comma culture "1,5" becomes
        /// "1.5". Empty, null or unparsable text gives Varsayilan.
        /// </summary>
        public static string RakamSQL(string Rakam, string Varsayilan = "0")
        {
            decimal DeRakam = 0;
            if (Rakam == "")
                return Varsayilan;

            if (decimal.TryParse(Rakam, out DeRakam))
                return RakamSQL(DeRakam);
            else
                return Varsayilan;
        }

        /// <summary>
        /// Keeps only digits and lays the last ten of them out from the right as (XXX) XXX-XXXX;
        /// earlier digits are ignored. For "0555 123 45 67", counting from the end puts the dash
        /// before the fifth digit, ") " before the eighth and "(" before the tenth, giving "(555)
        /// 123-4567"; the leading 0 is the eleventh digit and is dropped.
        /// </summary>
        public static string TelFormat(string TEL)
        {
            // Empty text and a bare pair of quotes are returned untouched.
            if (TEL == "" | TEL == "''")
                return TEL;

            string OZET = string.Empty;
            string RAKAMLAR = "0123456789";

            TEL = TEL.Replace("'", "");

            // rakamları sondan başa doğru (XXX) XXX-XXXX biçimine yerleştir
            int numerik = 0;
            for (int i = TEL.Length - 1; i >= 0; i--)
            {
                string KARAKTER = TEL.Substring(i, 1);
                if (RAKAMLAR.IndexOf(KARAKTER) >= 0)
                {
                    numerik++;
                    if (numerik < 5)
                        OZET = KARAKTER + OZET;
                    else if (numerik == 5)
                        OZET = KARAKTER + "-" + OZET;
                    else if (numerik > 5 & numerik < 8)
                        OZET = KARAKTER + OZET;
                    else if (numerik == 8)
                        OZET = KARAKTER + ") " + OZET;
                    else if (numerik < 10)
                        OZET = KARAKTER + OZET;
                    if (numerik == 10)
                        OZET = "(" + KARAKTER + OZET;
                }
            }

            // Pads short results with brackets. Four digits "4567" become "() -4567", and five or
            // six become e.g. "() 3-4567". Eight or nine get a leading "(", as in "(5) 123-4567".
            // Seven digits give "123-4567", whose length of 8 matches no branch, so that result
            // has no brackets.
            if (OZET.Length < 5)
                OZET = "() -" + OZET;
            else if (OZET.Length < 8)
                OZET = "() " + OZET;
            else if (OZET.Length == 9)
                OZET = "()" + OZET;
            else if (OZET.Length >= 10 & OZET.Length <= 13)
                OZET = "(" + OZET;

            return OZET;
        }

        // Norsatia veritabanı bilgilerini listeden temizler.
        public static void SQTemizle()
        {
            // The list is otherwise only appended to, by SQLSequences.
            SQListe.Clear();
        }

        /// <summary>
        /// Backs up DI's database to a .Bak file under the tool's start-up folder path and returns
        /// that path. The file name is the catalog, then the current date and time to the minute.
        /// On failure it shows the error and returns an empty string. BACKUP writes the file on the
        /// machine running SQL Server, at this path as that machine sees it.
        /// </summary>
        public static string YedekAl(DatabaseInfo DI)
        {
            string RunCommand = Application.StartupPath + @"\" + DI.DataCatalog + "_" + DateTime.Now.ToString("yyyy-MM-dd_HHmm") + ".Bak";

            // The database name is bracket-escaped by doubling ], and the path and backup-set name
            // by doubling '. NOINIT appends to an existing file, so two backups in the same minute
            // land in one file as separate sets.
            if (!SQLCalistir("BACKUP DATABASE [" + (DI.DataCatalog ?? "").Replace("]", "]]") + "] TO  DISK = N'" + RunCommand.Replace("'", "''")
                + "' WITH NOFORMAT, NOINIT,  NAME = N'" + (DI.DataCatalog ?? "").Replace("'", "''") + "-Full Database Backup', SKIP, NOREWIND, NOUNLOAD,  STATS = 10", DI))
            {
                MessageBox.Show("Yedek Alınamadı ... ! \r\n" + HataMesaj.ToString());
                return "";
            }
            return RunCommand;
        }

        /// <summary>
        /// Reads a yyyyMMdd string: the first four characters as year, the next two as month, the
        /// last two as day; an empty string means today. Text that forms no valid date gives
        /// DateTime.MinValue, and fewer than six characters makes Substring throw.
        /// </summary>
        public static DateTime NorsatiaTarih(string Tarih)
        {
            if (Tarih == "")
                Tarih = DateTime.Now.ToString("yyyyMMdd");
            DateTime TARIH;
            DateTime.TryParse(Tarih.Substring(0, 4) + "-" + Tarih.Substring(4, 2) + "-" + Tarih.Substring(Tarih.Length - 2, 2), out TARIH);
            return TARIH;
        }

        /// <summary>
        /// Keeps only digits, plus signs and dots, in their order: "%10 + 5,5" becomes "10+55".
        /// </summary>
        public static string IskMetin(string Metin)
        {
            string[] OnlyCharacters = { "0", "1", "2", "3", "4", "5", "6", "7", "8", "9", "+", "." };
            string StringFinal = string.Empty;
            for (int j = 0; j < Metin.Length; j++)
            {

                string Text = Metin.Substring(j, 1);
                if (OnlyCharacters.Contains(Text))
                {
                    StringFinal += Text;
                }
            }

            return StringFinal;
        }

        /// <summary>
        /// Master veritabanında oluşan tüm Kullanıcı reportUserlarını siler
        /// </summary>
        public static bool RaporUserTemizle()
        {
            if (DataLayer.masterDB == null)
            {
                MessageBox.Show("Veritabanı Bağlantısını Kontrol Ediniz.");
                return false;
            }
            // Rebuilds masterDB's connection string, then drops the rapor user in every database
            // except master, model, msdb, tempdb and distribution, and after that drops the rapor
            // login. Neither command's result is checked, and false is returned on both paths.
            masterDB.ConnectionStringCreate();
            SQLCalistir("use master \r\n" +
                "DECLARE @dbname VARCHAR(50) \r\n  " +
                "DECLARE @statement NVARCHAR(max) \r\n" +
                "DECLARE db_cursor CURSOR \r\n" +
                "LOCAL FAST_FORWARD \r\n" +
                "FOR \r\n" +
                "SELECT name \r\n" +
                "FROM MASTER.dbo.sysdatabases \r\n" +
                "WHERE name NOT IN('master', 'model', 'msdb', 'tempdb', 'distribution') \r\n" +
                "OPEN db_cursor \r\n" +
                "FETCH NEXT FROM db_cursor INTO @dbname \r\n" +
                "WHILE @@FETCH_STATUS = 0 \r\n" +
                "BEGIN \r\n" +
                "SELECT @statement = 'use ' + @dbname + ';' + 'DROP USER [rapor];' \r\n" +
                "exec sp_executesql @statement \r\n" +
                "FETCH NEXT FROM db_cursor INTO @dbname \r\n" +
                "END \r\n" +
                "CLOSE db_cursor \r\n" +
                "DEALLOCATE db_cursor ",masterDB);
            SQLCalistir("DROP LOGIN [rapor]",masterDB);
            return false;
            
        }


        /// <summary>
        /// Rapor kullanıcısını oluşturur ve tüm veritabanlarına okuma yetkisiyle ekler. Başarılı olmazsa false döndürür.
        /// </summary>
        public static bool RaporUserEkle()
        {          
            if (DataLayer.masterDB == null)
            {
                MessageBox.Show("Veritabanı Bağlantısını Kontrol Ediniz.");
                return false;
            }

            // Creates the rapor login only when sys.syslogins has no such name, so an existing
            // login keeps its password. True comes back only when this batch and the per-database
            // batch below both ran without an exception.
            if (SQLCalistir("if (Not Exists(select TOP 1 1 from sys.syslogins Where name='rapor'))\r\n" +
              "Begin \r\n" +
              "    CREATE LOGIN[rapor] WITH PASSWORD = N'RAPOR_PAROLA_PLACEHOLDER', DEFAULT_DATABASE =[master], CHECK_EXPIRATION = OFF, CHECK_POLICY = ON \r\n" +
              "End", masterDB))
            {
                // Within each database the user is dropped and then created again, so an existing
                // mapping is replaced. When no user exists, the drop is skipped and the script
                // goes on to the create.
                if (SQLCalistir("DECLARE @dbname VARCHAR(50)  \r\n " +
                     "DECLARE @statement NVARCHAR(max) \r\n" +
                     "DECLARE db_cursor CURSOR   \r\n" +
                     "LOCAL FAST_FORWARD  \r\n" +
                     "FOR \r\n" +
                     "SELECT name  \r\n" +
                     "FROM MASTER.dbo.sysdatabases  \r\n" +
                     "WHERE name NOT IN ('master','model','msdb','tempdb','distribution')  \r\n" +
                     "OPEN db_cursor   \r\n" +
                     "FETCH NEXT FROM db_cursor INTO @dbname    \r\n" +
                     "WHILE @@FETCH_STATUS = 0  \r\n" +
                     "BEGIN  \r\n" +
                     "SELECT @statement = 'use '+@dbname +';'+ 'IF DATABASE_PRINCIPAL_ID(''rapor'') IS NOT NULL DROP USER [rapor]; CREATE USER [rapor]   \r\n" +
                     "FOR LOGIN [rapor]; \r\n" +
                     " EXEC sp_addrolemember N''db_datareader'', [rapor]'  \r\n" +
                     "exec sp_executesql @statement  \r\n" +
                     "FETCH NEXT FROM db_cursor INTO @dbname  \r\n" +
                     "END  \r\n" +
                     "CLOSE db_cursor    \r\n" +
                     "DEALLOCATE db_cursor   \r\n" +
                    "  \r\n" , masterDB))
                {
                    return true;
                }
                else
                    return false;
            }
            else
                return false;
        }

        /// <summary>
        /// SQL Kullanıcı şifresini günceller. Yeni şifre sonucu fonksiyon olarak geriye döndürür.
        /// </summary>
        public static string SQLUserPasswordChange(string pHost, string pUser)
        {
            // Connects to master on pHost with Windows authentication, offers a password from
            // SqlKur.ParolaUret as the input box default, and sets the entered text on login pUser
            // with ALTER LOGIN. On failure the return is whatever pPassword holds: the generated
            // value if the connection failed, or the entered one if ALTER LOGIN failed after its
            // error was shown.
            SqlKur sqlkur = new SqlKur(Application.StartupPath.ToString());
            SqlConnectionStringBuilder conb = new SqlConnectionStringBuilder();
            conb.DataSource = pHost;
            conb.IntegratedSecurity = true;
            conb.InitialCatalog = "master";
            string pPassword = sqlkur.ParolaUret();
            using (SqlConnection conn = new SqlConnection(conb.ConnectionString))
            {
                try
                {
                    conn.Open();
                    do
                    {
                        // InputBox also returns an empty string on Cancel, so the prompt repeats
                        // until some text is entered.
                        pPassword = Microsoft.VisualBasic.Interaction.InputBox("Yeni Parolayı Giriniz : ", "SQL Parola Değiştir", pPassword);
                    } while (pPassword == "");

                    // The login name is escaped by doubling ] and the password by doubling '.
                    using (SqlCommand sqc = new SqlCommand("ALTER LOGIN [" + (pUser ?? "").Replace("]", "]]") + "] WITH PASSWORD=N'" + pPassword.Replace("'", "''") + "'", conn))
                    {
                        sqc.ExecuteNonQuery();
                        return pPassword;
                    }
                }
                catch (SqlException ex)
                {
                    MessageBox.Show(ex.Message);
                    return pPassword;
                }
            }
        }

        /// <summary>
        /// Returns the first row as a map from column name to value, with NULLs kept as
        /// DBNull.Value; it returns null when there are no rows or on any failure. Two columns with
        /// the same name make Add throw, and the general catch turns that into null.
        /// </summary>
        public static Dictionary<string, object> GetDict(DatabaseInfo DBI, string CommandText)
        {
            var results = new Dictionary<string, object>();
            using (SqlConnection conn = new SqlConnection(DBI.ConnectionString))
            {
                try
                {
                    conn.Open();

                    using (var DCommand = new SqlCommand(CommandText, conn))
                    {
                        SqlDataReader reader = DCommand.ExecuteReader();
                        while (reader.Read())
                        {
                            for (int i = 0; i < reader.FieldCount; i++)
                            {
                                results.Add(reader.GetName(i), reader[i]);
                            }

                            return results;
                        }
                    }
                }
                catch (SqlException Ex)
                {
                    HataMesaj = Ex;
                    if (logYaz)
                        Log.Add("Hata SQL", CommandText, Ex.Message);
                }
                catch (Exception Ex)
                {
                    HataMesaj = Ex;
                    if (logYaz)
                        Log.Add("Hata EXP", CommandText, Ex.Message);
                }
            }
            return null;
        }

    }
}
