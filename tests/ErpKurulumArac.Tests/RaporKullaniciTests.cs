using System;
using Xunit;

namespace ErpKurulumArac.Tests
{
    /// <summary>"Rapor Kullanıcısı Ekle" against the SQL Server stand-in on 127.0.0.1,1433, or the address in ERP_SQLSERVER.</summary>
    public class RaporKullaniciTests
    {
        [Fact]
        public void RaporUserEkle_CreatesTheLoginAndRunsItsScriptOnEveryDatabase()
        {
            var sunucu = Environment.GetEnvironmentVariable("ERP_SQLSERVER") ?? "127.0.0.1,1433";
            DataLayer.masterDB = new DatabaseInfo(DatabaseInfo.databasetype.MsSQL, sunucu, "sa", "Erp.12345", "master");

            // The first run makes each database's user; from the second run on each is dropped and made again.
            DataLayer.RaporUserEkle();
            Assert.True(DataLayer.RaporUserEkle(), DataLayer.HataMesaj?.Message);
            Assert.Equal(1, DataLayer.SQLInt32("SELECT COUNT(*) FROM sys.syslogins WHERE name = 'rapor'", -1, DataLayer.masterDB));
        }
    }
}
