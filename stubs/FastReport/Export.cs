// Stand-in for FastReport's PDF, text and e-mail exports (outside library, not served): the PDF
// export writes the prepared report's text lines as a one-page PDF; the text export writes them as
// plain text (pages split by form feeds when PageBreaks is set); the e-mail export sends the
// exported file over SMTP with System.Net.Mail.
using System;
using System.Collections.Generic;
using System.IO;
using System.Net;
using System.Net.Mail;
using System.Text;

namespace FastReport.Export
{
    public abstract class ExportBase
    {
        public bool ShowProgress { get; set; }
        public abstract void Export(Report report, Stream stream);
    }
}

namespace FastReport.Export.Pdf
{
    public class PDFExport : ExportBase
    {
        public string Subject { get; set; }
        public string Title { get; set; }
        public bool Compressed { get; set; }
        public bool AllowPrint { get; set; }
        public bool EmbeddingFonts { get; set; }

        /// <summary>
        /// Unlike FastReport, which writes one PDF page per prepared page with the report's layout
        /// and fonts, this stub puts every prepared text line on one A4 page in Helvetica, so lines
        /// after about the 66th fall below the page edge. Compressed, AllowPrint, EmbeddingFonts
        /// and ShowProgress are ignored.
        /// </summary>
        public override void Export(Report report, Stream stream)
        {
            if (!report.IsPrepared) report.Prepare();
            var content = new StringBuilder("BT /F1 10 Tf 40 800 Td 12 TL\n");
            foreach (var line in report.PreparedLines)
                content.Append("(" + Escape(line) + ") '\n");
            content.Append("ET");
            var objects = new List<string>
            {
                "<< /Type /Catalog /Pages 2 0 R >>",
                "<< /Type /Pages /Kids [3 0 R] /Count 1 >>",
                "<< /Type /Page /Parent 2 0 R /MediaBox [0 0 595 842] /Resources << /Font << /F1 5 0 R >> >> /Contents 4 0 R >>",
                "<< /Length " + Encoding.ASCII.GetByteCount(content.ToString()) + " >>\nstream\n" + content + "\nendstream",
                "<< /Type /Font /Subtype /Type1 /BaseFont /Helvetica >>",
                "<< /Title (" + Escape(Title ?? "") + ") /Subject (" + Escape(Subject ?? "") + ") >>"
            };
            var pdf = new StringBuilder("%PDF-1.4\n");
            var offsets = new List<int>();
            for (int i = 0; i < objects.Count; i++)
            {
                offsets.Add(Encoding.ASCII.GetByteCount(pdf.ToString()));
                pdf.Append((i + 1) + " 0 obj\n" + objects[i] + "\nendobj\n");
            }
            int xref = Encoding.ASCII.GetByteCount(pdf.ToString());
            pdf.Append("xref\n0 " + (objects.Count + 1) + "\n0000000000 65535 f \n");
            foreach (int o in offsets) pdf.Append(o.ToString("D10") + " 00000 n \n");
            pdf.Append("trailer\n<< /Size " + (objects.Count + 1) + " /Root 1 0 R /Info 6 0 R >>\nstartxref\n" + xref + "\n%%EOF\n");
            byte[] bytes = Encoding.ASCII.GetBytes(pdf.ToString());
            stream.Write(bytes, 0, bytes.Length);
        }

        static string Escape(string s)
        {
            var sb = new StringBuilder();
            foreach (char c in s)
            {
                // Characters outside ASCII become '?' in this stub, so non-ASCII report text is
                // lost.
                if (c == '(' || c == ')' || c == '\\') sb.Append('\\').Append(c);
                else sb.Append(c < 128 ? c : '?');
            }
            return sb.ToString();
        }
    }
}

namespace FastReport.Export.Text
{
    public class TextExport : ExportBase
    {
        public bool EmptyLines { get; set; }
        public bool TextFrames { get; set; }
        public bool PageBreaks { get; set; } = true;
        public bool DataOnly { get; set; }
        public Encoding Encoding { get; set; } = Encoding.UTF8;

        /// <summary>
        /// TextFrames and DataOnly are ignored in this stub, so no frames are drawn and all bands
        /// are written, unlike FastReport's text export.
        /// </summary>
        public override void Export(Report report, Stream stream)
        {
            if (!report.IsPrepared) report.Prepare();
            var pages = new List<string>();
            foreach (var page in report.PreparedPages)
                pages.Add(string.Join("\r\n", EmptyLines ? page : page.FindAll(l => l.Trim().Length > 0)));
            string text = string.Join(PageBreaks ? "\r\n\f" : "\r\n", pages) + "\r\n";
            byte[] bytes = Encoding.GetBytes(text);
            stream.Write(bytes, 0, bytes.Length);
        }
    }
}

namespace FastReport.Export.Email
{
    public class EmailSettings
    {
        public string Address { get; set; }
        public string Name { get; set; }
        public string Host { get; set; }
        public int Port { get; set; } = 25;
        public string UserName { get; set; }
        public string Password { get; set; }
        public bool EnableSSL { get; set; }
        public string MessageTemplate { get; set; }
    }

    public class EmailExport
    {
        public string Address { get; set; }
        public string[] CC { get; set; }
        public string Subject { get; set; }
        public string MessageBody { get; set; }
        public EmailSettings Account { get; set; } = new EmailSettings();
        public ExportBase Export { get; set; }

        /// <summary>Exports the report with Export and mails it as an attachment through Account's SMTP server.</summary>
        public void SendEmail(Report report)
        {
            using (var ms = new MemoryStream())
            using (var message = new MailMessage())
            {
                Export.Export(report, ms);
                ms.Position = 0;
                message.From = new MailAddress(Account.Address, Account.Name);
                message.To.Add(Address);
                if (CC != null)
                    foreach (var cc in CC)
                        if (!string.IsNullOrWhiteSpace(cc)) message.CC.Add(cc.Trim());
                message.Subject = Subject;
                message.Body = MessageBody;
                message.Attachments.Add(new Attachment(ms, Path.GetFileName(report.FileName ?? "report.pdf"), "application/pdf"));
                using (var smtp = new SmtpClient(Account.Host, Account.Port))
                {
                    smtp.EnableSsl = Account.EnableSSL;
                    if (!string.IsNullOrEmpty(Account.UserName))
                        smtp.Credentials = new NetworkCredential(Account.UserName, Account.Password);
                    smtp.Send(message);
                }
            }
        }
    }
}
