// Lets tests/CashRegister.Tests reach the internal drivers (AzerNba, Landedor) and mappers.
[assembly: System.Runtime.CompilerServices.InternalsVisibleTo("CashRegister.Tests")]
