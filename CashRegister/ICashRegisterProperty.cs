/*
 * Interfaces a driver may add beside ICashRegister: the register model it was built from, and Z
 * reports over a range that can be printed in detail (P_POS's GenericCashRegister asks for it and
 * falls back to the plain range report when a driver lacks it).
 */
using System;

namespace CashRegister
{
    public interface ICashRegisterProperty
    {
        CashRegisterModel cashRegister { get; set; }
    }

    public interface IDetailedFiscalReport
    {
        Result<string> ZReportDateBetween(DateTime startDate, DateTime endDate, bool detailed);
        Result<string> ZReportNumberBetween(int startZNumber, int endZNumber, bool detailed);
    }
}
