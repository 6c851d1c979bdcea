/*
 * Reads a report row by ID into a DataTable and saves it as XML. Any error is stored in
 * DataLayer.HataMesaj, logged when DataLayer.logYaz is set, and shown to the user.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using System.Windows.Forms;

namespace ErpKurulumArac
{
    /// <summary>
    /// Writes one RAPOR_LISTE row, with its schema, to an .erpRapor XML file.
    /// </summary>
    class RaporTransfer
    {
        public bool RaporExport(int RaporId, string ConnectionString, string Dosya)
        {
            string Komut = "SELECT * FROM RAPOR_LISTE WHERE ID=@ID";
            try
            {
                DataTable TB = new DataTable("RAPOR_LISTE");
                using (SqlConnection CN = new SqlConnection(ConnectionString))
                using (SqlCommand CM = new SqlCommand(Komut, CN))
                {
                    CM.Parameters.AddWithValue("@ID", RaporId);
                    // Fill opens the connection for the query and closes it again, so CN is never
                    // opened explicitly.
                    new SqlDataAdapter(CM).Fill(TB);
                }
                // An unknown ID returns false and writes no file.
                if (TB.Rows.Count == 0)
                {
                    MessageBox.Show("Rapor Bulunamadı");
                    return false;
                }
                // WriteSchema stores the column types too, so the file can be read back into an
                // identical table.
                TB.WriteXml(Dosya, XmlWriteMode.WriteSchema);
                return true;
            }
            catch (Exception Ex)
            {
                DataLayer.HataMesaj = Ex;
                if (DataLayer.logYaz)
                    Log.Add("Hata EXP", Komut, Ex.Message);
                MessageBox.Show("Rapor Export Edilemedi ... ! \r\n" + Ex.Message);
                return false;
            }
        }
    }
}
