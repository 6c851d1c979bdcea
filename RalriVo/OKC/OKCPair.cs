namespace RalriVo.OKC
{
    /// <summary>
    /// Serialized to XML as the plain pairing record, so renaming these public properties breaks
    /// existing files.
    /// </summary>
    public class OKCPair
    {
        public string SerialNo { get; set; }
        public string Port { get; set; }
        public string OKCIp { get; set; }
        public int CommType { get; set; }
        public int TimeOut { get; set; }

        /// <summary>
        /// Default constructor
        /// </summary>
        public OKCPair() { }

        /// <summary>
        /// Copy constructor
        /// </summary>
        /// <param name="pair"></param>
        internal OKCPair(OKCPair pair) {
            SerialNo = pair.SerialNo;
            Port = pair.Port;
            OKCIp = pair.OKCIp;
            CommType = pair.CommType;
            TimeOut = pair.TimeOut;
        }
    }

    /// <summary>
    /// Bu serial numarasına ait eşleme bilgilerini tutar. Son olarak eşlenen ya da eşlenmek için beklenen
    /// bilgilerin özet bilgisi
    /// </summary>
    internal class OKCPairDet
    {
        /// <summary>Cihaz üreticisinin kimliği </summary>          
        internal string OKCVendorName { get; set; } 
        /// <summary>Ödeme cihaz üreticisinin versiyon bilgisi </summary>
        internal string OKCVendorModel { get; set; }  
        /// <summary>Cihazın servis tarafından atanan numarası </summary>   
        internal string OKCSerial { get; set; }   
        /// <summary>Cihazın yazılımı içinde kullanılan sürüm </summary> 
        internal string OKCVersion { get; set; }        

        /// <summary>
        /// Decoded from one BCD byte, so it ranges from 0 to 99.
        /// </summary>
        internal int DeviceIndex { get; set; }      

        /// <summary>
        /// Decoded from two BCD bytes, so it ranges from 0 to 9999.
        /// </summary>
        internal int KeyCancelPeriod { get; set; }
        /// <summary>
        /// OKC tarafından eşleşmenin başlangıcında üretilmiş 16 byte veri 
        /// </summary>
        internal byte[] OKCRandomBtye { get; set; } 
        /// <summary>
        /// Merkez sistem tarafından anahtarların şifrelenmesi için gerekli 16 byte veri 
        /// </summary> 
        internal byte[] ExtRandomByte { get; set; }  
        /// <summary>
        /// AES 256 Şifreleme için gerekli 32 byte anahtar 
        /// </summary>       
        internal byte[] KENC { get; set; }  
        /// <summary>
        /// AES 256 ile oluşturulmuş bir verinin bütünlük kontrolü için kullanılacak kontrol değeri 
        /// </summary>     
        internal byte[] KHMAC { get; set; }     
        /// <summary>
        /// AES 256 da şifreleme/çözme için gerekli 16 byte veri
        /// </summary> 
        internal byte[] IV { get; set; }

        public OKCPairDet() { }
    }

    public class DeviceInfo
    {
        public string VendorName { get; set; }

        /// <summary>
        /// Cihazın servis tarafından atanan numarası
        /// </summary>
        public string VendorSerial { get; set; }

        public string VendorModel { get; set; }
    }
}
