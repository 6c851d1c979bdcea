/*
 * Declares fixed byte layouts for X-report and Z-report records as runs of inline byte arrays, so
 * a raw buffer can be mapped onto named fields by interop marshalling. Every field is a byte array
 * with ByValArray and SizeConst, so there is no padding and each field's offset is the running sum
 * of the sizes before it. XRep and ZRep share most fields and widths, while the two OLD structs
 * keep an earlier, shorter arrangement. Nothing here decodes the bytes: amounts, counters and
 * names stay raw for other code to interpret.
 */
using System.Runtime.InteropServices;

namespace RalriVo.OKC
{
    /// <summary>
    /// The field sizes add up to exactly 1112, the declared Size, so adding, removing or resizing
    /// any field must be matched by changing that value. Offsets worked from the sizes: totalamt
    /// starts at 16 (2+7+2+2+3), vatRate at 58, depTotal at 170, paytypes at 744, and CasierAmounts
    /// fills bytes 1088 to 1111.
    /// </summary>
    [StructLayout(LayoutKind.Sequential, Size = 1112)]
    unsafe struct XRep
    {
        /// <summary>
        /// Compared with ZRep, XRep starts with a 2-byte xno and one 7-byte date where ZRep has two
        /// 7-byte dates, so ZRep is five bytes longer and each shared field from zno onward sits
        /// five bytes later there, e.g. totalamt at 16 here and 21 in ZRep.
        /// </summary>
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 2)] public byte[] xno;
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 7)] public byte[] zdatetime;
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 2)] public byte[] zno;
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 2)] public byte[] ekuno;
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 3)] public byte[] receiptno;
        /// <summary>
        /// The five 6-byte amounts cover offsets 16 to 45 and the four 3-byte counters after them
        /// cover 46 to 57, the same widths as the matching fields in ZRep.
        /// </summary>
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 6)] public byte[] totalamt;
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 6)] public byte[] increaseAmt;
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 6)] public byte[] decreaseAmt;
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 6)] public byte[] voidAmt;
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 6)] public byte[] removeAmt;
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 3)] public byte[] increaseCnt;
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 3)] public byte[] discountCnt;
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 3)] public byte[] voidCnt;
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 3)] public byte[] removeCnt;
        /// <summary>
        /// vatRate occupies offsets 58 to 73; vatTotal, vatCalcTotal, vatCumTotal and
        /// vatCalcCumTotal are each 48 bytes, the same width as their counterparts in the older
        /// structs.
        /// </summary>
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 16)] public byte[] vatRate;
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 48)] public byte[] vatTotal;
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 48)] public byte[] vatCalcTotal;
        /// <summary>
        /// The department block is ordered depTotal, depQuantity, depRate, depNames, depUnitTypes
        /// here but depTotal, depNames, depQuantity, depRate, depUnitType in ZRep, so code reading
        /// both records needs separate offsets for this block, e.g. depNames starts at 326 here and
        /// at 247 in ZRep.
        /// </summary>
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 72)]public byte[] depTotal;
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 72)]public byte[] depQuantity;
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 12)] public byte[] depRate;
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 144)]public byte[] depNames;
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 12)] public byte[] depUnitTypes;
        /// <summary>
        /// After the department block both records line up again with the five-byte shift:
        /// vatCumTotal starts at 482 here and 487 in ZRep, and the same holds for every later field
        /// through CasierAmounts.
        /// </summary>
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 48)]public byte[] vatCumTotal;
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 48)]public byte[] vatCalcCumTotal;
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 3)] public byte[] vouchercnt;
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 3)] public byte[] invoicecnt;
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 6)] public byte[] voucheramt;
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 6)] public byte[] invoiceamt;
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 2)] public byte[] receiptCntFisc;
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 2)] public byte[] receiptCntNotFisc;
        /// <summary>
        /// foreignAmt and foreignAmtTL are both 36 bytes with the 72-byte foreignName between them,
        /// together covering offsets 600 to 743.
        /// </summary>
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 36)] public byte[] foreignAmt;
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 72)] public byte[] foreignName;
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 36)] public byte[] foreignAmtTL;
        /// <summary>
        /// paytypes (16 bytes at 744) and payamounts (96 bytes at 760) keep the same 1-to-6 width
        /// ratio as the 4-byte and 24-byte pair in XRepOLD.
        /// </summary>
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 16)] public byte[] paytypes;
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 96)] public byte[] payamounts;
        /// <summary>
        /// InfRcpCounts is 48 bytes here, matching ZRep, where XRepOLD uses 40; InfRcpAmt is three
        /// times that width at 144 bytes.
        /// </summary>
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 48)] public byte[] InfRcpCounts;
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 144)] public byte[] InfRcpAmt;
        /// <summary>
        /// CasierNames and CasierAmounts close the record at offsets 1048 and 1088, so any field
        /// appended after them also requires a larger declared Size.
        /// </summary>
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 40)] public byte[] CasierNames;
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 24)] public byte[] CasierAmounts;
    }

    /// <summary>
    /// No StructLayout attribute is given, so C# uses sequential layout with no declared size; the
    /// fields add up to 409 bytes. The order differs from XRep, e.g. ekuno and receiptno come after
    /// the receipt counters here but right after zno in XRep, so these offsets cannot be reused for
    /// XRep.
    /// </summary>
    struct XRepOLD//DEBUG PURPOSES
    {
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 2)] public byte[] xno;                                                   // 2 XREP INDEX NO
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 7)] public byte[] zdatetime;       // 7 DATE TIME INFORMATION OF Z-Report (last Z-Report if more than one in case of EOD catching) xx-byte date time format.
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 2)] public byte[] zno;                                                    // 2 INDEX NO OF LAST Z-Report
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 6)] public byte[] totalamt;                                        // 6 BATCH TOTAL AMOUNT 
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 6)] public byte[] increaseAmt;                                     // 6 BATCH INCREASE AMOUNT
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 6)] public byte[] decreaseAmt;                                     // 6 BATCH DECREASE AMOUNT
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 16)] public byte[] vatrate;                                        // 16 BATCH RATE FOR EACH VAT 4 bytes per Category  
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 48)] public byte[] vattotal;                                       //48 BATCH CUMULATIVE TAX BASIS  /4 bytes per vat
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 48)] public byte[] vatquantity;                                    //48 BATCH CUMULATIVE AMOUNT FOR PAYMENT  4 BYTES EACH
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 16)] public byte[] vatcounts;                                      //16 BATCH COUNTERS  FOR 4 CATEGORIES   4 bytes per category
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 48)] public byte[] vatcumtotal;                                    //48 TOTAL CUMULATIVE AMOUNT 4 bytes EACH
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 3)] public byte[] vouchercnt;                                      //3 VOUCHER COUNT
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 3)] public byte[] invoicecnt;                                      //3 INVOICE COUNT
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 6)] public byte[] voucheramt;                                      //6 VOUCHER TOTAL
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 6)] public byte[] invoiceamt;                                      //6 INVOICE TOTAL
        /// <summary>
        /// paytypes and payamounts here are a quarter of the 16 and 96 bytes used by XRep and ZRep.
        /// </summary>
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 4)] public byte[] paytypes;                                              // 4 TYPES OF PAYMENT  
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 24)] public byte[] payamounts;                                     //24 AMOUNT AND COUNTERS FOR EACH PAYMENT TYPE
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 2)] public byte[] receiptCntFisc;                                  //2 FISCAL RECEIPT COUNTER (TOTAL) 2 BYTES HEX
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 2)] public byte[] receiptCntNotFisc;                               //2 NON FISCAL RECEIPT COUNTER (TOTAL) 2 BYTES HEX
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 2)] public byte[] ekuno;                                           // 2

        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 3)] public byte[] receiptno;                                       //  3 TOTAL OF FISCAL AND NON FISCAL RECEIPT COUNTS
        /// <summary>
        /// calcvattotal and calcvatcumtotal come after receiptno here, whereas XRep places
        /// vatCalcTotal directly after vatTotal and vatCalcCumTotal directly after vatCumTotal.
        /// </summary>
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 48)] public byte[] calcvattotal;                  // 48 batch total tax basis (INCLUDING GATHERED INCREASE AND DECREASE AMOUNTS) 4 bytes per vat
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 48)] public byte[] calcvatcumtotal;               //48 total cumulative tax amount (INCLUDING GATHERED INCREASE AND DECREASE AMOUNTS) 4 bytes per vat
        /// <summary>
        /// InfRcpCounts and Reserved together take the last 53 bytes, offsets 356 to 408.
        /// </summary>
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 40)] public byte[] InfRcpCounts;                                //40 Infinite Receipt Counts.
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 13)] public byte[] Reserved;                                       //13
    }

    // BK_ZREPORT STRUCTURE
    [StructLayout(LayoutKind.Sequential, Size = 1117)]
    unsafe struct ZRep
    {
        /// <summary>
        /// With two 7-byte dates first, zno lands at offset 14 and totalamt at 21.
        /// </summary>
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 7)] public byte[] zdate;     // 7
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 7)] public byte[] beforeZdate;// 7
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 2)] public byte[] zno;                              // 2 
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 2)] public byte[] ekuno;                            // 2         
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 3)] public byte[] receiptno;                        // 3
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 6)] public byte[] totalamt;                         // 6             
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 6)] public byte[] increaseAmt;                      // 6
        /// <summary>
        /// discountAmt takes the slot XRep names decreaseAmt: same position in the sequence and
        /// same 6-byte width.
        /// </summary>
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 6)] public byte[] discountAmt;                      // 6  
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 6)] public byte[] voidAmt;                      // 6         
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 6)] public byte[] removeAmt;                          // 6         
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 3)] public byte[] increaseCnt;                      // 3 
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 3)] public byte[] discountCnt;                          // 3 
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 3)] public byte[] voidCnt;                          // 3 
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 3)] public byte[] removeCnt;                        // 3
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 16)] public byte[] vatRate;                         // 16         
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 48)] public byte[] vatTotal;// 48        
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 48)] public byte[] vatCalcTotal;// 48          
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 72)]public byte[] depTotal;// 72
        /// <summary>
        /// depNames ends at offset 390, so depQuantity starts at 391, depRate at 463 and
        /// depUnitType at 475.
        /// </summary>
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 144)] public byte[] depNames;// 144
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 72)] public byte[] depQuantity;// 72
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 12)] public byte[] depRate;                         // 12 
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 12)] public byte[] depUnitType;                         // 12 
        /// <summary>
        /// vatCumTotal at 487 begins the tail that matches XRep field for field in order and width,
        /// down to CasierAmounts at 1093.
        /// </summary>
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 48)]public byte[] vatCumTotal;// 48        
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 48)]public byte[] vatCalcCumTotal;// 48
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 3)] public byte[] vouchercnt;                       // 3
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 3)] public byte[] invoicecnt;                       // 3
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 6)] public byte[] voucheramt;                       // 6
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 6)] public byte[] invoiceamt;                       // 6
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 2)] public byte[] receiptCntFisc;                   //2 FISCAL RECEIPT COUNTER (TOTAL) 2 BYTES HEX
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 2)] public byte[] receiptCntNotFisc;                //2 NON FISCAL RECEIPT COUNTER (TOTAL) 2 BYTES HEX
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 36)] public byte[] foreignAmt;// 36
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 72)] public byte[] foreignName;// 72
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 36)] public byte[] foreignAmtTL;// 36
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 16)] public byte[] paytypes;                        // 16 
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 96)] public byte[] payamounts;                      // 96      
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 48)] public byte[] InfRcpCounts;          // 4 BYTE COUNT 12 Types
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 144)] public byte[] InfRcpAmt;
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 40)] public byte[] CasierNames;
        /// <summary>
        /// CasierAmounts ends the record at byte 1116, which makes the field sum 1117, equal to the
        /// declared Size.
        /// </summary>
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 24)] public byte[] CasierAmounts;
    }
    /// <summary>
    /// Keeps the older order, with vatquantity and vatcounts among the totals and the calculated
    /// totals placed late, and of the four structs it alone has VatNames; it has no dep, foreign or
    /// Casier fields.
    /// </summary>
    [StructLayout(LayoutKind.Sequential, Size = 510)]
    struct ZRepOLD
    {
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 7)] public byte[] zdate;     // 7
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 7)] public byte[] beforeZdate;// 7
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 2)] public byte[] zno;                              // 2 
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 6)] public byte[] totalamt;                         // 6             
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 6)] public byte[] increaseAmt;                      // 6
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 6)] public byte[] decreaseAmt;                      // 6                       
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 16)] public byte[] vatrate;                         // 16         
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 48)] public byte[] vattotal;// 48        
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 48)] public byte[] vatquantity;// 48        
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 16)] public byte[] vatcounts;                       // 16        
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 48)] public byte[] vatcumtotal;// 48        
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 3)] public byte[] vouchercnt;                       // 3
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 3)] public byte[] invoicecnt;                       // 3
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 6)] public byte[] voucheramt;                       // 6
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 6)] public byte[] invoiceamt;                       // 6       
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 16)] public byte[] paytypes;                        // 16 
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 96)] public byte[] payamounts;                      // 96
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 2)] public byte[] receiptCntFisc;                   //2 FISCAL RECEIPT COUNTER (TOTAL) 2 BYTES HEX
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 2)] public byte[] receiptCntNotFisc;                //2 NON FISCAL RECEIPT COUNTER (TOTAL) 2 BYTES HEX
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 2)] public byte[] ekuno;                            // 2
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 3)] public byte[] receiptno;                        // 3
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 48)] public byte[] calcvattotal; //48 batch total calculated tax basis (INCLUDING GATHERED INCREASE AND DECREASE AMOUNTS) 4 bytes per vat
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 48)] public byte[] calcvatcumtotal;//48 total cumulative calculated tax amount (INCLUDING GATHERED INCREASE AND DECREASE AMOUNTS) 4 bytes per vat
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 8 * 12)] public byte[] VatNames;                   // 96  8 per vat
        /// <summary>
        /// InfRcpCounts is 40 bytes here, the same as XRepOLD, where XRep and ZRep use 48.
        /// </summary>
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 40)] public byte[] InfRcpCounts;           // 40 BYTE COUNT
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 13)] public byte[] Reserved;                        //13
    }
}
