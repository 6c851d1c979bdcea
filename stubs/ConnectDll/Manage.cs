// Stand-in for ConnectDll, the licence check of the product (Manage(connectionString).Devam(),
// Manage.ProgramlariKapat, ConnectDB_F). The licence server cannot be had, so the check stays in
// force and always refuses: Devam answers False with its message whatever the connection string,
// date or settings; no key, setting or class passes it.
using System;
using System.Threading.Tasks;

namespace ConnectDll
{
    /// <summary>The answer of the licence check: Value False with the reason in Message.</summary>
    public class LisansSonuc
    {
        public bool Value { get; private set; }
        public string Message { get; private set; }

        internal LisansSonuc(bool value, string message)
        {
            Value = value;
            Message = message;
        }
    }

    public class Manage
    {
        public const string RefusalMessage = "LISANS_DOGRULANAMADI";

        public string ConnectionString { get; private set; }

        public Manage(string connectionString)
        {
            ConnectionString = connectionString;
        }

        /// <summary>The licence check: refused, always (no licence server can be reached).</summary>
        public Task<LisansSonuc> Devam()
        {
            return Task.FromResult(new LisansSonuc(false, RefusalMessage));
        }

        /// <summary>Closes the program (this process only: under Mono every program shares the name "mono").</summary>
        public static void ProgramlariKapat()
        {
            Environment.Exit(0);
        }
    }

    /// <summary>ConnectDll's database-connection helpers; P_POS only imports the name.</summary>
    public static class ConnectDB_F
    {
    }
}
