using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using System.Windows.Forms;

namespace ErpKurulumArac
{
    /// <summary>
    /// Re-costs the production documents dated between two moments: the produced lines
    /// (URETILENMI=1, MIKTAR_GIRIS&gt;0) of each document get as unit cost (YEREL_KARSI_FIYAT) the
    /// cost of the lines consumed in it divided by the quantity produced. Documents run in date
    /// order, so a product made earlier passes its new cost on to a later document that uses it.
    /// </summary>
    class UretimFisiMaliyetlendir
    {
        public DatabaseInfo db;

        const string FisListe = "SELECT FIS FROM FIS_DETAY WHERE URETILENMI=1 AND MIKTAR_GIRIS>0 AND FIS_TARIHI BETWEEN @TARIH1 AND @TARIH2 GROUP BY FIS ORDER BY MIN(FIS_TARIHI),FIS";

        const string FisMaliyet =
            "UPDATE FIS_DETAY SET YEREL_KARSI_FIYAT=" +
            "(SELECT SUM(C.MIKTAR_CIKIS*COALESCE(C.YEREL_KARSI_FIYAT,0)) FROM FIS_DETAY C WHERE C.FIS=@FIS AND C.MIKTAR_CIKIS>0)" +
            "/(SELECT SUM(U.MIKTAR_GIRIS) FROM FIS_DETAY U WHERE U.FIS=@FIS AND U.URETILENMI=1 AND U.MIKTAR_GIRIS>0) " +
            "WHERE FIS=@FIS AND URETILENMI=1 AND MIKTAR_GIRIS>0 AND EXISTS (SELECT 1 FROM FIS_DETAY C WHERE C.FIS=@FIS AND C.MIKTAR_CIKIS>0)";

        public bool Maliyetlendir(DateTime IlkTarih, DateTime SonTarih)
        {
            try
            {
                using (SqlConnection CN = new SqlConnection(db.ConnectionString))
                {
                    CN.Open();
                    List<object> fisler = new List<object>();
                    using (SqlCommand CM = new SqlCommand(FisListe, CN))
                    {
                        CM.CommandTimeout = 300;
                        CM.Parameters.AddWithValue("@TARIH1", IlkTarih);
                        CM.Parameters.AddWithValue("@TARIH2", SonTarih);
                        using (SqlDataReader SR = CM.ExecuteReader())
                            while (SR.Read())
                                fisler.Add(SR[0]);
                    }
                    foreach (object fis in fisler)
                    {
                        using (SqlCommand CM = new SqlCommand(FisMaliyet, CN))
                        {
                            CM.CommandTimeout = 300;
                            CM.Parameters.AddWithValue("@FIS", fis);
                            CM.ExecuteNonQuery();
                        }
                    }
                }
                return true;
            }
            catch (Exception Ex)
            {
                DataLayer.HataMesaj = Ex;
                if (DataLayer.logYaz)
                    Log.Add("Hata EXP", "Üretim Fişi Maliyetlendir", Ex.Message);
                MessageBox.Show("Maliyetlendirme Yapılamadı ... ! \r\n" + Ex.Message);
                return false;
            }
        }
    }
}
