/*
 * Holds the settings for one database connection and keeps the connection string and its parts in
 * step, in both directions. Setting ConnectionString parses the host, user, password and catalog
 * out of the string. The five-argument constructor or ConnectionStringCreate builds the string
 * from those parts, and only the MsSQL type produces one. LocalServer offers candidate SQL Server
 * names read from the local registry, ToString gives a display line, and Copy makes an independent
 * duplicate.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using System.Globalization;

namespace ErpTaxFreePrc
{
    class DatabaseInfo
    {
        public string DataBaseName { get => databaseName; set => databaseName = value; }
        internal databasetype DatabaseType { get => databaseType; set => databaseType = value; }
        /// <summary>
        /// Setting a part through these properties changes only its backing field; connectionString
        /// stays as it was until ConnectionStringCreate is called again.
        /// </summary>
        public string Host { get => host; set => host = value; }
        public short Port { get => port; set => port = value; }
        public string Userid { get => userid; set => userid = value; }
        public string Password { get => password; set => password = value; }
        public string DataCatalog { get => dataCatalog; set => dataCatalog = value; }
        public string ServiceTaskList { get; set; }
        /// <summary>
        /// Assigning a string here also overwrites host, userid, password and dataCatalog with the
        /// values parsed from it. Any part the string lacks keeps its earlier value.
        /// </summary>
        public string ConnectionString
        {
            get => connectionString;
            set
            {
                connectionString = value;
                ConnectionStringtoDetail();
            }
        }

        public int  ErpUserId
        {
            get => erpUserId;
            set => erpUserId = value;
        }
        public int  ErpKodPc
        {
            get => erpKodPc;
            set => erpKodPc = value;
        }

        /// <summary>
        /// For example, Text "Main", host "srv" and dataCatalog "db" give "Main [ Sunucu : srv],
        /// [Veritabanı : db ]".
        /// </summary>
        public override string ToString()
        {
            return Text + " [ Sunucu : " + host + "], [Veritabanı : " + dataCatalog + " ]";
        }


        /// <summary>
        /// Label placed in front of ToString's output; it is empty by default.
        /// </summary>
        internal String Text = "";

        String databaseName;
        databasetype databaseType;
        String host;
        short port;
        String userid;
        String password;
        String dataCatalog;
        string connectionString;
        int erpUserId;
        int erpKodPc;


        public DatabaseInfo()
        {
            databaseType = databasetype.MsSQL;
            erpUserId = 0;
            erpKodPc = 0;
        }


        public DatabaseInfo(databasetype tip)
        {
            databaseType = tip;
        }

        /// <summary>
        /// Builds connectionString at once from the given parts, writing the field rather than the
        /// property, so nothing is parsed back. For any type other than MsSQL the string ends up
        /// empty.
        /// </summary>
        public DatabaseInfo(databasetype DBType, String HostName, String UserId, String PassWord, String dataCalalog)
        {
            databaseType = DBType;
            host = HostName;
            userid = UserId;
            password = PassWord;
            dataCatalog = dataCalalog;

            connectionString = ConnectionStringCreate();
        }

        /// <summary>
        /// Builds a SQL Server authentication string from the stored host, user, password and
        /// catalog, with multiple active result sets turned off. The result goes straight into
        /// connectionString. Firebird and MySQL fall through to the default branch, get an empty
        /// string and leave connectionString unchanged.
        /// </summary>
        public String ConnectionStringCreate()
        {
            switch (databaseType)
            {
                case databasetype.MsSQL:
                    {
                        System.Data.SqlClient.SqlConnectionStringBuilder sbuilder = new System.Data.SqlClient.SqlConnectionStringBuilder();
                        sbuilder.DataSource = this.Host;
                        sbuilder.IntegratedSecurity = false;
                        sbuilder.UserID = userid;
                        sbuilder.Password = password;
                        sbuilder.InitialCatalog = dataCatalog;
                        sbuilder.MultipleActiveResultSets = false;
                        connectionString = sbuilder.ConnectionString;
                        return sbuilder.ConnectionString;
                    }
                default:
                    break;
            }

            return "";
        }

        /// <summary>
        /// Same as ConnectionStringCreate, except IntegratedSecurity is true. With that setting
        /// SqlClient signs in with the Windows account of the running process, not the stored user
        /// and password.
        /// </summary>
        public String ConnectionStringCreate2()
        {
            switch (databaseType)
            {
                case databasetype.MsSQL:
                    {
                        System.Data.SqlClient.SqlConnectionStringBuilder sbuilder = new System.Data.SqlClient.SqlConnectionStringBuilder();
                        sbuilder.DataSource = this.Host;
                        sbuilder.IntegratedSecurity = true;
                        sbuilder.UserID = userid;
                        sbuilder.Password = password;
                        sbuilder.InitialCatalog = dataCatalog;
                        sbuilder.MultipleActiveResultSets = false;
                        connectionString = sbuilder.ConnectionString;
                        return sbuilder.ConnectionString;
                    }
                default:
                    break;
            }

            return "";
        }
        /// <summary>
        /// Splits the string on ';' and takes the text after the first '=' as the value for four
        /// known keys. Other keys, such as a port, are ignored. For example, "Data
        /// Source=srv;Initial Catalog=db;User ID=sa;Password=x" sets host "srv", dataCatalog "db",
        /// userid "sa" and password "x".
        /// </summary>
        private void ConnectionStringtoDetail()
        {
            if (connectionString != "" && connectionString != null)
            {
                string[] Kur = connectionString.Split(';');
                if (Kur.Length > 0)
                {
                    foreach (string item in Kur)
                    {
                        // If an item has no '=', IndexOf gives -1 and num becomes 0, so the whole
                        // item is taken. With "Password=a=b" the value is "a=b", because only the
                        // first '=' is used.
                        int num = item.IndexOf("=") + 1;
                        // A fixed en-US culture keeps "i" upper-casing to "I". Under a Turkish
                        // culture, "User Id" would become "USER İD" and fail to match.
                        if (item.ToUpper(new CultureInfo("en-US", false)).StartsWith("DATA SOURCE")) { host = item.Substring(num, item.Length - num); }
                        if (item.ToUpper(new CultureInfo("en-US", false)).StartsWith("USER ID")) { userid = item.Substring(num, item.Length - num); }
                        if (item.ToUpper(new CultureInfo("en-US", false)).StartsWith("PASSWORD")) { password = item.Substring(num, item.Length - num); }
                        if (item.ToUpper(new CultureInfo("en-US", false)).StartsWith("INITIAL CATALOG")) { dataCatalog = item.Substring(num, item.Length - num); }
                    }
                }
            }
        }

        /// <summary>
        /// Only MsSQL is handled by the connection-string builders; the other two types lead to
        /// empty strings.
        /// </summary>
        public enum databasetype
        {
            MsSQL, Firebird, MySQL
        }

        /// <summary>
        /// Lists possible SQL Server names on this machine, one per installed instance, in the form
        /// machine\instance.
        /// </summary>
        public List<String> LocalServer()
        {
            List<String> Ldatas = new List<string>();

            // Registry64 asks for the 64-bit view of HKEY_LOCAL_MACHINE, whether or not the
            // process itself is 64-bit.
            Microsoft.Win32.RegistryKey R_LOCAL_MACHINE = Microsoft.Win32.RegistryKey.OpenBaseKey(Microsoft.Win32.RegistryHive.LocalMachine, Microsoft.Win32.RegistryView.Registry64);

            Microsoft.Win32.RegistryKey srvnames = R_LOCAL_MACHINE.OpenSubKey(@"SOFTWARE\Microsoft\Microsoft SQL Server");
            if (srvnames != null)
            {
                // InstalledInstances is read as a multi-string; a value of any other kind makes
                // this cast throw InvalidCastException.
                string[] instanceNames = (string[])srvnames.GetValue("InstalledInstances");
                if (instanceNames != null && instanceNames.Length > 0)
                {
                    foreach (string item in instanceNames)
                    {
                        // For example, machine "PC1" with instance "SQLEXPRESS" gives
                        // "PC1\SQLEXPRESS".
                        Ldatas.Add(System.Environment.MachineName + "\\" + item);
                    }
                }
                else
                {
                    // With no instances listed, or no SQL Server key at all, the list still holds
                    // the bare machine name, so the result is never empty.
                    Ldatas.Add(System.Environment.MachineName);
                }
            }
            else
            {
                Ldatas.Add(System.Environment.MachineName);
            }
            
            return Ldatas;
        }

        /// <summary>
        /// MemberwiseClone makes a shallow copy. Every field is a string, number or enum, so
        /// changing the copy's settings leaves the original untouched.
        /// </summary>
        public DatabaseInfo Copy()
        {
            return (DatabaseInfo)this.MemberwiseClone();
        }
    }
}
