/*
 * Turns a queued job row into a PDF that FastReport sends by mail. Start reads the design ID,
 * record ID and customer ID from the row and loads the RAPOR_BELGE design. It then works out the
 * recipient and any CC addresses and makes sure the shared mail account in Basic.erpEmailHesap can
 * be used. Finally it prepares the report against the same database, with FISID set to the record
 * ID, and sends it. Every outcome comes back as a ReportResponse, whose Description the caller
 * stores as the job result. Only designs whose RAPOR flag is not true take the mail path.
 */
using FastReport;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;

namespace ERPServis
{
    class ReportDesign
    {
        /// <summary>
        /// Start runs all of its queries through rdbi, and only the dbItem constructor sets it.
        /// </summary>
        dbItem rdbi;
        public enum Action
        {
            Dizayn,//0
            Onizleme,//1
            Yazdir,//2
            YazdirDirek,//3
            ExportPDF,//4
            ExportXLS,//5
            ExportHTML,//6
            EMailGonder=10
        }
        public ReportDesign()
        {

            // ReportSettings is static FastReport configuration, so this turns off the progress
            // display for every report in the process.
            FastReport.Utils.Config.ReportSettings.ShowProgress = false;
        }

        public ReportDesign(dbItem db)
        {
            this.rdbi = db;
            FastReport.Utils.Config.ReportSettings.ShowProgress = false;
        }

        public ReportResponse Start(ReportDesign.Action action, DataRow taskRow)
        {

            string email = taskRow["EMAIL"].ToString();
            Int64 rapor = 0;
            // IDs that cannot be parsed become 0. A CARI of 0 turns off the customer lookup below.
            if (!Int64.TryParse(taskRow["BELGE_DIZAYN"].ToString(), out rapor)) rapor = 0;
            Int64 islemId = 0;
            if (!Int64.TryParse(taskRow["ISLEM_ID"].ToString(), out islemId)) islemId = 0;
            Int64 cariId = 0;
            if (!Int64.TryParse(taskRow["CARI"].ToString(), out cariId)) cariId = 0;

            ReportResponse response = new ReportResponse();
            DataTable t = new DataTable();

            Basic.DL.DataTableFill(rdbi, ref t, "SELECT * FROM RAPOR_BELGE WHERE ID=" + rapor.ToString());
            if (t != null && t.Rows.Count > 0)
            {
                Int64 raporId = Basic.getInt64(t.Rows[0]["RAPOR_ID"], 0);
                string form = t.Rows[0]["FORM"].ToString();
                string dizayn = t.Rows[0]["DOSYA"].ToString();
                // A RAPOR value whose text is TRUE in any letter case marks a report-type design.
                // Only type 0 goes on into the mailing steps.
                string dizaynTuru = t.Rows[0]["RAPOR"].ToString().ToUpper()=="TRUE" ? "1" : "0";

                if (dizaynTuru == "0")
                {
                    // The shared account is loaded here once per process. Later calls reuse it and
                    // reload it only when its status is not Tamam.
                    if (Basic.erpEmailHesap == null)
                    {
                        Basic.erpEmailHesap = new EmailHesap();
                        Basic.erpEmailHesap.GetErpEMail(rdbi);

                    }


                    string aliciEmail = email;
                    string cc = "";



                    // The placeholder [CARI] stands for the customer's own address and is replaced
                    // by the EMAIL of the CARI row. An empty result ends the run with a failure
                    // that names the customer ID.
                    if (email == "[CARI]" && cariId > 0)
                    {
                        email = Basic.DL.GetString(rdbi, "SELECT TOP 1 EMAIL FROM CARI WHERE ID="+cariId.ToString(), "");
                        aliciEmail = email;
                        if (email == "")
                        {
                            response.Description = "Gönderilecek cari kartın mail adresi yok Cari " + cariId.ToString();
                            response.Status = false;
                            return response;
                        }
                    }

                    if (email.Contains(";"))
                    {
                        aliciEmail = email.Split(';')[0];
                        cc = email.Replace(aliciEmail+";", "");
                    }

                    // Only the main recipient is validated here.
                    if (!Basic.emailIsValid(aliciEmail))
                    {
                        response.Description = "Gönderilecek mail adresi geçersiz " + email;
                        response.Status = false;
                        return response;
                    }

                    // One reload is tried, so account settings corrected in the database since the
                    // last read take effect. If the account still fails, its status lines become
                    // the description.
                    if (Basic.erpEmailHesap.GetStatus() != "Tamam")
                    {
                        Basic.erpEmailHesap.GetErpEMail(rdbi);
                        if (Basic.erpEmailHesap.GetStatus() != "Tamam")
                        {
                            response.Description = Basic.erpEmailHesap.GetStatus();
                            response.Status = false;
                            return response;
                        }
                    }

                    FastReport.Report rp = new FastReport.Report();
                    // For form Fatura and record 15 this gives Fatura(15).pdf.
                    rp.FileName = form + "(" + islemId.ToString() + ").pdf";

                    try
                    {
                        rp.LoadFromString(dizayn);
                        // The design's first connection is pointed at this database, so the report
                        // reads the same data the job came from. A design with no connection
                        // throws here and is reported like any other preparation error.
                        rp.Dictionary.Connections[0].ConnectionString = rdbi.ConnectionString;
                        // The record ID is passed to the design's FISID parameter as text.
                        rp.SetParameterValue("FISID", islemId.ToString());
                        rp.Prepare();
                    }
                    catch (Exception ex)
                    {

                        rp.Dispose();
                        response.Description = ex.Message;
                        response.Status = false;
                        return response;
                    }



                    // This PDF export is not run on its own. It is handed to the email export
                    // below, which uses it to produce the attachment.
                    FastReport.Export.Pdf.PDFExport pdf = new FastReport.Export.Pdf.PDFExport()
                    {
                        ShowProgress = true,
                        Subject = form + " Çıktısı",
                        Title = "",
                        Compressed = true,
                        AllowPrint = true,
                        EmbeddingFonts = true
                    };


                    var mailHesabi = new FastReport.Export.Email.EmailSettings()
                    {
                        Address = Basic.erpEmailHesap.MailAdres,
                        Host = Basic.erpEmailHesap.MailHost,
                        UserName = Basic.erpEmailHesap.MailUser,
                        Password = Basic.erpEmailHesap.MailPassword,
                        Port = Basic.erpEmailHesap.SMTPPort,
                        Name = Basic.erpEmailHesap.MailBaslik,
                        EnableSSL = Basic.erpEmailHesap.EnableSSL,
                        
                    };

                    // The subject carries the send time in the server's short time format, for
                    // example Fatura (14:05). The body names the form and the record ID.
                    var MailExport = new FastReport.Export.Email.EmailExport()
                    {
                        Address = aliciEmail,
                        Account = mailHesabi,
                        MessageBody = "ERP12 Servis " + form + " Id : " + islemId.ToString(),
                        Subject = form + " (" + DateTime.Now.ToShortTimeString() + ")",
                        Export = pdf
                    };

                    // When cc is empty or only spaces, the CC list stays unset.
                    if (cc.Trim().Length > 0)
                    {
                        MailExport.CC = cc.Split(';');
                    }


                    try
                    {
                        // A mail error, such as a rejected login, comes back as the exception
                        // message with Status false. The report is disposed on every path after it
                        // has been created.
                        MailExport.SendEmail(rp);
                    }
                    catch (Exception ex)
                    {
                        response.Description = ex.Message;
                        response.Status = false;
                        rp.Dispose();
                        return response;
                    }
                    rp.Dispose();
                    response.Description = "Mail Gönderildi";
                    response.Status = true;
                    return response;

                }
            }
            else
            {
                // A missing design row returns at once, with the requested design ID in the
                // message.
                response.Status = false;
                response.Description = "BelgeDizayn Bulunamadı " + rapor.ToString();
                return response;
            }

            return response;
        }
    }


}
