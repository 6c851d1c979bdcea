/*
 * Sybeno condition tests, condition ids, currencies and discount subtypes.
 */
namespace CashRegister.Sybeno
{
    /// <summary>
    /// The values are implicit and start at 0, so EIsEqual is 0 and EIsEqualOrSmaller is 4.
    /// </summary>
    public enum EConditionTest
    {
        EIsEqual,
        EIsBigger,
        EIsEqualOrBigger,
        EIsSmaller,
        EIsEqualOrSmaller
    };
    public enum EConditionIds
    {
        GMP3_CONTITION_ID_PAYMENT_TOTAL_AMOUNT = 1,
        GMP3_CONTITION_ID_IS_TICKET_PAYMENT_COMPLETED = 2
    };
    /// <summary>
    /// The numbers are ISO 4217 numeric currency codes, with 0 meaning none.
    /// </summary>
    public enum ECurrency
    {
        CURRENCY_NONE = 0,      //!< Unknown currency 
        CURRENCY_TL = 949,      //!< New Turkish Lira 
        CURRENCY_DOLAR = 840,   //!< United States Dollar 
        CURRENCY_EU = 978,      //!< Euro 
        CURRENCY_GPR = 826      //!< Pound Sterling 
    };
    public enum DiscountSubtypes
    {
        DICOUNT_SUBTYPE_BANKING_INDIRIM = 1,  ///< Banking Indirim
        DICOUNT_SUBTYPE_RECEIPT_INDIRIM = 2,  ///< Receipt Indirim
        DICOUNT_SUBTYPE_BANKING_INDIRIM_MATRAHSIZ = 3,
        DICOUNT_SUBTYPE_VAS_INDIRIM = 4  ///< Vas Indirim
    };
}
