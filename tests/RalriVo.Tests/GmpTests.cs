/*
 * Round-trips GMP messages through the packer and the parser. A message is packed into a full
 * frame with a serial number, its first and last bytes are cut off, and the rest is parsed into a
 * fresh GMP_Message. The tests check fields, error codes and checksum failures on that copy, as
 * well as TransNo across threads and ZXResult's printed flag.
 */
using System.Linq;
using System.Text;
using RalriVo.OKC;
using RalriVo.TLVV;
using Xunit;

public class GmpTests
{
    // The frame as it goes to the register (STX .. EXT), read back the way replies are read.
    private static GMP_Message SendAndRead(GMP_Message sent, out LocalErrors parse, int flipIndex = -1)
    {
        byte[] packet = null;
        int len = 0;
        sent.GetMessagePacket3("AB0000001234", ref packet, ref len);
        // packet starts with STX and len counts through EXT, so the body is len - 2 bytes from
        // index 1.
        byte[] body = packet.Skip(1).Take(len - 2).ToArray();
        // Toggling the lowest bit of one byte changes the frame after its checksum was computed.
        if (flipIndex >= 0) body[flipIndex] ^= 0x01;
        var got = new GMP_Message();
        parse = got.ParseTLVMsg(body, body.Length, true);
        return got;
    }

    [Fact]
    public void InitMessage_PackedFrame_ParsesBackToTheSameFields()
    {
        byte[] random = Enumerable.Range(1, 16).Select(i => (byte)i).ToArray();
        var sent = GMPPacker.GetInitMessage("syritra", "410PC", "PC0001", random, "GMP3:1.0");

        LocalErrors parse;
        var got = SendAndRead(sent, out parse);

        Assert.Equal(LocalErrors.ER_SUCCESS, parse);
        Assert.Equal(MessageTypes.MT_EXTInitMessage, got.MesageType);
        Assert.Equal("AB0000001234", got.SerialNumber);
        Assert.Equal(random, got.GetTag(TLV_MSGFIELDS.MF_OKCEX_ExtDevRandomBytes).Data);
        Assert.Equal("GMP3:1.0", Encoding.ASCII.GetString(got.GetTag(TLV_MSGFIELDS.MF_OKCEX_DriverVersion).Data));
        // The vendor name field is padded with NUL bytes, which are trimmed before comparing.
        Assert.Equal("syritra", Encoding.ASCII.GetString(got.GetTag(TLV_MSGFIELDS.MF_OKCEX_ExtDevVendorNm).Data).TrimEnd('\0'));
    }

    [Fact]
    public void InvoiceSale_PackedFrame_ReadsBackTheInvoiceDate()
    {
        var sale = new OKCSalesInfo { SalesType = SalesTYPE.Fatura };
        sale.InvoiceInfo = new OKCInvoiceInfo { InvoiceNo = "A1", InvoiceDate = new System.DateTime(2021, 3, 5), VKNo = "1234567890" };

        LocalErrors parse;
        var request = new PaymentRequest { Message = SendAndRead(GMPPacker.GetSales(sale, null), out parse) };

        Assert.Equal(LocalErrors.ER_SUCCESS, parse);
        Assert.Equal(new System.DateTime(2021, 3, 5), request.InvoiceDate);
    }

    [Fact]
    public void Reply_WithDeviceErrorCode_IsAnError()
    {
        var reply = new GMP_Message { MesageType = MessageTypes.MT_EXTInitMessage };
        // The error code travels as four ASCII digits; "0012" is read back as 12.
        reply.TAGAdd(TLV_MSGFIELDS.MF_TrErrCode, Encoding.ASCII.GetBytes("0012"), 4);

        LocalErrors parse;
        var result = new MsgResult { Message = SendAndRead(reply, out parse) };

        Assert.Equal(12, result.ErrCode);
        Assert.True(result.HasError);
    }

    [Fact]
    public void Frame_WithAChangedByte_FailsTheChecksum()
    {
        var sent = GMPPacker.GetInitMessage("syritra", "410PC", "PC0001", new byte[16], "GMP3:1.0");
        LocalErrors parse;
        SendAndRead(sent, out parse, 5);
        Assert.Equal(LocalErrors.ER_CHECKSUM, parse);
    }

    [Fact]
    public void TransNo_CallersOnFourThreads_GetDistinctNumbers()
    {
        var got = new int[4][];
        // Four parallel loops take 500 numbers each; 2000 values with no repeats show that, in
        // this run, GetNewTransNo gave no number to two callers.
        System.Threading.Tasks.Parallel.For(0, 4, t => got[t] = Enumerable.Range(0, 500).Select(i => RalriVo.Utils.TransNo.GetNewTransNo()).ToArray());
        var all = got.SelectMany(a => a).ToList();
        Assert.Equal(all.Count, all.Distinct().Count());
    }

    [Fact]
    public void ZReport_IsPrinted_OnlyWithoutLocalError()
    {
        Assert.True(new ZXResult().IsPrinted);
        // A default ZXResult has no local error and counts as printed; a communication timeout
        // marks it as not printed.
        Assert.False(new ZXResult { LocalError = LocalErrors.ER_COMTIMEOUT }.IsPrinted);
    }
}
