/*
 * Wraps ADO.NET access to SQL Server for one dbItem. Each method builds its own SqlConnection from
 * dbi.ConnectionString, runs one command text and disposes the connection before returning, so
 * calls share no state and need no set-up order. Errors raised while opening or running are
 * written to Log.Add with the database Name and, for commands, the command text. The caller then
 * gets false, null or a default value instead of an exception. ErpGorevler, for one, calls
 * ConnectionTest first and only then DataTableFill.
 */
using ERPServis.Data;
using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using System.Data;

namespace ERPServis.Data
{
    class DataBaseLayer
    {
       
        /// <summary>
        /// Reports true as soon as Open succeeds, so the result reflects only whether a connection
        /// can be made. Any exception from Open is logged with the database Name and gives false.
        /// </summary>
        public bool ConnectionTest(dbItem dbi)
        {
            using (SqlConnection conn = new SqlConnection(dbi.ConnectionString))
            {
                try
                {
                    conn.Open();
                    using (SqlCommand cmd = new SqlCommand("SELECT GETDATE() TARIH", conn))
                    {
                        conn.Close();
                        return true;
                    }
                }
                catch (SqlException ex)
                {
                    Log.Add("Bağlantı Kurulamadı. Veri Tabanı : " + dbi.Name, ex.Message.ToString(), "");
                    return false;
                }
                catch (Exception ex)
                {
                    Log.Add("Bağlantı Kurulamadı. Veri Tabanı : " + dbi.Name, ex.Message.ToString(), "");
                    return false;
                }
            }
        }

        /// <summary>
        /// Runs CommandText as a non-query. True means it ran without an exception, whatever the
        /// number of affected rows, zero included. On failure the log entry carries the command
        /// text and, in its third field, the error message.
        /// </summary>
        public bool Exec(dbItem dbi, string CommandText)
        {
            using (SqlConnection conn = new SqlConnection(dbi.ConnectionString))
            {
                try
                {
                    conn.Open();
                    using (SqlCommand cmd = new SqlCommand(CommandText, conn))
                    {
                        cmd.ExecuteNonQuery();
                        return true;
                    }
                }
                catch (SqlException ex)
                {
                    Log.Add("Komut Çalışmadı : " + dbi.Name, CommandText, ex.Message.ToString());
                    return false;
                }
                catch (Exception ex)
                {
                    Log.Add("Komut Çalışmadı : " + dbi.Name, CommandText, ex.Message.ToString());
                    return false;
                }
            }
        }

        /// <summary>
        /// Returns the first result row as a map from column name to value, DBNull values included;
        /// later rows are not read. A query with no rows skips the loop and reaches the final
        /// return null, the same value a failure gives.
        /// </summary>
        public Dictionary<string, object> GetDict(dbItem dbi, string CommandText)
        {
            Dictionary<string, object> dct = new Dictionary<string, object>();
            using (SqlConnection conn = new SqlConnection(dbi.ConnectionString))
            {
                try
                {
                    conn.Open();
                    using (SqlCommand cmd = new SqlCommand(CommandText, conn))
                    {
                        SqlDataReader dr=cmd.ExecuteReader();
                        while (dr.Read())
                        {
                            for (int i = 0; i < dr.FieldCount; i++)
                            {
                                // Two result columns with the same name make Add throw; the catch
                                // below logs that and returns null.
                                dct.Add(dr.GetName(i), dr[i]);
                            }
                            return dct;
                        }
                    }
                }
                catch (SqlException ex)
                {
                    Log.Add("Komut Çalışmadı : " + dbi.Name, CommandText, ex.Message.ToString());
                    return null;
                }
                catch (Exception ex)
                {
                    Log.Add("Komut Çalışmadı : " + dbi.Name, CommandText, ex.Message.ToString());
                    return null;
                }
            }
            return null;
        }

        /// <summary>
        /// Returns the first row's first column through ToString, so a DBNull value yields an empty
        /// string, not defaultValue. No rows and a SqlException both give defaultValue; any other
        /// exception gives null.
        /// </summary>
        public string GetString(dbItem dbi, string CommandText, string defaultValue)
        {
            using (SqlConnection conn = new SqlConnection(dbi.ConnectionString))
            {
                try
                {
                    conn.Open();
                    using (SqlCommand cmd = new SqlCommand(CommandText, conn))
                    {
                        SqlDataReader dr = cmd.ExecuteReader();
                        while (dr.Read())
                        {
                            return dr[0].ToString();
                        }
                        return defaultValue;
                    }
                }
                catch (SqlException ex)
                {
                    Log.Add("Komut Çalışmadı : " + dbi.Name, CommandText, ex.Message.ToString());
                    return defaultValue;
                }
                catch (Exception ex)
                {
                    Log.Add("Komut Çalışmadı : " + dbi.Name, CommandText, ex.Message.ToString());
                    return null;
                }
            }
        }

        /// <summary>
        /// True if the first row's first column reads "TRUE" case-insensitively, false for any
        /// other value; defaultValue when there is no row.
        /// </summary>
        public bool GetBool(dbItem dbi, string CommandText, bool defaultValue)
        {
            using (SqlConnection conn = new SqlConnection(dbi.ConnectionString))
            {
                try
                {
                    conn.Open();
                    using (SqlCommand cmd = new SqlCommand(CommandText, conn))
                    {
                        SqlDataReader dr = cmd.ExecuteReader();
                        while (dr.Read())
                        {
                            return dr[0].ToString().ToUpper() == "TRUE";
                        }
                        return defaultValue;
                    }
                }
                catch (SqlException ex)
                {
                    // Both catch blocks return false, not defaultValue, so a failing query reads
                    // the same as a stored false.
                    Log.Add("Komut Çalışmadı : " + dbi.Name, CommandText, ex.Message.ToString());
                    return false;
                }
                catch (Exception ex)
                {
                    Log.Add("Komut Çalışmadı : " + dbi.Name, CommandText, ex.Message.ToString());
                    return false;
                }
            }
        }

        /// <summary>
        /// Fills tb through a SqlDataAdapter. tb is passed by ref so that a null argument is
        /// replaced by a new DataTable the caller receives back. Fill adds to any rows already in
        /// tb. Returns true on success and false after logging a failure.
        /// </summary>
        public bool DataTableFill(dbItem dbi, ref DataTable tb, string CommandText)
        {
            using (SqlConnection conn = new SqlConnection(dbi.ConnectionString))
            {
                try
                {
                    conn.Open();
                    using (SqlCommand cmd = new SqlCommand(CommandText, conn))
                    {
                        using (SqlDataAdapter da = new SqlDataAdapter(cmd))
                        {
                            if (tb == null) { tb = new DataTable(); }
                            da.Fill(tb);
                            return true;
                        }
                    }
                }
                catch (SqlException ex)
                {
                    Log.Add("Komut Çalışmadı : " + dbi.Name, CommandText, ex.Message.ToString());
                    return false;
                }
                catch (Exception ex)
                {
                    Log.Add("Komut Çalışmadı : " + dbi.Name, CommandText, ex.Message.ToString());
                    return false;
                }
            }
        }

    }
}
