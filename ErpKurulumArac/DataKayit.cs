/*
 * Holds a table name and a record id, both as plain strings.
 */
namespace ErpKurulumArac
{
    class DataKayit
    {
        internal string Tablo;
        internal string Id;
        public DataKayit(string tablo, string id)
        {
            Tablo = tablo;
            Id = id;
        }
    }
}
