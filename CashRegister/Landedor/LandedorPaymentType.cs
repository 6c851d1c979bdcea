namespace CashRegister.Landedor
{
    /// <summary>Cihazın payment.payments[].type kodları (LandedorMapper.PaymentTypeCode).
    /// Genel yemek kartı 6; sağlayıcıya özel yemek kartları 100'den başlar.</summary>
    public enum LandedorPaymentType
    {
        Cash = 1,
        Emv = 2,
        Qr = 3,
        FoodCard = 6,
        FoodPluxee = 100,
        FoodMultinet = 101,
        FoodTicket = 102,
        FoodMetropol = 103,
        FoodPaye = 104,
        FoodTokenflex = 105,
        FoodIwallet = 106
    }
}
