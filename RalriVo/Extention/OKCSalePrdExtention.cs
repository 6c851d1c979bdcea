/*
 * Builds the byte record for one sale line of each kind and dispatches on ProductType to the
 * matching builder. Every record starts with the type byte and a length-prefixed text field: a
 * name of up to 24 characters, a PLU of up to 10 or a barcode of up to 13. It then adds BCD
 * quantity and price or an adjustment amount, and ends with nibble-written codes. Each builder
 * writes into a 96-byte ArrHelp and trims the array to the written length, which EntityExtention
 * concatenates for a whole sale.
 */
using System;
using System.Linq;
using System.Text;
using RalriVo.Utils;
using RalriVo.OKC;

namespace RalriVo.Extention
{
    internal static class OKCSalePrdExtention
    {
        internal static byte[] GetByte(this OKCProduct prd)
        {
            ArrHelp arrhlp = new ArrHelp(96);


            //Type of Product 1
            arrhlp.Copy((byte)prd.ProductType);
            //Length of Define Name 1
            int limit = Math.Min(prd.ProductName.Length, 24);
            // The length byte records the truncated length, so a 30-character name is sent as 24
            // followed by its first 24 characters, and "ELMA" is sent as 4 followed by 4 bytes.
            arrhlp.Copy((byte)limit);
            //Product Name 24
            arrhlp.Copy(HexUtil.GetBytes(prd.ProductName, 0, limit), limit);
            //Quantity
            arrhlp.Copy(HexUtil.IntToBcd(prd.GetIntQuantity(), 4), 4);
            //Price           
            arrhlp.Copy(HexUtil.IntToBcd(prd.GetIntPrice(), 6), 6);
            //UnitTypeId + DEPNo
            arrhlp.CopyNibble((byte)prd.UnitTypeId);
            // DEPNo follows UnitTypeId through CopyNibble, so the two share the nibble pair the
            // layout comment names. Values above 15 do not fit a nibble.
            arrhlp.CopyNibble((byte)prd.DEPNo);
            //Vat Rate
            arrhlp.Copy(HexUtil.IntToBcd(prd.VatRate, 1), 1);

            byte[] arr = arrhlp.Data;
            HexUtil.ResizeArray(ref arr, arrhlp.Offset);

            return arr;
        }

        /// <summary>
        /// Cancel lines use the same layout as normal lines; only the type byte taken from
        /// ProductType tells them apart.
        /// </summary>
        internal static byte[] GetByte(this OKCCancelProduct prd)
        {
            ArrHelp arrhlp = new ArrHelp(96);


            //Type of Product 1
            arrhlp.Copy((byte)prd.ProductType);
            //Length of Define Name 1
            int limit = Math.Min(prd.ProductName.Length, 24);
            arrhlp.Copy((byte)limit);
            //Product Name 24
            arrhlp.Copy(HexUtil.GetBytes(prd.ProductName, 0, limit), limit);
            //Quantity
            arrhlp.Copy(HexUtil.IntToBcd(prd.GetIntQuantity(), 4), 4);
            //Price           
            arrhlp.Copy(HexUtil.IntToBcd(prd.GetIntPrice(), 6), 6);
            //UnitTypeId + DEPNo
            arrhlp.CopyNibble((byte)prd.UnitTypeId);
            arrhlp.CopyNibble((byte)prd.DEPNo);
            //Vat Rate
            arrhlp.Copy(HexUtil.IntToBcd(prd.VatRate, 1), 1);

            byte[] arr = arrhlp.Data;
            HexUtil.ResizeArray(ref arr, arrhlp.Offset);

            return arr;
        }

        internal static byte[] GetByte(this OKCInfProduct prd)
        {
            ArrHelp arrhlp = new ArrHelp(96);

            //Type of Product 1
            arrhlp.Copy((byte)prd.ProductType);
            //Length of Define Name 1
            int limit = Math.Min(prd.ProductName.Length, 24);
            arrhlp.Copy((byte)limit);
            //Product Name 24
            arrhlp.Copy(HexUtil.GetBytes(prd.ProductName, 0, limit), limit);
            //Quantity
            arrhlp.Copy(HexUtil.IntToBcd(prd.GetIntQuantity(), 4), 4);
            //Price           
            arrhlp.Copy(HexUtil.IntToBcd(prd.GetIntPrice(), 6), 6);
            //UnitTypeId
            arrhlp.CopyNibble((byte)prd.UnitTypeId);
            // Info lines replace the department nibble and the VAT byte with a full InfType byte
            // after the unit nibble.
            arrhlp.Copy((byte)prd.InfType);

            byte[] arr = arrhlp.Data;
            HexUtil.ResizeArray(ref arr, arrhlp.Offset);

            return arr;
        }

        /// <summary>
        /// Discount records carry no quantity or price. After the name come a 6-byte BCD discount
        /// value and the type and method nibbles.
        /// </summary>
        internal static byte[] GetByte(this OKCDiscount prd)
        {

            ArrHelp arrhlp = new ArrHelp(96);

            //Type of Product 1
            arrhlp.Copy((byte)prd.ProductType);
            //Length of Define Name 1
            int limit = Math.Min(prd.ProductName.Length, 24);
            arrhlp.Copy((byte)limit);
            //Product Name 24
            arrhlp.Copy(HexUtil.GetBytes(prd.ProductName, 0, limit), limit);
            //Discount
            arrhlp.Copy(HexUtil.IntToBcd(prd.GetIntDiscount(), 6), 6);
            //Discount Type + Discount Method
            arrhlp.CopyNibble((byte)prd.DiscountType);
            arrhlp.CopyNibble((byte)prd.DiscountMethod);

            byte[] arr = arrhlp.Data;
            HexUtil.ResizeArray(ref arr, arrhlp.Offset);

            return arr;
        }

        /// <summary>
        /// Increase records mirror the discount layout, with the increase value and its type and
        /// method nibbles.
        /// </summary>
        internal static byte[] GetByte(this OKCIncrease prd)
        {
            ArrHelp arrhlp = new ArrHelp(96);

            //Type of Product 1
            arrhlp.Copy((byte)prd.ProductType);
            //Length of Define Name 1
            int limit = Math.Min(prd.ProductName.Length, 24);
            arrhlp.Copy((byte)limit);
            //Product Name 24
            arrhlp.Copy(HexUtil.GetBytes(prd.ProductName, 0, limit), limit);
            //Increase
            arrhlp.Copy(HexUtil.IntToBcd(prd.GetIntIncrease(), 6), 6);
            //Increase Type + Increase Method
            arrhlp.CopyNibble((byte)prd.IncreaseType);
            arrhlp.CopyNibble((byte)prd.IncreaseMethod);

            byte[] arr = arrhlp.Data;
            HexUtil.ResizeArray(ref arr, arrhlp.Offset);

            return arr;
        }

        /// <summary>
        /// PLU lines identify the item by a PLU code of up to 10 characters instead of a name, and
        /// carry no unit, department or VAT fields.
        /// </summary>
        internal static byte[] GetByte(this OKCPLUProduct prd)
        {
            ArrHelp arrhlp = new ArrHelp(96);


            //Type of Product 1
            arrhlp.Copy((byte)prd.ProductType);
            //Length of PLU 1
            int limit = Math.Min(prd.PLU.Length, 10);
            arrhlp.Copy((byte)limit);
            //PLU 10
            arrhlp.Copy(HexUtil.GetBytes(prd.PLU, 0, limit), limit);
            //Quantity
            arrhlp.Copy(HexUtil.IntToBcd(prd.GetIntQuantity(), 4), 4);
            //Price           
            arrhlp.Copy(HexUtil.IntToBcd(prd.GetIntPrice(), 6), 6);


            byte[] arr = arrhlp.Data;
            HexUtil.ResizeArray(ref arr, arrhlp.Offset);

            return arr;
        }

        /// <summary>
        /// Barcode lines follow the PLU layout, with a barcode of up to 13 characters.
        /// </summary>
        internal static byte[] GetByte(this OKCBarcodeProduct prd)
        {
            ArrHelp arrhlp = new ArrHelp(96);


            //Type of Product 1
            arrhlp.Copy((byte)prd.ProductType);
            //Length of Barcode 1
            int limit = Math.Min(prd.Barcode.Length, 13);
            arrhlp.Copy((byte)limit);
            //Barcode 13
            arrhlp.Copy(HexUtil.GetBytes(prd.Barcode, 0, limit), limit);
            //Quantity
            arrhlp.Copy(HexUtil.IntToBcd(prd.GetIntQuantity(), 4), 4);
            //Price           
            arrhlp.Copy(HexUtil.IntToBcd(prd.GetIntPrice(), 6), 6);


            byte[] arr = arrhlp.Data;
            HexUtil.ResizeArray(ref arr, arrhlp.Offset);

            return arr;
        }

        internal static byte[] GetByte(this OKCProductBase prd)
        {
            // Each case casts to the class matching its type. Any other ProductType returns null,
            // which makes EntityExtention's list packing return null for the whole sale.
            switch (prd.ProductType)
            {
                case OProductType.NormalProduct:
                    return GetByte(prd as OKCProduct);
                case OProductType.PLUProduct:
                    return GetByte(prd as OKCPLUProduct);
                case OProductType.BarcodeProduct:
                    return GetByte(prd as OKCBarcodeProduct);
                case OProductType.InfProduct:
                    return GetByte(prd as OKCInfProduct);
                case OProductType.Discount:
                    return GetByte(prd as OKCDiscount);
                case OProductType.Increase:
                    return GetByte(prd as OKCIncrease);
                case OProductType.Cancel:
                    return GetByte(prd as OKCCancelProduct);
            }


            return null;
        }
    }
}
