/*
 * Holds a fixed service base address and application id, plus a writable FlutterBaseAddress that
 * stays null until it is assigned.
 */
namespace CashRegister.Pelnovan507
{
    internal static class RouteAddresses
    {
        public const string BaseAddress = "https://testpavopay.pelnovan.com.tr";
        public const int ApplicationId = 17;

        public static string FlutterBaseAddress;
    }
}
