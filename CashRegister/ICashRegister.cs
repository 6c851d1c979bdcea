/*
 * Declares the public operations of a register driver: setup, printing and cancelling receipts,
 * loading settings, opening the cash drawer, and X, Z, Z-copy, ranged Z and bank reports, each
 * returning a Result<string>.
 */
using CashRegister.Abstract;

using System;

namespace CashRegister
{
    public interface ICashRegister
    {
        Result<string> Init();
        Result<string> PrintReceipt(ReceiptModel receipt);
        Result<string> CancelReceipt(string documentID);
        /// <summary>
        /// Cancels using the whole receipt rather than only its document id.
        /// </summary>
        Result<string> CancelReceipt(ReceiptModel receipt);
        Result<string> LoadSetting(SettingModel setting);
        Result<string> CashDrawerOpen();
        Result<string> XReport();
        Result<string> ZReport();
        Result<string> ZEndReportcopy();
        Result<string> ZReportDateBetween(DateTime startDate, DateTime endDate);
        Result<string> ZReportNumberBetween(int startZNumber, int endZNumber);
        Result<string> BankReport();
    }
}
