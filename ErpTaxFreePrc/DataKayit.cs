/*
 * Pairs a Tablo string with an Id string, both set by the constructor and readable within the
 * assembly.
 */
using System;
using System.Windows.Forms;

namespace ErpTaxFreePrc
{
    class DataKayit
    {
        


        internal String Tablo;
        internal String Id ;


        public DataKayit(String tablo, String id)
        {
            Tablo = tablo;
            Id = id;
        }
    }
}
