using System;
using System.Collections.Generic;
using System.Text;
using RalriVo.TLVV;
namespace RalriVo.OKC
{
    /// <summary>
    /// Bu Sınıf OKC Cihazı ile iletişim kuran sınıfın response mesajlarının okunduğu sınıftır
    /// </summary>
    #region OKCStatus : OKC Cihazının Durumu..
    /// <summary>
    /// OKC Cihazının Tespit Edilen Durumunu Bu Alanda Okumanız Gerekiyor
    /// </summary>
    public class OKCStatus
    {
        
        /// <summary>
        /// Default Constructor Nesne Kopyalamak İçin..
        /// </summary>
        /// <param name="status">OKC Durumu</param>
        internal OKCStatus(OKCStatus status)
        {
            // This is a field-by-field copy. A flag property added later must also be added here,
            // or copies will lose it.
            this.IsPaired = status.IsPaired;
            this.NeedPair = status.NeedPair;
            this.IsFiscal = status.IsFiscal;
            this.IsUserMode = status.IsUserMode;
            this.IsParameterDown = status.IsParameterDown;
            this.IsZRepNeed = status.IsZRepNeed;
            this.OnlyZReport = status.OnlyZReport;
            this.OtherDeviceFM = status.OtherDeviceFM;
            this.DeviceOutOfUse = status.DeviceOutOfUse;
            this.ServiceUserEntered = status.ServiceUserEntered;
            this.NoEKUInserted = status.NoEKUInserted;
            this.TimeChanged = status.TimeChanged;
            this.OtherDeviceEKU = status.OtherDeviceEKU;
            this.OldEKUInserted = status.OldEKUInserted;
            this.EKUCOMMError = status.EKUCOMMError;
            this.DBIntegrity = status.DBIntegrity;
            this.ParamIntegrity = status.ParamIntegrity;
            this.OnService = status.OnService;
            this.DMEraseOrIntegrity = status.DMEraseOrIntegrity;
            this.FMIntegrity = status.FMIntegrity;
            this.ResumeRcpAndTakeZ = status.ResumeRcpAndTakeZ;
            this.EvtDBIntegrity = status.EvtDBIntegrity;
            this.CoversOpened = status.CoversOpened;
            this.EmptyEKUInserted = status.EmptyEKUInserted;           
        }
        /// <summary>
        /// OKC Cihazından Gelen Tüm Durum Verilerini 6 Bytelık Okuyup ilgili Proeprty'lere aktarır
        /// </summary>
        /// <param name="allStatus">OKC Cihazından Gelen Durum Verileri</param>
        internal OKCStatus(byte[] allStatus)
        {
            //1.Byte : Eşleşme / Fiskalleştirme Afişlerini Tespit Edip DurumDeğişkenlerine Yansıtıyoruz
            byte status1 = allStatus[0];
            // Each bit of the first byte sets one flag, from bit 0 (IsPaired) up to bit 5
            // (IsZRepNeed). For example, the value 0x05 sets IsPaired and IsFiscal. Bits 6 and 7
            // are ignored. Flags are only ever set to true here. They start out false, so a clear
            // bit leaves them false.
            if ((status1 & 1) == 1)
                this.IsPaired = true;
            if ((status1 & 2) == 2)
                this.NeedPair = true;
            if ((status1 & 4) == 4)
                this.IsFiscal = true;
            if ((status1 & 8) == 8)
                this.IsUserMode = true;
            if ((status1 & 16) == 16)
                this.IsParameterDown = true;
            if ((status1 & 32) == 32)
                this.IsZRepNeed = true;

            //3. - 4. - 5. - 6. Bytlar Cihaz Durumunu Gösterir. Byte Array'i Int'e Çeviriyor Ve EnumDan Aynı Bitlere Sahip 
            //OlanlarıBulup Onlara Göre Değellerimizi Dolduruyoruz
            DEVICESTATUS deviceStatus = (DEVICESTATUS)HexUtil.Byte2Int(allStatus, 2, 4);
            // The AND-and-compare test requires every bit of the enum value to be set. An enum
            // member with several bits would need all of them to be set before its flag is raised.
            if ((deviceStatus & DEVICESTATUS.DEVS_OnlyZReport) == DEVICESTATUS.DEVS_OnlyZReport)
                this.OnlyZReport = true;
            if ((deviceStatus & DEVICESTATUS.DEVS_OtherDeviceFM) == DEVICESTATUS.DEVS_OtherDeviceFM)
                this.OtherDeviceFM = true;
            if ((deviceStatus & DEVICESTATUS.DEVS_DeviceOutOfUse) == DEVICESTATUS.DEVS_DeviceOutOfUse)
                this.DeviceOutOfUse = true;
            if ((deviceStatus & DEVICESTATUS.DEVS_ServiceUserEntered) == DEVICESTATUS.DEVS_ServiceUserEntered)
                this.ServiceUserEntered = true;
            if ((deviceStatus & DEVICESTATUS.DEVS_NoEKUInserted) == DEVICESTATUS.DEVS_NoEKUInserted)
                this.NoEKUInserted = true;
            if ((deviceStatus & DEVICESTATUS.DEVS_TimeChanged) == DEVICESTATUS.DEVS_TimeChanged)
                this.TimeChanged = true;
            if ((deviceStatus & DEVICESTATUS.DEVS_OtherDeviceEKU) == DEVICESTATUS.DEVS_OtherDeviceEKU)
                this.OtherDeviceEKU = true;
            if ((deviceStatus & DEVICESTATUS.DEVS_OldEKUInserted) == DEVICESTATUS.DEVS_OldEKUInserted)
                this.OldEKUInserted = true;
            if ((deviceStatus & DEVICESTATUS.DEVS_EKUCOMMError) == DEVICESTATUS.DEVS_EKUCOMMError)
                this.EKUCOMMError = true;
            if ((deviceStatus & DEVICESTATUS.DEVS_DBIntegrity) == DEVICESTATUS.DEVS_DBIntegrity)
                this.DBIntegrity = true;
            if ((deviceStatus & DEVICESTATUS.DEVS_ParamIntegrity) == DEVICESTATUS.DEVS_ParamIntegrity)
                this.ParamIntegrity = true;
            if ((deviceStatus & DEVICESTATUS.DEVS_OnService) == DEVICESTATUS.DEVS_OnService)
                this.OnService = true;
            if ((deviceStatus & DEVICESTATUS.DEVS_DMEraseOrIntegrity) == DEVICESTATUS.DEVS_DMEraseOrIntegrity)
                this.DMEraseOrIntegrity = true;
            if ((deviceStatus & DEVICESTATUS.DEVS_FMIntegrity) == DEVICESTATUS.DEVS_FMIntegrity)
                this.FMIntegrity = true;
            if ((deviceStatus & DEVICESTATUS.DEVS_ResumeRcpAndTakeZ) == DEVICESTATUS.DEVS_ResumeRcpAndTakeZ)
                this.ResumeRcpAndTakeZ = true;
            if ((deviceStatus & DEVICESTATUS.DEVS_EvtDBIntegrity) == DEVICESTATUS.DEVS_EvtDBIntegrity)
                this.EvtDBIntegrity = true;
            if ((deviceStatus & DEVICESTATUS.DEVS_CoversOpened) == DEVICESTATUS.DEVS_CoversOpened)
                this.CoversOpened = true;
            if ((deviceStatus & DEVICESTATUS.DEVS_EmptyEKUInserted) == DEVICESTATUS.DEVS_EmptyEKUInserted)
                this.EmptyEKUInserted = true;
        }
        /// <summary>
        /// true ise Cihaz OKC Tarafından Eşleşmiş ve Çalışmaya Hazır Demek
        /// </summary>
        public bool IsPaired { get; private set; }
        /// <summary>
        /// true ise Cihaz OKC Tarafından Eşleştirilmeli..
        /// Pairing Yapılmalı
        /// </summary>
        public bool NeedPair { get; private set; }
        /// <summary>
        /// true ise Cihaz Fiskalize Edilmiş
        /// </summary>
        public bool IsFiscal { get; private set; }
        /// <summary>
        /// true ise OKC Cihazı User Modda Demek
        /// </summary>
        public bool IsUserMode { get; private set; }
        /// <summary>
        /// true ise Cihaz Kullanıma Engelledi Demek.. Parametre Yanlış Demek Kullanıcı Kontrol etsin
        /// </summary>
        public bool IsParameterDown { get; private set; }
        /// <summary>
        /// true ise Z Raporu Almak Gerekiyor Demek
        /// </summary>
        public bool IsZRepNeed { get; private set; }
        #region DeviceStatus | OKC Cihaz Durumu
        /// <summary>
        /// true ise .. Cihazın Sadece Z Alma Durumu Gerçekleşmiş
        /// </summary>
        public bool OnlyZReport { get; private set; }
        /// <summary>
        /// true ise Cihazın farklı UFM (Finansal Modül) VeriSi Sahası Var
        /// </summary>
        public bool OtherDeviceFM { get; private set; }
        /// <summary>
        /// true ise Cihaz Kullanımdan Çıkartılmış Yani Cihazın Süresi Bitmiş 10 Yıllık Bitmiş
        /// </summary>
        public bool DeviceOutOfUse { get; private set; }
        /// <summary>
        /// true ise Servis Kullanıcısı Servis Veri Sahasını Girmiş Demek
        /// Servis Kullanıcısının Yapacağı İşlemlerin Bitirilmesi Gerekiyor
        /// </summary>
        public bool ServiceUserEntered { get; private set; }
        /// <summary>
        /// true ise EKÜ güç modülü okuma hatası nedeniyle güç kapatıldıktan sonra EKÜ nün
        /// çıkarılıp takılması gerektiğini gösterir
        /// </summary>
        public bool NoEKUInserted { get; private set; }
        /// <summary>
        /// true ise Tarih Veya Saat Değişikliği Var Demek
        /// </summary>
        public bool TimeChanged { get; private set; }
        /// <summary>
        /// true ise Cihazın farklı EKÜ verisi sahası var Demek.
        /// </summary>
        public bool OtherDeviceEKU { get; private set; }
        /// <summary>
        /// true ise EKÜ eski versiyonlu ise bütün application’lar bloke olacak Demek
        /// </summary>
        public bool OldEKUInserted { get; private set; }
        /// <summary>
        /// true ise EKU ya da EKU cihazı bozuk, hiçbir haberleşme sorunu olmamasına rağmen
        /// EKÜ ile haberleşmeye çalışılıyordur veya EKU cihazı takılı değil ya da bozuk Demek
        /// </summary>
        public bool EKUCOMMError { get; private set; }
        /// <summary>
        /// true ise Tüm application’larda integrity hatası mevcut ilgili testi başlat Demek
        /// </summary>
        public bool DBIntegrity { get; private set; }
        /// <summary>
        /// true ise Parametre datasında bozukluk var, servis kullanıcısı ile engel parametre sil
        /// denilmelidir Demek
        /// </summary>
        public bool ParamIntegrity { get; private set; }
        /// <summary>
        /// true ise Cihaz servis işlemindedir (İlk immobilizer şifresi değiştirecek) Demek
        /// </summary>
        public bool OnService { get; private set; }
        /// <summary>
        /// true ise Hafıza (RAM) silinmiş ya da  RAM bozukluğu var Demek
        /// </summary>
        public bool DMEraseOrIntegrity { get; private set; }
        /// <summary>
        /// true ise Turistik finansal modülde integrity hatası var Demek
        /// </summary>
        public bool FMIntegrity { get; private set; }
        /// <summary>
        /// true ise Order enter’da power down yaşandıktan sonra yazarkasa açılır ve sipariş
        /// tamamlanmadan Z raporu alınır ise Bu bit pairing sırasında 1 gelir Demek
        /// </summary>
        public bool ResumeRcpAndTakeZ { get; private set; }
        /// <summary>
        /// true ise Detay raporu integrity hatası var Demek
        /// </summary>
        public bool EvtDBIntegrity { get; private set; }
        /// <summary>
        /// true ise Yazarkasa kapakları açık Demek
        /// </summary>
        public bool CoversOpened { get; private set; }
        /// <summary>
        /// true ise UDS modülü prematüre alarm verdiğinde güç kesilmişse
        /// tekrar yerine takılmalıdır Demek
        /// </summary>
        public bool EmptyEKUInserted { get; private set; }
        #endregion

    }
    #endregion

    #region OKCProduct : OKC Cihazına Satır Göndermek İçin
    /// <summary>
    /// OKC Cihazına Gönderilecek Satır Tiplerinin Temeli
    /// </summary>
    public abstract class OKCProductBase
    {
        /// <summary>
        /// OKCProductBase Constructor Product Type'ı Set Ediyoruz
        /// </summary>
        /// <param name="prdType"></param>
        internal OKCProductBase(OProductType prdType)
        {
            // Every line starts with a quantity of 1. Callers only need to set Quantity for
            // amounts other than one.
            this.ProductType = prdType;
            this.Quantity = 1D;
        }
        /// <summary>
        /// OKC Ürün Tipi
        /// </summary>
        public OProductType ProductType { get; internal set; }
        /// <summary>
        /// Ürün Miktarı
        /// </summary>
        public double Quantity { get; set; }
        /// <summary>
        /// Ürün Ek Alanı. Karakter Limiti var Unutmayın
        /// </summary>
        public string PrdExtContent { get; set; }
        /// <summary>
        /// Bu satır OKC Cihazına gönderilecek durumda mı geçerli mi..
        /// </summary>
        public virtual string IsValid { get { return ""; } }
        /// <summary>
        /// OKC İçin Ürün Miktarını 10000 ile çarpıp Gönderiyoruz
        /// </summary>
        /// <returns></returns>
        internal int GetIntQuantity()
        {
            // The quantity is sent as an integer in ten-thousandths. For example, 1.5 gives 15000
            // and 0.125 kg gives 1250. Convert.ToInt32 rounds to the nearest even value instead of
            // truncating, and it throws OverflowException above about 214748.3647.
            return Convert.ToInt32(Quantity * 10000D);
        }
    }

    /// <summary>
    /// Eklenecek Her Ürün Normal Bir Satır Olacaksa
    /// Normal Ürünü OKC Cihazı uygun şekilde FişeYazar
    /// </summary>

    public class OKCProduct : OKCProductBase
    {
        /// <summary>
        /// Normal Ürün
        /// </summary>
        public OKCProduct() : base(OProductType.NormalProduct) { }
        /// <summary>
        /// Ürün Adı
        /// </summary>
        public string ProductName { get; set; }
        /// <summary>
        /// Ürün Birim Fiyat
        /// </summary>
        public decimal Price { get; set; }
        /// <summary>
        /// OKC Cihazının Kendi Ürün Birim Tipi Bu Alanı Tespit Edip Kendi Veritabanındaki
        /// Tanıma göre Getiriyoruz Ürün Birim Tipi
        /// </summary>
        public int UnitTypeId { get; set; }
        /// <summary>
        /// Ürün KDV Oranı..
        /// </summary>
        public int VatRate { get; set; }
        /// <summary>
        /// OKC Deparman No
        /// </summary>
        public int DEPNo { get; set; }
        /// <summary>
        /// OKC Cihazı İçin 100 ile Çarpılmış Birim Fiyat
        /// </summary>
        /// <returns>Birim Fiyat*100</returns>
        public int GetIntPrice()
        {
            // The price is sent in hundredths, and the cast truncates instead of rounding. For
            // example, 12.345 gives 1234. A price large enough to pass the int range throws
            // OverflowException.
            return (int)(this.Price * 100);
        }
        public override string IsValid
        {
            get
            {
                // The checks run in order and only the first failing message is returned. An empty
                // string means the line is accepted. A negative price or quantity is not rejected
                // here.
                if (string.IsNullOrEmpty(ProductName))
                    return "Ürün Adı Boş Geçilemez";
                else if (Price == 0)
                    return "Ürün Birim Fiyatı 0 olamaz";
                else if (Quantity == 0)
                    return "Ürün Mikyarı 0 olamaz";
                else
                    return base.IsValid;
            }
        }
    }
    /// <summary>
    /// Normal Ürünlerin İptalini Yapmak İçin Kullanılan Alan
    /// Bu alan sadece Fiş İçin Kullanılıyor
    /// </summary>
    public class OKCCancelProduct : OKCProductBase
    {
        /// <summary>
        /// Ürün İptal Oluşturucusu
        /// </summary>
        public OKCCancelProduct() : base(OProductType.Cancel) { }
        /// <summary>
        /// Ürün Adı
        /// </summary>
        public string ProductName { get; set; }
        /// <summary>
        /// Ürün Birim Fiyatı
        /// </summary>
        public decimal Price { get; set; }
        /// <summary>
        /// OKC Cihazının Kendi Ürün Birim Tipi Bu Alanı Tespit Edip Kendi Veritabanındaki
        /// Tanıma göre Getiriyoruz Ürün Birim Tipi
        /// </summary>
        public int UnitTypeId { get; set; }
        /// <summary>
        /// OKCKDV Oranı
        /// </summary>
        public int VatRate { get; set; }
        /// <summary>
        /// OKC Deparman No
        /// </summary>
        public int DEPNo { get; set; }
        /// <summary>
        /// OKC Cihazı İçin 100 ile Çarpılmış Birim Fiyat
        /// </summary>
        /// <returns> Birim Fiyat*100</returns>
        public int GetIntPrice()
        {
            // The price is in hundredths, truncated in the same way as on a normal product. For
            // example, 9.999 gives 999.
            return (int)(this.Price * 100);
        }
        public override string IsValid
        {
            get
            {
                // The cancel line uses the same rules as a normal product: it needs a name and a
                // non-zero price and quantity.
                if (string.IsNullOrEmpty(ProductName))
                    return "Ürün Adı Boş Geçilemez";
                else if (Price == 0)
                    return "Ürün Birim Fiyatı 0 olamaz";
                else if (Quantity == 0)
                    return "Ürün Mikyarı 0 olamaz";
                else
                    return base.IsValid;
            }
        }
    }
    /// <summary>
    /// Matrahsız Hiçbir Hesaplamaya Dahil Edilmeyen Ürün Satırı Ekleme Bu Sınıfı Kullanın
    /// Ürün Satırı Ekliyorsunuz Sadece
    /// </summary>
    public class OKCInfProduct : OKCProductBase
    {
        /// <summary>
        /// Matrahsız Ürün Satırı Oluşturucu
        /// </summary>
        public OKCInfProduct() : base(OProductType.InfProduct) { }
        /// <summary>
        /// Ürün Adı
        /// </summary>
        public string ProductName { get; set; }
        /// <summary>
        /// Ürün Birim Fiyatı
        /// </summary>
        public decimal Price { get; set; }
        /// <summary>
        /// OKC Cihazının Kendi Ürün Birim Tipi Bu Alanı Tespit Edip Kendi Veritabanındaki
        /// Tanıma göre Getiriyoruz Ürün Birim Tipi
        /// </summary>
        public int UnitTypeId { get; set; }
        /// <summary>
        /// Bilgi Kalemidir
        /// </summary>
        public int InfType { get; set; }
        /// <summary>
        /// OKC Cihazı İçin 100 ile Çarpılmış Birim Fiyat
        /// </summary>
        /// <returns>Birim Fiyat*100</returns>
        public int GetIntPrice()
        {
            // The price is in hundredths and truncated.
            return (int)(this.Price * 100);
        }
        public override string IsValid
        {
            get
            {
                // The accepted information types are 0 to 24 inclusive. A value outside that range
                // is rejected, after the name, price and quantity checks.
                if (string.IsNullOrEmpty(ProductName))
                    return "Ürün Adı Boş Geçilemez";
                else if (Price == 0)
                    return "Ürün Birim Fiyatı 0 olamaz";
                else if (Quantity == 0)
                    return "Ürün Mikyarı 0 olamaz";
                else if (InfType < 0 || InfType > 24)
                    return "Matrahsız Kalemin Tipi Belirtilmeli";
                else
                    return base.IsValid;
            }
        }
    }
    /// <summary>
    /// Eklenecek Her Ürün indirim Verdiğinizi Gösterecekse
    /// Bu Sınıfı Kullanın. Mevcut Bir Ürüne Yapılan İndirimlerde
    /// </summary>
    public class OKCDiscount : OKCProductBase
    {
        /// <summary>
        /// Varsayılan İndirim Oluşturucusu
        /// </summary>
        public OKCDiscount() : base(OProductType.Discount) { }
        /// <summary>
        /// Eğer Bir daha İndirim Satırı Ekleyecekseniz Onu Öncekinden Ayırt etmek için 
        /// OKCIncrease Classını Kullanın Yada 1.Parametreyi True Geçin
        /// </summary>
        /// <param name="increase">Bu True İse Artım Çünkü Yazıcı Artım ve İndirimi RApora aynı Kayıtlıyor.
        /// </param>
        protected OKCDiscount(bool increase):base((increase ? OProductType.Increase: OProductType.Discount))
        {
        }
        /// <summary>
        /// Eklenecek İndirim Satırının Adı Örn: 10 Lira İndirimli Ürün
        /// </summary>
        public string ProductName { get; set; }
        /// <summary>
        /// İndirim tutarı
        /// </summary>
        public decimal Discount { get; set; }
        /// <summary>
        /// İndirim Tipi önceki Uygulamalarda Bunun Ayırımı Yoktu
        /// DiscountType = 1 Statik Bir İndirim Tutarı Ekliyorsunuz
        /// DiscountType = 2 Bu Ürüne Şu Kadar Yüzde Yüzde İndirim Ekliyorsunuz
        /// </summary>
        public DiscountType DiscountType { get; set; }
        /// <summary>
        /// İndirim Yöntemi Sadece Ürün İndirimi ve Toplam Fiş İndirimide Yapabilmek için.
        /// Toplam Fiş İndirimlerinde sorun yaşadığım için Sadece Bu DiscountMethod kısmını Eklemek Zorunda Kaldım.
        /// 
        /// DiscountMethod = 0, Bu Indirim Varsayılan İndirim Tipi Eklenecekse Sadece Produca
        /// DiscountMethod = 1 ise indirm Sadece Toplam Fiş indirimi Oluyor. Product Eklenmeyin
        /// DiscountMethod = 2 ise Bu Indirim Hem Fişe Hemde Ürüne Ekleniyor..
        /// </summary>
        public DiscountMethod DiscountMethod { get; set; }
        /// <summary>
        /// OKC Cihazı için 100 İle İndirim Tutarını Çarpıp Göndermek İçin
        /// </summary>
        /// <returns></returns>
        public int GetIntDiscount()
        {
            // The discount is sent in hundredths, truncated. As a fixed amount, 10.50 gives 1050.
            // As a percentage, 15 gives 1500.
            return (int)(Discount * 100);
        }
        public override string IsValid
        {
            get
            {
                // Both the type and the method have to be set explicitly. The default DiscountType
                // value and DiscountMethod.None are both refused.
                if (string.IsNullOrEmpty(ProductName))
                    return "İndirim Adı Boş Geçilemez";
                else if (Discount == 0)
                    return "İndirim Tutarı/% 0 olamaz";
                else if (DiscountType == default(DiscountType) || DiscountMethod == DiscountMethod.None)
                    return "İndirim Tipi ve Yöntemi Belirtilmeli";
                else
                    return base.IsValid;
            }
        }
    }
    /// <summary>
    /// Artım Modülü Eğer Yoksa Sorun değil Fakat
    /// Bu Sınıfı Okc cihazına Artımı rapor Edebilmek için Kullanıyoruz
    /// </summary>
    public class OKCIncrease : OKCDiscount
    {
        /// <summary>
        /// Artım Oluşturucusu
        /// </summary>
        public OKCIncrease() : base(true) { }
        /// <summary>
        /// Artım Tutarı Örn Bu üründe 10 Lira Artım Uygulandı. 10.00 Ekliyorsunuz Burası
        /// </summary>
        public decimal Increase { get { return Discount; } set { Discount = value; } }
        /// <summary>
        /// Artım İndirimle Aynı Tiplerden Oluşuyor Buradan Seçin
        /// IncreaseType = 1 Statik Bir Artım Tutarı Ekliyorsunuz
        /// IncreaseType = 2 Bu Ürüne Şu Kadar Yüzde Yüzde Artım Ekliyorsunuz
        /// </summary>
        public DiscountType IncreaseType { get { return DiscountType; } set { DiscountType = value; } }
        /// <summary>
        /// Artım Yöntemi Sadece Ürün Artışı ve Toplam Fiş Artımıda Yapabilmek için.
        /// Toplam Fiş Artımlarında sorun yaşadığım için Sadece Bu İncreaseMethod Kısmını Eklemek Zorunda Kaldım.
        /// 
        /// IncreaseMethod = 0, Bu Artım Varsayılan artım Tipi Eklenecekse Sadece Produca
        /// IncreaseMethod = 1 ise Artım Sadece Toplam Fiş Artımı Oluyor. Product Eklenmeyin
        /// IncreaseMethod = 2 ise Bu Artımda Hem Fişe Hemde Ürüne Ekleniyor..
        /// </summary>
        public DiscountMethod IncreaseMethod { get { return DiscountMethod; } set { DiscountMethod = value; } }
        /// <summary>
        ///  OKC Cihazı için 100 İle Artım Tutarını Çarpıp Göndermek İçin
        /// </summary>
        /// <returns>Artım Tutarı*100</returns>
        public int GetIntIncrease()
        {
            // This is the same value as GetIntDiscount: the increase amount in hundredths,
            // truncated.
            return (int)(this.Increase * 100);
        }
        public override string IsValid
        {
            get
            {
                // These rules mirror the discount rules, with increase wording in the messages.
                // Because the override replaces the discount one, only these messages are produced
                // for an increase.
                if (string.IsNullOrEmpty(ProductName))
                    return "Artırım Adı Boş Geçilemez";
                else if (Increase == 0)
                    return "Artırım Tutarı/% 0 olamaz";
                else if (IncreaseType == default(DiscountType) || IncreaseMethod == DiscountMethod.None)
                    return "Artırım Tipi ve Yöntemi Belirtilmeli";
                else
                    return base.IsValid;
            }
        }
    }
    /// <summary>
    /// Barkod Okuyucu Var İse .. Çözümünüzde Ünce Okutup Daha Sonra BarcodeProduct Ekleyebilirsiniz
    /// Bu Durumda Bu alanı kullanıyoruz
    /// Bu Sınıfta Bır Bilgisini PLU Var. Eğer Gönderirseniz Arkada Ürün Barkoduyla Okutuldu digerse Manuel PLU İle
    /// Göndermek Olarak Yorumluyor falan
    /// </summary>
    public class OKCBarcodeProduct : OKCProductBase
    {
        /// <summary>
        /// Barkodlu Satır Normal Genel Kullanım İçin
        /// </summary>
        public OKCBarcodeProduct() : base(OProductType.BarcodeProduct) { }
        /// <summary>
        /// OKC için Barkod Satırı Constructor PLU için
        /// </summary>
        /// <param name="isPLU"></param>
        protected OKCBarcodeProduct(bool isPLU) : base((isPLU ? OProductType.PLUProduct : OProductType.BarcodeProduct)) { }
        /// <summary>
        /// Okutulan Barkod Numarası
        /// </summary>
        public string Barcode { get; set; }
        /// <summary>
        /// Barkoda Ait Birim Fiyatı
        /// </summary>
        public decimal Price { get; set; }
        /// <summary>
        /// Okc Cihazı için 100 İle Birim Fiyatı Çarpıp Göndermek İçin
        /// </summary>
        /// <returns>Birim Fiyat*100</returns>
        public int GetIntPrice()
        {
            // The price is in hundredths and truncated.
            return (int)(Price * 100);
        }
        public override string IsValid
        {
            get
            {
                // Unlike the other lines, a negative price is also rejected here. The quantity may
                // still be negative.
                if (string.IsNullOrEmpty(Barcode))
                    return "Barcode Boş Geçilemez";
                else if (Quantity == 0)
                    return "Ürün Miktarı 0 olamaz";
                else if (Price <= 0)
                    return "Ürün Birim Fiyatı 0 olamaz";
                else
                    return base.IsValid;
            }
        }
    }
    /// <summary>
    /// PLU YI Göndericekseniz Barkod Okuyucu Çözümü Yoksa BarcodeProduct Yerine Bunu Kullanın.
    /// </summary>
    public class OKCPLUProduct : OKCBarcodeProduct
    {
        /// <summary>
        /// OKC PLU Satırı Ekleyen Constructor
        /// </summary>
        public OKCPLUProduct() : base(true) { }
        /// <summary>
        /// Okutulan PLU Numarası
        /// PLU TAMMI Bir bilgi girmelisiniz
        /// </summary>
        public string PLU { get { return Barcode; } set { Barcode = value; } }
        public override string IsValid
        {
            get
            {
                // These are the same rules as the barcode line, with PLU wording in the messages.
                if (string.IsNullOrEmpty(PLU))
                    return "PLU Boş Geçilemez";
                else if (Quantity == 0)
                    return "Ürün Miktarı 0 olamaz";
                else if (Price <= 0)
                    return "Ürün Birim Fiyatı 0 olamaz";
                else
                    return base.IsValid;
            }
        }
    }
    #endregion
    #region Yok A OKCProduct
    /// <summary>
    /// ////////////////////////////////////////////////////////////
    /// ///////////******ÜRÜN SINIFI OKC.Product//////**** //////////
    /// /////////////////////////////////////////////////////////////
    /// </summary>
    [Obsolete("Diğer OKC Product sınıflarını kullanın, OKCProduct vs", true)]
    public class OKCProductOLD
    {//Ürün Oluşturma İç Tiplerimiz
        /// <summary>
        /// Yazarkasaya Göndereceğimiz Ürün Bilgisini Saklayan Class
        /// </summary>
        public OKCProductOLD()
        {
            // The reserved area is five zero bytes by default.
            this.Reserved = new byte[5];
        }
        /// <summary>
        /// Tarkasada Satılacak Bu Ürünün Miktarı
        /// </summary>
        public double Quantity { get; set; }
        /// <summary>
        /// Satılacak Ürünün Fiyatı
        /// </summary>
        public decimal Price { get; set; }
        /// <summary>
        /// Satılan Ürünün KDV Oranı
        /// </summary>
        public int VatRate { get; set; }
        /// <summary>
        /// OKC Cihazı için Depermen Kodu
        /// </summary>
        public int DEPNo { get; set; }
        /// <summary>
        /// OKC Cihazında Satılan Ürünün Birimi
        /// </summary>
        public int UnitTypeId { get; set; }
        /// <summary>
        /// OKC Cihazında Satılacak Ürünün Adı
        /// </summary>
        public string ProductName { get; set; }
        /// <summary>
        /// OKC Cihazında Satılacak Ürünü Barkodu
        /// </summary>
        public string Barcode { get; set; }
        /// <summary>
        /// Arkaplan PLU Okutulmuş Ürünmü Satılıyor ? Yoksa Barkod Okuyucu var mı Yok mu bilmiyor
        /// </summary>
        public string PLU { get; set; }
        /// <summary>
        /// Ürün Ek Alanı Burası PLU ile Birlikte Kullanılıyor
        /// </summary>
        public string PrdExtContent { get; set; }
        /// <summary>
        /// Eklenilen Ürünün Tipi
        /// ProductType = 0, Normal Ürün
        /// ProductType = 1, PLU Ürün
        /// ProductType = 2, Barkod Yoluyla Okutulmuş Ürün
        /// ProductType = 3, Barkodu Okutulmuş fakat Gramaj ürünü
        /// ProductType = 5, Artırım uygulanmıştır ürüne
        /// ProductType = 4, İndirim uygulanmıştır ürüne
        /// </summary>
        public ProductType ProductType { get; set; }
        /// <summary>
        /// Ürün İndirimi Varsa Bu Alandan Seçip Yüzde mi ya da Direk TL olarak mı düşülsün
        /// </summary>
        public DiscountType DiscountType { get; set; }
        /// <summary>
        /// İndirim Tipi İndirmle Aynı şekilde Direk Ürüne Mi İndirim Düşülür Yoksa Fişe Uygulatılır
        /// </summary>
        public DiscountMethod DiscountMethod { get; set; }
        /// <summary>
        /// Ürün Kıstası Olmadan Giden Ayrılmış Alan
        /// byte[] 5 Boyutunda İçine 0 Değerler
        /// </summary>
        public byte[] Reserved { get; set; }
        /// <summary>
        /// Eğer Matrahsız İse Bu Değeri Girmek Gerekiyor
        /// </summary>
        public int InfType { get; set; }
        #region Metodlar
        public int GetIntPrice()
        {
            return (int)(this.Price * 100);
        }
        public int GetIntQuantity()
        {
            return (int)(this.Quantity * 100);
        }
        #endregion
    }
    #endregion
    #region OKCInfo : OKC Cihazına Mükellef Bilgilerini Tutmak İçin
    /// <summary>
    /// OKC Cihazına Mükellef Bilgilerini Tutmak İçin
    /// </summary>
    public class OKCInvoiceInfo
    {
        /// <summary>
        /// Alışveriş Yapan Mükelefin Fiş yada Fatura Alma Durumu
        /// Kesilecek Fiş yada Fatura Numarası
        /// </summary>
        public string InvoiceNo { get; set; }
        /// <summary>
        /// Kesilecek Faturanın Tarihi
        /// </summary>
        public DateTime InvoiceDate { get; set; }
        /// <summary>
        /// Alışveriş Yapan Kişinin T.C No su
        /// </summary>
        public string TCNo { get; set; }
        /// <summary>
        /// Mükelefin Vergi Number Bilgisi
        /// </summary>
        public string VKNo { get; set; }
        /// <summary>
        /// Açılan Belge Bir İrsaliye mi ? Yoksa Fatura mı
        /// </summary>
        public bool IsIrsaliye { get; set; }
    }
    /// <summary>
    /// Fişe Yazılacak Mesajları Tutmak İçin
    /// </summary>
    public class OKCSlipMessages
    {
        /// <summary>
        /// Fişin Üstüne Yazılacak Mesaj
        /// </summary>
        public string TopMsg1 { get; set; }
        /// <summary>
        /// Fiş Altına Yazılacak Mesaj
        /// </summary>
        public string DownMsg1 { get; set; }
        /// <summary>
        /// Fiş Altına İkinci Bir Mesaj Yazılacak Mesaj Bilgisi
        /// </summary>
        public string DownMsg2 { get; set; }
    }
    #endregion
    #region OKCProductGroupDef : OKC Cihazındaki Product Grup Kayıtlarını Tutmak İçin
    /// <summary>
    /// OKC Cihazındaki Product Grup Kayıtlarını Tutmak İçin
    /// </summary>
    public class OKCProductGroupDef
    {
        /// <summary>
        /// Grubun Açıklaması
        /// </summary>
        public string GroupDesc { get; set; }
        /// <summary>
        /// Grubun Sıralandığı index Uygulamada yeri her cihazda farklı olabilir
        /// </summary>
        public int SortIx { get; set; }
        /// <summary>
        /// Grubun Bilgileri Okunurken Kullanılacak Olan Eşsiz Tanımlayıcı
        /// </summary>
        public string GrCode { get; set; }
        /// <summary>
        /// Ürünün Grubunun Tanımlandığı KISIM. Örn: Teknoloji, Gıda gibi Gruplar
        /// </summary>
        public int KISIMNo { get; set; }
    }
    #endregion
    #region OKCProductDef : OKC Cihazındaki Product Tanım Kayıtlarını Tutmak İçin
    /// <summary>
    /// OKC Cihazındaki Product Bilgilerini Okuyup Bana Tutmak İçin
    /// </summary>
    public class OKCProductDef
    {
        /// <summary>
        /// Ürünün Adı
        /// </summary>
        public string ProductName { get; set; }
        /// <summary>
        /// Ürünün Barkodu Varsa
        /// </summary>
        public string Barcode { get; set; }
        /// <summary>
        /// OKC Cihaz İçin Gerekli Bir Alan Ürünün
        /// PLU Numarasını OKC Cihazı Kullanıyor
        /// </summary>
        public string PLU { get; set; }
        /// <summary>
        /// OKC Cihazıının PLU Tiplerinden hangisi var ise
        /// </summary>
        public int UnitTypeId { get; set; }
        /// <summary>
        /// Ürünün Bulunduğu KISIM OKC Cihazında KISIMları Arayınız
        /// </summary>
        public int KISIMNo { get; set; }
        /// <summary>
        /// OKC Cihazı İçin Grup Kodu
        /// </summary>
        public string GroupCode { get; set; }
        /// <summary>
        /// Ürünün Cihazdaki Birim Fiyatı
        /// </summary>
        public decimal Price { get; set; }
        /// <summary>
        /// Ürünün 2. Fiyatı
        /// </summary>
        public decimal Price2 { get; set; }
        /// <summary>
        /// OKC Cihazındaki Stok Girişleri
        /// </summary>
        public double StockIn { get; set; }
        /// <summary>
        /// OKC Cihazındaki Stok Çıkışları
        /// </summary>
        public double StockOut { get; set; }
    }
    #endregion
    #region Payment : Ödeme Sistemi Banka Ödemeleri ve Döviz Ödemeleri2
    /// <summary>
    /// Banka Kartlarıyla Yapılan Ödemelerde Bu Classı Kullanacağız
    /// </summary>
    public class OKCBankPayments
    {
        /// <summary>
        /// OKC Cihazında Tanımlı Olan AppId
        /// </summary>
        public int AppId { get; set; }
        /// <summary>
        /// Ödenecek Tutar
        /// </summary>
        public decimal Amount { get; set; }
        /// <summary>
        /// OKC Carihazı İçin Convertor
        /// </summary>
        /// <returns></returns>
        public int GetIntAmount()
        {
            // The amount is in hundredths and truncated. For example, 49.999 gives 4999.
            return (int)(this.Amount * 100);
        }
    }
    /// <summary>
    /// Döviz Kurları İle Yapılacak Ödemelerde Bu Sınıfı Kullanacağız
    /// </summary>
    public class OKCForeignPayments
    {
        /// <summary>
        /// OKC Cihazına Hangi Parabirimi ile Döviz Ödeyeceğinizi Gösterir
        /// USD,EUR,GBP,YTL,TL Gibi..
        /// </summary>
        public string CurCode { get; set; }
        /// <summary>
        /// Döviz Kuru
        /// </summary>
        public decimal Currency { get; set; }
        /// <summary>
        /// Yerel Tutar
        /// </summary>
        public decimal LocalAmt { get; set; }
        /// <summary>
        /// Yabancı değer Ne ise Onu Girin hangi parabirimi ise Pejerelerken yanına döviz Tutarı. O olarak Algılıyor cihaz
        /// </summary>
        public decimal ForeignAmt { get; set; }
        /// <summary>
        /// Ödenen parabiriminin Numarası OKC Cihazında Tanımlı Requestler Mevcut
        /// </summary>
        public short CurNo { get; set; }
        /// <summary>
        /// OKC Cihazı İçin Convertör
        /// </summary>
        /// <returns></returns>
        public int GetIntCurrency()
        {
            // The exchange rate is sent in ten-thousandths. For example, 32.1234 gives 321234. It
            // is truncated, not rounded.
            return (int)(this.Currency * 10000);
        }
        /// <summary>
        /// OKC Cihazı İçin Convertör
        /// </summary>
        /// <returns></returns>
        public int GetIntLocalAmt()
        {
            // The local amount is in hundredths and truncated.
            return (int)(this.LocalAmt * 100);
        }
        /// <summary>
        /// OKC Cihazı İçin Convertör
        /// </summary>
        /// <returns></returns>
        public int GetIntForeignAmt()
        {
            // The foreign amount is in hundredths and truncated. For example, 100.00 in the
            // foreign currency gives 10000.
            return (int)(this.ForeignAmt * 100);
        }
    }
    #endregion
    #region OKCSalesInfo : Yaptığımız Satışı Ve Yapılan İşlmeleri Toplu Halde Yöneticek /Satış bilgisi
    /// <summary>
    /// Bütün Ödeme Tipleri - Satış Tipleri Bütün Ürünler Topyekun Halde Bizim Bilgilerimizi burada Tutuyoruz
    /// </summary>
    public class OKCSalesInfo
    {
        /// <summary>
        /// Satış Bilgisi OKC Cihazına Satış Yapmak İçin Gönderilen Sınıftır..
        /// </summary>
        public OKCSalesInfo()
        {
            // InvoiceInfo starts as null, so a plain receipt is the default. The lists and the
            // messages object are created here and have private setters, so they are never null
            // after construction.
            InvoiceInfo = null;
            SlipMessages = new OKCSlipMessages();
            Products = new List<OKCProductBase>();
            ForeignPayments = new List<OKCForeignPayments>();
            BankPayments = new List<OKCBankPayments>();
            PayWithCCard = false;
            HeaderPrnFormat = HeaderPrnFmt.Normal;
            // The defaults are Version2 and a receipt (Fis) sale with a normal header. Callers
            // only change these for invoices or the combined version.
            Version = SalesVersion.Version2;
            SalesType = SalesTYPE.Fis;
        }
        /// <summary>
        /// Fişe Normal Bir Product Ekleme
        /// </summary>
        /// <param name="product"></param>
        /// <returns></returns>
        public bool AddProduct(OKCProduct product)
        {
            // Each typed overload only casts to the base overload. The shared validation and
            // adding are all done there.
            return AddProduct((OKCProductBase)product);
        }
        /// <summary>
        /// Fişe Bir Ürün iptali Gönderme
        /// </summary>
        /// <param name="product"></param>
        /// <returns></returns>
        public bool AddProduct(OKCCancelProduct product)
        {
            return AddProduct((OKCProductBase)product);
        }
        /// <summary>
        /// Okunan Plu ile Fişe ürün Ekleme
        /// </summary>
        /// <param name="product"></param>
        /// <returns></returns>
        public bool AddProduct(OKCPLUProduct product)
        {
            return AddProduct((OKCProductBase)product);
        }
        /// <summary>
        /// Okunan Barkod ile Fişe Ürün Ekleme
        /// </summary>
        /// <param name="product"></param>
        /// <returns></returns>
        public bool AddProduct(OKCBarcodeProduct product)
        {
            return AddProduct((OKCProductBase)product);
        }
        /// <summary>
        /// Fişe Bilgi Ekleme Matrahsız Metod
        /// </summary>
        /// <param name="product"></param>
        /// <returns></returns>
        public bool AddProduct(OKCInfProduct product)
        {
            return AddProduct((OKCProductBase)product);
        }
        /// <summary>
        /// Fişe İndirim Bilgisi Ekleme
        /// </summary>
        /// <param name="product"></param>
        /// <returns></returns>
        public bool AddProduct(OKCDiscount product)
        {
            return AddProduct((OKCProductBase)product);
        }
        /// <summary>
        /// Fişe Artış Bilgisi Ekleme
        /// </summary>
        /// <param name="product"></param>
        /// <returns></returns>
        public bool AddProduct(OKCIncrease product)
        {
            return AddProduct((OKCProductBase)product);
        }
        /// <summary>
        /// Geriye Kalan Ürünleri Buranın Üzerinden Ekliyoruz.
        /// </summary>
        /// <param name="product"></param>
        /// <returns></returns>
        public bool AddProduct(OKCProductBase product)
        {
            bool ret = false;
            // A line is added only when its validation returns an empty string. Rejected lines are
            // dropped without an exception, so the caller must check the return value. A null
            // product throws NullReferenceException when it is validated. Duplicate lines are
            // accepted.
            if (String.IsNullOrEmpty(product.IsValid))
            {
                Products.Add(product);
                ret = true;
            }
            else
            {
                ret = false;
            }
            return ret;
        }

        /// <summary>
        /// OKC Cihazına Gidecek Toplam Fiş Tutarı (İndirimsiz)
        /// </summary>
        public decimal TotalAmount { get; set; }
        /// <summary>
        /// Para Üstü Hesaplamak İçin Bunu Girin. OKC Para Üstüyle Uğraşmıyor
        /// </summary>
        public decimal PayChange { get; set; }
        /// <summary>
        /// OKC Cihazına Mükellef Bilgisi Eğer Gönderilmek istenirse Fatura Fiş Kesimi için Bunu Kullanın.
        /// </summary>
        public OKCInvoiceInfo InvoiceInfo { get; set; }
        /// <summary>
        /// OKC cihazına Top ve En Alt Bölgelerde Yazılacak Mesajları Girin
        /// </summary>
        public OKCSlipMessages SlipMessages { get; private set; }
        /// <summary>
        /// OKC Cihazına Gönderilecek Ürün Bilgileri Varyanskı OKCProduct Sınıfı Olması Gerekiyor
        /// Elimizdeki Ürünleri Buraya Ekliyoruz.
        /// </summary>
        public List<OKCProductBase> Products { get; private set; }
        /// <summary>
        /// Döviz Satışı Yapılıyorsa Kullanılır
        /// </summary>
        public List<OKCForeignPayments> ForeignPayments { get; private set; }
        /// <summary>
        /// OKC cihazına Kredi Kartı İle Yapılan Satışı Bildiriyoruz
        /// </summary>
        public List<OKCBankPayments> BankPayments { get; private set; }
        /// <summary>
        /// İşlem Tutarı ile Tamamı Kredi Kartı İle Yapılıyorsa Bunu True Ediyoruz.
        /// </summary>
        public bool PayWithCCard { get; set; }
        /// <summary>
        /// Fiş Başlığının Basım Şekli
        /// HeaderLogoNo ise Okc cihazında tanımlı logoların numaralarını vermeniz gerekiyor.
        /// </summary>
        public HeaderPrnFmt HeaderPrnFormat { get; set; }
        /// <summary>
        /// OKC Cihazı logo basıcaksa HeaderPrnFormat = HeaderLogoNo İse
        /// Logo Numaralarını Tanımlı olması gerekiyor.
        /// </summary>
        public string HeaderPrnLogo { get; set; }
        /// <summary>
        /// Normal Satış Yada Fatura Satışı Belirleme Article ise Fatura
        /// </summary>
        public InfReceiptType SaleReceiptType { get; set; }
        /// <summary>
        /// Kasiyerin İsim Soyisimi
        /// </summary>
        public string CasierName { get; set; }
        /// <summary>
        /// Okc Cihazında Fiş Kaydı Mı Bırakılacak Yoksa Fatura Kayıtıda bırakılsın mı ?
        /// Bunu girin..
        /// </summary>
        public SalesVersion Version { get; set; }
        /// <summary>
        /// Satış Alternatif için Version = Version1
        /// </summary>
        public enum SalesVersion
        {
            /// <summary>
            /// 0 Birleşik Raps
            /// </summary>
            Version1,
            /// <summary>
            /// 1 Farklı Raps
            /// </summary>
            Version2
        }
        /// <summary>
        /// Yapılan Satışın Tipi Fis Fatura miydi ?
        /// </summary>
        public SalesTYPE SalesType { get; set; }
        /// <summary>
        /// OKC Cihazı için İptal fişi keserken Kullanılıyor
        /// Fiş Sayısı + Son Ürüne Ait Document Numarası Birleştirilerek UniqueId Değeri olarak
        /// Yazdırılıyor
        /// </summary>
        public int UniqueId { get; set; }
        /// <summary>
        /// Hesaplamalarda indirimden dolayı oluşabilen yuvarlama farkı Bu Alana Yazılıyor
        /// İndirimli Satış + Bu=Toplam Satış
        /// </summary>
        public int SeperateSlip { get; set; }
    }
    #endregion
    #region MSGBase : Okc Cihazından gelen Mesaj Sınyalları
    /// <summary>
    /// OKC Cihazından Gelen Response
    /// </summary>
    public class MsgBase
    {
        /// <summary>
        /// Mesaj bilgisini Tutan alan
        /// </summary>
        internal GMP_Message Message { get; set; }
        /// <summary>
        /// Dictionory ile Cevap Verilerini Tutuyoruz
        /// </summary>
        internal Dictionary<int, TLV> RespTags { get; private set; }
        /// <summary>
        /// A null value means the transaction number has not been decoded for the current message.
        /// </summary>
        private int? _TransNo;
        /// <summary>
        /// Constructor
        /// </summary>
        public MsgBase()
        {
            this.Message = null;
            RespTags = new Dictionary<int, TLV>();
        }
        /// <summary>
        /// Mesaj Değişince Okunmuş İşlem Numarasını Temizliyoruz
        /// </summary>
        internal virtual void OnMessageChange()
        {
            // Only the transaction number cache is cleared here. The derived request classes keep
            // their own cached fields, and this method does not touch them.
            _TransNo = null;
        }
        /// <summary>
        /// OKC'dan Gelen Mesajdaki İstenen Tag Alanını Döndürür;
        /// </summary>
        /// <returns></returns>
        internal TLV GetTag(int field)
        {
            // If no message has been attached, every tag lookup returns null, so the derived
            // properties fall back to their default values.
            if (Message != null)
                return Message.GetTag(field);
            else
                return null;
        }
        /// <summary>
        /// Bir Response Eklediğinizde bunu kullanıyoruz.
        /// Dictionory a Ekliyor Tanımlanan Tagı
        /// </summary>
        /// <param name="nTAG">Tag</param>
        /// <param name="bData">Veri</param>
        /// <param name="nDataLen">Veri sonu</param>
        /// <returns>MsgBase sınıfı</returns>
        internal MsgBase AddRespTag(int nTAG, byte[] bData, int nDataLen)
        {
            // Dictionary.Add throws ArgumentException if the same tag is added twice to one
            // message.
            this.RespTags.Add(nTAG, new TLV(nTAG, bData, nDataLen, null));
            return this;
        }
        /// <summary>
        /// Mesaj Tipi
        /// </summary>
        public int MessageType
        {
            get
            {
                // With no message attached, the type is reported as 0.
                if (Message != null)
                    return Message.MesageType;
                else
                    return 0;
            }
        }

        /// <summary>
        /// Mesajdaki İşlem Numarası. Bir Kere Okunup Saklanıyor
        /// </summary>
        public int TransNo
        {
            get
            {
                // The transaction number is decoded once and cached. OnMessageChange clears the
                // cache so that a new Message is decoded again. If Message is replaced without
                // calling it, the old number is returned.
                if (!_TransNo.HasValue)
                {
                    TLV transNo = GetTag(TLV_MSGFIELDS.MF_TrTranNO);
                    if (transNo != null)
                    {
                        // The value is decoded from BCD, not plain binary. A missing tag gives 0.
                        _TransNo = HexUtil.BcdToInt(transNo.Data, 0, transNo.DataLen);
                    }
                    else
                        _TransNo = 0;
                }
                return (int)_TransNo;
            }
        }
    }
    /// <summary>
    /// OKC Cihazından Gelen Requestler Bunu Kullanıyor
    /// </summary>
    public class MsgRequst : MsgBase
    {
        /// <summary>
        /// Constructor
        /// </summary>
        public MsgRequst()
        {
            // By default a reply is sent. Setting DontReply suppresses the answer to this request.
            DontReply = false;
        }
        /// <summary>
        /// Cevap Gönderilmesin
        /// </summary>
        public bool DontReply { get; set; }
    }
    #endregion

    #region Extended Classes : Herbir Request için Oluşturulmuş Sinifaltidir

    #region BarcodeReadRequest : Barcode İşlemleri..
    /// <summary>
    /// OKC Cihazına Bağlı Barkod Okuyucu Var ise Okutulan Barkodu buradan okuyacağız
    /// </summary>
    public class BarcodeReadRequest : MsgRequst
    {
        /// <summary>
        /// Eğer Barkod okunuyorsa
        /// </summary>
        public BarcodeReadRequest()
        {
            // The empty string means "not read yet". A missing tag leaves it empty, so the lookup
            // is tried again on the next read.
            _BarCode = String.Empty;
        }
        private string _BarCode;
        /// <summary>
        /// Barkod okuyucudan gelen Ascii Barkod Deger
        /// </summary>
        public string BarCode
        {
            get
            {
                if (String.IsNullOrEmpty(_BarCode))
                {
                    TLV g = GetTag(TLV_MSGFIELDS.MF_OKCBarcode);
                    if (g != null)
                        _BarCode = Encoding.ASCII.GetString(g.Data, 0, g.DataLen);
                }
                return _BarCode;
            }
        }
    }
    #endregion
    #region PaymentRequest : Ödeme Metodu
    /// <summary>
    /// OKC Cihazına Ödeme Yapıyoruz.
    /// Bütün Ödemelerde Bu Metodu Kullanarak okuyoruz.
    /// </summary>
    public class PaymentRequest : MsgRequst
    {
        /// <summary>
        /// Each field holds a sentinel (-1, 0, empty or null) until its property is first read.
        /// After that the decoded value is cached for the life of the object.
        /// </summary>
        int _AppId = -1, _CurCode = -1, _DecimalLocation = -1;
        decimal _TotalAmt = 0;
        string _InvoiceSerialNo = String.Empty;
        DateTime? _InvoiceDate = null;
        bool? _IsInvoice = null;
        int _SalesType = -1;
        int _ZNo = -1;
        int _ReceiptNo = -1;

        /// <summary>
        /// OKC Cihazından Gelen Ödeme mesajının AppId sini Okuyoruz
        /// </summary>
        public int AppId
        {
            get
            {
                // -1 marks "not read yet". A missing tag is cached as 0, so 0 means both "absent"
                // and a real value of 0.
                if (_AppId == -1)
                {
                    TLV appId = GetTag(TLV_MSGFIELDS.MF_OKCProgramId);
                    if (appId != null)
                        _AppId = HexUtil.BcdToInt(appId.Data, 0, appId.DataLen);
                    else
                        _AppId = 0;
                }
                return _AppId;
            }
        }
        /// <summary>
        /// OKC Cihazından Gelen ödeme mesajındaki Para Birimini Okuyoruz
        /// </summary>
        public int CurCode
        {
            get
            {
                // The same -1 / 0 caching rule as AppId applies here. A missing currency tag is
                // reported as 0.
                if (_CurCode == -1)
                {
                    TLV curCode = GetTag(TLV_MSGFIELDS.MF_OKCEX_CurCode);
                    if (curCode != null)
                        _CurCode = HexUtil.BcdToInt(curCode.Data, 0, curCode.DataLen);
                    else
                        _CurCode = 0;
                }
                return _CurCode;
            }
        }
        /// <summary>
        /// Tahsilat edilirken Para biriminin Ondalık Basamak Sayısı
        /// </summary>
        public int DecimalLocation
        {
            get
            {
                // The same rule applies. A missing decimal-place tag is reported as 0 places.
                if (_DecimalLocation == -1)
                {
                    TLV decPlace = GetTag(TLV_MSGFIELDS.MF_OKCEX_CurDecPlace);
                    if (decPlace != null)
                        _DecimalLocation = HexUtil.BcdToInt(decPlace.Data, 0, decPlace.DataLen);
                    else
                        _DecimalLocation = 0;
                }
                return _DecimalLocation;
            }
        }
        /// <summary>
        /// Gelen Ödeme Metodundaki Okukuğumuz Toplam Tutar
        /// </summary>
        public decimal TotalAmt
        {
            get
            {
                // Zero is used as the "not read yet" marker. A total that really is zero therefore
                // makes the tag be looked up and decoded again on every call, instead of being
                // cached.
                if (_TotalAmt == 0)
                {
                    TLV totAmt = GetTag(TLV_MSGFIELDS.MF_OKCEX_TotAmt);
                    if (totAmt != null)
                        _TotalAmt = (decimal)HexUtil.BcdToLong(totAmt.Data, 0, totAmt.DataLen) / 100;
                    else
                        _TotalAmt = 0;
                }
                return _TotalAmt;
            }
        }
        /// <summary>
        /// Fatura Kayıtları Okunurken Okuduğumuz Serino Değeri
        /// </summary>
        public string InvoiceSerialNo
        {
            get
            {
                // The serial number is read only when IsInvoice is true. For a plain receipt the
                // property returns the empty string without looking at the message, even if the
                // tag is present.
                if (IsInvoice == true && String.IsNullOrEmpty(_InvoiceSerialNo))
                {
                    TLV invoSerNo = GetTag(TLV_MSGFIELDS.MF_OKCInvoiceSeriNo);
                    if (invoSerNo != null)
                        _InvoiceSerialNo = Encoding.GetEncoding(1254).GetString(invoSerNo.Data, 0, invoSerNo.DataLen);
                    else
                        _InvoiceSerialNo = String.Empty;
                }
                return _InvoiceSerialNo;
            }
        }
        /// <summary>
        /// Fatura Kaydıysa Fatura Tarihi
        /// Ödeme Fişi İse NULL Geçer
        /// </summary>
        public DateTime? InvoiceDate
        {
            get
            {
                // The date is read only for invoice sales. For any other sale it stays null, and a
                // null result also means the tag was missing.
                if (IsInvoice == true && _InvoiceDate == null)
                {
                    TLV invoDate = GetTag(TLV_MSGFIELDS.MF_OKCInvoiceDate);
                    if (invoDate != null)
                    {
                        // The date is three BCD bytes, in the order year within the century,
                        // month, day, and the year is offset by 2000. For example, the bytes 0x24
                        // 0x03 0x15 give 2024-03-15. A month or day byte of zero, or one out of
                        // range, makes the DateTime constructor throw. The tag must also hold at
                        // least three bytes.
                        _InvoiceDate
                            = new DateTime(2000 + HexUtil.BcdToInt(invoDate.Data, 0, 1),
                                           HexUtil.BcdToInt(invoDate.Data, 1, 1), HexUtil.BcdToInt(invoDate.Data, 2, 1));
                    }
                    else
                        _InvoiceDate = null;
                }
                return _InvoiceDate;
            }
        }
        /// <summary>
        /// Fatura Kaydı Tespit Eden KISIM Bu
        /// </summary>
        public bool? IsInvoice
        {
            get
            {
                if (_IsInvoice == null)
                {
                    TLV salesType = GetTag(TLV_MSGFIELDS.MF_OKCSalesType);
                    if (salesType != null)
                    {
                        // _SalesType is filled only as a side effect of reading IsInvoice. Until
                        // IsInvoice has been read, it stays -1.
                        _SalesType = HexUtil.BcdToInt(salesType.Data, 0, salesType.DataLen);
                        // Only the sales type value 1 counts as an invoice. Any other value, or a
                        // missing tag, gives false, so this property never returns null once it
                        // has been read.
                        if (_SalesType == 1)
                            _IsInvoice = true;
                        else
                            _IsInvoice = false;
                    }
                    else
                        _IsInvoice = false;
                }
                return _IsInvoice;
            }
        }
        /// <summary>
        /// Ödeme Alındığında OKC Cihazının vurduğu Z no
        /// </summary>
        public int ZNo
        {
            get
            {
                // The same rule applies. A missing Z number tag is cached as 0.
                if (_ZNo == -1)
                {
                    TLV zno = GetTag(TLV_MSGFIELDS.MF_OKCZNo);
                    if (zno != null)
                        _ZNo = HexUtil.BcdToInt(zno.Data, 0, zno.DataLen);
                    else
                        _ZNo = 0;
                }
                return _ZNo;
            }
        }
        /// <summary>
        /// Ödeme Alındığında OKC Cihazının vurduğu ReceiptNo
        /// </summary>
        public int ReceiptNo
        {
            get
            {
                // The same rule applies. A missing receipt number tag is cached as 0.
                if (_ReceiptNo == -1)
                {
                    TLV recno = GetTag(TLV_MSGFIELDS.MF_OKCReceiptNo);
                    if (recno != null)
                        _ReceiptNo = HexUtil.BcdToInt(recno.Data, 0, recno.DataLen);
                    else
                        _ReceiptNo = 0;
                }
                return _ReceiptNo;
            }
        }
    }
    #endregion
    #region EndDayRequest : Gün Sonu Alındığında
    /// <summary>
    /// Zaten Okc Cihazından Gelen Requesti Nesneye Atıyor Tipinden Dolayı. Gün Sonu Zaten Otomatik
    /// Cihaz tarafından geliyor.
    /// Belli olayları sadece Okuyoruz
    /// </summary>
    public class EndDayRequest : MsgRequst
    {
        int _EndDayType;
        /// <summary>
        /// Gün Sonu Mesajı Oluşturucusu
        /// </summary>
        public EndDayRequest()
        {
            // -1 marks "not read yet", so the tag is decoded on the first read of EndDayType.
            _EndDayType = -1;
        }
        /// <summary>
        /// Gelen Gün Sonu Mesajında Z Raporu Alınmış mı Alınmamış Mı
        /// </summary>
        public EndOfDayType EndDayType
        {
            get
            {
                if (_EndDayType == -1)
                {
                    // The end-of-day kind is read from the silent-application tag and decoded from
                    // BCD. A missing tag gives 0, which is cast to EndOfDayType as it is.
                    TLV endOfDay = GetTag(TLV_MSGFIELDS.MF_OKCAppIsSilent);
                    if (endOfDay != null)
                        _EndDayType = HexUtil.BcdToInt(endOfDay.Data, 0, endOfDay.DataLen);
                    else
                        _EndDayType = 0;
                }
                // The cast does not check the value. A number with no matching EndOfDayType member
                // is still returned.
                return (EndOfDayType)_EndDayType;
            }
        }
    }
    #endregion
    #region EchoRequest : OKC Cihazından Gelen Hazır TEST Mesajı

    /// <summary>
    /// Cihaz İstendiğinde Hazırız Mesajı Buradan geliyor
    /// Okc den İstediğiniz Ready Bilgisini Buradan Okuyoruz
    /// </summary>
    public class EchoRequest : MsgRequst
    {
        /// <summary>
        /// A -1 or null value in these fields means not read yet. The getters fill them on first
        /// use.
        /// </summary>
        int _WorkingOprType = -1; bool? _IsSuspendExit = null; bool? _IsGPRS = null; short? _SignalQuality = null;
        short? _ACLineStatus = null; short? _BatteryFlag = null; short? _BatteryLifePercent = null;
        bool _Parsed3rd2 = false;
        string _DeviceSerialNo = String.Empty;

        /// <summary>
        /// OKC den Gelen Çalışan İşlem Tipi
        /// </summary>
        public int WorkingOprType
        {
            get
            {
                if (_WorkingOprType == -1)
                {
                    TLV opr = GetTag(TLV_MSGFIELDS.MF_OKCOprType);
                    if (opr != null)
                        _WorkingOprType = HexUtil.BcdToInt(opr.Data, 0, opr.DataLen);
                    else
                        _WorkingOprType = 0;
                }
                return _WorkingOprType;
            }
        }
        /// <summary>
        /// Çalışan İşlem Tipi Echo İse Hazır Mesajıdır
        /// </summary>
        public bool IsReadyMessage
        {
            get
            {
                // Ready means the operation type equals the internal echo message type. A missing
                // tag gives 0, so this returns false.
                if (WorkingOprType == MessageTypes.MT_INTEcho)
                    return true;
                else
                    return false;
            }
        }
        /// <summary>
        /// Cihaz Askıdan Çıkmış mı. OKC otomatik Gönderiyor. Onu Test Ediyoruz.
        /// </summary>
        public bool IsSuspendExit
        {
            get
            {
                if (_IsSuspendExit == null)
                {
                    TLV suspendeExit = GetTag(TLV_MSGFIELDS.MF_OKC3RDFIELD);
                    // Only a BCD value of exactly 1 means the device has left suspend. Any other
                    // value, or a missing tag, is cached as false.
                    if (suspendeExit != null && HexUtil.BcdToInt(suspendeExit.Data, 0, suspendeExit.DataLen) == 1)
                        _IsSuspendExit = true;
                    else
                        _IsSuspendExit = false;
                }
                return (bool)_IsSuspendExit;
            }
        }
        /// <summary>
        /// Mesajda Cihaz Durum Bilgisi (GPRS, Sinyal, Güç, Pil) Var mı
        /// Varsa Okunup Parse Ediliyor
        /// </summary>
        public bool IsDeviceStatus
        {
            get
            {
                // The status tag is read each time this property is called. It returns true
                // whenever the tag is present, even if the tag is empty.
                if (_Parsed3rd2)
                    return true;
                else
                {
                    TLV field = GetTag(TLV_MSGFIELDS.MF_OKC3RDFIELD2);
                    if (field != null)
                    {
                        Parse3rdField2();
                        return true;
                    }
                    else
                        return false;
                }
            }
        }
        /// <summary>
        /// 3RDField 2 Okunur Parse Edilir
        /// </summary>
        private void Parse3rdField2()
        {
            if (_Parsed3rd2)
                return;
            TLV field = GetTag(TLV_MSGFIELDS.MF_OKC3RDFIELD2);
            if (field != null)
            {
                // Each byte is read only if the tag is long enough. A short tag leaves the later
                // fields null, and their properties then fall back to 0 or -1.
                if (field.DataLen > 0)
                    _IsGPRS = (field.Data[0] != 0x00);
                if (field.DataLen > 1)
                    _SignalQuality = (short)HexUtil.BcdToInt(field.Data, 1, 1);
                if (field.DataLen > 2)
                    _ACLineStatus = (short)field.Data[2];
                if (field.DataLen > 3)
                    _BatteryFlag = (short)field.Data[3];
                if (field.DataLen > 4)
                    _BatteryLifePercent = (short)field.Data[4];
            }
        }
        /// <summary>
        /// Cihazın Seri Numarası
        /// </summary>
        public string DeviceSerialNo
        {
            get
            {
                if (String.IsNullOrEmpty(_DeviceSerialNo))
                {
                    TLV serialtag = GetTag(TLV_MSGFIELDS.MF_TrTermSerNO);
                    if (serialtag != null)
                        _DeviceSerialNo = Encoding.GetEncoding(1254).GetString(serialtag.Data, 0, serialtag.DataLen);
                    else
                        _DeviceSerialNo = String.Empty;
                }
                return _DeviceSerialNo;
            }
        }
        /// <summary>
        /// Devideda GPRS Bağlantı var mı yok mu ?
        /// </summary>
        public bool? IsGPRS
        {
            get
            {
                // A null value is left null when the status tag is missing, so callers must handle
                // "unknown" as a separate case.
                if (_IsGPRS == null)
                {
                    Parse3rdField2();
                }
                return _IsGPRS;
            }
        }
        /// <summary>
        /// Sinyal Kalitasını Gösterir
        /// </summary>
        public short SignalQuality
        {
            get
            {
                if (_SignalQuality == null)
                {
                    Parse3rdField2();
                }
                // A missing signal quality is reported as 0. The power and battery properties use
                // -1 for the same case.
                return (short)(_SignalQuality == null ? 0 : (short)_SignalQuality);
            }
        }
        /// <summary>
        /// Cihaz şeç Kabloya Bağlanmış mı
        /// </summary>
        public short ACLineStatus
        {
            get
            {
                if (_ACLineStatus == null)
                {
                    Parse3rdField2();
                }
                // -1 means the tag or byte was not present.
                return (short)(_ACLineStatus == null ? -1 : (short)_ACLineStatus);
            }
        }
        /// <summary>
        /// cihazın Pil Durumu Nedir ?
        /// </summary>
        public short BatteryFlag
        {
            get
            {
                if (_BatteryFlag == null)
                {
                    Parse3rdField2();
                }
                // -1 means the battery flag was not reported.
                return (short)(_BatteryFlag == null ? -1 : (short)_BatteryFlag);
            }
        }
        /// <summary>
        /// Cihaza Pil Yüzdesi
        /// </summary>
        public short BatteryLifePercent
        {
            get
            {
                if (_BatteryLifePercent == null)
                {
                    Parse3rdField2();
                }
                // -1 means the battery percentage was not reported. Any other value is the raw
                // byte, from 0 to 255.
                return (short)(_BatteryLifePercent == null ? -1 : (short)_BatteryLifePercent);
            }
        }
    }

    #endregion
    #endregion
}
