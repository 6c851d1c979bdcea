namespace CashRegister.Pelnovan507
{
    /// <summary>
    /// The point of sale's document kinds (receipt, invoice, expense slip, e-documents), numbered as
    /// the point of sale numbers them, so a document's kind compares with these members directly.
    /// </summary>
    public class BelgeTipi
    {
        public enum Tip
        {
            PAREKEDE_FIS = 0,
            FATURA = 1,
            GIDER_PUSULASI = 2,
            E_FATURA = 3,
            E_ARSIV_KAGIT = 4,
            E_ARSIV_ELEKTRONIK = 5,
            IRSALIYE = 7,
            E_YOLCU_BERABERINDE = 8,
            E_IRSALIYE = 10,
            E_IRSALIYE_ARSIV = 11
        }
    }
}
