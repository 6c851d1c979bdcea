/*
 * Runs SQL Server commands for the database described by a dbItem. Each method opens its own
 * SqlConnection from dbi.ConnectionString inside a using block, so the connection is released even
 * on an early return. No method throws to its caller: each one catches, writes a Log.Add entry
 * naming dbi.Name, and returns a fallback such as false, null or the caller's default. Exec and
 * the query methods also log the command text. The query helpers read only the first row, so
 * callers must put the wanted value first in their SQL.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.Common;
using System.Data.SqlClient;

namespace ERPServis.Data
{
    class DataBaseLayer
    {

        /// <summary>
        /// Returns true as soon as Open succeeds. The SqlCommand is built but never executed, so
        /// this checks only that the server is reachable and the login works, not that a query
        /// runs.
        /// </summary>
        public bool ConnectionTest(dbItem dbi)
        {

            using (SqlConnection con = new SqlConnection(dbi.ConnectionString))
            {
                try
                {
                    con.Open();

                    using (SqlCommand comm = new SqlCommand("SELECT GETDATE() TARIH", con))
                    {
                        con.Close();
                        return true;
                    }

                }
                catch (SqlException e)
                {
                    Log.Add("Bağlantı Kurulamadı. Veri Tabanı : " + dbi.Name, e.Message, "");
                    return false;
                }
                catch (Exception e)
                {
                    Log.Add("Bağlantı Kurulamadı. Veri Tabanı : " + dbi.Name, e.Message, "");
                    return false;
                }

            }



        }

        /// <summary>
        /// Runs CommandText with ExecuteNonQuery and discards the affected-row count. True means
        /// only that no exception was raised, so a statement that touches zero rows still returns
        /// true.
        /// </summary>
        public bool Exec(dbItem dbi, string CommandText)
        {
            using (SqlConnection con = new SqlConnection(dbi.ConnectionString))
            {

                try
                {

                    con.Open();
                    using (SqlCommand comm = new SqlCommand(CommandText, con))
                    {
                        comm.ExecuteNonQuery();
                        return true;
                    }

                }
                catch (SqlException e)
                {
                    Log.Add("Komut Çalışmadı : " + dbi.Name, CommandText, e.Message);
                    return false;
                }
                catch (Exception e)
                {
                    Log.Add("Komut Çalışmadı : " + dbi.Name, CommandText, e.Message);
                    return false;
                }

            }



        }

        /// <summary>
        /// Maps each column name of the first row to its value; a SQL NULL is stored as
        /// DBNull.Value. With no rows the loop body never runs and control reaches the final return
        /// null, the same value an error gives. Duplicate column names make Add throw, and the
        /// generic catch turns that into null.
        /// </summary>
        public Dictionary<string, object> GetDict(dbItem dbi, string CommandText)
        {

            Dictionary<string, object> result = new Dictionary<string, Object>();

            using (SqlConnection con = new SqlConnection(dbi.ConnectionString))
            {

                try
                {

                    con.Open();
                    using (SqlCommand comm = new SqlCommand(CommandText, con))
                    {
                        SqlDataReader dr = comm.ExecuteReader();

                        while (dr.Read())
                        {
                            for (int i = 0; i < dr.FieldCount; i++)
                            {
                                result.Add(dr.GetName(i), dr[i]);
                            }

                            return result;
                        }


                    }

                }
                catch (SqlException e)
                {
                    Log.Add("Komut Çalışmadı : " + dbi.Name, CommandText, e.Message);
                    return null;
                }
                catch (Exception e)
                {
                    Log.Add("Komut Çalışmadı : " + dbi.Name, CommandText, e.Message);
                    return null;
                }

            }
            return null;

        }

        /// <summary>
        /// Returns the first column of the first row through ToString, so a NULL column yields
        /// DBNull's empty string rather than defaultValue. No rows or a SqlException give
        /// defaultValue, but any other exception returns null.
        /// </summary>
        public string GetString(dbItem dbi, string CommandText, string defaultValue)
        {
            using (SqlConnection con = new SqlConnection(dbi.ConnectionString))
            {

                try
                {

                    con.Open();
                    using (SqlCommand comm = new SqlCommand(CommandText, con))
                    {
                        SqlDataReader dr = comm.ExecuteReader();

                        while (dr.Read())
                        {
                            return dr[0].ToString();
                        }

                        return defaultValue;
                    }

                }
                catch (SqlException e)
                {
                    Log.Add("Komut Çalışmadı : " + dbi.Name, CommandText, e.Message);
                    return defaultValue;
                }
                catch (Exception e)
                {
                    Log.Add("Komut Çalışmadı : " + dbi.Name, CommandText, e.Message);
                    return null;
                }

            }

        }

        /// <summary>
        /// True only when the first column's text, upper-cased, equals "TRUE". A SQL bit 1 reads
        /// back as a bool that prints "True" and passes, while an int 1 or the text "1" gives
        /// false. No rows give defaultValue, but any exception returns false whatever defaultValue
        /// is.
        /// </summary>
        public bool GetBool(dbItem dbi, string CommandText, bool defaultValue)
        {

            using (SqlConnection con = new SqlConnection(dbi.ConnectionString))
            {

                try
                {

                    con.Open();
                    using (SqlCommand comm = new SqlCommand(CommandText, con))
                    {
                        SqlDataReader dr = comm.ExecuteReader();

                        while (dr.Read())
                        {
                            return dr[0].ToString().ToUpper() == "TRUE";
                        }
                        return defaultValue;
                    }

                }
                catch (SqlException e)
                {
                    Log.Add("Komut Çalışmadı : " + dbi.Name, CommandText, e.Message);
                    return false;
                }
                catch (Exception e)
                {
                    Log.Add("Komut Çalışmadı : " + dbi.Name, CommandText, e.Message);
                    return false;
                }

            }

        }

        /// <summary>
        /// Fills tb and returns true once Fill completes, even when no rows come back. tb is passed
        /// by ref so that a null table can be replaced with a new one.
        /// </summary>
        public bool DataTableFill(dbItem dbi, ref DataTable tb, string CommandText)
        {
            using (SqlConnection con = new SqlConnection(dbi.ConnectionString))
            {

                try
                {

                    con.Open();
                    using (SqlCommand comm = new SqlCommand(CommandText, con))
                    {
                        // Text of the form "EXEC name", with nothing after the name, runs as a
                        // stored procedure under that bare name. For example, "EXEC MY_PROC" runs
                        // procedure MY_PROC, while "EXEC P @A='1'" stays plain text. StartsWith
                        // checks the untrimmed text, so a leading space also keeps it as text.
                        if (CommandText.StartsWith("EXEC") && CommandText.Substring(4).Trim().IndexOfAny(new[] { ' ', '\t', '\r', '\n' }) < 0)
                        {
                            comm.CommandType = CommandType.StoredProcedure;
                            comm.CommandText = CommandText.Substring(4).Trim();

                        }
                        using (SqlDataAdapter da = new SqlDataAdapter(comm))
                        {
                            // Fill adds rows to whatever an existing tb already holds; it does not
                            // clear the table first.
                            if (tb == null) tb = new DataTable();
                            da.Fill(tb);
                            return true;
                        }
                    }

                }
                catch (SqlException e)
                {
                    Log.Add("Komut Çalışmadı : " + dbi.Name, CommandText, e.Message);
                    return false;
                }
                catch (Exception e)
                {
                    Log.Add("Komut Çalışmadı : " + dbi.Name, CommandText, e.Message);
                    return false;
                }

            }

        }

    }
}
