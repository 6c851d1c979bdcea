/*
 * Loads the outgoing mail account from the ERP database and records whether it can be used.
 * GetErpEMail fills the properties from the chosen location row and sets a status text that
 * GetStatus returns. The status is "new" before any row is read, "Tamam" when every check passes,
 * or one line per problem otherwise. ReportDesign keeps one shared instance in Basic.erpEmailHesap
 * and reloads it whenever the status is not Tamam.
 */
using System;
using System.Data;

namespace ERPServis
{
    class EmailHesap
    {
        private string status;
        public string MailAdres { get; set; }
        public string MailHost { get; set; }
        public int SMTPPort { get; set; }
        public string MailUser { get; set; }
        public string MailPassword { get; set; }
        public string MailBaslik { get; set; }
        public bool EnableSSL { get; set; }

        public EmailHesap()
        {
            status = "new";
        }

        public string GetStatus()
        {
            return status;
        }

        public void GetErpEMail(dbItem dbi)
        {

            DataTable t = new DataTable();
            // A location qualifies only when its address, host, user and password are all filled.
            // ORDER BY L.ID DESC makes the row with the highest ID the one used, and the company
            // name becomes the sender title.
            Basic.DL.DataTableFill(dbi,ref t,"SELECT L.EMAIL_ADRES,L.AD,L.EMAIL_HOST,L.EMAIL_PORTNO,L.EMAIL_USER,L.EMAIL_PASSWORD,ISNULL(L.SSL,0) AS SSL ,F.AD FIRMA FROM LOKASYON L  CROSS JOIN FIRMASABITLERI F WHERE ISNULL(L.EMAIL_ADRES,'')<>'' AND ISNULL(L.EMAIL_HOST,'')<>'' AND ISNULL(L.EMAIL_USER,'')<>'' AND ISNULL(L.EMAIL_PASSWORD,'')<>'' ORDER BY L.ID DESC");
            if (t != null && t.Rows.Count > 0)
            {
                this.MailAdres = t.Rows[0]["EMAIL_ADRES"].ToString();
                this.MailHost = t.Rows[0]["EMAIL_HOST"].ToString();
                this.MailUser = t.Rows[0]["EMAIL_USER"].ToString();
                this.MailPassword = t.Rows[0]["EMAIL_PASSWORD"].ToString();
                this.MailBaslik = t.Rows[0]["FIRMA"].ToString();
                this.EnableSSL = false;
                // SSL is on only when the value's text is TRUE in any letter case. A value of 0,
                // an empty value or any other text leaves it off.
                if (t.Rows[0]["SSL"].ToString().ToUpper()=="TRUE")
                {
                    this.EnableSSL = true;
                }
                short port = 0;
                // The port has to fit a short: "587" gives 587, while empty text or "70000" falls
                // back to 25.
                if (!short.TryParse(t.Rows[0]["EMAIL_PORTNO"].ToString(), out port)) port = 25;
                this.SMTPPort = port;
                // Each failed check adds its own line, so a bad address plus a blank host gives
                // two lines. When no row is found, the previous status stays in place.
                status = "";
                if (!Basic.emailIsValid(this.MailAdres)) status = "MailAdres Hatalı : " + this.MailAdres + Environment.NewLine;
                if (this.MailHost.Trim().Length == 0) status = status + "Mail Host Bilgisi Yok" + Environment.NewLine;
                if (this.MailUser.Trim().Length == 0) status = status + "Mail User Bilgisi Yok" + Environment.NewLine;
                if (this.MailPassword.Trim().Length == 0) status = status + "Mail Password Bilgisi Yok" + Environment.NewLine;

                if (status == "") status = "Tamam";
            }
            t.Dispose();
            t = null;
        }
    }
}
