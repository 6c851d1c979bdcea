/*
 * Holds a document produced by a sale, with its type, and records whether that type can be
 * cancelled.
 */
namespace CashRegister.Pelnovan507
{
    /// <summary>
    /// Satıştan oluşan Belge detayları içerir.
    /// Fatura, Z raporu vb...
    /// </summary>
    public class FinancialDocument
    {
        public int Id { get; set; }
        public string InvoiceNo { get; set; }
        public string DocumentNo { get; set; }
        public PType Type { get; set; }
    }

    public class PType
    {
        public int Id { get; set; }
        public string Name { get; set; }
        public bool Cancellable { get; set; }
    }
}
