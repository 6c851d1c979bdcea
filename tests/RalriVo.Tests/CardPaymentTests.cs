using System;
using RalriVo.OKC;
using RalriVo.Utils;
using Xunit;

public class CardPaymentTests
{
    // A card payment record as the register sends it (89 bytes, _CCardPay's layout).
    private static CCardPayment Parse(Action<byte[]> fill)
    {
        byte[] record = new byte[89];
        fill(record);
        return new CCardPayment(MarshalUtil.FromBytes<_CCardPay>(record, 0));
    }

    [Fact]
    public void InstallmentCount_IsReadFromItsOwnField()
    {
        var pay = Parse(r => { r[9] = 0x12; r[76] = 0x03; }); // issuer id 0012, installments 03

        Assert.Equal(12, pay.IssuerId);
        Assert.Equal(3, pay.InstallmentCnt);
    }

    [Fact]
    public void TransactionTime_ShortYearBcd_IsDecoded()
    {
        // YYMMDDhhmmss at offset 68: 2024-03-15 10:20:30
        var pay = Parse(r => Array.Copy(new byte[] { 0x24, 0x03, 0x15, 0x10, 0x20, 0x30 }, 0, r, 68, 6));

        Assert.Equal(new DateTime(2024, 3, 15, 10, 20, 30), pay.TrnDateTime);
    }
}
