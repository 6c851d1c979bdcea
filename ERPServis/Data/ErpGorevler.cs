/*
 * Loads the GOREVLER rows with AKTIF=1 whose BASLAMA_TARIHI lies before the server's current time,
 * after a connection test through DataBaseLayer. Each row is handed to GorevBaslat together with
 * the dbItem it came from.
 */
using System.Data.SqlClient;
using System.Data;

namespace ERPServis.Data
{
    class ErpGorevler
    {
        /// <summary>
        /// Created on the first Calistir call and reused by later ones.
        /// </summary>
        DataBaseLayer DL;
        DataTable tbGorevler;

        public ErpGorevler()
        { 
        }

        public void Calistir(dbItem databaseItem)
        {
            if (DL == null) { DL = new DataBaseLayer(); }
            // The table is reused across calls, and DataTableFill appends, so rows from earlier
            // runs are cleared first.
            if (tbGorevler == null) { tbGorevler = new DataTable(); }
            tbGorevler.Clear();

            if (DL.ConnectionTest(databaseItem))
            {
                // A failed fill is logged inside DataTableFill and its result is not checked here,
                // so only the row count below decides whether rows are handed on.
                DL.DataTableFill(databaseItem, ref tbGorevler, "SELECT * FROM GOREVLER WHERE AKTIF=1 AND BASLAMA_TARIHI<GETDATE()");
                if (tbGorevler != null && tbGorevler.Rows.Count > 0)
                {
                    foreach (DataRow gorev in tbGorevler.Rows)
                    {
                        GorevBaslat(gorev,databaseItem);
                    }
                }
            }
        }

        private void GorevBaslat(DataRow gorevRow, dbItem databaseItem)
        {
            if (gorevRow["MALIYETLENDIR"].ToString() == "MAILGONDER")
            {
            }
        }

    }
}
