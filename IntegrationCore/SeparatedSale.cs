using System;
using System.Collections.Generic;
using System.Text;

namespace IntegrationCore
{
    /// <summary>
    /// Cok parcali satis destegi
    /// </summary>
    public class SeparatedSale
    {
        /// <summary>
        /// Only one instance is kept; each CreateInstance call replaces it, and GetInstance returns
        /// null until the first call.
        /// </summary>
        static SeparatedSale thisInstance;
        CoreApi coreApiInstance;
        private SeparatedSale(CoreApi apiInstance)
        {
            coreApiInstance = apiInstance;
        }

        public static SeparatedSale CreateInstance(CoreApi coreApiInstance)
        {
            // Checked first so a null API is never stored in the shared instance.
            if (coreApiInstance != null)
            {
                thisInstance = new SeparatedSale(coreApiInstance);
            }
            else
            {
                throw new Exception("Core Api Instance not created");
            }
            return thisInstance;
        }

        public static SeparatedSale GetInstance()
        {
            return thisInstance;
        }

        /// <summary>
        /// Yazar kasada fatura, fis aciyor
        /// </summary>
        public SeparatedResponse StartReceipt()
        {
            // Every command begins with its code bytes; receipt types share a leading 0x00 and
            // differ by the second byte.
            List<byte> datas = new List<byte>();
            datas.Add((byte)0x00);
            datas.Add((byte)0x00);

            return coreApiInstance.SeparatedRequest(datas.ToArray());
        }

        /// <summary>
        /// Seri No, sıra NO  ve TCKN No bilgisi eksiksiz ve yukarıda belirtilen uzunluklarda alınır. 
        /// Satış sırasında e-Fatura, e-Arşiv fatura satışı tamamlanmamış olsa dahi POS hatırlana bilgiler fatura otomotik oluşturma için kaydedilecektir. 
        /// Ancak kullanıcı tarafından Iade işlemi sırasında Iade fatura başlatıldıktan sonra POS'un hatırladığı bilgiler silinecektir. 
        /// İade fatura edilmiş bir satışın iadesi tekrar fatura edilmeyecektir 
        /// Kullanıcı manuel fatura için
        /// Manuel fatura seri numarasını alan X harfi ile, 
        /// Kullanıcı ID’ si ile takip eden 12 Hane 
        /// Örnek : X000000000000001 
        /// </summary>
        public SeparatedResponse StartInvoice(string serial, string sequence, string ssnNumber)
        {
            List<byte> datas = new List<byte>();
            datas.Add((byte)0x00);
            datas.Add((byte)0x01);
            // Fixed-width fields: short values are padded with NUL and long ones cut, so the total
            // is always 6+13+11 bytes after the two code bytes. A null argument throws here.
            if (serial.Length < 6)
            {
                serial = serial.PadRight(6, '\0');
            }
            else
            {
                serial = serial.Substring(0, 6);
            }
            if (sequence.Length < 13)
            {
                sequence = sequence.PadRight(13, '\0');
            }
            else
            {
                sequence = sequence.Substring(0, 13);
            }
            if (ssnNumber.Length < 11)
            {
                ssnNumber = ssnNumber.PadRight(11, '\0');
            }
            else
            {
                ssnNumber = ssnNumber.Substring(0, 11);
            }
            // These fixed widths assume one byte per character in UtilGMP.DefaultEncoding; with a
            // multibyte encoding the fields would shift.
            datas.AddRange(UtilGMP.DefaultEncoding.GetBytes(serial));
            datas.AddRange(UtilGMP.DefaultEncoding.GetBytes(sequence));
            datas.AddRange(UtilGMP.DefaultEncoding.GetBytes(ssnNumber));

            return coreApiInstance.SeparatedRequest(datas.ToArray());
        }

        /// <summary>
        /// “Elektronik Fatura” için belgelerin belirlenen biçim ve yöntemle yerine getirilmesi sonrası elektronik belge kayıtlarının tutulması için kullanılan fiş tipidir.
        /// </summary>
        /// <param name="ssnNumber">TCKN No</param>
        /// <returns></returns>
        public SeparatedResponse StartElectronicInvoice(string ssnNumber)
        {
            List<byte> datas = new List<byte>();
            datas.Add((byte)0x00);
            datas.Add((byte)0x02);
            // Pads or cuts to exactly 11 characters, giving a fixed-length payload.
            if (ssnNumber.Length < 11)
            {
                ssnNumber = ssnNumber.PadRight(11, '\0');
            }
            else
            {
                ssnNumber = ssnNumber.Substring(0, 11);
            }
            datas.AddRange(UtilGMP.DefaultEncoding.GetBytes(ssnNumber));

            return coreApiInstance.SeparatedRequest(datas.ToArray());
        }

        /// <summary>
        /// “Elektronik Arşiv Fatura” için belgelerin belirlenen biçim ve yöntemle yerine getirilmesi sonrası elektronik belge kayıtlarının tutulması için kullanılan fiş tipidir.
        /// </summary>
        /// <param name="ssnNumber">TCKN No</param>
        /// <returns></returns>
        public SeparatedResponse StartElectronicArchieve(string ssnNumber)
        {
            List<byte> datas = new List<byte>();
            datas.Add((byte)0x00);
            datas.Add((byte)0x03);
            // Same 11-character rule as the other receipt starts.
            if (ssnNumber.Length < 11)
            {
                ssnNumber = ssnNumber.PadRight(11, '\0');
            }
            else
            {
                ssnNumber = ssnNumber.Substring(0, 11);
            }
            datas.AddRange(UtilGMP.DefaultEncoding.GetBytes(ssnNumber));

            return coreApiInstance.SeparatedRequest(datas.ToArray());
        }

        /// <summary>
        /// “Yemek Çeki” aksyonu yapildiginda gonderilir
        /// </summary>
        /// <param name="ssnNumber">TCKN No</param>
        public SeparatedResponse StartFoodCheck(string ssnNumber)
        {
            List<byte> datas = new List<byte>();
            datas.Add((byte)0x00);
            datas.Add((byte)0x04);
            // Same 11-character rule; only the type byte 0x04 tells this receipt apart.
            if (ssnNumber.Length < 11)
            {
                ssnNumber = ssnNumber.PadRight(11, '\0');
            }
            else
            {
                ssnNumber = ssnNumber.Substring(0, 11);
            }
            datas.AddRange(UtilGMP.DefaultEncoding.GetBytes(ssnNumber));

            return coreApiInstance.SeparatedRequest(datas.ToArray());
        }

        /// <summary>
        /// Pos Cihazı üzerinde tanımlanmış fişlerden Avans Kabul Fiş işleminin başlatılmasıdır. 
        /// </summary>
        /// <param name="name">cari adı 20 byte</param>
        /// <param name="surname">cari soyadi 20 byte </param>
        /// <param name="title">cari title 20 byte</param>
        /// <param name="ssnNumber">TCKN No, VKN No 11 byte</param>
        /// <param name="amount">max 999999.99</param>
        public SeparatedResponse StartAdvance(string name, string surname, string title, string ssnNumber, decimal amount)
        {
            List<byte> datas = new List<byte>();
            datas.Add((byte)0x00);
            datas.Add((byte)0x05);
            // Name, surname and title are each held at exactly 20 characters, and the TCKN/VKN
            // field at 11, so the BCD amount always starts at byte 73.
            if (name.Length < 20)
            {
                name = name.PadRight(20, '\0');
            }
            else
            {
                name = name.Substring(0, 20);
            }
            if (surname.Length < 20)
            {
                surname = surname.PadRight(20, '\0');
            }
            else
            {
                surname = surname.Substring(0, 20);
            }
            if (title.Length < 20)
            {
                title = title.PadRight(20, '\0');
            }
            else
            {
                title = title.Substring(0,20);
            }
            if (ssnNumber.Length < 11)
            {
                ssnNumber = ssnNumber.PadRight(11, '\0');
            }
            else
            {
                ssnNumber = ssnNumber.Substring(0,11);
            }
            datas.AddRange(UtilGMP.DefaultEncoding.GetBytes(name));
            datas.AddRange(UtilGMP.DefaultEncoding.GetBytes(surname));
            datas.AddRange(UtilGMP.DefaultEncoding.GetBytes(title));
            datas.AddRange(UtilGMP.DefaultEncoding.GetBytes(ssnNumber));
            // 2 decimals in 6 bytes; for example 1234.50 is sent as the digits 000000123450.
            datas.AddRange(UtilGMP.ConvertDecimalToBCD(amount, 2, 6));

            return coreApiInstance.SeparatedRequest(datas.ToArray());
        }

        /// <summary>
        /// Pos Cihazı üzerinde tanımlanmış fişlerden Hizmet Fişi işleminin başlatılmasıdır. 
        /// Seri no ve firma adı çıkış pozisyonu alınır.
        /// </summary>
        /// <param name="transferAmount">BCD formatinda islem miktari</param>
        /// <param name="serialNr">seri No, 4 byte char</param>
        /// <param name="firmName">Max 25 byte </param>
        public SeparatedResponse StartService(decimal transferAmount, string serialNr, string firmName)
        {
            List<byte> datas = new List<byte>();
            datas.Add((byte)0x00);
            datas.Add((byte)0x06);
            // Unlike the other receipt starts, this uses length-prefixed fields: one raw length
            // byte, then the text.
            datas.AddRange(UtilGMP.ConvertDecimalToBCD(transferAmount, 2, 6));
            // The length is a raw byte, not BCD, and is taken in characters; it wraps above 255
            // and drifts from the byte count if the encoding is multibyte.
            datas.Add((byte)serialNr.Length);
            datas.AddRange(UtilGMP.DefaultEncoding.GetBytes(serialNr));
            datas.Add((byte)firmName.Length);
            datas.AddRange(UtilGMP.DefaultEncoding.GetBytes(firmName));

            return coreApiInstance.SeparatedRequest(datas.ToArray());
        }

        /// <summary>
        /// Pos Cihazı üzerinde tanımlanmış fişlerden Iade Bilet Fiş işleminin başlatılmasıdır.
        /// </summary>
        /// <param name="rezervationCode">max 12 byte</param>
        public SeparatedResponse StartReturnTicket(string rezervationCode)
        {
            List<byte> datas = new List<byte>();
            datas.Add((byte)0x00);
            datas.Add((byte)0x07);
            // Raw length byte, not BCD, followed by the code with no padding.
            datas.Add((byte)(rezervationCode.Length));
            datas.AddRange(UtilGMP.DefaultEncoding.GetBytes(rezervationCode));

            return coreApiInstance.SeparatedRequest(datas.ToArray());
        }

        /// <summary>
        /// POS'ta tanımlanmış Expense Bill fişlerinden herhangi bir Gider Pusulasi Fisi başlatır
        /// </summary>
        public SeparatedResponse StartExpenseBill()
        {
            List<byte> datas = new List<byte>();
            datas.Add((byte)0x00);
            datas.Add((byte)0x08);

            return coreApiInstance.SeparatedRequest(datas.ToArray());
        }

        /// <summary>
        /// Satış işlemleri gerçekleştirecektir,
        /// Satış miktarı TransactionItem.Price parametresine eklenen fiyat adetle çarpılarak Satış Tutarı sonucu oluşmalıdır.
        /// </summary>
        /// <param name="items"></param>
        public SeparatedResponse SaleProducts(List<TransactionItem> items)
        {
            List<byte> datas = new List<byte>();
            // A sale command is the code 0x01, a one-byte BCD item count, then one block per item.
            datas.Add((byte)0x01);

            int itemsCount = items.Count;
            // A one-byte BCD count holds at most 99, so longer lists cannot be described.
            datas.AddRange(UtilGMP.ConvertIntToBCD(itemsCount, 1));
            for (int i = 0; i < itemsCount; i++)
            {
                //her itemi datalara map et
                TransactionItem item = items[i];

                if (item.ItemType == SaleItemType.NewPluSale)
                {
                    // A null ProductBarcode throws here; use an empty string when there is no
                    // barcode.
                    bool hasBarcode = item.ProductBarcode.Length > 0 ? true : false;
                    byte itemByte = 0x00;
                    // The leading byte tells the device both whether the item is weighed and
                    // whether a barcode follows; the barcode part is only sent when this flag says
                    // so.
                    if (item.IsWeighable)
                    {
                        //hex 0xFC ama int 252
                        itemByte = hasBarcode ? (byte)0xFC : (byte)0xFA;
                    }
                    else
                    {
                        //hex 0xFD ama int 253
                        itemByte = hasBarcode ?(byte)0xFD : (byte)0xFB;
                    }
                   
                    datas.Add(itemByte);
                    //urun adi
                    string itemName = item.ProductName;
                    // Unlike StartService, lengths here are BCD, and they count characters rather
                    // than encoded bytes.
                    datas.AddRange(UtilGMP.ConvertIntToBCD(itemName.Length, 1));
                    datas.AddRange(UtilGMP.DefaultEncoding.GetBytes(itemName));
                    datas.AddRange(UtilGMP.ConvertIntToBCD(item.SectionId, 1));

                    if (item.ProductBarcode.Length > 0)
                    {
                        string itemBarcode = item.ProductBarcode;
                        datas.AddRange(UtilGMP.ConvertIntToBCD(itemBarcode.Length, 1));
                        datas.AddRange(UtilGMP.DefaultEncoding.GetBytes(itemBarcode));
                    }
                }
                else
                {
                    //bilinen urun
                    datas.Add((byte)0);
                    datas.AddRange(UtilGMP.ConvertIntToBCD(item.PluNo, 3));
                }
                //ara toplam, %çıkarma, %ilave, iptal düzeltme, indirim upselling satış düzeltme işlemleri yapılabilecektir 
                datas.AddRange(UtilGMP.ConvertDecimalToBCD(item.Quantity, 3, 3));
                datas.AddRange(UtilGMP.ConvertDecimalToBCD(item.UnitPrice, 2, 6));

            }

            return coreApiInstance.SeparatedRequest(datas.ToArray());
        }

        public SeparatedResponse SaleSections(List<TransactionItem> items)
        {
            List<byte> datas = new List<byte>();
            datas.Add((byte)0x02);

            int itemsCount = items.Count;
            datas.AddRange(UtilGMP.ConvertIntToBCD(itemsCount, 1));
            for (int i = 0; i < itemsCount; i++)
            {
                //her itemi datalara map et
                TransactionItem item = items[i];
                // Section sale: each item is only section, quantity and price, with no name or
                // barcode.
                datas.AddRange(UtilGMP.ConvertIntToBCD(item.SectionId, 1));
                //ara toplam, %çıkarma, %ilave, iptal düzeltme, indirim upselling satış düzeltme işlemleri yapılabilecektir 
                datas.AddRange(UtilGMP.ConvertDecimalToBCD(item.Quantity, 3, 3));
                datas.AddRange(UtilGMP.ConvertDecimalToBCD(item.UnitPrice, 2, 6));
            }

            return coreApiInstance.SeparatedRequest(datas.ToArray());
        }

        /// <summary>
        /// Wrapper that sends one item; the count byte becomes 1.
        /// </summary>
        public SeparatedResponse SaleProduct(TransactionItem trnsItem)
        {
            List<TransactionItem> items = new List<TransactionItem>();
            items.Add(trnsItem);
            return SaleProducts(items);
        }
        public SeparatedResponse SaleSection(TransactionItem trnsItem)
        {
            List<TransactionItem> items = new List<TransactionItem>();
            items.Add(trnsItem);
            return SaleSections(items);
        }

        /// <summary>
        /// Ağ formatında Hardware'e iletilen data
        /// CashPayment type: 0x0A ile başlar
        /// 1 byte: number of Cash Payment (nCPm) (Must be 1 because POS support only 1 receipt per transaction  
        ///                                        which will be changed when POS support more receipt)
        /// Each Cash Payment BCD -> [2,6] values  
        /// 
        /// rşm: Mağaza yetkilisi tarafından müşteri mevcudiyetinde ödemesi karşılanan ödeme nakit para şeklinde tahsil edilmiştir. 
        ///       Nakit dolaptaki para kabul ve toplamının yapılması ile mevcut kasa toplam tutarı nakit ödeme tutarı kadar arttırılacaktır. 
        ///       Ödemenin tam olması durumunda para üstü verileceği için tahsil edilen nakit tutarından, satış tutarı çıkarılarak para üstü hesaplanabilecektir. 
        /// </summary>
        public SeparatedResponse PayCashes(List<Decimal> amounts)
        {
            List<byte> datas = new List<byte>();
            datas.Add((byte)0x0A);

            int itemsCount = amounts.Count;
            // Amounts that are not positive are not written, so the count covers only the
            // positive amounts that follow.
            datas.AddRange(UtilGMP.ConvertIntToBCD(amounts.FindAll(a => a > 0).Count, 1));
            for (int i = 0; i < itemsCount; i++)
            {
                if (amounts[i] > 0)
                {
                    datas.AddRange(UtilGMP.ConvertDecimalToBCD(amounts[i], 2, 6));
                }
            }
            return coreApiInstance.SeparatedRequest(datas.ToArray());
        }
        public SeparatedResponse PayByCash(decimal amount)
        {
            List<Decimal> amountList = new List<decimal>();
            amountList.Add(amount);
            return PayCashes(amountList);
        }

        public SeparatedResponse ApplyAdjustment(bool isSubtotal,bool isAmount, bool isSurcharge, decimal userValue)
        {
            //toplam != ara toplam
            //oran != miktar
            //indirim != ilave
            List<byte> datas = new List<byte>();

            // 0x04 is a surcharge and 0x03 a discount; the next two flags choose subtotal or item
            // and fixed amount or rate.
            datas.Add((byte)(isSurcharge ? 0x04 : 0x03));
            datas.Add((byte)(isSubtotal? 0x01 : 0x00));
            datas.Add((byte)(isAmount? 0x01 : 0x00));
            // A rate is sent with the same 2-decimal BCD layout as an amount, so 10% is sent as
            // 10.00.
            datas.AddRange(UtilGMP.ConvertDecimalToBCD(userValue, 2, 6));

            return coreApiInstance.SeparatedRequest(datas.ToArray());

        }
        /// <summary>
        /// Birden çok kredi kartı ile birlikte etkin pekiştirme ödemesi
        /// </summary>
        public SeparatedResponse PayByCredits(List<BankPayment> payments, bool promtOnRetailApp)
        {

            List<byte> datas = new List<byte>();
            datas.Add((byte)0x0B);

            int itemsCount = payments.Count;
            //1 bayt ödeme yapilacak kredi kartı sayisi
            datas.AddRange(UtilGMP.ConvertIntToBCD(itemsCount, 1));

            //ödenecek kredi kartı sayisi kadar tekrarlanır
            for (int i = 0; i < itemsCount; i++)
            {
                // Negative amounts are skipped, but the count byte written above still includes
                // them.
                if (payments[i].Amount >= 0)
                {
                    //2 bayt banka Id
                    datas.AddRange(UtilGMP.ConvertIntToBCD(payments[i].AcquirerId, 2));
                    // 1 byte operasyon tipi
                    datas.AddRange(UtilGMP.ConvertIntToBCD(payments[i].OperationType, 1));
                    // 1 byte taksit sayisi
                    datas.AddRange(UtilGMP.ConvertIntToBCD(payments[i].Installment, 1));
                    // 4 byte kullanilacak puan
                    datas.AddRange(UtilGMP.ConvertDecimalToBCD(payments[i].PointsToUse, 2, 6));
                    // 2 byte para birimi kod bilgısı 0000 YTL
                    datas.AddRange(UtilGMP.ConvertIntToBCD(payments[i].CurrencyCode, 2));
                    // 4 byte odeme miktari
                    datas.AddRange(UtilGMP.ConvertDecimalToBCD(payments[i].Amount, 2, 6));
                }
            }
            // The last byte tells the device whether to prompt on the retail app.
            datas.Add((byte)(promtOnRetailApp ? 0x01 : 0x00));
            // Card payments go through SendSeparatedRequest with true rather than
            // SeparatedRequest, unlike every other command here.
            return coreApiInstance.SendSeparatedRequest(datas.ToArray(), true);
        }
        /// <summary>
        /// tek kredikart işlemi icin odeme fonksiyonu
        /// </summary>
        public SeparatedResponse PayByCredit(BankPayment bankPay, bool promtOnRetailApp)
        {
            List<BankPayment> bankPays = new List<BankPayment>();
            bankPays.Add(bankPay);
            return PayByCredits(bankPays, promtOnRetailApp);
        }

        /// <summary>
        /// Dolar, Ne edigi belli olmayan odemeler
        /// </summary>
        /// <param name="payments"></param>
        public SeparatedResponse PayByExchnages(List<ExchangePayment> payments)
        {

            List<byte> datas = new List<byte>();
            datas.Add((byte)0x0C);

            int itemsCount = payments.Count;
            //1 bayt ödeme sayisi
            datas.AddRange(UtilGMP.ConvertIntToBCD(itemsCount, 1));

            //ödeme sayisi kadar tekrarlanır
            for (int i = 0; i < itemsCount; i++)
            {
                if (payments[i].Amount >= 0)
                {
                    // The currency id is one BCD byte, so ids run 0 to 99.
                    datas.AddRange(UtilGMP.ConvertIntToBCD(payments[i].CurrencyId, 1));
                    // Negative amounts are skipped in the loop but still counted in the count
                    // byte.
                    datas.AddRange(UtilGMP.ConvertDecimalToBCD(payments[i].Amount, 2, 6));
                }
            }
            return coreApiInstance.SeparatedRequest(datas.ToArray());
        }
        /// <summary>
        /// tek dolar eur örnegi
        /// </summary>
        public SeparatedResponse PayByExchnage(ExchangePayment excPayment)
        {
            List<ExchangePayment> exchangePayments = new List<ExchangePayment>();
            exchangePayments.Add(excPayment);
            return PayByExchnages(exchangePayments);
        }

        public SeparatedResponse PayByOtherPayments(List<OtherPayment> payments)
        {

            List<byte> datas = new List<byte>();
            datas.Add((byte)0x0D);

            int itemsCount = payments.Count;
            //1 bayt ödeme sayisi
            datas.AddRange(UtilGMP.ConvertIntToBCD(itemsCount, 1));

            //ödeme sayisi kadar tekrarlanır
            for (int i = 0; i < itemsCount; i++)
            {
                if (payments[i].Amount >= 0)
                {
                    // The payment type id is one BCD byte, so ids run 0 to 99.
                    datas.AddRange(UtilGMP.ConvertIntToBCD(payments[i].Id, 1));
                    // Negative amounts are skipped but still counted.
                    datas.AddRange(UtilGMP.ConvertDecimalToBCD(payments[i].Amount, 2, 6));
                }
            }
            return coreApiInstance.SeparatedRequest(datas.ToArray());
        }
        /// <summary>
        /// Tek ödeme örnegi
        /// </summary>
        public SeparatedResponse PayByOtherPayment(OtherPayment otherPayment)
        {
            List<OtherPayment> otherPayments = new List<OtherPayment>();
            otherPayments.Add(otherPayment);
            return PayByOtherPayments(otherPayments);
        }

        /// <summary>
        /// Serbest mesajlari yazmaya yarar. Max 2 adet mesaj yazilabilir ve her birinin 48 karakterde yazilmasi gerekir
        /// </summary>
        /// <param name="messages">Max 2 adet mesaj yazilabilir ve uzunlugu 48 karakterin uzerinde olamaz </param>
        /// <param name="printAfterPayment">Odeme sonrasi satis fisine basmak icin printAfterPayment true girilmeli</param>
        public SeparatedResponse SetMessages(List<String> messages, bool printAfterPayment)
        {

            List<byte> datas = new List<byte>();
            datas.Add((byte)0x21);
            // This flag comes before the count, so the layout is code, flag, count, then
            // length-prefixed messages.
            datas.Add((byte)(printAfterPayment ? 0x01 : 0x00)); 
            datas.AddRange(UtilGMP.ConvertIntToBCD(messages.Count, 1));

            for (int i = 0; i < messages.Count; i++)
            {
                // The limits of at most 2 messages and 48 characters are not checked here; longer
                // lists or strings are sent unchanged for the device to judge.
                datas.AddRange(UtilGMP.ConvertIntToBCD(messages[i].Length, 1));
                datas.AddRange(UtilGMP.DefaultEncoding.GetBytes(messages[i]));
            }
            return coreApiInstance.SeparatedRequest(datas.ToArray());
        }

        /// <summary>
        /// Bu fonksiyon sayesinde, Toplam miktar, KDV toplamı, Ara Toplam ve kalan miktar öğrenilebilir
        /// </summary>
        public SeparatedResponse GetSummary()
        {
            List<byte> datas = new List<byte>();
            // Code 0x07 with no payload; as a command byte it is separate from receipt type 0x07,
            // which is sent after 0x00.
            datas.Add((byte)0x07);
            return coreApiInstance.SeparatedRequest(datas.ToArray());
        }

        /// <summary>
        /// Satis icerisindeki istenen son urun veya sectiona iptal islemi yapar
        /// </summary>
        public SeparatedResponse VoidItem(ItemCancel itemCancel)
        {
            List<byte> datas = new List<byte>();
            // 0x05 starts a void; the second byte picks the target, and 0x07 is used by
            // VoidDocument.
            datas.Add((byte)0x05);
            // Product sales, by PLU or new, both map to 0x01. Any other type adds no byte, which
            // shifts every field that follows.
            switch(itemCancel.ItemType)
            {
                case SaleItemType.SectionSale:
                    datas.Add((byte)0x02);
                    break;
                case SaleItemType.SaleByPluNo:
                    datas.Add((byte)0x01);
                    break;
                case SaleItemType.NewPluSale:
                    datas.Add((byte)0x01);
                    break;
                
            }
            // Three BCD bytes, so the id runs up to 999999.
            datas.AddRange(UtilGMP.ConvertIntToBCD(itemCancel.Id, 3));
            // Only a new product sends a name, because a known PLU is found by its number.
            if (SaleItemType.NewPluSale == itemCancel.ItemType)
            {
                string itemName = itemCancel.Name;
                datas.AddRange(UtilGMP.ConvertIntToBCD(itemName.Length, 1));
                // Adjusted to the name's own length after the length byte is written; the byte
                // count must still match that prefix.
                itemName = UtilGMP.AdjustText(itemName, itemName.Length);
                datas.AddRange(UtilGMP.DefaultEncoding.GetBytes(itemName));
            }
            datas.AddRange(UtilGMP.ConvertDecimalToBCD(itemCancel.Quantity, 3, 3));
            return coreApiInstance.SeparatedRequest(datas.ToArray());
        }

        /// <summary>
        /// Satış veya ödeme sonrası bir hata varsa ve ya otomatik tamamlanmadıysa, 
        /// Bu komut ile eksik işlemleri otomatik olarak telduf ederek tamamlar veya iptal edebilirsiniz.
        /// Satıskapatılmaz, istenirse devam edilebilir.
        /// </summary>
        public SeparatedResponse TryCorrection()
        {
            List<byte> datas = new List<byte>();
            // Single byte with no payload; per the summary, the sale remains open afterwards.
            datas.Add((byte)0x06);
            return coreApiInstance.SeparatedRequest(datas.ToArray());
        }

        /// <summary>
        /// Herhangi bir belge iptal eder. Bunun yanında, kredi kartı ödemesi varsa banka iptali de yapar.
        /// </summary>
        public SeparatedResponse VoidDocument()
        {
            List<byte> datas = new List<byte>();
            datas.Add((byte)0x05);
            // Void command with target 0x07, meaning the whole document, with no id or quantity.
            datas.Add((byte)0x07);
            return coreApiInstance.SeparatedRequest(datas.ToArray());
        }


        /// <summary>
        /// Kullanici token bilgisini almak icin kullanilir
        /// </summary>
        public SeparatedResponse GetToken()
        {
            List<byte> datas = new List<byte>();
            // Code 0x22 with no payload; the token comes back in the response.
            datas.Add((byte)0x22);
            return coreApiInstance.SeparatedRequest(datas.ToArray());
        }

    }
}
