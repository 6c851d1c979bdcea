/*
 * Repeatedly fetches per-location sales figures from a SQL Server database and posts each
 * location's row to the report endpoint. Start first makes sure the KC_OZET_LISTE_BUGUN procedure
 * exists, creating it if absent, then runs taskStart on a dedicated thread. Each cycle restarts
 * the shared task-control thread if it has stopped, tests the connection, executes the procedure,
 * and wraps every row in a Packed tagged with the catalog name and static IP. It sends each one
 * through SendPacked, then sleeps Periot minutes before the next cycle.
 */
using System;
using System.Linq;

namespace ERPServis
{
    /// <summary>
    /// selectdb must be assigned before Start, because the procedure check, the thread name and
    /// every cycle of the loop read it.
    /// </summary>
    class taskKasaCepteCiroGonder : ITask
    {
        public string Name { get; set; }
        public int Periot { get; set; }
        public string Status { get; set; }
        public dbItem selectdb { get; set; }
        public bool taskStop { get; set; }
        public System.Threading.Thread taskThread { get; set; }
        public DateTime startTime { get; set; }
	    public char setKey { get; set; }
		
        public taskKasaCepteCiroGonder()
        {
            Name = "Kasa Cepte Ciro Gönder";
            // Periot is in minutes: taskStart multiplies it by 60 * 1000, so 5 gives a 300000 ms
            // sleep between cycles.
            Periot = 5;
            Status = "Stop";
            setKey = '1';
            startTime = DateTime.Now;
        }

        /// <summary>
        /// The procedure check runs on the caller's thread before the worker starts, so a database
        /// error there reaches the caller instead of the loop's catch. An existing thread object is
        /// reused, and a Thread that has already been started cannot be started again, so a second
        /// Start on the same instance throws ThreadStateException.
        /// </summary>
        public void Start()
        {
            ProcudureKontrol();
            
            if (taskThread == null)
            {
                this.taskThread = new System.Threading.Thread(this.taskStart);
            }
            this.taskThread.Name = Name + "[" + selectdb.Name + "]";

            this.taskThread.Start();
        }

        /// <summary>
        /// Looks the procedure up by name in sys.procedures and creates it only when it is missing.
        /// An existing procedure is never altered, so changes to the text below reach only
        /// databases that do not have it yet.
        /// </summary>
        private void ProcudureKontrol()
        {
            if (!Basic.DL.GetBool(selectdb, "select TOP 1 CAST(1 as bit) E from sys.procedures where name='KC_OZET_LISTE_BUGUN'", false))
            {
                // The procedure returns one row per location whose LOKASYON_TURU is in the listed
                // set. The row carries the pivoted BUGUN, BUHAFTA and BUAY totals taken from the
                // ZAMANPERIOT date ranges, left-joined to the Toplu figures for today, meaning
                // midnight to 23:59:59 of GETDATE(). Receipts with IADE=1 have their totals
                // negated in Fisler and Tahsilat. The column names must match the ones Packed
                // reads.
                string PhProc = @"CREATE PROCEDURE [dbo].[KC_OZET_LISTE_BUGUN] AS
BEGIN

SET NOCOUNT ON;
        		With Fisler as (
        			SELECT F.ID,LOKASYON,F.GENELTOPLAM,F.GENELTOPLAM*IIF(T.IADE=1,-1,1) GENEL_TOPLAM,F.FIS_TURU,F.FIS_TARIHI,T.IADE
        			FROM FIS F INNER JOIN FIS_TURU T ON T.ID=F.FIS_TURU LEFT JOIN FIS_POS P ON P.FIS=F.ID
        			WHERE F.FIS_TARIHI BETWEEN CAST(GETDATE() AS date) AND DATEADD(SECOND,-1, DATEADD(DAY,1,CAST(CAST(GETDATE() AS date) AS DATETIME)))
        				AND F.FIS_CARIYI_ETKILERMI=1 AND F.FIS_TURU IN (11,12,35,36) 
        		)
				, Ikramlar As (
        			SELECT D.FIS,F.GENELTOPLAM,F.LOKASYON,SUM( (D.LISTE_FIYATI * (1 + (D.KDV_TOPTAN / 100))) * D.MIKTAR_FIS ) IKRAM
        			FROM FIS_DETAY D INNER JOIN Fisler F ON F.ID=D.FIS WHERE D.FIS_DETAY_SATIR_TURU=1 GROUP BY D.FIS,F.GENELTOPLAM,F.LOKASYON
        		),Tahsilat As (
        			SELECT D.FIS,F.FIS_TURU,F.LOKASYON,F.GENELTOPLAM*IIF(F.IADE=1,-1,1) GENELTOPLAM
        				,SUM(CASE WHEN D.FINANS_ISLEM_TURU IN (1,2) THEN CASE WHEN F.IADE=0 AND X.BORCLU='C' THEN -1 WHEN F.IADE=1 AND X.ALACAKLI='C' THEN -1 ELSE 1 END*D.TUTAR*D.KUR ELSE 0 END)*IIF(F.IADE=1,-1,1) NAKIT
        				,SUM(CASE WHEN D.FINANS_ISLEM_TURU IN (15,55) THEN CASE WHEN F.IADE=0 AND X.BORCLU='C' THEN -1 WHEN F.IADE=1 AND X.ALACAKLI='C' THEN -1 ELSE 1 END*D.TUTAR*D.KUR ELSE 0 END)*IIF(F.IADE=1,-1,1) KREDI_KARTI
        				,SUM(CASE WHEN D.FINANS_ISLEM_TURU IN (79) THEN D.TUTAR*D.KUR ELSE 0 END)*IIF(F.IADE=1,-1,1) PUAN
        				,SUM(CASE WHEN D.FINANS_ISLEM_TURU IN (68) THEN D.TUTAR*D.KUR ELSE 0 END)*IIF(F.IADE=1,-1,1) YEMEK_CEKI
        			FROM FINANS_DETAY D	
                        INNER JOIN FINANS_ISLEM_TURU X ON X.ID=D.FINANS_ISLEM_TURU 
                        INNER JOIN Fisler F ON F.ID=D.FIS 
                    WHERE F.ID>0 
        			GROUP BY D.FIS,F.FIS_TURU,F.LOKASYON,F.GENELTOPLAM,F.IADE
        		)

				,AcikHesapTahsilat As (
        			SELECT CAST(GETDATE() AS date) TARIH,F.LOKASYON
        				,SUM(CASE WHEN FD.FINANS_ISLEM_TURU=1 THEN FD.TUTAR ELSE 0 END) TUTAR_NAKIT
        				,SUM(CASE WHEN FD.FINANS_ISLEM_TURU=15 THEN FD.TUTAR ELSE 0 END) TUTAR_KREDI_KART
        				,SUM(FD.TUTAR) TUTAR 
        			FROM FINANS_DETAY FD 
                        INNER JOIN FINANS F ON F.ID=FD.FINANS 
                        INNER JOIN CARI CR ON CR.ID=FD.KART_ALACAKLI 
                        LEFT JOIN FIS_POS FP ON FP.FIS=FD.FIS 
        			WHERE CR.ID<>(SELECT VARSAYILANCARI FROM FIRMASABITLERI) 
                        AND FD.FINANS_ISLEM_TURU IN (1,15)
						AND COALESCE(FD.FIS,0)>8000000000000000000 
                        AND F.TARIH BETWEEN CAST(GETDATE() AS date) AND DATEADD(SECOND,-1, DATEADD(DAY,1,CAST(CAST(GETDATE() AS date) AS DATETIME)))
					GROUP BY F.LOKASYON
        		),AcikHesapOdeme As (
        			SELECT CAST(GETDATE() AS date) TARIH,F.LOKASYON
        				,SUM(CASE WHEN FD.FINANS_ISLEM_TURU IN (2,3) THEN FD.TUTAR ELSE 0 END) TUTAR_NAKIT
        				,SUM(FD.TUTAR) TUTAR 
        			FROM FINANS_DETAY FD INNER JOIN FINANS F ON F.ID=FD.FINANS INNER JOIN CARI CR ON CR.ID=FD.KART_BORCLU LEFT JOIN FIS_POS FP ON FP.FIS=FD.FIS 
        			WHERE CR.ID<>(SELECT VARSAYILANCARI FROM FIRMASABITLERI) AND FD.FINANS_ISLEM_TURU IN (2)
        				AND COALESCE(FD.FIS,0)>8000000000000000000 AND  F.TARIH BETWEEN CAST(GETDATE() AS date) AND DATEADD(SECOND,-1, DATEADD(DAY,1,CAST(CAST(GETDATE() AS date) AS DATETIME)))
					GROUP BY F.LOKASYON
        		),Masraflar As (
        			SELECT  F.LOKASYON,CAST(GETDATE() AS date) TARIH,SUM(FD.TUTAR) MASRAF
        			FROM FINANS_DETAY FD JOIN FINANS F ON F.ID=FD.FINANS INNER JOIN STOK SK ON SK.ID=FD.KART_BORCLU LEFT JOIN FIS_POS FP ON FP.FIS=FD.FIS 
        			WHERE SK.ID<>(SELECT DEVIR_MASRAF_KARTI FROM FIRMASABITLERI) AND F.TARIH BETWEEN CAST(GETDATE() AS date) AND DATEADD(SECOND,-1, DATEADD(DAY,1,CAST(CAST(GETDATE() AS date) AS DATETIME)))
        				AND COALESCE(FD.FIS,0)>8000000000000000000 
						GROUP BY F.LOKASYON
        		),AcikMasalar As (
        			SELECT LOKASYON, SUM(TUTAR-ODENEN_TUTAR) TUTAR
        			FROM POS_GECICI
        			WHERE KAPANDI=0 AND TUTAR<>ODENEN_TUTAR
					GROUP BY LOKASYON
        		),Iadeler As (
        			SELECT F.LOKASYON, SUM(F.GENELTOPLAM) TUTAR
        			FROM Fisler F
        			WHERE F.IADE=1
					GROUP BY F.LOKASYON
        		), Toplu as (

        		SELECT F.LOKASYON, SUM(F.GENEL_TOPLAM) GENEL_TOPLAM
        			,(COALESCE(SUM(T.NAKIT),0)+ISNULL(AHT.TUTAR_NAKIT,0)-ISNULL(AHO.TUTAR_NAKIT,0)-ISNULL(M.MASRAF,0)) NAKIT
        			,(COALESCE(SUM(T.KREDI_KARTI),0)+ISNULL(AHT.TUTAR_KREDI_KART,0)) KREDI_KARTI
        			,COALESCE(SUM(T.PUAN),0) PUAN
        			,COALESCE(SUM(T.YEMEK_CEKI),0) YEMEK_CEKI
        			,COALESCE(SUM(IIF(F.GENEL_TOPLAM-T.NAKIT-T.KREDI_KARTI-T.PUAN-T.YEMEK_CEKI<0,0,F.GENEL_TOPLAM-T.NAKIT-T.KREDI_KARTI-T.PUAN-T.YEMEK_CEKI)),0) VERESIYE
        			,COALESCE(SUM(Ik.IKRAM),0) IKRAM
        			,COALESCE(AHT.TUTAR_NAKIT,0) ACIK_HESAP_NAKIT
        			,COALESCE(AHO.TUTAR,0) ACIK_HESAP_ODEME
        			,COALESCE(M.MASRAF,0) MASRAF_TUTAR
        			,COALESCE(A.TUTAR,0) ACIK_MASALAR
        			,COALESCE(I.TUTAR,0) IADELER
        		FROM Fisler F 
        			LEFT JOIN Tahsilat T ON T.FIS=F.ID AND T.LOKASYON=F.LOKASYON
					LEFT JOIN Ikramlar Ik ON IK.FIS=F.ID AND Ik.LOKASYON=F.LOKASYON
        			LEFT JOIN AcikHesapTahsilat AHT ON AHT.LOKASYON=F.LOKASYON AND AHT.TARIH=CAST(GETDATE() AS date)
        			LEFT JOIN AcikHesapOdeme AHO ON AHO.LOKASYON=F.LOKASYON AND AHO.TARIH=CAST(GETDATE() AS date)
        			LEFT JOIN Masraflar M ON M.LOKASYON=F.LOKASYON AND M.TARIH=CAST(GETDATE() AS date)
        			LEFT JOIN AcikMasalar A ON A.LOKASYON=F.LOKASYON
        			LEFT JOIN Iadeler I ON I.LOKASYON=F.LOKASYON
        		GROUP BY F.LOKASYON, M.MASRAF,AHT.TUTAR,AHT.TUTAR_NAKIT,AHT.TUTAR_KREDI_KART,AHO.TUTAR,AHO.TUTAR_NAKIT,A.TUTAR,I.TUTAR
				)

				SELECT O.*,COALESCE(T.GENEL_TOPLAM,0) GENEL_TOPLAM,COALESCE(T.NAKIT,0) NAKIT,COALESCE(T.KREDI_KARTI,0) KREDI_KARTI,COALESCE(T.PUAN,0) PUAN,COALESCE(T.YEMEK_CEKI,0) YEMEK_CEKI
				,COALESCE(T.VERESIYE,0) VERESIYE,COALESCE(T.IKRAM,0) IKRAM,COALESCE(T.ACIK_HESAP_NAKIT,0) ACIK_HESAP_NAKIT,COALESCE(T.ACIK_HESAP_ODEME,0) ACIK_HESAP_ODEME
				,COALESCE(T.MASRAF_TUTAR,0) MASRAF_TUTAR,COALESCE(T.ACIK_MASALAR,0) ACIK_MASALAR,COALESCE(T.IADELER,0) IADELER
				FROM (SELECT * FROM (
SELECT L.ID,L.AD,Z.AD ZAMAN,ISNULL(X.TUTAR,0) TUTAR
FROM LOKASYON L 
    LEFT JOIN ZAMANPERIOT Z ON Z.ID IN (0,1,2)
	LEFT JOIN ( 
        SELECT dbo.FIS.LOKASYON AS ID,Z.AD ZAMAN
		,SUM(CASE WHEN FIS.FIS_TARIHI BETWEEN Z.ITarih AND Z.STarih THEN dbo.FIS.GENELTOPLAM * -dbo.FIS_TURU.GIRIS ELSE 0 END) TUTAR
        FROM dbo.FIS WITH (NOLOCK) 
            INNER JOIN dbo.LOKASYON WITH (NOLOCK) ON dbo.FIS.LOKASYON = dbo.LOKASYON.ID 
            INNER JOIN dbo.FIS_TURU ON dbo.FIS_TURU.ID=dbo.FIS.FIS_TURU 
			LEFT JOIN ZAMANPERIOT Z ON Z.ID IN (0,1,2)
            LEFT JOIN dbo.FIS_POS ON dbo.FIS_POS.FIS=dbo.FIS.ID 
        WHERE dbo.FIS.FIS_TURU IN (11,12,35,36) 
        GROUP BY dbo.FIS.LOKASYON,Z.AD
    ) AS X ON X.ID=L.ID AND X.ZAMAN=Z.AD
WHERE L.LOKASYON_TURU IN (1007,1008,1009) ) AS PV PIVOT (SUM(PV.TUTAR) FOR PV.ZAMAN IN ([BUGUN],[BUHAFTA],[BUAY])) AS X ) O 
	LEFT JOIN Toplu T ON O.ID=T.LOKASYON
				
END";

                // The whole text is sent as one batch, and that holds because CREATE PROCEDURE has
                // to be the only statement in its batch.
                Basic.DL.Exec(selectdb, PhProc);
            }
        }

        /// <summary>
        /// Any exception from the connection test, the query or a send leaves the loop for good. It
        /// is logged once and the thread exits without retrying.
        /// </summary>
        private void taskStart()
        {
            // startTime is reset here, so it records when the worker began rather than when the
            // task object was built.
            startTime = DateTime.Now;
            try
            {
                while (!taskStop)
                {
                    // Each job loop also tries to restart the shared control thread if it has
                    // stopped; a failed restart is logged and the loop goes on.
                    if (Basic.threadTaskControl != null)
                    {
                        if (Basic.threadTaskControl.ThreadState == System.Threading.ThreadState.Stopped)
                        {
                            try
                            {
                                Basic.threadTaskControl.Abort();
                                // The replacement is stored in the shared Basic field, so any task
                                // loop that checks later sees a thread that is not Stopped and
                                // skips the restart.
                                Basic.threadTaskControl = new System.Threading.Thread(taskManager.taskControlRun);
                                Basic.threadTaskControl.Start();
                            }
                            catch (Exception ex)
                            {
                                Log.Add("Hata", Name, ex.Message);
                            }
                        }
                    }

                    // When the connection test fails, the cycle skips the query and goes straight
                    // to the sleep, so the next attempt comes Periot minutes later.
                    if (Basic.DL.ConnectionTest(selectdb))
                    {
                        //KC_OZET_LISTE_BUGUN
                        System.Data.DataTable DT = new System.Data.DataTable();
                        Basic.DL.DataTableFill(selectdb, ref DT, "EXEC KC_OZET_LISTE_BUGUN");
                        if (DT != null && DT.Rows.Count > 0)
                        {

                            // One SendPacked is reused for every row, and rows are posted one
                            // request each, in the order the procedure returns them.
                            SendPacked sp = new SendPacked();
                            foreach (System.Data.DataRow dr in DT.Rows)
                            {
                                Packed p = new Packed(dr);
                                // DatabaseName and DataSource are not columns of the result, so
                                // they are filled in after the constructor and before the send.
                                p.DatabaseName = selectdb.GetValue("Initial Catalog");
                                p.DataSource = Basic.GetStaticIp();
                                sp.Send(p);
                            }
                        }
                        // The log is written even when no rows came back, and the count in
                        // parentheses is the number of location rows, for example "(3)" for three
                        // locations.
                        Log.Add(Name, "Tamamlandı", selectdb.Name + " (" + DT.Rows.Count.ToString() + ")");
                        DT.Dispose();
                    }

                    System.Threading.Thread.Sleep(Periot * 60 * 1000);
                }
            }
            catch (Exception er)
            {
                Log.Add("Hata", Name, er.Message);
            }
        }


        /// <summary>
        /// Stop only raises the flag and does not interrupt the thread, so a loop inside its Sleep
        /// finishes that sleep, up to Periot minutes, before it sees the flag and exits.
        /// </summary>
        public void Stop()
        {
            taskStop = true;
        }
    }
}
