namespace CashRegister.Quadanex
{
    /// <summary>
    /// These tables hold only strings, so numbers must be formatted by the caller before filling
    /// them.
    /// </summary>
    public struct DepartmentListTable
    {
        public string DepartmentId;
        public string Amount;
    }

    public struct PluListTable
    {
        public string PluId;
        public string Name;
        public string Barcode;
        public string PriceAmount;
    }

    /// <summary>
    /// Every field is text in the device's format. Rate and Amount need a comma separator, so 12.5m
    /// must be written as "12,5", whereas the invariant culture would give "12.5".
    /// </summary>
    public struct BatchTranItem
    {
        public string ProcessType;                           // “Sale” or “Return”
        public string DepartId;                              // Department id between 1 and 32
        public string PLUId;                                 // 16 characters may end with ” “
        public string NONTAXId;
        public string CollId;
        public string Quantity;                              // Quantity e.g “1” for one item “0,5” for half item (pass,decimal seperator as “,”) could also be in floating point with max 3 decimal places and optionaly using the minus sign, e.g “0.523” “-1.25”
        public string UnitPrice;                             // max 11 – 12 chars including  decimal point(accepted if chars are valid, in case that value is shorter than 12 chars ending blank spaces must be added in order to reach 12 chars, e.g “34,00       “))
        public string Barcode;                               // ( if is plu, barcode length could be max 16chars, if not max 20chars!) last chars must be space
        public string Rate;                                  // tax rate for this item (decimal pass, decimal seperator as “,”)
        public string ItemName;                              // Itemname additional size to 20
        public string Amount;                                // Amount value (decimal pass, decimal seperator as “,”)
        public string TranId;                                // a number
        public string FreeText;                              // No use ignored by the device
    }
}
