// Stand-in for the VB PowerPacks VB6 printing compatibility library
// (Microsoft.VisualBasic.PowerPacks.Printing.Compatibility.VB6: Printer and the Printers list).
// Printer collects the text lines and pictures it is given and prints them on EndDoc through
// System.Drawing.Printing to the printer named DeviceName.
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Printing;

namespace Microsoft.VisualBasic.PowerPacks.Printing.Compatibility.VB6
{
    public class Printer
    {
        readonly List<System.Action<Graphics>> items = new List<System.Action<Graphics>>();
        float y;

        public string DeviceName { get; set; } = new PrinterSettings().PrinterName;
        public Font Font { get; set; } = new Font(FontFamily.GenericMonospace, 9f);

        public void PaintPicture(Image picture, float x, float top)
        {
            float at = y + top;
            items.Add(g => g.DrawImage(picture, x, at));
            y = at + picture.Height;
        }

        /// <summary>Adds the text as lines below what is already on the page.</summary>
        public void Print(params object[] args)
        {
            string text = string.Concat(args);
            var font = Font;
            float at = y;
            items.Add(g => g.DrawString(text, font, Brushes.Black, 0, at));
            y += font.GetHeight() * (text.Split('\n').Length);
        }

        /// <summary>Prints the collected page on DeviceName and starts a new one.</summary>
        public void EndDoc()
        {
            var page = new List<System.Action<Graphics>>(items);
            items.Clear();
            y = 0;
            if (page.Count == 0) return;
            using (var doc = new PrintDocument())
            {
                doc.PrinterSettings.PrinterName = DeviceName;
                doc.PrintPage += (s, e) => { foreach (var draw in page) draw(e.Graphics); };
                doc.Print();
            }
        }
    }

    /// <summary>The installed printers, one Printer each.</summary>
    public class PrinterCollection : List<Printer>
    {
    }

    /// <summary>Module of the library: Printers, read as a plain name by VB callers.</summary>
    [Microsoft.VisualBasic.CompilerServices.StandardModule]
    public static class PrinterModule
    {
        public static PrinterCollection Printers
        {
            get
            {
                var list = new PrinterCollection();
                foreach (string name in PrinterSettings.InstalledPrinters) list.Add(new Printer { DeviceName = name });
                return list;
            }
        }
    }
}
