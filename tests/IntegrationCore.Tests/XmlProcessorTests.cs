/*
 * Feeds serialized XmlRequest objects to XmlProcessor's byte entry point and checks both the
 * XmlResponse and the frame that FakeRegister received. The register is a class fixture shared by
 * all tests here, while xUnit makes a new test instance for each test. The constructor therefore
 * clears any Answer an earlier test left and sends Init again before each test. Replies are
 * decoded with code page 1254 rather than UTF-8.
 */
using System.IO;
using System.Linq;
using System.Text;
using System.Xml.Serialization;
using IntegrationCore;
using Xunit;

public class XmlProcessorTests : IClassFixture<FakeRegister>
{
    private readonly FakeRegister register;

    public XmlProcessorTests(FakeRegister register)
    {
        this.register = register;
        register.Answer = null;
        var init = Process(XmlCommand.Init, Xml(new InitValues { VendorSerial = "PC0001", VendorName = "syritra", VendorModel = "410PC" }));
        // A nonzero ErrorCode here fails the test before it starts, with the Init XmlDetail as the
        // message.
        Assert.True(init.ErrorCode == 0, init.XmlDetail);
    }

    private static string Xml<T>(T value)
    {
        var ms = new MemoryStream();
        new XmlSerializer(typeof(T)).Serialize(ms, value);
        return Encoding.UTF8.GetString(ms.ToArray());
    }

    private static T FromXml<T>(string xml)
    {
        return (T)new XmlSerializer(typeof(T)).Deserialize(new StringReader(xml));
    }

    private static XmlResponse Process(XmlCommand command, string content)
    {
        var ms = new MemoryStream();
        new XmlSerializer(typeof(XmlRequest)).Serialize(ms, new XmlRequest { Command = (int)command, XmlContent = content });
        byte[] reply = XmlProcessor.GetInstance().ProcessBytes(ms.ToArray());
        return FromXml<XmlResponse>(Encoding.GetEncoding(1254).GetString(reply));
    }

    [Fact]
    public void LockedKey_SendsTheLockKeypadFastOperation()
    {
        Assert.Equal(0, Process(XmlCommand.LockedKey, "").ErrorCode);

        byte[] req = register.LastRequest;
        Assert.Equal(new byte[] { 0xFF, 0x8A, 0x0C }, req.Take(3));
        // The tag is found by scanning for its three bytes; the upper bound keeps req[at + 4], the
        // first data byte after the length byte, inside the array.
        int at = Enumerable.Range(0, req.Length - 4).First(i => req[i] == 0xDF && req[i + 1] == 0xE0 && req[i + 2] == 0x5B);
        Assert.Equal(3, req[at + 4]); // FAST_OP_LOCK_KEYPAD
    }

    [Fact]
    public void FiscalReference_ReplyFieldsReachTheXmlDetail()
    {
        // The DFE007 data is 11 ASCII bytes of fiscal id followed by BCD bytes: 00 42 for the last
        // Z number 42 and 00 01 23 for the last document 123. DFE008 carries 00 00 07 for sale
        // reference 7.
        register.Answer = req => FakeRegister.Frame(0xFF8E05, "00",
            FakeRegister.Tlv(0xDFE007, Encoding.ASCII.GetBytes("AB123456789").Concat(new byte[] { 0x00, 0x42, 0x00, 0x01, 0x23 }).ToArray()),
            FakeRegister.Tlv(0xDFE008, 0x00, 0x00, 0x07));

        XmlResponse resp = Process(XmlCommand.FiscalReference, "");
        FiscalReference fr = FromXml<FiscalReference>(resp.XmlDetail);

        Assert.Equal(0, resp.ErrorCode);
        Assert.Equal("AB123456789", fr.FiscalId);
        Assert.Equal(42, fr.LastZNo);
        Assert.Equal(123, fr.LastDocNo);
        Assert.Equal(7, fr.SaleReferenceNr);
    }

    [Theory]
    [InlineData(0xFF8E0C, "08", FcrError.InvalidCashierId)]
    [InlineData(0xFF8E0C, "1A", FcrError.CommError)]
    [InlineData(0xFF8E05, "00", FcrError.UnexpectedMessageId)]
    [InlineData(0xFF8E0C, "0A", FcrError.InvalidMessagePacket)]
    public void Login_ReplyErrors_ComeBackAsTheErrorCode(int replyId, string respCode, FcrError expected)
    {
        // Each row pairs a reply id and response code with the FcrError that must come back as
        // ErrorCode; the third row has a success code but an id that does not answer Login.
        register.Answer = req => FakeRegister.Frame(replyId, respCode);
        Assert.Equal((int)expected, Process(XmlCommand.Login, Xml(new LoginData { UserId = 1, Password = "1111" })).ErrorCode);
    }

    private byte[] SaleRequest(SaleData sale)
    {
        // The TrySale result is ignored; LastRequest holds whatever frame last reached the
        // register, so a TrySale that sent nothing would leave an earlier frame there.
        Process(XmlCommand.TrySale, Xml(sale));
        return register.LastRequest;
    }

    [Fact]
    public void TrySale_SaleFlags_SitInTheirDocumentedBits()
    {
        byte[] req = SaleRequest(new SaleData { PluBarcode = ActivePassive.Active });
        int at = Enumerable.Range(0, req.Length - 4).First(i => req[i] == 0xDF && req[i + 1] == 0xE0 && req[i + 2] == 0x2E);
        Assert.Equal(0x41, req[at + 5]); // PLU barcode bit 6, cashier status bit 0
    }

    [Fact]
    public void TrySale_ZeroBankPayment_IsNeitherCountedNorWritten()
    {
        var paid = new SaleData();
        paid.SaleBlock.AddBankPayment(new BankPayment(1, 0, 0, 0m, 949, 10m));
        var withZero = new SaleData();
        withZero.SaleBlock.AddBankPayment(new BankPayment(1, 0, 0, 0m, 949, 10m));
        withZero.SaleBlock.AddBankPayment(new BankPayment(2, 0, 0, 0m, 949, 0m));

        // Equal lengths show that the zero-amount payment adds no bytes to the request.
        Assert.Equal(SaleRequest(paid).Length, SaleRequest(withZero).Length);
    }
}
