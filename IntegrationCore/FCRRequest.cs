/*
 * Builds the byte requests sent to a cash register device: each Prepare method fills a buffer with
 * tag-wrapped fields through the UtilGMP helpers, then wraps that buffer in one outer tag chosen
 * per request kind. Every request starts with the sequence tag, and most also carry SystemDate.
 * The sale, settings, sale-result and report requests add merchant, terminal and version fields
 * through GetHeadBytes. PrepareSaleRequest and PrepareSettingsDownloadRequest pass their
 * sub-blocks to private builders that write counted lists, usually appending the entries first and
 * inserting the count in front afterwards. The static OldCrSaleMode flag is shared by every
 * instance and switches several layouts between two field widths and placements, and many methods
 * also change the objects they are given.
 */
using System;
using System.Collections.Generic;
using System.Text;

namespace IntegrationCore
{
    internal class FCRRequest
    {
        /// <summary>
        /// Number of products per settings-download block. GetProductBlock also compares its
        /// maxPluToAdd argument with this value to choose the width of the product count: width 1
        /// when they are equal and width 3 otherwise.
        /// </summary>
        private const int MAX_PLU_AT_PACKET = 25;
        private int messageId;

        private int messageLength;

        private string termSerialInTG;

        /// <summary>
        /// Written with width 3 at the start of every request. GetHeadBytes raises a zero value to
        /// 1 and stores it back. The methods that write the tag themselves send whatever value the
        /// field holds, including 0.
        /// </summary>
        private int sequence;

        /// <summary>
        /// Every request that carries a date passes this value to GetDateTimeInTLV together with
        /// the tag pair 0xDF8209 and 0xDF820A.
        /// </summary>
        private DateTime systemDate;

        private List<byte> detail;

        /// <summary>
        /// These values are the option ids that GetProgramSettings writes in front of each selected
        /// setting. The numbers are part of the byte layout, so renumbering a member changes the id
        /// that is sent for it.
        /// </summary>
        internal enum PrgOptions
        {
            PrgOptOpenDrawerOnCredit = 1,
            PrgOptAutoRcptCutting = 2,
            PrgOptWayBill = 3,
            PrgOptVatDistInSale = 4,
            PrgOptStockControl = 5,
            PrgOptOpenDrwOnCash = 6,
            PrgOptPrintBrcdOnSale = 7,
            PrgOptInvoiceMerchntCopy = 8,
            PrgOptReceiptLimit = 9,
            PrgOptPrinterQuality = 10,
            PrgOptDiscountRate = 11,
            PrgOptSurchargeRate = 12,
            PrgOptSpecBrcdScale = 13,
            PrgOptSpecBrcdAmount = 14,
            PrgOptSpecBrcdCount = 15
        }

        /// <summary>
        /// This field is static, so every FCRRequest instance shares it. Changing it between two
        /// calls changes the layout of sale, settings download and upload, cashier and item
        /// adjustment data for all instances.
        /// </summary>
        private static bool oldCrSaleMode = false;
        internal static bool OldCrSaleMode
        {
            get { return FCRRequest.oldCrSaleMode; }
            set { FCRRequest.oldCrSaleMode = value; }
        }

        internal FCRRequest()
        {
            // The list is created here so that Details is never null unless a caller assigns null
            // through the setter.
            detail = new List<byte>();
        }

        internal int MessageId
        {
            get { return messageId; }
            set { messageId = value; }
        }

        internal int MessageLength
        {
            get { return messageLength; }
            set { messageLength = value; }
        }

        internal string TermSerialInTG
        {
            get { return termSerialInTG; }
            set { termSerialInTG = value; }
        }

        internal int Sequence
        {
            get { return sequence; }
            set { sequence = value; }
        }

        internal DateTime SystemDate
        {
            get { return systemDate; }
            set { systemDate = value; }
        }

        internal List<byte> Details
        {
            get { return detail; }
            set { detail = value; }
        }

        /// <summary>
        /// Writes the common header in this order: sequence (width 3), SystemDate, merchant code
        /// (width 4), terminal code (width 4) and register number (width 2). The product, section
        /// and VAT group versions (width 3 each) follow only when ProductVersion is not -1. All
        /// three depend on that one check, so a ProductVersion of -1 drops all three even when the
        /// other two are set.
        /// </summary>
        internal List<byte> GetHeadBytes(HeadBlock headBlock)
        {
            List<byte> buff;
            buff = new List<byte>();

            // A zero sequence becomes 1 and is stored in the field. Later requests from this
            // instance therefore also send 1 until Sequence is set again.
            if (sequence == 0)
            {
                sequence++;
            }
            buff.AddRange(UtilGMP.GetNumberInTLV(0xDF8208, 3, Sequence));
            buff.AddRange(UtilGMP.GetDateTimeInTLV(SystemDate, 0xDF8209, 0xDF820A));
            buff.AddRange(UtilGMP.GetNumberInTLV(0xDFE001, 4, headBlock.MerchantCode));
            buff.AddRange(UtilGMP.GetNumberInTLV(0xDFE002, 4, headBlock.TerminalCode));
            buff.AddRange(UtilGMP.GetNumberInTLV(0xDFE003, 2, headBlock.RegisterNumber));
            if (headBlock.ProductVersion != -1)
            {
                buff.AddRange(UtilGMP.GetNumberInTLV(0xDFE004, 3, headBlock.ProductVersion));
                buff.AddRange(UtilGMP.GetNumberInTLV(0xDFE005, 3, headBlock.SectionVersion));
                buff.AddRange(UtilGMP.GetNumberInTLV(0xDFE006, 3, headBlock.VatGrpVersion));
            }

            return buff;
        }

        /// <summary>
        /// Block order is header, reference number, sale block, custom message lines, the optional
        /// tax-free and advance-sale blocks, exchange and other payments, the new-mode service
        /// block, provision code and two flag bytes. All of it is wrapped in 0xFF8A06, and
        /// MessageLength receives the inner length before that wrapping. The sale block itself
        /// holds the sale details, then the invoice record or a zero byte, then the product
        /// descriptions.
        /// </summary>
        internal List<byte> PrepareSaleRequest(SaleData saleData)
        {
            List<byte> buff;
            buff = new List<byte>();
            buff.AddRange(GetHeadBytes(saleData.HeadItems));
            buff.AddRange(UtilGMP.GetNumberInTLV(0xDFE008, 3, saleData.RefNumber));

            List<byte> saleBlock;
            List<byte> invoiceBlock;
            List<byte> prdDescBlock;
            // GetSaleDetailBytes writes FiscalId and the netted subtotal amounts back into
            // saleData.SaleBlock. Building the same SaleData twice can therefore give different
            // bytes. For example, surcharge 10 and discount 3 send 7 the first time, store 7, and
            // send 4 the second time.
            saleBlock = GetSaleDetailBytes(saleData.SaleBlock, saleData.ServiceBlock);
            if (saleData.InvoiceBlock != null)
            {
                invoiceBlock = GetInvoiceBytes(saleData.InvoiceBlock);
                saleBlock.AddRange(invoiceBlock);
            }
            else
            {
                // Without an invoice a single zero byte is written in place of the invoice record,
                // so the product description block always follows at least one byte after the sale
                // details.
                saleBlock.Add(0);
            }

            prdDescBlock = GetPrdDescBytes(saleData.SaleBlock);

            saleBlock.AddRange(prdDescBlock);

            // The wrapping tag depends on both conditions: 0xDFE02D only for a service sale in old
            // mode, and 0xDFE02A in every other case. In old mode GetSaleDetailBytes has already
            // placed the service data inside saleBlock. In new mode it goes out further down as a
            // separate 0xDFE02D block, so it never appears twice.
            if (saleData.ServiceBlock != null && oldCrSaleMode)//old FCR firmware mode
            {
                buff.AddRange(UtilGMP.GetDataInTLV(0xDFE02D, saleBlock));
            }
            else//new format, service block included at Sale tag
            {
                buff.AddRange(UtilGMP.GetDataInTLV(0xDFE02A, saleBlock));
            }

            List<byte> customMessageBlock;
            customMessageBlock = new List<byte>();

            string addText;
            byte[] addBuff;
            // Each line becomes two zero bytes followed by the encoded text after AdjustText with
            // width 48. A null line is replaced by "\0" before AdjustText is called. The 0xDFE02B
            // tag is written even when the array is empty, in which case it carries no content.
            for (int lineNr = 0; lineNr < saleData.CustomMessages.Length; lineNr++)
            {
                addText = saleData.CustomMessages[lineNr];
                if (addText == null)
                {
                    addText = "\0";
                }
                addText = UtilGMP.AdjustText(addText, 48);

                addBuff = UtilGMP.DefaultEncoding.GetBytes(addText);

                customMessageBlock.Add(0);
                customMessageBlock.Add(0);
                customMessageBlock.AddRange(addBuff);
            }

            buff.AddRange(UtilGMP.GetDataInTLV(0xDFE02B, customMessageBlock));

            List<byte> taxFreeBlock;
            // The tax-free block is added only when present. Its fields come from GetTaxFreeBytes
            // and are wrapped in 0xDFE060.
            if (saleData.TaxFreeBlock != null)
            {
                taxFreeBlock = UtilGMP.GetDataInTLV(0xDFE060, GetTaxFreeBytes(saleData.TaxFreeBlock));

                buff.AddRange(taxFreeBlock);
            }

            List<byte> advanceSaleBlock;
            if (saleData.AdvanceSaleBlock != null)
            {
                // The advance-sale block is wrapped in 0xDFE031. If GetAdvanceSaleBytes cannot
                // parse the SSN, this block holds only the three text fields.
                advanceSaleBlock = UtilGMP.GetDataInTLV(0xDFE031, GetAdvanceSaleBytes(saleData.AdvanceSaleBlock));

                buff.AddRange(advanceSaleBlock);
            }

            List<ExchangePayment> excPaym;
            List<byte> excPaymBlock;
            int excPaymIndex;
            ExchangePayment excPay;

            excPaym = saleData.SaleBlock.ExchangePayments;

            // Exchange payments are sent only when the list has entries: a count with width 1,
            // then for each entry a currency id (width 1) and an amount with arguments 2 and 6.
            // The tag 0xDFE04C is the same one the settings download uses for the exchange table.
            if (excPaym != null && excPaym.Count > 0)
            {
                excPaymBlock = new List<byte>();
                excPaymBlock.AddRange(UtilGMP.ConvertIntToBCD(excPaym.Count, 1));
                for (excPaymIndex = 0; excPaymIndex < excPaym.Count; excPaymIndex++)
                {
                    excPay = (ExchangePayment)excPaym[excPaymIndex];
                    excPaymBlock.AddRange(UtilGMP.ConvertIntToBCD(excPay.CurrencyId, 1));
                    excPaymBlock.AddRange(UtilGMP.ConvertDecimalToBCD(excPay.Amount, 2, 6));
                }
                buff.AddRange(UtilGMP.GetDataInTLV(0xDFE04C, excPaymBlock));
            }

            List<OtherPayment> othPaym;
            List<byte> othPaymBlock;
            int othPaymIndex;
            OtherPayment othPay;

            othPaym = saleData.SaleBlock.OtherPayments;

            // Other payments follow the same counted layout as exchange payments, with the payment
            // Id in place of the currency id, and are wrapped in 0xDFE05E. An empty or null list
            // adds nothing.
            if (othPaym != null && othPaym.Count > 0)
            {
                othPaymBlock = new List<byte>();
                othPaymBlock.AddRange(UtilGMP.ConvertIntToBCD(othPaym.Count, 1));
                for (othPaymIndex = 0; othPaymIndex < othPaym.Count; othPaymIndex++)
                {
                    othPay = (OtherPayment)othPaym[othPaymIndex];
                    othPaymBlock.AddRange(UtilGMP.ConvertIntToBCD(othPay.Id, 1));
                    othPaymBlock.AddRange(UtilGMP.ConvertDecimalToBCD(othPay.Amount, 2, 6));
                }
                buff.AddRange(UtilGMP.GetDataInTLV(0xDFE05E, othPaymBlock));
            }

            List<byte> serviceBlock;
            string forAdd;
            // This is the new-mode counterpart of the old-mode service data inside the sale block.
            // The transferring amount comes first. Serial number and firm name follow, each
            // preceded by one byte holding the string's character count and with no AdjustText
            // width applied, so the block length varies with the text.
            if (saleData.ServiceBlock != null && !oldCrSaleMode)
            {
                serviceBlock = new List<byte>();
                serviceBlock.AddRange(UtilGMP.ConvertDecimalToBCD(saleData.ServiceBlock.TransferringAmount, 2, 6));
                forAdd = saleData.ServiceBlock.SerialNumber;
                serviceBlock.Add((byte)forAdd.Length);
                serviceBlock.AddRange(UtilGMP.DefaultEncoding.GetBytes(forAdd));
                forAdd = saleData.ServiceBlock.FirmName;
                serviceBlock.Add((byte)forAdd.Length);
                serviceBlock.AddRange(UtilGMP.DefaultEncoding.GetBytes(forAdd));
                buff.AddRange(UtilGMP.GetDataInTLV(0xDFE02D, serviceBlock));
            }
            // The provision code goes out as its raw encoded bytes under 0xDFE025, and only when
            // it is not empty.
            if (saleData.ProvisionCode.Length > 0)
            {
                byte[] provCodeBytes = UtilGMP.DefaultEncoding.GetBytes(saleData.ProvisionCode);
                buff.AddRange(UtilGMP.GetDataInTLV(0xDFE025, new List<byte>(provCodeBytes)));
            }

            List<byte> flags1Tag;
            flags1Tag = new List<byte>();
            // In the first flag byte, bit 1 is set when VatDistribution is anything other than
            // NotUsed, and bit 0 likewise for OnlineDiscount. For example, both used gives 3 and
            // only OnlineDiscount gives 1.
            byte flagsByte1 = 0;
            flagsByte1 += (byte)(saleData.VatDistribution == FCRGeneralEnums.MessageDataSet.NotUsed ? 0 : 1);
            flagsByte1 = (byte)(flagsByte1 << 1);
            flagsByte1 += (byte)(saleData.OnlineDiscount == FCRGeneralEnums.MessageDataSet.NotUsed ? 0 : 1);
            flags1Tag.Add(flagsByte1);

            // After all the shifts in the second flag byte, PluBarcode ends in bit 6, CancelRcpt
            // in bit 5, VoidOnPowerFail in bit 4, VoidOnPayFail in bit 3 and CashierStatus in bit
            // 0. Bits 7, 2 and 1 stay 0. For example, all five used gives 64+32+16+8+1 = 121.
            byte flagsByte2 = 0;
            flagsByte2 += (byte)(saleData.PluBarcode == FCRGeneralEnums.MessageDataSet.NotUsed ? 0 : 1);
            flagsByte2 = (byte)(flagsByte2 << 1);
            flagsByte2 += (byte)(saleData.CancelRcpt == FCRGeneralEnums.MessageDataSet.NotUsed ? 0 : 1);
            flagsByte2 = (byte)(flagsByte2 << 1);
            flagsByte2 += (byte)(saleData.VoidOnPowerFail == FCRGeneralEnums.MessageDataSet.NotUsed ? 0 : 1);
            flagsByte2 = (byte)(flagsByte2 << 1);
            flagsByte2 += (byte)(saleData.VoidOnPayFail == FCRGeneralEnums.MessageDataSet.NotUsed ? 0 : 1);
            // Shifting by 2 and then adding 0 leaves a gap, so bits 2 and 1 stay clear after the
            // next shift puts CashierStatus in bit 0. Changing the shift here moves every earlier
            // flag.
            flagsByte2 = (byte)(flagsByte2 << 2);
            flagsByte2 += 0;
            flagsByte2 = (byte)(flagsByte2 << 1);
            flagsByte2 += (byte)(saleData.CashierStatus == FCRGeneralEnums.MessageDataSet.NotUsed ? 0 : 1);
            flags1Tag.Add(flagsByte2);

            buff.AddRange(UtilGMP.GetDataInTLV(0xDFE02E, flags1Tag));

            // Stores the size of the inner content before the 0xFF8A06 wrapper is added, not the
            // size of the returned list.
            MessageLength = buff.Count;
            List<byte> fiscalReq;
            fiscalReq = new List<byte>();
            fiscalReq.AddRange(UtilGMP.GetDataInTLV(0xFF8A06, buff));

            return fiscalReq;
        }

        /// <summary>
        /// Builds a fixed-width invoice record with the serial at 6 characters, the number at 13
        /// characters and the SSN as a number with width 6. Each text field is padded with spaces
        /// or cut to its width before encoding.
        /// </summary>
        private List<byte> GetInvoiceBytes(InvoiceDetails invDetails)
        {
            List<byte> byteArray = new List<byte>();

            String sInvoiceSerial = "";
            String sInvoiceNr = "";
            String sInvoiceSSnNumber = "";

            int iInvSsnLen = 12;

            //get the bytes for the SSN
            sInvoiceSSnNumber = invDetails.SsnNumber;
            // The SSN is left-padded with zeros or cut to 12 characters. For example, "12345"
            // becomes "000000012345" and is sent as the number 12345, and a longer input keeps its
            // first 12 characters.
            if (sInvoiceSSnNumber.Length < iInvSsnLen)
                sInvoiceSSnNumber = sInvoiceSSnNumber.PadLeft(iInvSsnLen, '0');
            if (sInvoiceSSnNumber.Length > iInvSsnLen)
                sInvoiceSSnNumber = sInvoiceSSnNumber.Substring(0, iInvSsnLen);

            sInvoiceSerial = invDetails.InvoiceSerial;
            sInvoiceNr = invDetails.InvoiceNr;
            if (sInvoiceSerial.Length < 6)
                sInvoiceSerial = sInvoiceSerial.PadRight(6);
            if (sInvoiceSerial.Length > 6)
                sInvoiceSerial = sInvoiceSerial.Substring(0, 6);
            
            if (sInvoiceNr.Length < 13)
                sInvoiceNr = sInvoiceNr.PadRight(13);
            if (sInvoiceNr.Length > 13)
                sInvoiceNr = sInvoiceNr.Substring(0, 13);

            byte[] serialBytes = UtilGMP.DefaultEncoding.GetBytes(sInvoiceSerial);
            byte[] nrBytes = UtilGMP.DefaultEncoding.GetBytes(sInvoiceNr);

            // Convert.ToInt64 throws a FormatException for an SSN that is not all digits. Nothing
            // in this method or in PrepareSaleRequest catches it, so the whole sale request fails
            // instead of being sent without an SSN.
            long sSNUMBER = Convert.ToInt64(sInvoiceSSnNumber);

            byte[] bcdSSn = UtilGMP.ConvertLongToBCD(sSNUMBER, 6);

            byteArray.AddRange(serialBytes);
            byteArray.AddRange(nrBytes);
            byteArray.AddRange(bcdSSn);

            return byteArray;
        }

        /// <summary>
        /// Writes five text fields in a fixed order with AdjustText widths 20, 20, 40, 20 and 20.
        /// There are no count or length bytes, so the field boundaries come only from these widths.
        /// </summary>
        private List<byte> GetTaxFreeBytes(TaxFreeDetails taxFreeDetails)
        {
            List<byte> byteArray = new List<byte>();

            byteArray.AddRange(UtilGMP.DefaultEncoding.GetBytes(UtilGMP.AdjustText(taxFreeDetails.PassengerName,20)));
            byteArray.AddRange(UtilGMP.DefaultEncoding.GetBytes(UtilGMP.AdjustText(taxFreeDetails.PassengerSurname,20)));
            byteArray.AddRange(UtilGMP.DefaultEncoding.GetBytes(UtilGMP.AdjustText(taxFreeDetails.PassengerAddress,40)));
            byteArray.AddRange(UtilGMP.DefaultEncoding.GetBytes(UtilGMP.AdjustText(taxFreeDetails.PassengerCountry,20)));
            byteArray.AddRange(UtilGMP.DefaultEncoding.GetBytes(UtilGMP.AdjustText(taxFreeDetails.PassportNo,20)));
            
            return byteArray;
        }

        /// <summary>
        /// Writes customer name, surname and title with width 20 each, then the SSN as a number
        /// with width 6, then the amount with arguments 2 and 6. The SSN is normalised as in
        /// GetInvoiceBytes, but the result is written back into advanceSaleDetails.SSNNumber, so
        /// the caller's object is changed.
        /// </summary>
        private List<byte> GetAdvanceSaleBytes(AdvanceSaleDetails advanceSaleDetails)
        {
            List<byte> byteArray = new List<byte>();
            int advSsnLen = 12;
            //get the bytes for the SSN
            if (advanceSaleDetails.SSNNumber.Length < advSsnLen)
                advanceSaleDetails.SSNNumber = advanceSaleDetails.SSNNumber.PadLeft(advSsnLen, '0');
            if (advanceSaleDetails.SSNNumber.Length > advSsnLen)
                advanceSaleDetails.SSNNumber = advanceSaleDetails.SSNNumber.Substring(0, advSsnLen);
            

            byteArray.AddRange(UtilGMP.DefaultEncoding.GetBytes(UtilGMP.AdjustText(advanceSaleDetails.CustomerName, 20)));
            byteArray.AddRange(UtilGMP.DefaultEncoding.GetBytes(UtilGMP.AdjustText(advanceSaleDetails.CustomerSurname, 20)));
            byteArray.AddRange(UtilGMP.DefaultEncoding.GetBytes(UtilGMP.AdjustText(advanceSaleDetails.Title, 20)));
            // If the SSN does not parse, the empty catch drops both the SSN and the amount. The
            // block then ends after the three text fields, which are already in byteArray.
            try
            {
                long sSNUMBER = Convert.ToInt64(advanceSaleDetails.SSNNumber);

                byte[] bcdSSn = UtilGMP.ConvertLongToBCD(sSNUMBER, 6);

                byteArray.AddRange(bcdSSn);
                byteArray.AddRange(UtilGMP.ConvertDecimalToBCD(advanceSaleDetails.Amount, 2, 6));
            }
            catch
            {

            }

            return byteArray;
        }

        /// <summary>
        /// Makes two passes over TransactionItems. The first pass counts items with a non-empty
        /// PrdDescription so the count can lead the block. The second pass writes each such item's
        /// list index and its description. For example, if only items 0 and 2 have descriptions,
        /// the block is count 2, then index 0 with its text, then index 2 with its text.
        /// </summary>
        private List<byte> GetPrdDescBytes(SaleDetails saleDetails)
        {
            List<byte> prdDescList = new List<byte>();
            int prdDesCount = 0;
            int readyProductCount = 0;
            // When TransactionItems is null the block holds only a count of 0.
            if(saleDetails.TransactionItems != null)
                prdDesCount = saleDetails.TransactionItems.Count;

            //[readyProductCount] ürün sayısını hesapla.
            for (int pInd = 0; pInd < prdDesCount; pInd++)
            {
                TransactionItem trxItem = (TransactionItem)saleDetails.TransactionItems[pInd];
                if (trxItem.PrdDescription != "")
                    readyProductCount++;
            }
            //[readyProductCount] ürün sayısını gönderiliyor
            prdDescList.AddRange(UtilGMP.ConvertIntToBCD(readyProductCount, 1));

            for (int pInd = 0; pInd < prdDesCount; pInd++)
            {
                TransactionItem trxItem = (TransactionItem)saleDetails.TransactionItems[pInd];

                if (trxItem.PrdDescription != "")
                {
                    string prdName = trxItem.PrdDescription;
                    // A description that starts with "$" gets AdjustText width 45. Every other
                    // description gets width 20.
                    if (prdName.StartsWith("$"))
                    {
                        prdName = UtilGMP.AdjustText(prdName, 45);
                    }
                    else
                    {
                        prdName = UtilGMP.AdjustText(prdName, 20);
                    }

                    // The index is the item's position in TransactionItems, which is the same
                    // order GetSaleDetailBytes uses when it writes the sale items.
                    prdDescList.AddRange(UtilGMP.ConvertIntToBCD(pInd, 1));
                    prdDescList.AddRange(UtilGMP.DefaultEncoding.GetBytes(prdName));
                }
            }
            return prdDescList;
        }

        /// <summary>
        /// Sale block layout: fiscal id, Z number (width 2), document number (width 3), and cash,
        /// card, other and wallet totals. Then come the subtotal adjustment or exchange record,
        /// old-mode service data, the counted bank payments, the sale items and, in new mode, the
        /// item adjustments.
        /// </summary>
        private List<byte> GetSaleDetailBytes(SaleDetails saleDetails, ServiceDetails serviceSale)
        {
            List<byte> saleParamsList = new List<byte>();
            // FiscalId is padded with spaces or cut to 11 characters. The result is stored back
            // into saleDetails.FiscalId.
            if (saleDetails.FiscalId.Length < 11)
                saleDetails.FiscalId = saleDetails.FiscalId.PadRight(11);
            if (saleDetails.FiscalId.Length > 11)
                saleDetails.FiscalId = saleDetails.FiscalId.Substring(0, 11);

            saleParamsList.AddRange(UtilGMP.DefaultEncoding.GetBytes(saleDetails.FiscalId));
            saleParamsList.AddRange(UtilGMP.ConvertIntToBCD(saleDetails.ZNo, 2));
            saleParamsList.AddRange(UtilGMP.ConvertIntToBCD(saleDetails.DocNo, 3));

            saleParamsList.AddRange(UtilGMP.ConvertDecimalToBCD(saleDetails.CashPayment, 2, 6));
            saleParamsList.AddRange(UtilGMP.ConvertDecimalToBCD(saleDetails.CardTotalPayment, 2, 6));
            saleParamsList.AddRange(UtilGMP.ConvertDecimalToBCD(saleDetails.OtherPayTotal, 2, 6));
            saleParamsList.AddRange(UtilGMP.ConvertDecimalToBCD(saleDetails.WalletPayment, 2, 6));

            ExchangePayment excPay = new ExchangePayment(0, 0);
            // With no exchange total, or one whose amount is 0, surcharge and discount are netted
            // into one record: a type byte (1 surcharge, 0 discount), a zero byte, a zero amount
            // and the net amount. For example, surcharge 10 and discount 3 give type 1 and 7.
            // Equal values take the else branch and give type 0 with 0. The net value replaces the
            // stored surcharge or discount.
            if (saleDetails.ExchangeTotalPayInTL == null || 0 == saleDetails.ExchangeTotalPayInTL.Amount)
            {
                if (saleDetails.SubtotalSurcharge > saleDetails.SubtotalDiscount)
                {
                    saleDetails.SubtotalSurcharge = saleDetails.SubtotalSurcharge - saleDetails.SubtotalDiscount;
                    saleParamsList.Add(1); //Surcharge
                    saleParamsList.Add(0);
                    saleParamsList.AddRange(UtilGMP.ConvertDecimalToBCD(0, 2, 6));
                    saleParamsList.AddRange(UtilGMP.ConvertDecimalToBCD(saleDetails.SubtotalSurcharge, 2, 6));
                }
                else
                {
                    saleDetails.SubtotalDiscount = saleDetails.SubtotalDiscount - saleDetails.SubtotalSurcharge;
                    saleParamsList.Add(0); //Discount
                    saleParamsList.Add(0);
                    saleParamsList.AddRange(UtilGMP.ConvertDecimalToBCD(0, 2, 6));
                    saleParamsList.AddRange(UtilGMP.ConvertDecimalToBCD(saleDetails.SubtotalDiscount, 2, 6));
                }
            }
            else
            {
                // With an exchange total, this layout writes the currency id with width 2, the
                // exchange amount and the discount. Surcharge is not written, and the subtotal
                // values are not changed.
                excPay = saleDetails.ExchangeTotalPayInTL;
                saleParamsList.AddRange(UtilGMP.ConvertIntToBCD(excPay.CurrencyId, 2));
                saleParamsList.AddRange(UtilGMP.ConvertDecimalToBCD(excPay.Amount, 2, 6));
                saleParamsList.AddRange(UtilGMP.ConvertDecimalToBCD(saleDetails.SubtotalDiscount, 2, 6));
            }

            string SERIAL;
            List<byte> ServiceBuff;
            int length;
            int lCount;
            // In old mode the service data sits inside the sale block. It holds the transferring
            // amount, then two zero bytes and the serial with AdjustText width 48. If the firm
            // name is non-empty, another two zero bytes and the firm name follow. Zeros then fill
            // the buffer up to 250 bytes, and a buffer that already has 250 or more bytes gets no
            // padding.
            if (serviceSale != null && oldCrSaleMode)//old FCR firmware mode
            {
                SERIAL = "";
                ServiceBuff = new List<byte>();
                saleParamsList.AddRange(UtilGMP.ConvertDecimalToBCD(serviceSale.TransferringAmount, 2, 6));
                SERIAL = UtilGMP.AdjustText(serviceSale.SerialNumber, 48);
                ServiceBuff.Add(0);
                ServiceBuff.Add(0);
                ServiceBuff.AddRange(UtilGMP.DefaultEncoding.GetBytes(SERIAL));
                if (0 < serviceSale.FirmName.Length)
                {
                    SERIAL = UtilGMP.AdjustText(serviceSale.FirmName, 48);
                    ServiceBuff.Add(0);
                    ServiceBuff.Add(0);
                    ServiceBuff.AddRange(UtilGMP.DefaultEncoding.GetBytes(SERIAL));
                }
                length = ServiceBuff.Count;
                for (lCount = length; lCount < 250; lCount++)
                {
                    ServiceBuff.Add(0);
                }
                saleParamsList.AddRange(ServiceBuff);
            }

            //payments
            int nonZeroPayments = 0;
            List<byte> paymentsList = new List<byte>();
            if (saleDetails.BankPayments != null)
            {
                // Each bank payment with a positive amount is written as acquirer id (width 2),
                // operation type (width 1), installment (width 1), points, currency code (width 2)
                // and amount. Points and amount use arguments 2 and 6. Payments with zero or
                // negative amounts are skipped and are not counted.
                for (int pInd = 0; pInd < saleDetails.BankPayments.Count; pInd++)
                {
                    BankPayment bankPaym = (BankPayment)saleDetails.BankPayments[pInd];
                    if (bankPaym.Amount <= 0)
                        continue;
                    paymentsList.AddRange(UtilGMP.ConvertIntToBCD(bankPaym.AcquirerId, 2));
                    paymentsList.AddRange(UtilGMP.ConvertIntToBCD(bankPaym.OperationType, 1));
                    paymentsList.AddRange(UtilGMP.ConvertIntToBCD(bankPaym.Installment, 1));
                    paymentsList.AddRange(UtilGMP.ConvertDecimalToBCD(bankPaym.PointsToUse, 2, 6));
                    paymentsList.AddRange(UtilGMP.ConvertIntToBCD(bankPaym.CurrencyCode, 2));
                    paymentsList.AddRange(UtilGMP.ConvertDecimalToBCD(bankPaym.Amount, 2, 6));
                    nonZeroPayments++;
                }
            }

            // The count byte goes in front only after the loop, because it counts just the
            // payments with a positive amount. Only those payments are written, so the count
            // matches the number of entries that follow. Example: three payments, one
            // with amount 0, gives count 2 followed by two entries.
            paymentsList.Insert(0, (byte)nonZeroPayments);

            // The payment count is written as a plain byte cast, not through ConvertIntToBCD like
            // the other counts in this block. Values above 255 wrap around in this cast.
            saleParamsList.AddRange(paymentsList);

            //sale items
            int nSaleItems = 0;
            if (saleDetails.TransactionItems != null)
                nSaleItems = saleDetails.TransactionItems.Count;
            // The item count is taken from the whole TransactionItems list, and every item is
            // written, so it matches the records that follow.
            saleParamsList.AddRange(UtilGMP.ConvertIntToBCD(nSaleItems, 1));

            //item surcharge discount
            int itmAdjustmentCountPos = 0;
            List<byte> itmAdjList = new List<byte>();

            
            for (int pInd = 0; pInd < nSaleItems; pInd++)
            {
                TransactionItem trxItem = (TransactionItem)saleDetails.TransactionItems[pInd];

                saleParamsList.AddRange(UtilGMP.ConvertIntToBCD(trxItem.PluNo, 3));
                // NewPluSale items send 0 here and their section after the product name. Other
                // items send their section here and 0 after the name. Each item therefore carries
                // its section once, and a non-NewPluSale item that skips the name block still has
                // it here.
                if (trxItem.ItemType == SaleItemType.NewPluSale)
                {
                    saleParamsList.AddRange(UtilGMP.ConvertIntToBCD(0, 1));
                }
                else
                {
                    saleParamsList.AddRange(UtilGMP.ConvertIntToBCD(trxItem.SectionId, 1));
                }
                string forAdd;
                byte systemValue;
                // With up to 40 items, every item gets the name block. With more than 40 items,
                // only NewPluSale items get it, and the others go straight to quantity and price.
                // For example, 41 items of which one is NewPluSale give exactly one name block.
                if (nSaleItems < 41  || nSaleItems > 40 && (trxItem.ItemType == SaleItemType.NewPluSale))
                {
                    forAdd = trxItem.ProductName;
                    systemValue = 0;

                    forAdd = UtilGMP.AdjustText(forAdd, 20);
                    saleParamsList.AddRange(UtilGMP.DefaultEncoding.GetBytes(forAdd));

                    // Non-extended sales send a 0 system byte. Extended sales send 250 or 252 for
                    // weighable items and 251 or 253 for all others, using the higher value of
                    // each pair when the item has a barcode.
                    if (!saleDetails.ExtendedVersion)
                    {
                        saleParamsList.Add(0);
                    }
                    else
                    {
                        bool withBarcode = trxItem.ProductBarcode.Length > 0;
                        if (trxItem.IsWeighable)
                        {
                            systemValue = withBarcode ? (byte)252 : (byte)250;
                        }
                        else
                        {
                            systemValue = withBarcode ? (byte)253 : (byte)251;
                        }

                        saleParamsList.Add(systemValue);
                    }

                    if (trxItem.ItemType == SaleItemType.NewPluSale)
                    {
                        saleParamsList.AddRange(UtilGMP.ConvertIntToBCD(trxItem.SectionId, 1));
                    }
                    else
                    {
                        saleParamsList.Add(0);
                    }
                    // When a barcode exists, its character count (width 1) and its text follow.
                    // Items without a barcode add nothing here, so record length varies from item
                    // to item.
                    if (trxItem.ProductBarcode.Length > 0)
                    {
                        string prdBarcodeStr = trxItem.ProductBarcode;
                        saleParamsList.AddRange(UtilGMP.ConvertIntToBCD(prdBarcodeStr.Length, 1));
                        prdBarcodeStr = UtilGMP.AdjustText(prdBarcodeStr, prdBarcodeStr.Length);
                        saleParamsList.AddRange(UtilGMP.DefaultEncoding.GetBytes(prdBarcodeStr));
                    }
                }
                //Quantity
                saleParamsList.AddRange(UtilGMP.ConvertDecimalToBCD(trxItem.Quantity, 3, 3));
                //Price BCD Currency Format
                saleParamsList.AddRange(UtilGMP.ConvertDecimalToBCD(trxItem.UnitPrice, 2, 6));

                // Only adjustments with a positive value are collected. Each is written as the
                // item index (width 1), AdjType plus 1 (width 1) and the value. For example, an
                // adjustment with AdjType 0 is sent as 1. The count of collected adjustments is
                // kept separately because the list is placed after all the items.
                if(null != trxItem.ItemAdjustment && trxItem.ItemAdjustment.AdjustmentValue > 0)
                {
                    itmAdjList.AddRange(UtilGMP.ConvertIntToBCD(pInd, 1));
                    itmAdjList.AddRange(UtilGMP.ConvertIntToBCD((int)trxItem.ItemAdjustment.AdjType+1, 1));

                    itmAdjList.AddRange(UtilGMP.ConvertDecimalToBCD(trxItem.ItemAdjustment.AdjustmentValue, 2, 6));
                    itmAdjustmentCountPos++;
                }
            }

            // Old mode leaves out the adjustment count and list entirely, even when items carry
            // adjustments. New mode always writes the count, including a count of 0.
            if (!FCRRequest.OldCrSaleMode)
            {
                saleParamsList.AddRange(UtilGMP.ConvertIntToBCD(itmAdjustmentCountPos, 1));
                if (itmAdjustmentCountPos > 0)
                {
                    saleParamsList.AddRange(itmAdjList);
                }
            }

            return saleParamsList;

        }

        #region  settings

        /// <summary>
        /// The products for this BlockNumber go into every block when the product list is
        /// non-empty. Sections, VAT groups, headers, cashiers, exchanges, other payment types,
        /// footers and the two settings objects go only into block 1, each only when present. The
        /// finished request is wrapped in 0xFF8A02, and MessageLength is left unchanged.
        /// </summary>
        internal List<byte> PrepareSettingsDownloadRequest(SettingData settingData)
        {
            List<byte> buff;
            buff = new List<byte>();
            buff.AddRange(GetHeadBytes(settingData.HeadItems));

            // Block count and block number use width 1 in old mode and width 2 otherwise, the same
            // choice PrepareSettingUploadRequest makes for the block number.
            if (oldCrSaleMode)
            {
                buff.AddRange(UtilGMP.GetNumberInTLV(0xDFE019, 1, settingData.BlockCount));
                buff.AddRange(UtilGMP.GetNumberInTLV(0xDFE01A, 1, settingData.BlockNumber));
            }
            else
            {
                buff.AddRange(UtilGMP.GetNumberInTLV(0xDFE019, 2, settingData.BlockCount));
                buff.AddRange(UtilGMP.GetNumberInTLV(0xDFE01A, 2, settingData.BlockNumber));
            }

            List<byte> buffInner;
            if (settingData.Products.Count > 0)
            {
                // Passing MAX_PLU_AT_PACKET as the limit makes GetProductBlock use width 1 for its
                // product count.
                buffInner = GetProductBlock(settingData.Products, settingData.BlockNumber, MAX_PLU_AT_PACKET, settingData.PluNameConstant);
                buff.AddRange(UtilGMP.GetDataInTLV(0xDFE01B, buffInner));
            }

            if (settingData.BlockNumber == 1)
            {
                List<byte> listBuff;
                if (settingData.Sections.Count > 0)
                {
                    listBuff = GetSectionBlock(settingData.Sections, settingData.SectionName11);
                    buff.AddRange(UtilGMP.GetDataInTLV(0xDFE01D, listBuff));
                }
                if (settingData.VatGroups.Count > 0)
                {
                    List<byte> vatGroupBlock;
                    vatGroupBlock = GetVatGrpBlock(settingData.VatGroups);
                    buff.AddRange(UtilGMP.GetDataInTLV(0xDFE01F, vatGroupBlock));
                }
                if (settingData.ReceipHeaders.Count > 0)
                {
                    List<byte> rcptHeaderBlock;
                    rcptHeaderBlock = GetRcptHeaderBlock(settingData.ReceipHeaders);
                    buff.AddRange(UtilGMP.GetDataInTLV(0xDFE04A, rcptHeaderBlock));
                }
                if (settingData.Cashiers.Count > 0)
                {
                    List<byte> cashierBlock;
                    cashierBlock = GetCashierBlock(settingData.Cashiers);
                    buff.AddRange(UtilGMP.GetDataInTLV(0xDFE04B, cashierBlock));
                }
                if (settingData.Exchanges.Count > 0)
                {
                   List<byte> exchangeBlock;
                    exchangeBlock = GetExchangeBlock(settingData.Exchanges);
                    buff.AddRange(UtilGMP.GetDataInTLV(0xDFE04C, exchangeBlock));
                }
                if (settingData.OtherPayTypes.Count > 0)
                {
                    List<byte> otherPayBlock;
                    otherPayBlock = GetOtherPayBlock(settingData.OtherPayTypes);
                    buff.AddRange(UtilGMP.GetDataInTLV(0xDFE05E, otherPayBlock));
                }
                if (settingData.ReceiptFooters.Count > 0)
                {
                    List<byte> rcptHeaderBlock;
                    rcptHeaderBlock = GetRcptFooterBlock(settingData.ReceiptFooters);
                    buff.AddRange(UtilGMP.GetDataInTLV(0xDFE049, rcptHeaderBlock));
                }
                if (settingData.OtherSettings != null)
                {
                    List<byte> otherSettings;
                    otherSettings = GetOtherSettings(settingData.OtherSettings);
                    buff.AddRange(UtilGMP.GetDataInTLV(0xDFE04D, otherSettings));
                }
                if (settingData.ProgramSettings != null)
                {
                    List<byte> programSettings;
                    programSettings = GetProgramSettings(settingData.ProgramSettings);
                    buff.AddRange(UtilGMP.GetDataInTLV(0xDFE04F, programSettings));
                }
            }
            List<byte> compReq;
            compReq = new List<byte>();
            compReq.AddRange(UtilGMP.GetDataInTLV(0xFF8A02, buff));

            return compReq;
        }

        /// <summary>
        /// Asks for one settings block by number, using only the header and the block number under
        /// 0xFF8A09. The width of the block number follows OldCrSaleMode in the same way as in the
        /// download request.
        /// </summary>
        internal List<byte> PrepareSettingUploadRequest(int blockNumber, HeadBlock headItems)
        {
            List<byte> buff;
            buff = new List<byte>();
            buff.AddRange(GetHeadBytes(headItems));

            if (oldCrSaleMode)
            {
                buff.AddRange(UtilGMP.GetNumberInTLV(0xDFE01A, 1, blockNumber));
            }
            else
            {
                buff.AddRange(UtilGMP.GetNumberInTLV(0xDFE01A, 2, blockNumber));
            }

            List<byte> fiscalReq;
            fiscalReq = new List<byte>();
            fiscalReq.AddRange(UtilGMP.GetDataInTLV(0xFF8A09, buff));

            return fiscalReq;
        }

        /// <summary>
        /// Writes at most maxPluToAdd products, starting at the first product of block blockNr,
        /// then inserts the number actually written in front. Each product is written as barcode
        /// (width 7), PLU (3), section (1), flag (1), a zero byte, stock (3, 4), the name fields
        /// and the price (2, 6).
        /// </summary>
        internal List<byte> GetProductBlock(List<CrProduct> products, int blockNr, int maxPluToAdd, bool pluNameConstant)
        {
            List<byte> buff;
            buff = new List<byte>();
            int sendedPlu = 0;
            // Blocks are numbered from 1. For example, block 3 with 25 products per block starts
            // at index 50, and a blockNr whose start is past the end of the list gives a count of
            // 0.
            for (int pInd = (blockNr - 1) * maxPluToAdd; pInd < products.Count; pInd++)
            {
                try
                {
                    CrProduct prd;
                    long brcd;
                    prd = products[pInd];
                    brcd = 0;
                    // An empty barcode is sent as 0. A barcode that is not numeric throws before
                    // any byte of that product is added, so the catch skips the whole product and
                    // it is not counted.
                    if (prd.Barcode.Length > 0)
                    {
                        brcd = Convert.ToInt64(prd.Barcode);
                    }
                    buff.AddRange(UtilGMP.ConvertLongToBCD(brcd, 7));
                    buff.AddRange(UtilGMP.ConvertIntToBCD(prd.PluNo, 3));
                    buff.AddRange(UtilGMP.ConvertIntToBCD(prd.Section, 1));
                    buff.AddRange(UtilGMP.ConvertIntToBCD(prd.PluFlag, 1));
                    buff.AddRange(UtilGMP.ConvertIntToBCD(0, 1));
                    buff.AddRange(UtilGMP.ConvertDecimalToBCD(prd.Stock, 3, 4));
                    string plu = prd.ProductName;

                    // With pluNameConstant set, the stock control byte is written and the name
                    // goes through AdjustText with width 11. Otherwise the name is cut to 20
                    // characters, and its character count is written in front of it with no stock
                    // control byte.
                    if (pluNameConstant)//if receipt protocol is not forward compatible, the name length will not change.
                    {
                        buff.AddRange(UtilGMP.ConvertIntToBCD(prd.StockControl, 1));
                        plu = UtilGMP.AdjustText(plu, 11);
                    }
                    else
                    {
                        if (plu.Length > 20)
                        {
                            plu = plu.Substring(0, 20);
                        }
                        buff.AddRange(UtilGMP.ConvertIntToBCD(plu.Length, 1));
                    }

                    buff.AddRange(UtilGMP.DefaultEncoding.GetBytes(plu));
                    buff.AddRange(UtilGMP.ConvertDecimalToBCD(prd.Price, 2, 6));
                    sendedPlu++;
                    // The break ends the loop once maxPluToAdd products have been written, so a
                    // block never holds more than that many.
                    if (sendedPlu >= maxPluToAdd)
                    {
                        break;
                    }
                }
                catch
                {

                }
            }
            if (MAX_PLU_AT_PACKET == maxPluToAdd)
            {
                //This exception is for firmware incompatibility.
                buff.InsertRange(0, UtilGMP.ConvertIntToBCD(sendedPlu, 1));
            }
            else
            {
                buff.InsertRange(0, UtilGMP.ConvertIntToBCD(sendedPlu, 3));
            }
            return buff;
        }

        /// <summary>
        /// Each section is written as a combined id and VAT byte, the name, an optional limit and
        /// the price, with the section count inserted in front.
        /// </summary>
        private List<byte> GetSectionBlock(List<CrSection> sections, bool sectionName11)
        {
            List<byte> buff;
            buff = new List<byte>();
            int sectInd = 0;
            for (int pInd = 0; pInd < sections.Count; pInd++)
            {
                try
                {
                    CrSection crSection;
                    crSection = sections[pInd];
                    // Section id and VAT group are packed into one value as SectionId times 10
                    // plus VatGroup. For example, section 3 with VAT group 2 gives 32.
                    buff.AddRange(UtilGMP.ConvertIntToBCD(crSection.SectionId * 10 + crSection.VatGroup, 1));
                    string sectionName = crSection.Name;
                    if (sectionName11)//if receipt protocol is not forward compatible, the name length will not change.
                    {
                        sectionName = UtilGMP.AdjustText(sectionName, 11);
                    }
                    else
                    {
                        sectionName = UtilGMP.AdjustText(sectionName, 17);
                    }

                    buff.AddRange(UtilGMP.DefaultEncoding.GetBytes(sectionName));

                    // The limit is written only with sectionName11, that is, together with the
                    // 11-character names. With 17-character names, the name is followed directly
                    // by the price.
                    if (sectionName11)//if receipt protocol is not forward compatible, limit will not send.
                    {
                        buff.AddRange(UtilGMP.ConvertDecimalToBCD(crSection.Limit, 2, 6));
                    }
                    buff.AddRange(UtilGMP.ConvertDecimalToBCD(crSection.Price, 2, 6));
                    sectInd++;
                }
                catch
                {

                }
            }
            buff.InsertRange(0, UtilGMP.ConvertIntToBCD(sectInd, 1));
            return buff;
        }

        /// <summary>
        /// Each VAT group is written as its number (width 1) and its rate times 100 (width 2). For
        /// example, a rate of 18 is sent as 1800. The group count is inserted in front.
        /// </summary>
        private List<byte> GetVatGrpBlock(List<CrVatGroup> vatGroups)
        {
            List<byte> buff;
            buff = new List<byte>();
            int vatGrInd = 0;
            for (int pInd = 0; pInd < vatGroups.Count; pInd++)
            {
                try
                {
                    CrVatGroup crVatGroup;
                    crVatGroup = vatGroups[pInd];
                    buff.AddRange(UtilGMP.ConvertIntToBCD(crVatGroup.No, 1));
                    buff.AddRange(UtilGMP.ConvertIntToBCD(crVatGroup.VatRate*100, 2));
                    vatGrInd++;
                }
                catch
                {

                }
            }
            buff.InsertRange(0, UtilGMP.ConvertIntToBCD(vatGrInd, 1));
            return buff;
        }

        /// <summary>
        /// Each header line is written as its line number (width 1) and its text with AdjustText
        /// width 24. Only entries that complete without an exception are counted.
        /// </summary>
        private List<byte> GetRcptHeaderBlock(List<CrReceiptHeader> headers)
        {
            List<byte> buff;
            buff = new List<byte>();
            int lineCount = 0;
            for (int pInd = 0; pInd < headers.Count; pInd++)
            {
                try
                {
                    CrReceiptHeader header;
                    header = headers[pInd];
                    buff.AddRange(UtilGMP.ConvertIntToBCD(header.LineNo, 1));
                    string lineText = header.LineText;
                    lineText = UtilGMP.AdjustText(lineText, 24);
                    buff.AddRange(UtilGMP.DefaultEncoding.GetBytes(lineText));
                    lineCount++;
                }
                catch
                {

                }
            }
            buff.InsertRange(0, UtilGMP.ConvertIntToBCD(lineCount, 1));
            return buff;
        }

        /// <summary>
        /// Footer lines use the same layout as header lines: line number, then text with AdjustText
        /// width 24, with the count inserted in front.
        /// </summary>
        private List<byte> GetRcptFooterBlock(List<CrReceiptFooter> footers)
        {
            List<byte> buff;
            buff = new List<byte>();
            int lineCount = 0;
            for (int pInd = 0; pInd < footers.Count; pInd++)
            {
                try
                {
                    CrReceiptFooter footer;
                    footer = footers[pInd];
                    buff.AddRange(UtilGMP.ConvertIntToBCD(footer.LineNo, 1));
                    string lineText = footer.LineText;
                    lineText = UtilGMP.AdjustText(lineText, 24);
                    buff.AddRange(UtilGMP.DefaultEncoding.GetBytes(lineText));
                    lineCount++;
                }
                catch
                {

                }
            }
            buff.InsertRange(0, UtilGMP.ConvertIntToBCD(lineCount, 1));
            return buff;
        }

        /// <summary>
        /// Old mode writes each cashier as id (width 1), name (width 11) and the password as a
        /// number with width 2. New mode writes id (width 2), name (width 16) and the password as
        /// text with width 10. The count width follows the same mode.
        /// </summary>
        private List<byte> GetCashierBlock(List<CrCashier> cashiers)
        {
            List<byte> buff;
            buff = new List<byte>();
            int cashier = 0;
            for (int pInd = 0; pInd < cashiers.Count; pInd++)
            {
                try
                {
                    // The limit of 128 checks the list index, not the count written. Entries
                    // skipped by the catch still use up places in the first 128.
                    if (pInd >= 128)//cashier limit specified in document..
                    {
                        break;
                    }
                    CrCashier crCashier;
                    crCashier = cashiers[pInd];
                    if (oldCrSaleMode)
                    {
                        // The password is parsed before any byte is written. A non-numeric
                        // password in old mode therefore skips the whole cashier without leaving
                        // partial bytes.
                        int password = System.Int32.Parse(crCashier.Password);
                        buff.AddRange(UtilGMP.ConvertIntToBCD(crCashier.Id, 1));
                        string cashierName = UtilGMP.AdjustText(crCashier.Name, 11);
                        buff.AddRange(UtilGMP.DefaultEncoding.GetBytes(cashierName));
                        buff.AddRange(UtilGMP.ConvertIntToBCD(password, 2));
                    }
                    else
                    {
                        buff.AddRange(UtilGMP.ConvertIntToBCD(crCashier.Id, 2));
                        string cashierName = UtilGMP.AdjustText(crCashier.Name, 16);
                        buff.AddRange(UtilGMP.DefaultEncoding.GetBytes(cashierName));
                        string cashierPassword = UtilGMP.AdjustText(crCashier.Password, 10);
                        buff.AddRange(UtilGMP.DefaultEncoding.GetBytes(cashierPassword));

                    }
                    cashier++;
                }
                catch
                {

                }
            }
            if (oldCrSaleMode)
            {
                buff.InsertRange(0, UtilGMP.ConvertIntToBCD(cashier, 1));
            }
            else
            {
                buff.InsertRange(0, UtilGMP.ConvertIntToBCD(cashier, 2));
            }

            return buff;
        }

        /// <summary>
        /// Each exchange is written as id (width 1), name with AdjustText width 6 and rate with
        /// arguments 4 and 6. The count is inserted in front.
        /// </summary>
        private List<byte> GetExchangeBlock(List<CrExchange> exchanges)
        {
            List<byte> buff;
            buff = new List<byte>();
            int exCount = 0;
            for (int pInd = 0; pInd < exchanges.Count; pInd++)
            {
                try
                {
                    CrExchange exchange;
                    exchange = exchanges[pInd];
                    buff.AddRange(UtilGMP.ConvertIntToBCD(exchange.Id, 1));
                    string exchangeName = UtilGMP.AdjustText(exchange.Name, 6);
                    buff.AddRange(UtilGMP.DefaultEncoding.GetBytes(exchangeName));
                    buff.AddRange(UtilGMP.ConvertDecimalToBCD(exchange.Rate, 4, 6));
                    exCount++;
                }
                catch
                {

                }
            }
            buff.InsertRange(0, UtilGMP.ConvertIntToBCD(exCount, 1));
            return buff;
        }

        /// <summary>
        /// Each other payment type is written as id (width 1) and name with AdjustText width 15.
        /// The count is inserted in front.
        /// </summary>
        private List<byte> GetOtherPayBlock(List<CrOtherPayType> otherPayments)
        {
            List<byte> buff;
            buff = new List<byte>();
            int pCount = 0;
            for (int pInd = 0; pInd < otherPayments.Count; pInd++)
            {
                try
                {
                    CrOtherPayType  otherPay;
                    otherPay = otherPayments[pInd];
                    buff.AddRange(UtilGMP.ConvertIntToBCD(otherPay.Id, 1));
                    string payName = UtilGMP.AdjustText(otherPay.Name, 15);
                    buff.AddRange(UtilGMP.DefaultEncoding.GetBytes(payName));
                    pCount++;
                }
                catch
                {

                }
            }
            buff.InsertRange(0, UtilGMP.ConvertIntToBCD(pCount, 1));
            return buff;
        }

        /// <summary>
        /// Writes a fixed record with no count: receipt limit, default discount and surcharge times
        /// 100 (width 2 each), and two zero bytes. Then come stock control, printer quality, and
        /// the flags for open drawer, barcode printing and invoice copy. The three special barcode
        /// values (width 2 each) come last. Flags are written as single bytes, 1 or 0.
        /// </summary>
        private List<byte> GetOtherSettings(CROtherSettings crOtherSettings)
        {
            List<byte> buff;
            buff = new List<byte>();
            buff.AddRange(UtilGMP.ConvertDecimalToBCD(crOtherSettings.ReceiptLimit, 2, 6));
            buff.AddRange(UtilGMP.ConvertIntToBCD(crOtherSettings.DefaultDiscount*100, 2));
            buff.AddRange(UtilGMP.ConvertIntToBCD(crOtherSettings.DefaultSurcharge*100, 2));
            buff.Add(0);
            buff.Add(0);
            buff.Add(crOtherSettings.StockControl ? (byte)1 : (byte)0);
            buff.AddRange(UtilGMP.ConvertIntToBCD(crOtherSettings.PrinterQuality, 1));
            buff.Add(crOtherSettings.OpenDrawerOnPay ? (byte)1 : (byte)0);
            buff.Add(crOtherSettings.PrintPluBarcodeOnSale ? (byte)1 : (byte)0);
            buff.Add(crOtherSettings.PrintInvoiceCopy ? (byte)1 : (byte)0);

            buff.AddRange(UtilGMP.ConvertIntToBCD(crOtherSettings.SpecBrcdScale, 2));
            buff.AddRange(UtilGMP.ConvertIntToBCD(crOtherSettings.SpecBrcdAmount, 2));
            buff.AddRange(UtilGMP.ConvertIntToBCD(crOtherSettings.SpecBrcdCount, 2));
            return buff;
        }

        /// <summary>
        /// Writes only the options whose Send flag is set, each as its PrgOptions id followed by
        /// its value, and inserts the count in front. For example, with only SendWayBill and
        /// SendReceiptLimit set, the block is count 2, then id 3 with a 1 or 0 byte, then id 9 with
        /// the limit amount.
        /// </summary>
        private List<byte> GetProgramSettings(CRProgramSettings crProgramSettings)
        {
            int iPrgCount = 0;
            List<byte> buff;
            buff = new List<byte>();
            if (crProgramSettings.SendOpenDrawerOnCredit)
            {
                buff.AddRange(UtilGMP.ConvertIntToBCD((int)PrgOptions.PrgOptOpenDrawerOnCredit, 1));
                buff.Add(crProgramSettings.OpenDrawerOnCredit ? (byte)1 : (byte)0);
                iPrgCount++;
            }
            if (crProgramSettings.SendAutoRcptCutting)
            {
                buff.AddRange(UtilGMP.ConvertIntToBCD((int)PrgOptions.PrgOptAutoRcptCutting, 1));
                buff.Add(crProgramSettings.AutoRcptCutting ? (byte)1 : (byte)0);
                iPrgCount++;
            }
            if (crProgramSettings.SendWayBill)
            {
                buff.AddRange(UtilGMP.ConvertIntToBCD((int)PrgOptions.PrgOptWayBill, 1));
                buff.Add(crProgramSettings.WayBill ? (byte)1 : (byte)0);
                iPrgCount++;
            }
            if (crProgramSettings.SendVatDistInSale)
            {
                buff.AddRange(UtilGMP.ConvertIntToBCD((int)PrgOptions.PrgOptVatDistInSale, 1));
                buff.Add(crProgramSettings.VatDistInSale ? (byte)1 : (byte)0);
                iPrgCount++;
            }
            if (crProgramSettings.SendStockControl)
            {
                buff.AddRange(UtilGMP.ConvertIntToBCD((int)PrgOptions.PrgOptStockControl, 1));
                buff.Add(crProgramSettings.StockControl ? (byte)1 : (byte)0);
                iPrgCount++;
            }
            if (crProgramSettings.SendOpenDrwOnCash)
            {
                buff.AddRange(UtilGMP.ConvertIntToBCD((int)PrgOptions.PrgOptOpenDrwOnCash, 1));
                buff.Add(crProgramSettings.OpenDrwOnCash ? (byte)1 : (byte)0);
                iPrgCount++;
            }
            if (crProgramSettings.SendPrintBrcdOnSale)
            {
                buff.AddRange(UtilGMP.ConvertIntToBCD((int)PrgOptions.PrgOptPrintBrcdOnSale, 1));
                buff.Add(crProgramSettings.PrintBrcdOnSale ? (byte)1 : (byte)0);
                iPrgCount++;
            }
            if (crProgramSettings.SendInvoiceMerchntCopy)
            {
                buff.AddRange(UtilGMP.ConvertIntToBCD((int)PrgOptions.PrgOptInvoiceMerchntCopy, 1));
                buff.Add(crProgramSettings.InvoiceMerchntCopy ? (byte)1 : (byte)0);
                iPrgCount++;
            }
            if (crProgramSettings.SendReceiptLimit)
            {
                buff.AddRange(UtilGMP.ConvertIntToBCD((int)PrgOptions.PrgOptReceiptLimit, 1));
                buff.AddRange(UtilGMP.ConvertDecimalToBCD(crProgramSettings.ReceiptLimit, 2, 6));
                iPrgCount++;
            }
            if (crProgramSettings.SendPrinterQuality)
            {
                buff.AddRange(UtilGMP.ConvertIntToBCD((int)PrgOptions.PrgOptPrinterQuality, 1));
                buff.AddRange(UtilGMP.ConvertIntToBCD(crProgramSettings.PrinterQuality, 1));
                iPrgCount++;
            }
            if (crProgramSettings.SendDiscountRate)
            {
                buff.AddRange(UtilGMP.ConvertIntToBCD((int)PrgOptions.PrgOptDiscountRate, 1));
                // Discount and surcharge rates are multiplied by 100, as in GetOtherSettings. For
                // example, 5 is sent as 500.
                buff.AddRange(UtilGMP.ConvertIntToBCD(crProgramSettings.DiscountRate*100, 2));
                iPrgCount++;
            }
            if (crProgramSettings.SendSurchargeRate)
            {
                buff.AddRange(UtilGMP.ConvertIntToBCD((int)PrgOptions.PrgOptSurchargeRate, 1));
                buff.AddRange(UtilGMP.ConvertIntToBCD(crProgramSettings.SurchargeRate*100, 2));
                iPrgCount++;
            }
            if (crProgramSettings.SendSpecBrcdScale)
            {
                buff.AddRange(UtilGMP.ConvertIntToBCD((int)PrgOptions.PrgOptSpecBrcdScale, 1));
                buff.AddRange(UtilGMP.ConvertIntToBCD(crProgramSettings.SpecBrcdScale, 2));
                iPrgCount++;
            }
            if (crProgramSettings.SendSpecBrcdAmount)
            {
                buff.AddRange(UtilGMP.ConvertIntToBCD((int)PrgOptions.PrgOptSpecBrcdAmount, 1));
                buff.AddRange(UtilGMP.ConvertIntToBCD(crProgramSettings.SpecBrcdAmount, 2));
                iPrgCount++;
            }
            if (crProgramSettings.SendSpecBrcdCount)
            {
                buff.AddRange(UtilGMP.ConvertIntToBCD((int)PrgOptions.PrgOptSpecBrcdCount, 1));
                buff.AddRange(UtilGMP.ConvertIntToBCD(crProgramSettings.SpecBrcdCount, 2));
                iPrgCount++;
            }
            buff.InsertRange(0, UtilGMP.ConvertIntToBCD(iPrgCount, 1));
            return buff;
        }

        #endregion  //settings

        /// <summary>
        /// Writes only the sequence and date, without calling GetHeadBytes. A zero sequence is
        /// therefore sent as 0, and MessageLength is not updated.
        /// </summary>
        internal List<byte> PrepareFiscalReference()
        {
            List<byte> buff;
            buff = new List<byte>();

            buff.AddRange(UtilGMP.GetNumberInTLV(0xDF8208, 3, sequence));
            buff.AddRange(UtilGMP.GetDateTimeInTLV(SystemDate, 0xDF8209, 0xDF820A));

            List<byte> messageBody;
            messageBody = new List<byte>();
            messageBody.AddRange(UtilGMP.GetDataInTLV(0xFF8A05, buff));

            return messageBody;
        }

        /// <summary>
        /// Uses the same outer tag 0xFF8A06 as the sale request but carries only the header and the
        /// reference number, without any sale block.
        /// </summary>
        internal List<byte> PrepareSaleResult(HeadBlock headItems, int refNumber)
        {
            List<byte> buff;
            buff = new List<byte>();
            buff.AddRange(GetHeadBytes(headItems));
            buff.AddRange(UtilGMP.GetNumberInTLV(0xDFE008, 3, refNumber));
            MessageLength = buff.Count;
            List<byte> fiscalReq;
            fiscalReq = new List<byte>();
            fiscalReq.AddRange(UtilGMP.GetDataInTLV(0xFF8A06, buff));

            return fiscalReq;
        }

        /// <summary>
        /// Setting ProductVersion to -1 makes GetHeadBytes skip all three version tags, so tag
        /// 0xDFE004 appears only once, carrying reportType with width 1. The change stays on the
        /// caller's HeadBlock after the call.
        /// </summary>
        internal List<byte> PrepareXZReport(HeadBlock headItems, int reportType, int zNumber)
        {
            List<byte> buff;
            buff = new List<byte>();
            headItems.ProductVersion = -1;
            buff.AddRange(GetHeadBytes(headItems));
            buff.AddRange(UtilGMP.GetNumberInTLV(0xDFE004, 1, reportType));

            // A Z number is added only for reportType 0 and only when zNumber is 0 or greater.
            // Passing -1 leaves it out.
            if (reportType == 0 && zNumber > -1)
            {
                buff.AddRange(UtilGMP.GetNumberInTLV(0xDF820B, 2, zNumber));
            }
            MessageLength = buff.Count;
            List<byte> fiscalReq;
            fiscalReq = new List<byte>();
            fiscalReq.AddRange(UtilGMP.GetDataInTLV(0xFF8A08, buff));

            return fiscalReq;
        }

        /// <summary>
        /// Writes the copy type byte followed by arguments that depend on the type, all under
        /// 0xDFE061. ERU_TYPE_SUMMARY and unlisted types send only the type byte.
        /// </summary>
        internal List<byte> PrepareEruCopy(EruCopyType copyType, object[] arguments)
        {
            List<byte> buff;
            buff = new List<byte>();
            buff.AddRange(UtilGMP.GetNumberInTLV(0xDF8208, 3, sequence));
            buff.AddRange(UtilGMP.GetDateTimeInTLV(SystemDate, 0xDF8209, 0xDF820A));
            List<byte> copyBlock;
            copyBlock = new List<byte>();

            copyBlock.AddRange(UtilGMP.ConvertIntToBCD((int)copyType, 1));//copy type

            switch (copyType)
            {
                case EruCopyType.ERU_TYPE_ZR:
                    // The four arguments are unboxed as int, so each must be a boxed int. Any
                    // other type throws an InvalidCastException. They are written in the order
                    // first Z, last Z, first receipt and last receipt, with width 2 each.
                    copyBlock.AddRange(UtilGMP.ConvertIntToBCD((int)arguments[0], 2));//firstZ
                    copyBlock.AddRange(UtilGMP.ConvertIntToBCD((int)arguments[1], 2));//lastZ
                    copyBlock.AddRange(UtilGMP.ConvertIntToBCD((int)arguments[2], 2));//firstReceipt
                    copyBlock.AddRange(UtilGMP.ConvertIntToBCD((int)arguments[3], 2));//lastReceipt
                    break;
                case EruCopyType.ERU_TYPE_DATE:
                case EruCopyType.ERU_TYPE_Z_DETAIL:
                case EruCopyType.ERU_TYPE_RECEIPT_DETAIL:
                    // The three date-based types expect two DateTime arguments. Each date is
                    // written as its date part followed by its time part, the start before the
                    // end.
                    DateTime dtStart = (DateTime)arguments[0];
                    DateTime dtEnd = (DateTime)arguments[1];
                    copyBlock.AddRange(UtilGMP.DateToBCD(dtStart, false));
                    copyBlock.AddRange(UtilGMP.TimeToBCD(dtStart, false));
                    copyBlock.AddRange(UtilGMP.DateToBCD(dtEnd, false));
                    copyBlock.AddRange(UtilGMP.TimeToBCD(dtEnd, false));
                    break;

                case EruCopyType.ERU_TYPE_SUMMARY:
                    break;
                default:
                    break;
            }

            buff.AddRange(UtilGMP.GetDataInTLV(0xDFE061, copyBlock));
            MessageLength = buff.Count;
            List<byte> fiscalReq;
            fiscalReq = new List<byte>();
            fiscalReq.AddRange(UtilGMP.GetDataInTLV(0xFF8A14, buff));

            return fiscalReq;
        }

        internal List<byte> PrepareExternalPrnSettings(string ip, int port, bool autoCutter)
        {
            List<byte> buff;
            buff = new List<byte>();
            buff.AddRange(UtilGMP.GetNumberInTLV(0xDF8208, 3, sequence));
            buff.AddRange(UtilGMP.GetDateTimeInTLV(SystemDate, 0xDF8209, 0xDF820A));
            List<byte> copyBlock;
            copyBlock = new List<byte>();

            string ipStr = ip;
            string[] parts = ipStr.Split(new char[1] { '.' });
            ipStr = "";
            for (int pInx = 0; pInx < parts.Length; pInx++)
            {
                ipStr += parts[pInx].PadLeft(3, '0');
            }

            copyBlock.AddRange(UtilGMP.StringToBcd(ipStr, 6));
            copyBlock.AddRange(UtilGMP.ConvertIntToBCD(port, 2));
            // The auto cutter setting is sent as 1 or 0 with width 1, after the port (width 2).
            copyBlock.AddRange(UtilGMP.ConvertIntToBCD(autoCutter ? 1 : 0, 1));

            buff.AddRange(UtilGMP.GetDataInTLV(0xDFE062, copyBlock));
            MessageLength = buff.Count;
            List<byte> fiscalReq;
            fiscalReq = new List<byte>();
            fiscalReq.AddRange(UtilGMP.GetDataInTLV(0xFF8A15, buff));

            return fiscalReq;
        }

        internal List<byte> PreparZTime(string zTime, bool zConfirmationFlag, bool hardCopyFlag)
        {
            List<byte> buff;
            buff = new List<byte>();
            buff.AddRange(UtilGMP.GetNumberInTLV(0xDF8208, 3, sequence));
            buff.AddRange(UtilGMP.GetDateTimeInTLV(SystemDate, 0xDF8209, 0xDF820A));
            List<byte> copyBlock;
            copyBlock = new List<byte>();

            string zTimeStr = zTime;
            // Each colon-separated part is padded to 2 digits before being passed to StringToBcd
            // with width 2. For example, "9:5" becomes "0905".
            string[] parts = zTimeStr.Split(new char[1] { ':' });
            zTimeStr = "";
            for (int pInx = 0; pInx < parts.Length; pInx++)
            {
                zTimeStr += parts[pInx].PadLeft(2, '0');
            }

            copyBlock.AddRange(UtilGMP.StringToBcd(zTimeStr, 2));
            // The two flags follow the time as single values, 1 or 0, under 0xDFE063.
            copyBlock.AddRange(UtilGMP.ConvertIntToBCD(zConfirmationFlag ? 1 : 0, 1));
            copyBlock.AddRange(UtilGMP.ConvertIntToBCD(hardCopyFlag ? 1 : 0, 1));
            buff.AddRange(UtilGMP.GetDataInTLV(0xDFE063, copyBlock));
            MessageLength = buff.Count;
            List<byte> fiscalReq;
            fiscalReq = new List<byte>();
            fiscalReq.AddRange(UtilGMP.GetDataInTLV(0xFF8A16, buff));

            return fiscalReq;
        }


        /// <summary>
        /// Sends the sequence, the date and the Z number (width 2) under 0xFF8A03. It does not call
        /// GetHeadBytes, so a zero sequence stays 0.
        /// </summary>
        internal List<byte> PrepareTranFileRequest(int zNumber)
        {
            List<byte> buff;
            buff = new List<byte>();

            buff.AddRange(UtilGMP.GetNumberInTLV(0xDF8208, 3, Sequence));
            buff.AddRange(UtilGMP.GetDateTimeInTLV(SystemDate, 0xDF8209, 0xDF820A));
            buff.AddRange(UtilGMP.GetNumberInTLV(0xDF820B, 2, zNumber));

            MessageLength = buff.Count;
            List<byte> fiscalReq;
            fiscalReq = new List<byte>();
            fiscalReq.AddRange(UtilGMP.GetDataInTLV(0xFF8A03, buff));

            return fiscalReq;
        }

        /// <summary>
        /// The parameter named detail hides the field of the same name, so this method uses only
        /// the list passed in and leaves Details untouched. A null list sends just the operation
        /// type byte.
        /// </summary>
        internal List<byte> PrepareFastOps(FastOperation operationType, List<byte> detail )
        {
            List<byte> buff;
            buff = new List<byte>();

            buff.AddRange(UtilGMP.GetNumberInTLV(0xDF8208, 3, Sequence));

            List<byte> fastReq;
            fastReq = new List<byte>();

            fastReq.AddRange(UtilGMP.ConvertIntToBCD((int)operationType, 1));
            if (detail != null)
            {
                fastReq.AddRange(detail);
            }

            buff.AddRange(UtilGMP.GetDataInTLV(0xDFE05B, fastReq));

            MessageLength = buff.Count;
            List<byte> fiscalReq;
            fiscalReq = new List<byte>();
            fiscalReq.AddRange(UtilGMP.GetDataInTLV(0xFF8A0C, buff));

            return fiscalReq;
        }

        /// <summary>
        /// Each slip line is written as a style byte, then the text, then 0x0A. All lines go under
        /// 0xDFE05C with only the sequence in front, and no date.
        /// </summary>
        internal List<byte> PrepareSlipMessage(SlipInfo slipInfo)
        {
            List<byte> buff;
            buff = new List<byte>();

            buff.AddRange(UtilGMP.GetNumberInTLV(0xDF8208, 3, Sequence));

            List<byte> Content;
            Content = new List<byte>();

            //line feed is used as seperator.

            for (int pI = 0; pI < slipInfo.Lines.Count; pI++)
            {
                Content.Add((byte)slipInfo.Lines[pI].TextStyle);
                //Text is padded with null characters.
                string linetext = slipInfo.Lines[pI].LineText;
                // Longer lines are cut and shorter ones padded, so every line has exactly 48
                // characters before encoding.
                if (linetext.Length > 48)
                {
                    linetext = linetext.Substring(0, 48);
                }
                if (linetext.Length < 48)
                {
                    linetext = linetext.PadRight(48, '\0');
                }
                Content.AddRange(UtilGMP.DefaultEncoding.GetBytes(linetext));
                Content.Add(0x0A);
            }

            buff.AddRange(UtilGMP.GetDataInTLV(0xDFE05C, Content));

            MessageLength = buff.Count;
            List<byte> fiscalReq;
            fiscalReq = new List<byte>();
            fiscalReq.AddRange(UtilGMP.GetDataInTLV(0xFF8A0D, buff));

            return fiscalReq;
        }

        /// <summary>
        /// setValue is read as a set of SettingItem flags. Every selected item adds its tag with
        /// value 0 and width 1. The version tags are written before the data tags. For example, a
        /// value covering only Section and Cashier adds 0xDFE01D and 0xDFE04B.
        /// </summary>
        internal List<byte> PrepareRemoveSettings(int setValue)
        {
            List<byte> buff;
            buff = new List<byte >();

            SettingItem wholeSet = (SettingItem)setValue;

            buff.AddRange(UtilGMP.GetNumberInTLV(0xDF8208, 3, Sequence));

            checkAndAddTag(wholeSet, SettingItem.VatgroupVersion, 0xDFE006, buff);
            checkAndAddTag(wholeSet, SettingItem.SectionVersion, 0xDFE005, buff);
            checkAndAddTag(wholeSet, SettingItem.ProductVersion, 0xDFE004, buff);

            checkAndAddTag(wholeSet, SettingItem.Vatgroup, 0xDFE01F, buff);
            checkAndAddTag(wholeSet, SettingItem.Section, 0xDFE01D, buff);
            checkAndAddTag(wholeSet, SettingItem.Product, 0xDFE01B, buff);
            checkAndAddTag(wholeSet, SettingItem.ReceiptHeader, 0xDFE04A, buff);
            checkAndAddTag(wholeSet, SettingItem.Cashier, 0xDFE04B, buff);
            checkAndAddTag(wholeSet, SettingItem.Exchange, 0xDFE04C, buff);
            checkAndAddTag(wholeSet, SettingItem.OtherPayments, 0xDFE05E, buff);

            MessageLength = buff.Count;
            List<byte> fiscalReq;
            fiscalReq = new List<byte>();
            fiscalReq.AddRange(UtilGMP.GetDataInTLV(0xFF8A0E, buff));

            return fiscalReq;
        }

        private void checkAndAddTag(SettingItem wholeSet, SettingItem checkItem, int settingTag, List<byte> body)
        {
            // A tag is added only when all bits of checkItem are present in wholeSet, not just
            // some of them.
            if ((wholeSet & checkItem) == checkItem)
            {
                body.AddRange(UtilGMP.GetNumberInTLV(settingTag, 1, 0));
            }
        }

        /// <summary>
        /// Sends one 1024-byte slice of fileBytes. Block numbers start at 1, and the block count
        /// and number are written with width 2.
        /// </summary>
        internal List<byte> PrepareSendBitmap(int blockNr,int blockCount, byte[] fileBytes)
        {
            List<byte> buff;
            buff = new List<byte >();

            buff.AddRange(UtilGMP.GetNumberInTLV(0xDF8208, 3, Sequence));

            buff.AddRange(UtilGMP.GetNumberInTLV(0xDFE019, 2, blockCount));
            buff.AddRange(UtilGMP.GetNumberInTLV(0xDFE01A, 2, blockNr));

            int startPosition = (blockNr - 1) * 1024; 
            int readPlace = 1024;
            // The last block is shortened to what remains. For example, a 2500-byte file gives
            // block 3 a start of 2048 and a length of 452.
            if (startPosition + readPlace > fileBytes.Length)
            {
                readPlace = fileBytes.Length - startPosition;
            }
            byte[] block = UtilGMP.GetBytesFromOffset(fileBytes, startPosition, readPlace);
            buff.AddRange(UtilGMP.GetDataInTLV(0xDFE05C, new List<byte>(block)));
            MessageLength = buff.Count;
            List<byte> fiscalReq;
            fiscalReq = new List<byte >();
            fiscalReq.AddRange(UtilGMP.GetDataInTLV(0xFF8A0F, buff));

            return fiscalReq;
        }

        /// <summary>
        /// Operation type and acquirer id are always written. STAN, batch number, reference,
        /// amount, unique id and refund type are added only when non-zero or non-empty. There is no
        /// date tag, and MessageLength is not updated.
        /// </summary>
        internal List<byte> PrepareSendBankOperations(BankRequest bankOptions)
        {
            List<byte> buff;
            buff = new List<byte>();

            buff.AddRange(UtilGMP.GetNumberInTLV(0xDF8208, 3, Sequence));
            buff.AddRange(UtilGMP.GetNumberInTLV(0xDFE021, 1, bankOptions.OperationType));

            if (bankOptions.StanNo != 0)
            {
                buff.AddRange(UtilGMP.GetNumberInTLV(0xDFE022, 3, bankOptions.StanNo));
            }
            if (bankOptions.BatchNo != 0)
            {
                buff.AddRange(UtilGMP.GetNumberInTLV(0xDFE023, 3, bankOptions.BatchNo));
            }
            buff.AddRange(UtilGMP.GetNumberInTLV(0xDFE024, 2, bankOptions.AcquirerId));
            if (bankOptions.ReferenceNr.Length>0)
            {
                // The reference is written with AdjustText width 12 under 0xDFE025, the same tag
                // the sale request uses for the provision code.
                string refPaym = UtilGMP.AdjustText(bankOptions.ReferenceNr, 12);
                buff.AddRange(UtilGMP.GetTextInTLV(0xDFE025, 12, refPaym));
            }
            if (0 != bankOptions.Amount)
            {
                byte[] amount = UtilGMP.ConvertDecimalToBCD(bankOptions.Amount, 2, 6);
                buff.AddRange(UtilGMP.GetDataInTLV(0xDFE027, new List<byte>(amount)));
            }

            if (bankOptions.UniqueId.Length >0)//for private card
            {
                string fisNo = UtilGMP.AdjustText(bankOptions.UniqueId, 16);
                buff.AddRange(UtilGMP.GetTextInTLV(0xDFE033,16, fisNo));
            }
            if (bankOptions.RefundType != 0)
            {
                buff.AddRange(UtilGMP.GetNumberInTLV(0xDFE034, 1, bankOptions.RefundType));
            }

            List<byte> fiscalReq;
            fiscalReq = new List<byte >();
            fiscalReq.AddRange(UtilGMP.GetDataInTLV(0xFF8A11, buff));

            return fiscalReq;
        }

        /// <summary>
        /// Writes the receipt amount, the receipt VAT and the custom lines, then the original
        /// receipt reference, all under 0xFF8A12. The custom lines use the same two-zero-byte
        /// prefix and width 48 as in PrepareSaleRequest, with null lines replaced by "\0".
        /// </summary>
        internal List<byte> PrepareSendReturnReceipt(ReturnReceipt returnReceiptReq)
        {
            List<byte> buff;
            buff = new List<byte>();
            SettingData settingData = new SettingData();

            buff.AddRange(UtilGMP.GetNumberInTLV(0xDF8208, 3, Sequence));
            byte[] RAM = UtilGMP.ConvertDecimalToBCD(returnReceiptReq.ReceiptAmount, 2, 6);
            buff.AddRange(UtilGMP.GetDataInTLV(0xDFE027, new List<byte>(RAM)));

            byte[] ReceiptVat = UtilGMP.ConvertDecimalToBCD(returnReceiptReq.ReceiptVat, 2, 6);
            buff.AddRange(UtilGMP.GetDataInTLV(0xDFE028, new List<byte>(ReceiptVat)));

            List<byte> customMessageList;
            customMessageList = new List<byte>();

            string addText;
            byte[] addBuff;
            for (int lineNr = 0; lineNr < returnReceiptReq.CustomMessages.Length; lineNr++)
            {
                addText = returnReceiptReq.CustomMessages[lineNr];
                if (addText == null)
                {
                    addText = "\0";
                }
                addText = UtilGMP.AdjustText(addText, 48);
                addBuff = UtilGMP.DefaultEncoding.GetBytes(addText);

                customMessageList.Add(0);
                customMessageList.Add(0);
                customMessageList.AddRange(addBuff);
            }

            buff.AddRange(UtilGMP.GetDataInTLV(0xDFE02B, customMessageList));

            List<byte> returnReceiptBytes;
            returnReceiptBytes = new List<byte>();

            // The original receipt is identified by terminal serial (width 11), Z number (width
            // 2), receipt number (width 3) and ERU number (width 2), written in that order under
            // 0xDFE029.
            string rrTerminalSerialNo = UtilGMP.AdjustText(returnReceiptReq.ReturnReceiptBlock.TermSerialNo, 11);
            returnReceiptBytes.AddRange(UtilGMP.DefaultEncoding.GetBytes(rrTerminalSerialNo));

            byte[] rrZNo = UtilGMP.ConvertIntToBCD(returnReceiptReq.ReturnReceiptBlock.ZNo, 2);
            returnReceiptBytes.AddRange(rrZNo);

            byte[] rrReceiptNo = UtilGMP.ConvertIntToBCD(returnReceiptReq.ReturnReceiptBlock.ReceiptNo, 3);
            returnReceiptBytes.AddRange(rrReceiptNo);

            byte[] rrEruNo = UtilGMP.ConvertIntToBCD(returnReceiptReq.ReturnReceiptBlock.EruNo, 2);
            returnReceiptBytes.AddRange(rrEruNo);

            buff.AddRange(UtilGMP.GetDataInTLV(0xDFE029, returnReceiptBytes));

            List<byte> fiscalReq;
            fiscalReq = new List<byte>();
            fiscalReq.AddRange(UtilGMP.GetDataInTLV(0xFF8A12, buff));

            return fiscalReq;
        }

        /// <summary>
        /// Sends the sequence, the date and infoType with width 1 under 0xDFE021, wrapped in
        /// 0xFF8A13.
        /// </summary>
        internal List<byte> PrepareCardRequest(int infoType)
        {
            List<byte> buff;
            buff = new List<byte>();

            buff.AddRange(UtilGMP.GetNumberInTLV(0xDF8208, 3, sequence));
            buff.AddRange(UtilGMP.GetDateTimeInTLV(SystemDate, 0xDF8209, 0xDF820A));

            //CR'a oku yaz komutu
            buff.AddRange(UtilGMP.GetNumberInTLV(0xDFE021, 1,infoType));

            List<byte> cardReq;
            cardReq = new List<byte>();
            cardReq.AddRange(UtilGMP.GetDataInTLV(0xFF8A13, buff));

            return cardReq;
        }

        /// <summary>
        /// Wraps requestedBytes unchanged under 0xDFE050. The token number (width 3) is added only
        /// when it is greater than 0.
        /// </summary>
        internal List<byte> PrepareSeparated(byte[] requestedBytes, int tokenNr)
        {
            List<byte> buff;
            buff = new List<byte>();

            buff.AddRange(UtilGMP.GetNumberInTLV(0xDF8208, 3, sequence));
            buff.AddRange(UtilGMP.GetDateTimeInTLV(SystemDate, 0xDF8209, 0xDF820A));

            buff.AddRange(UtilGMP.GetDataInTLV(0xDFE050, requestedBytes));
            if(0 <tokenNr)
            {
                buff.AddRange(UtilGMP.GetNumberInTLV(0xDFE054, 3, tokenNr));
            }

            List<byte> fiscalReq;
            fiscalReq = new List<byte>();
            fiscalReq.AddRange(UtilGMP.GetDataInTLV(0xFF8A53, buff));

            return fiscalReq;
        }

        /// <summary>
        /// The file number uses width 1 under 0xDFE01A, the same tag the settings requests use for
        /// the block number.
        /// </summary>
        internal List<byte> PrepareUploadDeviceLog(int fileNum)
        {
            List<byte> buff;
            buff = new List<byte>();

            buff.AddRange(UtilGMP.GetNumberInTLV(0xDF8208, 3, Sequence));
            buff.AddRange(UtilGMP.GetDateTimeInTLV(SystemDate, 0xDF8209, 0xDF820A));

            buff.AddRange(UtilGMP.GetNumberInTLV(0xDFE01A, 1, fileNum));

            MessageLength = buff.Count;
            List<byte> fiscalReq;
            fiscalReq = new List<byte>();
            fiscalReq.AddRange(UtilGMP.GetDataInTLV(0xFF8A17, buff));

            return fiscalReq;
        }

        /// <summary>
        /// The first and last Z numbers are written with width 2 each, in that order, under
        /// 0xDFE064.
        /// </summary>
        internal List<byte> PrepareCinemaReport(int firstZ, int lastZ)
        {
            List<byte> buff;
            buff = new List<byte>();

            buff.AddRange(UtilGMP.GetNumberInTLV(0xDF8208, 3, Sequence));
            buff.AddRange(UtilGMP.GetDateTimeInTLV(SystemDate, 0xDF8209, 0xDF820A));

            List<byte> cinemaRecepBlock;
            cinemaRecepBlock = new List<byte>();

            byte[] firstZbytes = UtilGMP.ConvertIntToBCD(firstZ, 2);
            cinemaRecepBlock.AddRange(firstZbytes);
            byte[] lastZbytes = UtilGMP.ConvertIntToBCD(lastZ, 2);
            cinemaRecepBlock.AddRange(lastZbytes);

            buff.AddRange(UtilGMP.GetDataInTLV(0xDFE064, cinemaRecepBlock.ToArray()));

            MessageLength = buff.Count;

            List<byte> send;
            send = new List<byte>();
            send.AddRange(UtilGMP.GetDataInTLV(0xFF8A41, buff));

            return send;
        }

        /// <summary>
        /// Writes the copy type byte followed by either a Z range or a date range, under 0xDFE065.
        /// Types outside the four listed send only the type byte.
        /// </summary>
        internal List<byte> PrepareFMCopy(FMCopyType copyType, object[] arguments)
        {
            List<byte> buff;
            buff = new List<byte>();

            buff.AddRange(UtilGMP.GetNumberInTLV(0xDF8208, 3, sequence));
            buff.AddRange(UtilGMP.GetDateTimeInTLV(SystemDate, 0xDF8209, 0xDF820A));
            List<byte> pInfoBlock;
            pInfoBlock = new List<byte>();

            pInfoBlock.AddRange(UtilGMP.ConvertIntToBCD((int)copyType, 1));//copy type

            switch (copyType)
            {
                case FMCopyType.FM_TYPE_SUMMARY_ZZ:
                case FMCopyType.FM_TYPE_DETAIL_ZZ:
                    // The Z-range types expect two boxed int arguments, written as first Z and
                    // last Z with width 2 each.
                    pInfoBlock.AddRange(UtilGMP.ConvertIntToBCD((int)arguments[0], 2));//firstZ
                    pInfoBlock.AddRange(UtilGMP.ConvertIntToBCD((int)arguments[1], 2));//lastZ
                    break;
                case FMCopyType.FM_TYPE_SUMMARY_DATE:
                case FMCopyType.FM_TYPE_DETAIL_DATE:
                    // Unlike PrepareEruCopy, the date-range types write only the date part of each
                    // DateTime, with no time part.
                    DateTime dtStart = (DateTime)arguments[0];
                    DateTime dtEnd = (DateTime)arguments[1];
                    
                    pInfoBlock.AddRange(UtilGMP.DateToBCD(dtStart, false));
                    pInfoBlock.AddRange(UtilGMP.DateToBCD(dtEnd, false));
                    break;
            }

            buff.AddRange(UtilGMP.GetDataInTLV(0xDFE065, pInfoBlock));
            MessageLength = buff.Count;
            List<byte> fiscalReq;
            fiscalReq = new List<byte>();
            fiscalReq.AddRange(UtilGMP.GetDataInTLV(0xFF8A18, buff));

            return fiscalReq;
        }
    }
}
