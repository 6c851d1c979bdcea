/*
 * Extension method that reports whether a shift opened at a known UTC time has lasted at least a
 * given number of hours.
 */
using System;

namespace CashRegister.AzerNBA
{
    public static class ShiftExtensions
    {
        /// <summary>
        /// Shift açılalı en az "hoursLimit" saat geçti mi?
        /// Açılış zamanı UTC olduğundan direkt fark alıyoruz.
        /// </summary>
        /// <param name="shiftOpenTimeUtc">Vardiyanın açılış zamanı (UTC)</param>
        /// <param name="hoursLimit">Kontrol edilecek saat limiti</param>
        public static bool IsOverdueShift(this DateTime? shiftOpenTimeUtc, int hoursLimit = 24)
        {
            if (!shiftOpenTimeUtc.HasValue)
                return false;

            var nowUtc = DateTime.UtcNow;
            var diff = nowUtc - shiftOpenTimeUtc;

            // With a limit of 24, a shift opened exactly 24 hours ago already counts as overdue.
            // Subtraction ignores DateTime.Kind.
            return diff.HasValue && diff.Value.TotalHours >= hoursLimit;
        }
    }
}
