/*
 * Holds the settings of one database connection and converts between them and a SQL Server
 * connection string. Setting ConnectionString parses the string back into host, user, password and
 * catalog. ConnectionStringCreate goes the other way: it builds a string from those fields and
 * stores it in the field directly, so nothing is re-parsed. Only the MsSQL type produces a string,
 * and other types yield an empty one. LocalServer formats the local SQL Server instances found in
 * the registry as host names, and Copy returns a separate instance.
 */
using System;
using System.Collections.Generic;
using System.Data.SqlClient;

namespace ErpKurulumArac
{
    class DatabaseInfo
    {
        /// <summary>
        /// Neither builder uses this; only dataCatalog becomes the Initial Catalog.
        /// </summary>
        string databaseName;
        databasetype databaseType;
        string host;
        /// <summary>
        /// Neither builder writes the port into the connection string.
        /// </summary>
        short port;
        string userid;
        string password;
        string dataCatalog;
        string connectionString;
        int erpUserId, erpKodPc;

        public string DataBaseName { get { return databaseName; } set { databaseName = value; } }
        internal databasetype DatabaseType { get { return databaseType; } set { databaseType = value; } }
        public string Host { get { return host; } set { host = value; } }
        public short Port { get { return port; } set { port = value; } }
        public string Userid { get { return userid; } set { userid = value; } }
        public string Password { get { return password; } set { password = value; } }
        public string DataCatalog { get { return dataCatalog; } set { dataCatalog = value; } }
        public string ServiceTaskList { get; set; }
        public string ConnectionString 
        { 
            get { return connectionString; }
            // Assigning parses at once and overwrites host, userid, password and dataCatalog for
            // each key found; keys that are absent leave the earlier values.
            set { connectionString = value; ConnectionStringtoDetail(); } 
        }
        public int ErpUserId 
        { 
            get { return erpUserId; } 
            set { erpUserId = value; } 
        }
        public int ErpKodPc
        { 
            get { return erpKodPc; } 
            set { erpKodPc = value; }
        
        }

        public override string ToString()
        {
            // With Text "Merkez", host "srv" and catalog "erp" this gives "Merkez [ Sunucu : srv],
            // [Veritabanı : erp ]".
            return Text + " [ Sunucu : " + host + "], [Veritabanı : " + dataCatalog + " ]";
        }

        /// <summary>
        /// Defaults to empty, so ToString then starts with " [".
        /// </summary>
        internal string Text="";

        public DatabaseInfo()
        {
            databaseType=databasetype.MsSQL;
            erpUserId = 0;
            erpKodPc = 0;
        }
        public DatabaseInfo(databasetype tip)
        {
            databaseType = tip;
        }

        public DatabaseInfo(databasetype DBType,string HostName,string UserId,string PassWord,string dataCalalog)
        {
            databaseType = DBType;
            host = HostName;
            userid = UserId;
            password = PassWord;
            dataCatalog = dataCalalog;
            // Goes through the field rather than the ConnectionString setter, so the values just
            // passed are not parsed back.
            connectionString = ConnectionStringCreate();

        }

        public string ConnectionStringCreate()
        {
            if (databaseType == databasetype.MsSQL)
            {
                SqlConnectionStringBuilder constr = new SqlConnectionStringBuilder();
                constr.DataSource = Host;
                constr.IntegratedSecurity = false;
                constr.UserID = userid;
                constr.Password = password;   
                constr.InitialCatalog=dataCatalog;
                constr.MultipleActiveResultSets = false;
                // The field is stored directly, without going through the setter, before the
                // string is returned.
                connectionString = constr.ConnectionString;
                return constr.ConnectionString;
            }
            else if (databaseType == databasetype.Firebird)
            {

            }
            else if (databaseType == databasetype.MySQL)
            {

            }

            // Firebird and MySQL end here and leave connectionString unchanged; through the
            // five-argument constructor that means it becomes "".
            return "";
        }


        /// <summary>
        /// Differs from ConnectionStringCreate only in setting IntegratedSecurity to true; user and
        /// password are still written into the string.
        /// </summary>
        public string ConnectionStringCreate2()
        {
            if (databaseType == databasetype.MsSQL)
            {
                SqlConnectionStringBuilder constr = new SqlConnectionStringBuilder();
                constr.DataSource = Host;
                constr.IntegratedSecurity = true;
                constr.UserID = userid;
                constr.Password = password;
                constr.InitialCatalog = dataCatalog;
                constr.MultipleActiveResultSets = false;
                connectionString = constr.ConnectionString;
                return constr.ConnectionString;
            }
            else if (databaseType == databasetype.Firebird)
            {

            }
            else if (databaseType == databasetype.MySQL)
            {

            }

            return "";
        }

        private void ConnectionStringtoDetail()
        {
            if (connectionString != null && connectionString != "")
            {
                string[] tmpString = connectionString.Split(';');

                if (tmpString.Length > 0)
                {
                    foreach (string tmpsplit in tmpString)
                    {
                        // When a segment has no '=', IndexOf gives -1, so this is 0 and a matching
                        // segment would be taken whole; for "Data Source=srv" it is 12 and the
                        // value is "srv".
                        int tmpalinan=(tmpsplit.IndexOf("=")+1);
                        // The en-US culture keeps the upper-casing stable under a Turkish current
                        // culture, where "id" would not become "ID". The keys match only as
                        // prefixes at the segment start, so a segment with a leading space is
                        // ignored.
                        if (tmpsplit.ToUpper(new System.Globalization.CultureInfo("en-US", false)).StartsWith("DATA SOURCE"))
                            host = tmpsplit.Substring(tmpalinan, tmpsplit.Length - tmpalinan);
                        if (tmpsplit.ToUpper(new System.Globalization.CultureInfo("en-US", false)).StartsWith("USER ID"))
                            userid = tmpsplit.Substring(tmpalinan, tmpsplit.Length - tmpalinan);
                        if (tmpsplit.ToUpper(new System.Globalization.CultureInfo("en-US", false)).StartsWith("PASSWORD"))
                            password = tmpsplit.Substring(tmpalinan, tmpsplit.Length - tmpalinan);
                        if (tmpsplit.ToUpper(new System.Globalization.CultureInfo("en-US", false)).StartsWith("INITIAL CATALOG"))
                            dataCatalog = tmpsplit.Substring(tmpalinan, tmpsplit.Length - tmpalinan);
                    }
                }
            }
        }

        public List<string> LocalServer()
        {
            List<string> tmpArray = new List<string>();

            Microsoft.Win32.RegistryKey key;
            // The 64-bit registry view is opened so that the SQL Server key is read from the
            // 64-bit hive even in a 32-bit process.
            key = Microsoft.Win32.RegistryKey.OpenBaseKey(Microsoft.Win32.RegistryHive.LocalMachine, Microsoft.Win32.RegistryView.Registry64);
            key = key.OpenSubKey("SOFTWARE\\Microsoft\\Microsoft SQL Server");

            if (key != null)
            {
                // InstalledInstances is read as a multi-string; a value of another type makes this
                // cast throw.
                string[] InstalledInstances = (string[])key.GetValue("InstalledInstances");
                if (InstalledInstances != null && InstalledInstances.Length > 0)
                    
                    foreach (string InstName in InstalledInstances)
                        tmpArray.Add(Environment.MachineName + @"\" + InstName);
                else
                  tmpArray.Add(Environment.MachineName);
            }
            else
                tmpArray.Add(Environment.MachineName);
            // The list is never empty: it holds at least the bare machine name.
            return tmpArray;
        }

        
        public enum databasetype 
        { 
            MsSQL, 
            Firebird, 
            MySQL
        }

        public DatabaseInfo Copy()
        {
            // The copy is shallow, but all fields are strings or value types, so changing the
            // copy's properties does not change the original.
            return (DatabaseInfo)this.MemberwiseClone();
        }
    }
}
