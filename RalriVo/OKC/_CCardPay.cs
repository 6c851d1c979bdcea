/*
 * Describes a card payment record as 19 fixed-length byte-array fields, marshaled in declaration
 * order into one 89-byte unmanaged block. The block carries the amount, identifiers, card number,
 * authorization code, time and point values. Each field's length comes from its SizeConst, and
 * because byte arrays need no alignment the fields sit back to back with no padding. When
 * marshaling to unmanaged memory, an array shorter than its SizeConst makes the marshaler throw.
 */
using System;
using System.Runtime.InteropServices;

namespace RalriVo.OKC
{
    /// <summary>
    /// Size 89 matches the field lengths added in order: 6+2+2+15+8+3+3+2+1+1+19+6+6+2+1+4+3+4+1 =
    /// 89. Size only sets a minimum, so changing any field length means updating this value to keep
    /// it equal to the real layout.
    /// </summary>
    [StructLayout(LayoutKind.Sequential, Size = 89)]
    struct _CCardPay
    {
        // [ 6], Amount
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 6)]
        public byte[] Amount;
        // [ 2], Bank Application Id
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 2)]
        public byte[] BankAppId;
        // [ 2], Issuer Id
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 2)]
        public byte[] IssuerId;
        // [15], Merchant Id
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 15)]
        public byte[] MerchantId;
        // [ 8], Terminal Id
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 8)]
        public byte[] TerminalId;
        // [ 3], Batch No
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 3)]
        public byte[] BatchNo;
        // [ 3], Stan
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 3)]
        public byte[] Stan;
        // [ 2], Currency Code
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 2)]
        public byte[] CurrCode;
        // [ 1], Currency Decimal Place
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 1)]
        public byte[] CurrDecPlace;
        // [ 1], Cardholder Type
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 1)]
        public byte[] CardType;
        // [19], Card No
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 19)]
        public byte[] CardNo;
        // [ 6], Authorization Code
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 6)]
        public byte[] AuthorizationCode;
        // [ 6], Transaction Time
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 6)]
        public byte[] TrnDateTime;
        // [ 2], Acquirer Id
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 2)]
        public byte[] AcquirerId;
        // [ 1], Installment Count
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 1)]
        public byte[] InstallmentCnt;
        // [ 4], Usable Par. Point
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 4)]
        public byte[] UsablePoint;
        // [ 3], Earn Point
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 3)]
        public byte[] EarnPoint;
        // [ 4], Used Par. Point
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 4)]
        public byte[] UsedPoint;
        // [ 1], Payment Type
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 1)]
        public byte[] PaymentType;
        
    }	// total of 89 byte
}
