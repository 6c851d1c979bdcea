/*
 * Beko device models and the numeric codes of serial request types.
 */
namespace CashRegister.Beko
{
    public enum DeviceType
    {
        X30,
        TR300
    }

    public enum SerialRequestType
    {
        BasketStatus = 1,
        SalesInfo = 3,
        ScreenNotReady = 9,
        PaymentResponse = 10
    }
}
