/*
 * Holds a server name and SQL credentials, tests them against master and lists the server's user
 * databases. Changing any of the three settings resets BaglantiVar, so BaglantiDene has to succeed
 * again before CatalogBul will refill dbCatalaog.
 */
using System;
using System.Collections.Generic;
using System.Data;

namespace ErpKurulumArac
{
    class DataServer
    {
        private string serverName;
        private string userName;
        private string password;
        private Boolean baglantiVar;
        public List<string> dbCatalaog = new List<string>();

        public string ServerName
        {
            get { return serverName; }
            set { serverName = value; baglantiVar = false; }
        }

        public string UserName
        {
            get { return userName; }
            set { userName = value; baglantiVar = false; }
        }

        public string Password
        {
            get { return password; }
            set { password = value; baglantiVar = false; }
        }

        public Boolean BaglantiVar
        {
            get { return baglantiVar; }
        }

        public DataServer()
        {
            // Defaults to the local default instance (".") with the sa login and an empty
            // password.
            serverName = ".";
            userName = "sa";
            password = "";
            baglantiVar = false;
        }

        /// <summary>
        /// Succeeds only if a connection to master opens; on success the database list is reloaded
        /// at once.
        /// </summary>
        public Boolean BaglantiDene()
        {
            DatabaseInfo DBI = new DatabaseInfo { Host = serverName, Userid = userName, Password = password, DataCatalog = "master" };
            DBI.ConnectionStringCreate();
            if (DataLayer.BaglantiTest(DBI))
            {
                this.baglantiVar = true;
                CatalogBul();

            }
            else
                this.baglantiVar = false;
            return BaglantiVar;

        }

        /// <summary>
        /// Lists databases from sys.databases other than the four system ones, compared in lower
        /// case. The list is replaced only when the query returns rows, so after a failure or an
        /// empty result the previous names remain.
        /// </summary>
        public void CatalogBul()
        {
            if (BaglantiVar)
            {
                DataTable DT = new DataTable();
                DataLayer.TabloDoldur(ref DT, "SELECT * FROM sys.databases where LOWER(name) not in ('master','tempdb','model','msdb')", new DatabaseInfo(DatabaseInfo.databasetype.MsSQL, serverName, userName, password, "master"));

                if (DT != null && DT.Rows.Count > 0)
                {
                    dbCatalaog.Clear();
                    foreach (DataRow satir in DT.Rows)
                    {
                        dbCatalaog.Add(satir["name"].ToString());
                    }
                }
            }
        }
    }
}
