/*
 * Static helpers that run SQL text against a SQL Server database described by a DatabaseInfo, plus
 * a few string, number, phone and date formatting routines. The query helpers open a fresh
 * connection from DBI.ConnectionString on every call, run one command or script, and hand back a
 * scalar, table, hashtable, dictionary or success flag. When something fails they do not rethrow:
 * they store the exception in the shared HataMesaj field, call Log.Add if logYaz is set, and
 * return a caller-supplied default, -1, false, an empty string or null. SQLSequences chains
 * SQLInt32, a stored procedure and SQLCalistir to hand out row IDs and records each one in SQListe
 * until SQTemizle clears it. All state is static, so every caller in the process shares HataMesaj,
 * SQListe, htTablolar and the two DatabaseInfo instances.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using System.Data.Sql;
using System.Linq;
using System.Text;
using System.Windows.Forms;
using System.Globalization;

namespace ErpTaxFreePrc
{
    internal class DataLayer
    {
        /// <summary>
        /// Decimal separator of the current UI culture, read once when the type is first used;
        /// later culture changes are not reflected.
        /// </summary>
        public static string Ondalik = CultureInfo.CurrentUICulture.NumberFormat.NumberDecimalSeparator;
        /// <summary>
        /// Every ID handed out by SQLSequences is added here as a table-name/ID pair, and the list
        /// keeps growing until SQTemizle empties it.
        /// </summary>
        public static List<DataKayit> SQListe = new List<DataKayit>();

        public static DatabaseInfo AktifDB = new DatabaseInfo();

        /// <summary>
        /// Server-level connection used by RaporUserTemizle and RaporUserEkle to run login and
        /// per-database user scripts.
        /// </summary>
        public static DatabaseInfo masterDB = new DatabaseInfo();
        public static string YeniDataAdi= string.Empty;
        /// <summary>
        /// Lookup read by TabloIdBul: keys are table names, and values must print as integers.
        /// </summary>
        public static Hashtable htTablolar = new Hashtable();
        /// <summary>
        /// Holds the most recent exception caught by any helper; nothing here resets it on success,
        /// so check a method's return value before trusting this field.
        /// </summary>
        public static Exception HataMesaj;
        /// <summary>
        /// When false, which is the initial value, the catch blocks skip Log.Add and only set
        /// HataMesaj.
        /// </summary>
        public static bool logYaz = false;

        /// <summary>
        /// Loads a two-column query into HTB, using column 0 as the key and column 1 as the value,
        /// so the query must return at least two columns. A repeated key throws from Hashtable.Add,
        /// and this method does not catch it.
        /// </summary>
        public static void HashDoldur(ref Hashtable HTB, String Komut, DatabaseInfo DBI)
        {
            DataTable TB = new DataTable();
            if (HTB==null)
            {
                HTB = new Hashtable();
            }
            // Old entries are removed first, so the hashtable reflects only this query's rows.
            HTB.Clear();

            TabloDoldur(ref TB, Komut, DBI);
            if (TB != null && TB.Columns.Count > 0 && TB.Rows.Count > 0)
            {
                foreach (DataRow dr in TB.Rows)
                {
                    HTB.Add(dr[0], dr[1]);
                }
            }
            else
            {
                // Because HTB is passed by ref, an empty result or a failed query sets the
                // caller's variable to null rather than leaving an empty hashtable.
                HTB = null;
            }
        }

        /// <summary>
        /// Runs Komut and appends its rows to TB. SqlDataAdapter.Fill opens and closes the
        /// connection itself, which is why Open is never called here.
        /// </summary>
        public static void TabloDoldur(ref DataTable TB, String Komut, DatabaseInfo DBI)
        {
            if (TB == null)
            {
                TB = new DataTable();
            }
            try
            {
                using (SqlConnection SqlCon = new SqlConnection(DBI.ConnectionString))
                {
                    using (SqlCommand SqlCom = new SqlCommand(Komut, SqlCon))
                    {
                        // 300 seconds, compared with the 30-second default, so large result sets
                        // can finish loading.
                        SqlCom.CommandTimeout = 300;
                        SqlDataAdapter SDA = new SqlDataAdapter(SqlCom);
                        SDA.Fill(TB);
                    }
                }
            }
            catch (SqlException ex)
            {
                // On a SqlException, TB keeps whatever Fill had already loaded, which may be
                // nothing, so callers must check for an empty table.
                HataMesaj = ex;
                if (logYaz) { Log.Add("Hata SQL", Komut, ex.Message); }
            }
            catch (Exception exp)
            {
                HataMesaj = exp;
                // On any other exception TB becomes null, so callers have to handle both a null
                // table and an empty one.
                TB = null;
                if (logYaz) { Log.Add("Hata EXP", Komut, exp.Message); }
            }
        }

        /// <summary>
        /// Runs the whole query only to read its schema and returns the column names joined by
        /// commas; for columns ID and ADI the result is "ID,ADI". On failure it returns an empty
        /// string.
        /// </summary>
        public static string SQLKolonlar(String Komut, DatabaseInfo DBI)
        {
            string Kolonlar = string.Empty;
            DataTable TB = new DataTable();
            try
            {
                using (SqlConnection SqlCon = new SqlConnection(DBI.ConnectionString))
                {
                    using (SqlCommand SqlCom = new SqlCommand(Komut, SqlCon))
                    {
                        SqlCom.CommandTimeout = 300;
                        SqlDataAdapter SDA = new SqlDataAdapter(SqlCom);
                        SDA.Fill(TB);
                        if (TB != null && TB.Columns.Count > 0)
                        {
                            foreach (DataColumn DC in TB.Columns)
                            {
                                // The empty check keeps a leading comma off the first name.
                                if (Kolonlar == "")
                                {
                                    Kolonlar = DC.ColumnName;
                                }
                                else
                                {
                                    Kolonlar = Kolonlar + "," + DC.ColumnName;
                                }
                            }
                            return Kolonlar;
                        }
                    }
                }
            }
            catch (SqlException ex)
            {
                HataMesaj = ex;
                if (logYaz) { Log.Add("Hata SQL", Komut, ex.Message); }
            }
            catch (Exception exp)
            {
                HataMesaj = exp;
                if (logYaz) { Log.Add("Hata EXP", Komut, exp.Message); }
            }
            return Kolonlar;
        }

        /// <summary>
        /// Gets the next ID for TabloAdi from the SEQUENS_VER procedure, logs it in SEQUNCES and
        /// SQListe, and returns it, or -1 on failure.
        /// </summary>
        public static int SQLSequences(String TabloAdi, DatabaseInfo DBI)
        {
            // ErpUserId is cached on the DatabaseInfo after the first lookup. If that lookup
            // fails, SQLInt32 returns 0 and the call goes ahead with 0.
            if (DBI.ErpUserId == 0)
            {
                DBI.ErpUserId = DataLayer.SQLInt32("SELECT TOP 1 ID FROM KULLANICI_BILGILERI", 0, DBI);
            }
            // Single quotes are doubled so the name fits inside the quoted literal, and null is
            // treated as an empty name.
            string TabloSql = (TabloAdi ?? "").Replace("'", "''");
            String Komut = "EXEC SEQUENS_VER @TABLO='" + TabloSql + "', @KOD_PC=" + DBI.ErpUserId.ToString();
            try
            {
                using (SqlConnection SqlCon = new SqlConnection(DBI.ConnectionString))
                {
                    using (SqlCommand SqlCom = new SqlCommand(Komut, SqlCon))
                    {
                        SqlCon.Open();
                        // A null scalar or a non-integer result throws here; the catch blocks then
                        // make the method return -1.
                        int Say = int.Parse(SqlCom.ExecuteScalar().ToString());
                        SQListe.Add(new DataKayit(TabloAdi, Say.ToString()));
                        // The insert runs on its own connection, and its bool result is not
                        // checked, so Say is returned even if the row was not written.
                        SQLCalistir("INSERT INTO SEQUNCES (ID,TABLO,KOD_PC) VALUES (" + Say.ToString() + ",'" + TabloSql + "'," + DBI.ErpUserId.ToString() + ")", DBI, 30);
                        return Say;
                    }
                }
            }
            catch (SqlException ex)
            {
                HataMesaj = ex;
                if (logYaz) { Log.Add("Hata SQL", Komut, ex.Message); }
            }
            catch (Exception exp)
            {
                HataMesaj = exp;
                if (logYaz) { Log.Add("Hata EXP", Komut, exp.Message); }
            }
            return -1;
        }

        /// <summary>
        /// Reads only the first column of the first row. "42" gives 42, while NULL (which prints as
        /// "") or a decimal such as 4.00 (which prints as "4.00") fails int.TryParse and gives
        /// Varsayilan. No rows also gives Varsayilan.
        /// </summary>
        public static int SQLInt32(String Komut, int Varsayilan, DatabaseInfo DBI)
        {
            try
            {
                using (SqlConnection SqlCon = new SqlConnection(DBI.ConnectionString))
                {
                    using (SqlCommand SqlCom = new SqlCommand(Komut, SqlCon))
                    {
                        SqlCon.Open();
                        SqlDataReader SDR = SqlCom.ExecuteReader();
                        while (SDR.Read())
                        {
                            int Sonuc = 0;
                            if (int.TryParse(SDR[0].ToString(), out Sonuc))
                            {
                                return Sonuc;
                            }
                            else
                            {
                                return Varsayilan;
                            }
                        }
                    }
                }
            }
            catch (SqlException ex)
            {
                HataMesaj = ex;
                if (logYaz) { Log.Add("Hata SQL", Komut, ex.Message); }
            }
            catch (Exception exp)
            {
                HataMesaj = exp;
                if (logYaz) { Log.Add("Hata EXP", Komut, exp.Message); }
            }
            return Varsayilan;
        }

        /// <summary>
        /// GetDecimal needs a SQL decimal or money column. An int column throws
        /// InvalidCastException and NULL throws SqlNullValueException; both are caught by the
        /// general handler, so the method returns Varsayilan. No rows also returns Varsayilan.
        /// </summary>
        public static decimal SQLDecimal(String Komut, decimal Varsayilan, DatabaseInfo DBI)
        {
            try
            {
                using (SqlConnection SqlCon = new SqlConnection(DBI.ConnectionString))
                {
                    using (SqlCommand SqlCom = new SqlCommand(Komut, SqlCon))
                    {
                        SqlCon.Open();
                        SqlDataReader SDR = SqlCom.ExecuteReader();
                        while (SDR.Read())
                        {
                            return SDR.GetDecimal(0);
                        }
                    }
                }
            }
            catch (SqlException ex)
            {
                HataMesaj = ex;
                if (logYaz) { Log.Add("Hata SQL", Komut, ex.Message); }
            }
            catch (Exception exp)
            {
                HataMesaj = exp;
                if (logYaz) { Log.Add("Hata EXP", Komut, exp.Message); }
            }
            return Varsayilan;
        }

        /// <summary>
        /// Runs one non-query command and returns true when it completes, or false after recording
        /// the exception.
        /// </summary>
        public static bool SQLCalistir(String Komut, DatabaseInfo DBI, int CommandTimeOut = 30)
        {
            try
            {
                using (SqlConnection SqlCon = new SqlConnection(DBI.ConnectionString))
                {
                    using (SqlCommand SqlCom = new SqlCommand(Komut, SqlCon))
                    {
                        // 30 seconds is SqlCommand's own default, so the timeout is set only when
                        // a different value is asked for.
                        if (CommandTimeOut != 30) { SqlCom.CommandTimeout = CommandTimeOut; }
                        SqlCon.Open();
                        SqlCom.ExecuteNonQuery();
                        return true;
                    }
                }
            }
            catch (SqlException ex)
            {
                HataMesaj = ex;
                if (logYaz) { Log.Add("Hata SQL", Komut, ex.Message); }
            }
            catch (Exception exp)
            {
                HataMesaj = exp;
                if (logYaz) { Log.Add("Hata EXP", Komut, exp.Message); }
            }
            return false;
        }

        /// <summary>
        /// Runs each command in list order on one open connection without a transaction. A failure
        /// stops the loop but leaves the commands that already ran applied, and an empty list
        /// returns true.
        /// </summary>
        public static bool SQLCalistir(List<string> Komutlar, DatabaseInfo DBI)
        {
            try
            {
                using (SqlConnection SqlCon = new SqlConnection(DBI.ConnectionString))
                {
                    using (SqlCommand SqlCom = new SqlCommand())
                    {
                        SqlCon.Open();
                        SqlCom.Connection = SqlCon;
                        foreach (string Komut in Komutlar)
                        {
                            SqlCom.CommandText = Komut;
                            SqlCom.ExecuteNonQuery();
                        }
                        return true;
                    }
                }
            }
            catch (SqlException ex)
            {
                HataMesaj = ex;
                if (logYaz) { Log.Add("Hata SQL", Komutlar.ToString(), ex.Message); }
            }
            catch (Exception exp)
            {
                HataMesaj = exp;
                if (logYaz) { Log.Add("Hata EXP", Komutlar.ToString(), exp.Message); }
            }
            return false;
        }

        /// <summary>
        /// GetString needs a character column; NULL or another type throws, is caught, and yields
        /// Varsayilan, as does an empty result.
        /// </summary>
        public static String SQLString(String Komut, String Varsayilan, DatabaseInfo DBI)
        {
            try
            {
                using (SqlConnection SqlCon = new SqlConnection(DBI.ConnectionString))
                {
                    using (SqlCommand SqlCom = new SqlCommand(Komut, SqlCon))
                    {
                        SqlCon.Open();
                        SqlDataReader SDR = SqlCom.ExecuteReader();
                        while (SDR.Read())
                        {
                            return SDR.GetString(0);
                        }
                    }
                }
            }
            catch (SqlException ex)
            {
                HataMesaj = ex;
                if (logYaz) { Log.Add("Hata SQL", Komut, ex.Message); }
            }
            catch (Exception exp)
            {
                HataMesaj = exp;
                if (logYaz) { Log.Add("Hata EXP", Komut, exp.Message); }
            }
            return Varsayilan;
        }

        /// <summary>
        /// Returns the first row as a column-name to value map, with DBNull values kept. It returns
        /// null when there are no rows, when a column name repeats (Dictionary.Add throws), or on
        /// any error, and unlike the other helpers it never calls Log.Add.
        /// </summary>
        public static Dictionary<String, object> SQLStringReader(String Komut, DatabaseInfo DBI)
        {
            Dictionary<String, object> BilgiDic = new Dictionary<String, object>();
            try
            {
                using (SqlConnection SqlCon = new SqlConnection(DBI.ConnectionString))
                {
                    using (SqlCommand SqlCom = new SqlCommand(Komut, SqlCon))
                    {
                        SqlCon.Open();
                        SqlDataReader SDR = SqlCom.ExecuteReader();
                        while (SDR.Read())
                        {
                            for (int i = 0; i < SDR.FieldCount; i++)
                            {
                                string Alan = SDR.GetName(i);
                                object Deger = SDR.GetValue(i);
                                BilgiDic.Add(Alan, Deger);

                            }
                            return BilgiDic;
                        }
                        return null;
                    }
                }
            }
            catch (SqlException ex)
            {
                HataMesaj = ex;
                return null;
            }
            catch (Exception exp)
            {
                HataMesaj = exp;
                return null;
            }
        }

        /// <summary>
        /// Returns -1 for a name missing from htTablolar; a value that does not parse as an int
        /// throws from int.Parse.
        /// </summary>
        public static int TabloIdBul(String TabloAdi)
        {
            object Id = htTablolar[TabloAdi];
            if(Id == null)
            {
                return -1;
            }
            else
            {
                return int.Parse(Id.ToString());
            }
        }

        /// <summary>
        /// Removes at most one leading and one trailing single quote: "'abc'" gives "abc" and "'a"
        /// gives "a". For "''", S is read before the first cut, so both quotes go and the result is
        /// "". A one-character string loses any quote through Replace. A null input throws on
        /// Length.
        /// </summary>
        public static String TirnakTemizle(string Metin)
        {
            if (Metin.Length > 1)
            {
                string B = Metin.Substring(0, 1);
                string S = Metin.Substring(Metin.Length - 1, 1);
                if (B == "'")
                {
                    Metin = Metin.Substring(1, Metin.Length - 1);
                }
                if (S == "'")
                {
                    Metin = Metin.Substring(0, Metin.Length - 1);
                }
                return Metin;
            }
            else
            {
                return Metin.Replace("'", "");
            }
        }

        /// <summary>
        /// Only opens and disposes a connection; true means Open succeeded.
        /// </summary>
        public static bool BaglantiTest(DatabaseInfo DBI)
        {
            try
            {
                using (SqlConnection SqlCon = new SqlConnection(DBI.ConnectionString))
                {
                    SqlCon.Open();
                }
                return true;
            }
            catch (SqlException ex)
            {
                HataMesaj = ex;

                if (logYaz) { Log.Add("Hata SQL", "Bağlantı Test", ex.Message); }
            }
            catch (Exception exp)
            {
                HataMesaj = exp;

                if (logYaz) { Log.Add("Hata EXP", "Bağlantı Test", exp.Message); }
            }
            return false;
        }

        /// <summary>
        /// The rightmost 0 in the fraction fixes 8 decimal places, so 12.5 formats as
        /// "12.50000000", or "12,50000000" in a comma culture before Replace. RakamTemizle then
        /// trims the zeros to "12.5", and 3 gives "3".
        /// </summary>
        public static String RakamSQL(decimal Rakam)
        {
            return RakamTemizle(Rakam.ToString("#0.#0000000").Replace(",", "."));
        }
        /// <summary>
        /// Scans from the right past '0' characters. It stops at the first nonzero digit and keeps
        /// it, or stops at a '.' or other non-digit and drops it. "10.00000000" stops at the point
        /// and gives "10". Index 0 is never examined, so "0" comes back unchanged.
        /// </summary>
        public static String RakamTemizle(String Rakam)
        {
            if (Rakam == "")
            {
                return "";
            }
            for (int i = Rakam.Length - 1; i > 0; i--)
            {
                string L = Rakam.Substring(i, 1);
                int Sayi = 0;
                if (!int.TryParse(L, out Sayi) || L == ".")
                {
                    return Rakam.Substring(0, i);
                }
                if (Sayi > 0)
                {
                    return Rakam.Substring(0, i + 1);
                }
            }
            return Rakam;
        }

        /// <summary>
        /// Builds the DataTable.Select filter "Alan=Deger" with Deger inserted as written, so
        /// string values must already include their quotes, for example "'ABC'". It returns the
        /// first matching row's ID, and errors from Select are not caught here.
        /// </summary>
        public static int IdBulDataTable(DataTable TB, string Alan, string Deger)
        {
            if (TB != null && TB.Columns.Contains("ID") && TB.Columns.Contains(Alan) && TB.Rows.Count > 0)
            {
                DataRow[] DRr = TB.Select(Alan + "=" + Deger);
                if (DRr != null && DRr.Length > 0)
                {
                    return int.Parse(DRr[0]["ID"].ToString());
                }
                else
                {
                    return -1;
                }
            }
            return -1;
        }
        /// <summary>
        /// Any failure, such as a null table, a bad filter or a missing ID column, is caught and
        /// gives -1.
        /// </summary>
        public static int IdBulDataTable(DataTable TB, string Sart)
        {
            try
            {
                DataRow[] DRr = TB.Select(Sart);
                if (DRr != null && DRr.Length > 0)
                {
                    return int.Parse(DRr[0]["ID"].ToString());
                }
                else
                {
                    return -1;
                }
            }
            catch (Exception exp)
            {
                HataMesaj = exp;
                return -1;
            }
        }
        /// <summary>
        /// Parses with the current culture, so "1,5" under a comma-decimal culture becomes 1.5 and
        /// returns "1.5". An empty string, a null or unparseable text returns Varsayilan.
        /// </summary>
        public static String RakamSQL(String Rakam, string Varsayilan = "0")
        {
            decimal R;
            if (Rakam == "")
            {
                return Varsayilan;
            }
            if (decimal.TryParse(Rakam, out R))
            {
                return RakamSQL(R);
            }
            else
            {
                return Varsayilan;
            }
        }

        /// <summary>
        /// An empty string and a pair of quotes are returned unchanged. Otherwise quotes are
        /// stripped and only digits are kept.
        /// </summary>
        public static String TelFormat(String TEL)
        {
            if (TEL == "" | TEL == "''")
            {
                return TEL;
            }
            string YeniTel = string.Empty;
            string R = "0123456789";
            TEL = TEL.Replace("'", "");
            int Say = 0;
            // Walks digits right to left, counting them in Say, and formats only the last ten.
            // "1234567890" builds "7890", then "6-7890", then "456-7890", then "3) 456-7890", and
            // ends as "(123) 456-7890". Digits beyond the tenth match no branch and are dropped.
            for (int I = TEL.Length - 1; I >= 0; I--)
            {
                string C = TEL.Substring(I, 1);
                if (R.IndexOf(C) >= 0)
                {
                    Say++;
                    if (Say < 5)
                    {
                        YeniTel = C + YeniTel;
                    }
                    else if (Say == 5)
                    {
                        YeniTel = C + "-" + YeniTel;
                    }
                    else if (Say > 5 & Say < 8)
                    {
                        YeniTel = C + YeniTel;
                    }
                    else if (Say == 8)
                    {
                        YeniTel = C + ") " + YeniTel;
                    }
                    else if (Say < 10)
                    {
                        YeniTel = C + YeniTel;
                    }
                    if (Say == 10)
                    {
                        YeniTel = "(" + C + YeniTel;
                    }
                }
            }
            // Shorter numbers get placeholder brackets. Four digits "7890" become "() -7890", five
            // digits "67890" become "() 6-7890", and eight digits ("3) 456-7890", length 11)
            // become "(3) 456-7890".
            if (YeniTel.Length < 5)
            {
                YeniTel = "() -" + YeniTel;
            }
            else if (YeniTel.Length < 8)
            {
                YeniTel = "() " + YeniTel;
            }
            else if (YeniTel.Length == 9)
            {
                YeniTel = "()" + YeniTel;
            }
            else if (YeniTel.Length >= 10 & YeniTel.Length <= 13)
            {
                YeniTel = "(" + YeniTel;
            }
            return YeniTel;
        }

        public static void SQTemizle()
        {
            SQListe.Clear();
        }

        /// <summary>
        /// Bulk-inserts every row into the table named tbl.TableName and maps each column to the
        /// same name, so every DataTable column must exist in the destination.
        /// </summary>
        public static bool DataTableSave(DataTable tbl, DatabaseInfo dbi)
        {
            try
            {
                using (SqlConnection SqlCon = new SqlConnection(dbi.ConnectionString))
                {
                    SqlCon.Open();

                    using (SqlBulkCopy bulkCopy = new SqlBulkCopy(SqlCon))
                    {
                        foreach (DataColumn dc in tbl.Columns)
                        {
                            bulkCopy.ColumnMappings.Add(dc.ColumnName, dc.ColumnName);
                        }
                        bulkCopy.DestinationTableName = tbl.TableName;
                        bulkCopy.WriteToServer(tbl);
                        return true;
                    }
                }
            }
            catch (SqlException ex)
            {
                HataMesaj = ex;
                if (logYaz) { Log.Add("Hata SQL", tbl.TableName, ex.Message); }
                return false;
            }
            catch (Exception exp)
            {
                HataMesaj = exp;
                if (logYaz) { Log.Add("Hata EXP", tbl.TableName, exp.Message); }
                return false;
            }
        }

        public static String YedekAl(DatabaseInfo DI)
        {
            // The file name is the catalog name followed by a yyyy-MM-dd_HHmm timestamp. BACKUP TO
            // DISK writes on the SQL Server host, so this client-side startup path is resolved on
            // that machine.
            string Yedek = Application.StartupPath + @"\" + DI.DataCatalog + "_" + DateTime.Now.ToString("yyyy-MM-dd_HHmm") + ".Bak";
            // With NOINIT, a second backup in the same minute reuses the name and is appended to
            // the existing file.
            if (!DataLayer.SQLCalistir("BACKUP DATABASE [" + DI.DataCatalog + "] TO  DISK = N'" + Yedek + "' WITH NOFORMAT, NOINIT,  NAME = N'" + DI.DataCatalog + "-Full Database Backup', SKIP, NOREWIND, NOUNLOAD,  STATS = 10",
           DI, 30))
            {
                MessageBox.Show("Yedek Alınamadı ... ! \r\n" + DataLayer.HataMesaj.ToString());
                return "";
            }
            return Yedek;
        }

        /// <summary>
        /// Expects "yyyyMMdd": it reads the first four characters as the year, the next two as the
        /// month and the last two as the day. An empty string means today, a value that does not
        /// parse gives DateTime.MinValue, and input shorter than six characters throws from
        /// Substring.
        /// </summary>
        public static DateTime NorsatiaTarih(string Tarih)
        {
            if (Tarih == "")
            {
                Tarih = DateTime.Now.ToString("yyyyMMdd");
            }
            DateTime DT;
            DateTime.TryParse(Tarih.Substring(0, 4) + "-" + Tarih.Substring(4, 2) + "-" + Tarih.Substring(Tarih.Length - 2, 2), out DT);
            return DT;
        }

        /// <summary>
        /// Keeps only digits, '+' and '.', so "10 + 5.5 %" becomes "10+5.5".
        /// </summary>
        public static string IskMetin(string Metin)
        {
            string[] R = { "0", "1", "2", "3", "4", "5", "6", "7", "8", "9", "+", "." };
            string sret = string.Empty;
            for (int i = 0; i < Metin.Length; i++)
            {
                string K = Metin.Substring(i, 1);
                if (R.Contains(K)) { sret += K; }
            }
            return sret;
        }
        public static bool RaporUserTemizle()
        {
            if (masterDB == null)
            {
                MessageBox.Show("Veritabanı Bağlantısını Kontrol Ediniz.");
                return false;
            }
            // Rebuilds masterDB's connection string before use; RaporUserEkle does not do this and
            // depends on it already being set.
            masterDB.ConnectionStringCreate();
            // For every database except the listed system ones, runs 'use db; DROP USER [rapor];'
            // through sp_executesql; the login is dropped afterwards.
            String USERDROP = "use master \r\n" +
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
                             "DEALLOCATE db_cursor ";

            // Neither SQLCalistir result is checked, and the method returns false whatever
            // happens.
            DataLayer.SQLCalistir(USERDROP, DataLayer.masterDB, 30);
            DataLayer.SQLCalistir("DROP LOGIN [rapor]", DataLayer.masterDB, 30);
            return false;
        }
        public static bool RaporUserEkle()
        {
            if (masterDB == null)
            {
                MessageBox.Show("Veritabanı Bağlantısını Kontrol Ediniz.");
                return false;
            }

            // Creates the rapor login only if sys.syslogins has no entry with that name, so
            // repeated calls leave an existing login in place.
            string CommandText = "if (Not Exists(select TOP 1 1 from sys.syslogins Where name='rapor'))\r\n" +
                   "Begin \r\n" +
                   "    CREATE LOGIN[rapor] WITH PASSWORD = N'<REPORT_LOGIN_PASSWORD>', DEFAULT_DATABASE =[master], CHECK_EXPIRATION = OFF, CHECK_POLICY = ON \r\n" +
                   "End";

            if (DataLayer.SQLCalistir(CommandText, DataLayer.masterDB, 30))
            {
                // The per-database user script runs only after the login step succeeds.
                CommandText = "DECLARE @dbname VARCHAR(50)  \r\n " +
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
                "  \r\n";

                if (DataLayer.SQLCalistir(CommandText, DataLayer.masterDB, 30))
                {
                    return true;
                }
                else
                {
                    return false;
                }
            }
            else
            {
                return false;
            }
        }

        /// <summary>
        /// Returns the first row as a name to value map using the reader's indexer, or null when
        /// there are no rows or an error occurs. Unlike SQLStringReader it calls Log.Add when
        /// logYaz is set, and a repeated column name also ends in null.
        /// </summary>
        public static Dictionary<String, object> GetDict(DatabaseInfo DBI, string CommandText)
        {
            Dictionary<String, object> Sonuc = new Dictionary<String, object>();
            using (SqlConnection SqlCon = new SqlConnection(DBI.ConnectionString))
            {
                try
                {
                    SqlCon.Open();

                    using (SqlCommand SC = new SqlCommand(CommandText, SqlCon))
                    {
                        SqlDataReader sdr = SC.ExecuteReader();
                        // Call Read before accessing data.
                        while (sdr.Read())
                        {
                            for (int i = 0; i < sdr.FieldCount; i++)
                            {
                                Sonuc.Add(sdr.GetName(i), sdr[i]);
                            }
                            return Sonuc;
                        }
                    }

                }
                catch (SqlException ex)
                {
                    HataMesaj = ex;
                    if (logYaz) { Log.Add("Hata SQL", CommandText, ex.Message); }
                }
                catch (Exception exp)
                {
                    HataMesaj = exp;
                    if (logYaz) { Log.Add("Hata EXP", CommandText, exp.Message); }
                }
            }
            return null;
        }
        public DataLayer()
        {
        }
    }
    class Log
    {
        /// <summary>
        /// Receives a heading, the SQL text or context, and the exception message from the
        /// DataLayer catch blocks that run while logYaz is true.
        /// </summary>
        internal static void Add(string baslik, string komut, string mesaj)
        {

        }
    }
}
