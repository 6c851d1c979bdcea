/*
 * Packs sale lines, line extension texts, payments and product definitions into the byte layouts
 * sent to the device. Each method appends fields in order to an ArrHelp buffer sized for its worst
 * case, with HexUtil handling text, BCD and amounts. It then either trims the buffer to the
 * written length or returns it whole and reports the used length separately. Line records come
 * from OKCSalePrdExtention's GetByte overloads, and GetPaymentBytes joins the two payment encoders
 * at the end.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using RalriVo.Utils;
using RalriVo.OKC;

namespace RalriVo.Extention
{
    internal static class EntityExtention
    {
        internal static byte[] GetByte(this List<OKCProductBase> products)
        {
            // At most 150 lines are packed, with 42 bytes reserved per line. A null record from
            // any line makes the whole result null.
            int limit = Math.Min(150, products.Count);

            ArrHelp arrhlp = new ArrHelp(limit * 42);

            for (int i = 0; i < limit; i++)
            {
                byte[] hbyte = products[i].GetByte();

                if (hbyte == null) return null;

                arrhlp.Copy(hbyte, hbyte.Length);
            }

            byte[] arr = arrhlp.Data;
            HexUtil.ResizeArray(ref arr, arrhlp.Offset);

            return arr;
        }

        internal static byte[] GetExtByte(this List<OKCProductBase> products)
        {
            // Each entry is an index byte, a length byte and up to 100 text bytes, so 102 bytes
            // per product, capped at 2000. For example, 3 products give a 306-byte buffer.
            int arrSize = Math.Min(2000, products.Count * 102);

            ArrHelp arrhlp = new ArrHelp(arrSize);

            int length = 0;

            for (int i = 0; i < products.Count; i++)
            {
                OKCProductBase prd = products[i];
                // Only texts longer than 2 characters are sent. The loop stops at the first entry
                // that would overflow the buffer, and null comes back when nothing was written.
                if (!string.IsNullOrEmpty(prd.PrdExtContent) && prd.PrdExtContent.Length > 2)
                {
                    length = Math.Min(prd.PrdExtContent.Length, 100);

                    if (length + 2 + arrhlp.Offset > arrSize)
                    {
                        break;
                    }

                    arrhlp.Copy((byte)i);
                    arrhlp.Copy((byte)length);
                    arrhlp.Copy(HexUtil.GetBytes(prd.PrdExtContent, 0, length), length);

                }
            }

            if (arrhlp.Offset == 0) return null;

            byte[] arr = arrhlp.Data;
            HexUtil.ResizeArray(ref arr, arrhlp.Offset);

            return arr;
        }


        internal static byte[] GetPaymentBytes(this OKCSalesInfo sales)
        {
            int forpaycount = Math.Min(3, sales.ForeignPayments.Count);
            int bankpaycount = Math.Min(3, sales.BankPayments.Count);

            if (forpaycount == 0 && bankpaycount == 0) return null; 

            // The layout is two 1-byte BCD counts, then 23-byte foreign and 8-byte bank records,
            // at most 3 of each. 2 foreign and 1 bank payment give 2 + 46 + 8 = 56 bytes, which
            // fills the buffer exactly, so it is returned untrimmed.
            ArrHelp arrhlp = new ArrHelp(2 + forpaycount * 23 + bankpaycount * 8);



            arrhlp.Copy(HexUtil.IntToBcd(forpaycount, 1), 1);
            arrhlp.Copy(HexUtil.IntToBcd(bankpaycount, 1), 1);

            if (forpaycount > 0)
                arrhlp.Copy(sales.ForeignPayments.GetByte(), forpaycount * 23);

            if (bankpaycount > 0)
                arrhlp.Copy(sales.BankPayments.GetByte(), bankpaycount * 8);

            return arrhlp.Data;
        }

        internal static byte[] PackProductDefList(this List<OKCProductDef> products, int nStartIx, ref int nLastIx, ref int nPackLen)
        {
            // The first 14 bytes are reserved for a header that is filled after the loop, once the
            // last packed index and the total length are known.
            ArrHelp arrhlp = new ArrHelp(4096);

            arrhlp.Copy(new byte[14], 14);


            int nLen = 0;
            for (int i = nStartIx; i < products.Count; i++)
            {
                nLastIx = i;
                nLen = 0;
                arrhlp.Copy(products[i].GetProductDefBytes(ref nLen), nLen);

                // The check runs after a record is appended, so the pack may pass 1900 by one
                // record; the largest record is 80 bytes, well inside the 4096-byte buffer. If
                // nStartIx is past the end, nLastIx keeps the caller's value.
                if (arrhlp.Offset >= 1900)
                {
                    break;
                }
            }

            nPackLen = arrhlp.Offset;

            // The write position is rewound to fill the header: start index, last index and last
            // valid index (Count - 1, or 0 for an empty list) as 4-byte BCD each, then the count
            // as 2-byte BCD. The full 4096-byte buffer is returned, and nPackLen tells how much of
            // it is used.
            arrhlp.ResetOffset();
            arrhlp.Copy(HexUtil.IntToBcd(nStartIx, 4), 4);
            arrhlp.Copy(HexUtil.IntToBcd(nLastIx, 4), 4);
            arrhlp.Copy(HexUtil.IntToBcd(products.Count > 0 ? products.Count - 1 : 0, 4), 4);
            arrhlp.Copy(HexUtil.IntToBcd(products.Count, 2), 2);


            return arrhlp.Data;
        }

        internal static byte[] GetProductDefBytes(this OKCProductDef product, ref int nPackLen)
        {
            int grlimit = Math.Min(product.GroupCode.Length, 4);
            int pluLimit = Math.Min(product.PLU.Length, 10);
            int barcodelimit = Math.Min(product.Barcode.Length, 13);
            int prdnamelimit = Math.Min(product.ProductName.Length, 24);

            short flag = 0;
            // Field lengths are packed into 3, 4, 4 and 5 bits, which hold the caps 4, 10, 13 and
            // 24. Group 2, PLU 5, barcode 13 and name 10 give 0x4000 | 0x0A00 | 0x01A0 | 0x000A =
            // 0x4BAA.
            flag |= (short)((grlimit << 13) & 0xE000);
            flag |= (short)((pluLimit << 9) & 0x1E00);
            flag |= (short)((barcodelimit << 5) & 0x01E0);
            flag |= (short)((prdnamelimit) & 0x001F);

            byte VatRates = 0x07;

            ArrHelp arrhlp = new ArrHelp(128);

            arrhlp.Copy(HexUtil.Short2byte(flag), 2);
            arrhlp.Copy(VatRates);

            arrhlp.Copy(HexUtil.GetBytes(product.ProductName, 0, prdnamelimit), prdnamelimit);
            arrhlp.Copy(HexUtil.GetBytes(product.Barcode, 0, barcodelimit), barcodelimit);
            arrhlp.Copy(HexUtil.GetBytes(product.PLU, 0, pluLimit), pluLimit);
            arrhlp.Copy(HexUtil.GetBytes(product.GroupCode, 0, grlimit), grlimit);
            arrhlp.Copy((byte)product.UnitTypeId);

            arrhlp.Copy((byte)product.KISIMNo);
            // Prices go as 6-byte BCD amounts, and stock quantities go as hundredths truncated to
            // int, so 2.5 units become 250.
            arrhlp.Copy(HexUtil.AmountToBcd(product.Price, 6), 6);
            arrhlp.Copy(HexUtil.AmountToBcd(product.Price2, 6), 6);
            arrhlp.Copy(HexUtil.IntToBcd((int)(product.StockIn * 100), 6), 6);
            arrhlp.Copy(HexUtil.IntToBcd((int)(product.StockOut * 100), 6), 6);

            nPackLen = arrhlp.Offset;

            return arrhlp.Data;
        }

        internal static byte[] GetByte(this List<OKCForeignPayments> payments)
        {
            int paycount = Math.Min(3, payments.Count);
            if (paycount == 0) return null;

            ArrHelp arrhlp = new ArrHelp(paycount * 23);

            // Each record is a 3-byte currency code, three 6-byte BCD values and a 2-byte BCD
            // currency number, 23 bytes in all. The break stops after the third payment.
            int i = 0;
            foreach (OKCForeignPayments item in payments)
            {
                i++;
                arrhlp.Copy(HexUtil.GetBytes(item.CurCode, 0, 3), 3);
                arrhlp.Copy(HexUtil.IntToBcd(item.GetIntCurrency(), 6), 6);
                arrhlp.Copy(HexUtil.IntToBcd(item.GetIntLocalAmt(), 6), 6);
                arrhlp.Copy(HexUtil.IntToBcd(item.GetIntForeignAmt(), 6), 6);
                arrhlp.Copy(HexUtil.IntToBcd(item.CurNo, 2), 2);

                if (i >= paycount)
                {
                    break;
                }
            }

            if (arrhlp.Offset == 0) return null;

            return arrhlp.Data;
        }

        internal static byte[] GetByte(this List<OKCBankPayments> payments)
        {
            int paycount = Math.Min(3, payments.Count);
            if (paycount == 0) return null;

            ArrHelp arrhlp = new ArrHelp(paycount * 8);


            // Each record is a 2-byte BCD application id followed by a 6-byte BCD amount, 8 bytes,
            // for at most 3 payments.
            int i = 0;
            foreach (OKCBankPayments item in payments)
            {
                i++;
                arrhlp.Copy(HexUtil.IntToBcd(item.AppId, 2), 2);
                arrhlp.Copy(HexUtil.IntToBcd(item.GetIntAmount(), 6), 6);
                if (i >= paycount)
                {
                    break;
                }
            }

            if (arrhlp.Offset == 0) return null;

            return arrhlp.Data;
        }
    }
}
