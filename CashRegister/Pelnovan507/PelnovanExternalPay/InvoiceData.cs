/*
 * Holds an invoice number and date attached to an external-pay sale.
 */
using System;
using System.Diagnostics.CodeAnalysis;

namespace CashRegister.Pelnovan507.PelnovanExternalPay
{
    public class InvoiceData
    {
        public string InvoiceNo { get; set; }
        public DateTime InvoiceDate { get; set; }
    }
}
