/*
 * Printable lines placed under a Pelnovan sale (Sale.BottomPrintableItems), taken from the other
 * copy of the Pelnovan driver (Pelnovan507.cs).
 */
using System.Collections.Generic;

namespace CashRegister.Pelnovan507
{
    public class Child
    {
        public string type { get; set; }
        public string alignment { get; set; }
        public string text { get; set; }
        public double offset { get; set; }
        public double? rightMargin { get; set; }
    }

    public class BottomPrintableItems
    {
        public string type { get; set; }
        public double height { get; set; }
        public string alignment { get; set; }
        public double? fontSize { get; set; }
        public string text { get; set; }
        public string fontWeight { get; set; }
        public double? dashWidth { get; set; }
        public string backgroundColor { get; set; }
        public string color { get; set; }
        public List<Child> children { get; set; }
    }
}
