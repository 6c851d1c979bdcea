/*
 * Wraps a native fiscal-printer library so a point-of-sale program can drive one cash register
 * through a single object. The constructor picks the first interface handle, and every other call
 * goes through it. Pairing is checked lazily before receipts, invoices, delivery notes, reports,
 * the drawer and settings. Most calls then act on the open document whose number sits in
 * ReferansNumarasi. Item sales are queued as hex strings, grouped into TLV blocks and sent in
 * batches, while payments, discounts, voids and closes go to the device at once. Every public call
 * returns the same shared SybenoResult instance after refilling it.
 */
using CashRegister.Abstract;

using GMPSmartDLLNet;

using System;

using System.Collections;

using System.Collections.Generic;



namespace CashRegister.Sybeno

{
	/// <summary>
	/// Not thread-safe in practice: all calls share _result, _mStTicket, _bachList and
	/// ReferansNumarasi, so two operations interleaved on one instance would overwrite each other's
	/// document number and queue.
	/// </summary>
	public class SybenoDLL

	{

		/// <summary>
		/// Z report counter copied from the ticket after a successful cash, credit or other
		/// payment, EndReceipt or BitmemisFisVarmi; it is left unchanged by card and food-card
		/// payments.
		/// </summary>
		public int ZNumber;

		/// <summary>
		/// Receipt number within the current Z period, refreshed at the same points as ZNumber.
		/// </summary>
		public ushort ReceiptNumber;

		/// <summary>
		/// Set true only after a successful pairing in Esles; EslesmeKontrol reads it to decide
		/// whether to pair again.
		/// </summary>
		public bool Eslesti;



		/// <summary>
		/// Order number of the document currently open on the device. FP3_Start writes it, every
		/// item, payment, void and close call targets it, and CloseDocument, Raporlar,
		/// CashDrawerOpen and a successful LoadSetting reset it to 0.
		/// </summary>
		public ulong ReferansNumarasi;

		/// <summary>
		/// First handle returned by the interface list, or 0 when the constructor found none; a 0
		/// here makes PingEco skip the device entirely.
		/// </summary>
		private readonly uint _currentInterface;

		/// <summary>
		/// Ticket snapshot filled by the library on most calls; it is replaced with a fresh
		/// instance before each call that should not see stale data.
		/// </summary>
		private ST_TICKET _mStTicket;

		/// <summary>
		/// Queue of pending commands, each stored as an uppercase hex string built by BachListEkle
		/// and consumed by GetBatchCommand.
		/// </summary>
		private ArrayList _bachList;

		private readonly string _cihazSeriNo;

		private readonly string _cihazIp;



		/// <summary>
		/// Stays null, so FisBaslat passes a zero length for it to FP3_Start.
		/// </summary>
		private readonly byte[] _tsmSign = null;



		/// <summary>
		/// One shared result object: each public method mutates and returns this same instance, so
		/// a result kept by the caller changes on the next call.
		/// </summary>
		private SybenoResult _result = new SybenoResult();

		/// <summary>
		/// Chooses the pairing path in EslesmeKontrol; true skips the TLV read that Esles otherwise
		/// does after pairing.
		/// </summary>
		private bool Pax = false;



		/// <summary>
		/// Takes the serial number and address only for pairing data and error text; it opens no
		/// connection beyond asking the library for interface handles.
		/// </summary>
		public SybenoDLL(string cihazSeriNo, string cihazIp, bool pax)

		{

			_cihazSeriNo = cihazSeriNo;

			_cihazIp = cihazIp;



			uint[] devicePortList = new uint[20];

			byte[] interfaceId = new byte[64];



			// A zero return is treated as "no interfaces", so the constructor stops early, leaving
			// _currentInterface at 0 and Pax false whatever the argument was.
			uint retcode = GMPSmartDLL.FP3_GetInterfaceHandleList(devicePortList, (uint)devicePortList.Length);



			if (retcode == 0)

			{

				return;

			}



			// The interface ID is read into a local buffer and not kept; only the first handle in
			// the list is ever used.
			GMPSmartDLL.FP3_GetInterfaceID(devicePortList[0], interfaceId, (uint)interfaceId.Length);

			_currentInterface = devicePortList[0];

			Pax = pax;

		}



		/// <summary>

		///     Device 10 saniye içinde cevap vermezse PingEco hatası döndürür

		/// </summary>

		/// <returns></returns>

		public SybenoResult PingEco()

		{

			// Clearing first makes the early return below hand back an empty result when there is
			// no interface.
			_result.Clear();

			if (_currentInterface != 0)

			{

				uint retVal;

				ST_ECHO techo;

				int first = 0;

				// Retries the echo until it succeeds or fails six times in a row; with a 10000 ms
				// timeout each, an unreachable device can block for about a minute.
				while (true)

				{

					techo = new ST_ECHO();

					retVal = Json_GMPSmartDLL.FP3_Echo(_currentInterface, ref techo, 10000);



					if (retVal != 0)

					{

						first++;

						// Failures 1 to 5 loop again; the sixth failure falls through to the error
						// return.
						if (first < 6) // Hata oldu 1 daha denesin ardından işlem yapsın

							continue;



						// The braces in the message are turned into a line break and small text by
						// HataGoster, so the function name appears under the warning.
						_result.Message = HataGoster(retVal, "Cihaza ulaşılamıyor <br> Çihaz bağlatısını <color=#ff0000>KONTROL<color> ediniz{FP3_Echo}");
						_result.IsSuccess = false;

						return _result;
					}

					break;
				}



				_result.Message = HataGoster(retVal, "Cihaz şu anda ulaşılabiliyor{FP3_Echo}");
				_result.IsSuccess = true;

				return _result;
			}

			// Reached only when _currentInterface is 0, returning the result as Clear left it.
			return _result;
		}



		/// <summary>

		///     Eğer açık fiş varsa ve Eğer acikFisVarsaKapat isteniyorsa kapatır

		/// </summary>

		/// <param name="holdUp">Uyarı gösterme fonksiyonu</param>

		/// <param name="acikFisVarsaKapat">Açık eşleşme yapıldıktan sonra açıkfiş varsa kapatır</param>

		/// <returns>

		///     Hata var ise hata mesajı döner

		/// </returns>

		public SybenoResult Esles(bool acikFisVarsaKapat = false, Func<string, bool, bool> holdUp = null, bool pax = false)

		{

			// Pairing is attempted only after the device answers an echo, so a dead link reports
			// the PingEco message instead of a pairing error.
			_result = PingEco();

			if (!_result.IsSuccess)

			{

				return _result;

			}



			// Brand, model, external serial and order number are fixed strings; only the register
			// serial comes from the constructor.
			var tPairInfo = new ST_GMP_PAIR()

			{

				szExternalDeviceBrand = "SYBENO",

				szExternalDeviceModel = "IWE280",

				szExternalDeviceSerialNumber = "12344567",

				szEcrSerialNumber = _cihazSeriNo,

				szProcOrderNumber = "000001",

			};

			// Date and time are sent as six digits with the separators removed, e.g. 14:05:09
			// becomes "140509"; the date follows the same day, month, two-digit-year pattern.
			var vakit = DateTime.Now.ToString("HH:mm:ss");
			var tarih = DateTime.Now.ToString("dd.MM.yy");
			tPairInfo.szProcDate = tarih.Substring(0, 2) + tarih.Substring(3, 2) + tarih.Substring(6, 2);
			tPairInfo.szProcTime = vakit.Substring(0, 2) + vakit.Substring(3, 2) + vakit.Substring(6, 2);



			var tPairInfoResp = new ST_GMP_PAIR_RESP();
			var retVal = Json_GMPSmartDLL.FP3_StartPairingInit(_currentInterface, ref tPairInfo, ref tPairInfoResp, 10000);



			if (retVal != 0)

			{

				_result.Message = HataGoster(retVal, "Eşleşme yapılamadı{FP3_StartPairingInit}");
				_result.IsSuccess = false;
				Eslesti = false;

				return _result;
			}



			// Short pause after pairing before the next device call.
			System.Threading.Thread.Sleep(100);
			if (!pax)
			{



				byte[] flightModeStatus = new byte[1];

				short iLenRecvTlvData = 0;



				// Reads one byte of TLV data into flightModeStatus; a value of 1 triggers the
				// holdUp warning but pairing still counts as successful.
				retVal = GMPSmartDLL.FP3_GetTlvData(_currentInterface, 0xDFEE69, flightModeStatus, (short)flightModeStatus.Length, ref iLenRecvTlvData);



				if (retVal == 0)

				{

					if (flightModeStatus[0] == 1)

					{

						// holdUp may be null, and EslesmeKontrol always passes null, so lazy
						// re-pairing never shows this warning.
						holdUp?.Invoke("Uçuş modu açık lütfen kapatınız", false);

					}



					Eslesti = true;

					_result.Message = "Eşleşti";
					_result.IsSuccess = true;

				}

				else

				{

					_result.Message = HataGoster(retVal, "Eşleşme yapılamadı{FP3_GetTlvData}");
					_result.IsSuccess = false;

					Eslesti = false;

				}

			}

			else if (retVal == 0)
			{
				// On the pax path _result keeps the message set by PingEco, because only Eslesti
				// is updated here.
				Eslesti = true;
			}





			// By default the method stops here; closing a leftover document is opt-in.
			if (!acikFisVarsaKapat)

				return _result;



			// Runs only after a successful pairing, since failures returned above.
			return AcikFisVarsaKApat("Eşleşti");
		}



		/// <summary>

		///     Yarım kalan ne varsa kapat

		/// </summary>

		/// <param name="mesaj"></param>

		/// <returns></returns>

		public SybenoResult AcikFisVarsaKApat(string mesaj = "")

		{

			// Passes a 24-byte id filled with 0xFF, unlike FisBaslat which sends zeros.
			var uuid = new byte[24];



			for (var i = 0; i < uuid.Length; i++) uuid[i] = 0xff;



			// ReferansNumarasi is passed by reference, so the order number the device reports is
			// written straight into the shared field.
			var retVal = GMPSmartDLL.FP3_Start(_currentInterface, ref ReferansNumarasi, 0, uuid, uuid.Length, null, 0, null, 0,
				10000);



			// GMP_BORDEROPEN means a document is still open; CloseDocument with no argument closes
			// whatever ReferansNumarasi now holds and resets it to 0 on success.
			if (retVal == (uint)eGMPerrRet.GMP_BORDEROPEN)

			{

				_result = CloseDocument();

				_result.Message = mesaj + " KAPATILDI";
				_result.IsSuccess = true;

				return _result;

			}



			// On success the started transaction's number stays in ReferansNumarasi.
			if (retVal == 0)

			{

				_result.Message = mesaj;
				_result.IsSuccess = true;

				return _result;

			}



			_result.Message = HataGoster(retVal, "");
			_result.IsSuccess = true;

			return _result;
		}



		/// <summary>

		///     Eslesmeyi kontrol eder

		/// </summary>

		/// <returns></returns>

		private bool EslesmeKontrol()

		{

			// Pairs only once per instance; after Eslesti becomes true, later calls skip the
			// device entirely, even if the link has since dropped.
			if (!Eslesti)

			{

				// Calls Esles without closing leftover documents and without a holdUp callback.
				Esles(false, null, Pax);

			}



			return Eslesti;
		}



		private void YenibachList()

		{

			// A new list is created, so any queued but unsent commands are discarded.
			_bachList = null;

			_bachList = new ArrayList();

		}



		private void Yenim_stTicket()

		{

			_mStTicket = null;
			// Gives the next library call an empty ticket to fill instead of the previous
			// snapshot.
			_mStTicket = new ST_TICKET();

		}



		/// <summary>

		///     Fiş başlatır

		/// </summary>

		/// <param name="tip">Fiş tipi</param>

		/// <returns></returns>

		public SybenoResult FisBaslat(TTicketType tip = TTicketType.TProcessSale)

		{

			// Starts a document of the given ticket type: pairs if needed, resets the queue and
			// ticket, opens a transaction, prints the header and sets option flags.
			if (EslesmeKontrol())

			{

				_result.Clear();
				// Discards anything queued for an earlier receipt, so items must be added only
				// after this call.
				YenibachList();

				Yenim_stTicket();

				ulong pOrderNumber;

				byte[] paymentTransactionUID;

				uint retVal;

				// Loops until FP3_Start succeeds or fails with something other than an open
				// document; each open document found is voided and closed before trying again.
				while (true)

				{

					pOrderNumber = 0;

					// A fixed seven-byte transaction UID is sent on every start.
					paymentTransactionUID = new byte[] { 0x54, 0x54, 0x54, 0x54, 0x54, 0x54, 0x54 };

					// A zeroed 24-byte id is passed here, while AcikFisVarsaKApat sends 0xFF
					// bytes.
					retVal = GMPSmartDLL.FP3_Start(_currentInterface, ref pOrderNumber, 0, new byte[24], 24,
						_tsmSign, _tsmSign == null ? 0 : _tsmSign.Length, paymentTransactionUID, 7, 10000);



					if (retVal == (uint)eGMPerrRet.GMP_BORDEROPEN)

					{

						// The void result is overwritten by the close result, so only a failed
						// close stops the retry loop.
						_result = FisIptal(pOrderNumber);

						_result = CloseDocument(pOrderNumber);



						if (!_result.IsSuccess)

						{

							return _result;

						}



						continue;

					}



					if (retVal == 0)

					{

						// Only after a successful start is the new order number made current;
						// earlier failures leave ReferansNumarasi as it was.
						ReferansNumarasi = pOrderNumber;

						retVal = GMPSmartDLL.FP3_TicketHeader(_currentInterface, ReferansNumarasi, tip, 10000);

						if (retVal != 0)

						{

							_result.Message = HataGoster(retVal, "Fiş başlığı basılamadı{FP3_TicketHeader}");
							_result.IsSuccess = false;

							return _result;
						}
					}

					else

					{

						_result.Message = HataGoster(retVal, "Fiş başlatılamadı{FP3_Start}");
						_result.IsSuccess = false;

						return _result;
					}



					break;
				}



				if (retVal == 0)

				{

					ulong optionFlags = 0;

					// The same three print flags are set for receipts, invoices and delivery
					// notes; the flags the device reports come back in optionFlags.
					retVal = GMPSmartDLL.FP3_OptionFlags(_currentInterface, ReferansNumarasi, ref optionFlags,
						(ulong)(eOptionFlags.Print_Done | eOptionFlags.Print_Unused | eOptionFlags.Print_Docno), 0, 10000);



					if (retVal != 0)

					{

						_result.Message = HataGoster(retVal, "Fiş başlatılamadı{FP3_OptionFlags}");
						_result.IsSuccess = false;

						return _result;
					}

				}



				if (retVal != 0)

				{

					retVal = GMPSmartDLL.FP3_Close(_currentInterface, ReferansNumarasi, 10000);



					if (retVal != 0)

					{

						_result.Message = HataGoster(retVal, "Fiş başlatılamadı{FP3_OptionFlags}");
						_result.IsSuccess = false;

						return _result;
					}

				}



				// Success here means a document is open on the device and ReferansNumarasi names
				// it.
				_result.Message = "Fiş başlatıltı";
				_result.IsSuccess = true;

				return _result;
			}

			_result.Message = "Eşleşme yok";
			_result.IsSuccess = false;

			return _result;
		}



		/// <summary>

		///     Irsaliye başlatır

		/// </summary>

		/// <param name="irsaliyeNo">İrsaliye no</param>

		/// <param name="ettn">E-irsaliye ETTN</param>

		/// <param name="TCKN">Firmanın TCKN / VKN</param>

		/// <param name="customerName">Müşteri Adı</param>

		/// <param name="customerAdress">Müşteri Adresi</param>

		/// <param name="driver_TCKN">Şoför TCKN / VKN</param>

		/// <param name="driverName">Şoför Adı</param>

		/// <param name="plaka">Aracın plakası</param>

		/// <returns></returns>

		public SybenoResult IrsaliyeBaslat(string irsaliyeNo, string ettn,

			string TCKN, string customerName, string customerAdress,

			string driver_TCKN, string driverName, string plaka)

		{

			// Opens a delivery-note document: the e-delivery data is sent before the header, and
			// the header is printed with the invoice ticket type.
			if (EslesmeKontrol())

			{

				ulong optionFlags = 0;

				// Names, address and plate go through Constants.YkTurkce before being sent; the
				// ids and numbers are sent as given.
				var eirsaliyeinfo = new ST_E_IRSALIYE_BILGI

				{

					IrsaliyeNo = irsaliyeNo,

					ETTN = ettn,

					CustomerTCKN_VKN = TCKN,

					CustomerName = Constants.YkTurkce(customerName),

					CustomerAdress = Constants.YkTurkce(customerAdress),

					DriverTCKN_VKN = driver_TCKN,

					DriverName = Constants.YkTurkce(driverName),

					VehiclePlate = Constants.YkTurkce(plaka),

				};

				var vakit = DateTime.Now;

				// Seconds are dropped so the transfer time is whole minutes.
				var tarih = new DateTime(vakit.Year, vakit.Month, vakit.Day, vakit.Hour, vakit.Minute, 0);

				var epoch = new DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc);



				// Subtracting two DateTime values ignores their Kind, so local wall-clock time is
				// counted as if it were UTC; for example one day and one minute after the epoch
				// gives 86460 seconds.
				eirsaliyeinfo.TransferDate = (uint)(tarih - epoch).TotalSeconds;

				_result.Clear();

				YenibachList();

				Yenim_stTicket();

				ulong orderNumber;

				uint retVal;

				while (true)

				{

					orderNumber = 0;

					// 0x18 is the length of the zeroed 24-byte id returned by
					// GetUniqueIdByInterface.
					retVal = GMPSmartDLL.FP3_Start(_currentInterface, ref orderNumber, 0, GetUniqueIdByInterface(),
						0x18, null, 0, null, 0, 10000);



					// Same recovery as FisBaslat: void and close the leftover document, then try
					// the start again.
					if (retVal == (uint)eGMPerrRet.GMP_BORDEROPEN)

					{

						_result = FisIptal(orderNumber);

						_result = CloseDocument(orderNumber);



						if (!_result.IsSuccess)

						{

							return _result;

						}



						continue;

					}



					break;

				}



				if (retVal != 0)

				{

					_result.Message = HataGoster(retVal, "İrsaliye başlatılamadı{FP3_Start}");
					_result.IsSuccess = false;

					return _result;
				}



				ReferansNumarasi = orderNumber;



				retVal = GMPSmartDLL.FP3_OptionFlags(_currentInterface, ReferansNumarasi, ref optionFlags,
					(ulong)(eOptionFlags.Print_Done | eOptionFlags.Print_Unused | eOptionFlags.Print_Docno), 0, 10000);



				if (retVal != 0)

				{

					_result.Message = HataGoster(retVal, "İrsaliye başlatılamadı{FP3_OptionFlags}");
					_result.IsSuccess = false;

					return _result;
				}



				// Must come after the start and option flags, since it is tied to
				// ReferansNumarasi.
				retVal = Json_GMPSmartDLL.FP3_SendEIrsaliyeInfo(_currentInterface, ReferansNumarasi, ref eirsaliyeinfo,
					ref _mStTicket, 10000);



				if (retVal != 0)

				{

					_result.Message = HataGoster(retVal, "İrsaliye başlatılamadı{FP3_SendEIrsaliyeInfo}");
					_result.IsSuccess = false;

					return _result;
				}



				retVal = GMPSmartDLL.FP3_TicketHeader(_currentInterface, ReferansNumarasi, TTicketType.TInvoice, 10000);



				// TSM_NO_CONFIGURATION_FOUND from the header call is accepted as success.
				if (retVal != 0 && retVal != (uint)eGMPerrRet.TSM_NO_CONFIGURATION_FOUND)

				{

					_result.Message = HataGoster(retVal, "İrsaliye başlatılamadı{FP3_TicketHeader}");
					_result.IsSuccess = false;

					return _result;
				}



				_result.Message = "İrsaliye başlatıldı";
				_result.IsSuccess = true;

				return _result;
			}

			_result.Message = "Eşleşme yok";
			_result.IsSuccess = false;

			return _result;
		}



		/// <summary>

		///     Fatura başlatır

		/// </summary>

		/// <param name="tip">Fatura tipi</param>

		/// <param name="faturaNo">Fatura No</param>

		/// <param name="TCKN">Müşterinin TCKN</param>

		/// <param name="VKN">Müşteri şirket vergi no (eğer fiziki müşteri ise boş bırakılabilir)</param>

		/// <param name="irsaliyelimi">İrsaliyeli fatura ise true</param>

		/// <returns></returns>

		public SybenoResult FaturaBaslat(FaturaTipi tip, string faturaNo, string TCKN = "", string VKN = "",

			bool irsaliyelimi = false)

		{

			// Builds the invoice record, opens a document, sends the record, then prints the
			// invoice header; same start and recovery loop as IrsaliyeBaslat.
			if (EslesmeKontrol())

			{

				ulong optionFlags = 0;

				// tip is cast to a byte for source, so the FaturaTipi values 0 to 2 are sent as
				// they are.
				var finvoice = new ST_INVIOCE_INFO

				{

					source = (byte)tip,

					no = new byte[25],

				};

				// Copies the encoded bytes of the text into fixed buffers of 25, 12 and 12 bytes;
				// a longer string makes Array.Copy throw before anything reaches the device.
				ConvertAscToBcdArray(faturaNo, ref finvoice.no);

				finvoice.tck_no = new byte[12];

				ConvertAscToBcdArray(TCKN, ref finvoice.tck_no);

				finvoice.vk_no = new byte[12];

				ConvertAscToBcdArray(VKN, ref finvoice.vk_no);



				var local = DateTime.Now;

				finvoice.date = new byte[3];

				// Builds day, month and two-digit year, each padded to two digits.
				var dateStr = local.Day.ToString().PadLeft(2, '0') + local.Month.ToString().PadLeft(2, '0') +
				              local.Year.ToString().Substring(2, 2).PadLeft(2, '0');

				// Each decimal pair is read as a hex byte, so day 17 becomes 0x17; the three bytes
				// are then reversed, putting the year byte first.
				ConvertstringToHexArray(dateStr, ref finvoice.date);

				Array.Reverse(finvoice.date);

				if (irsaliyelimi)

				{

					// Bit 0 of flag marks an invoice that also serves as a delivery note.
					finvoice.flag |= 1u;

				}



				_result.Clear();
				YenibachList();

				Yenim_stTicket();

				ulong orderNumber;

				uint retVal;

				while (true)

				{

					orderNumber = 0;

					retVal = GMPSmartDLL.FP3_Start(_currentInterface, ref orderNumber, 0, GetUniqueIdByInterface(),
						0x18, null, 0, null, 0, 10000);



					if (retVal == (uint)eGMPerrRet.GMP_BORDEROPEN)

					{

						_result = FisIptal(orderNumber);

						_result = CloseDocument(orderNumber);



						if (!_result.IsSuccess)

						{

							return _result;

						}



						continue;

					}



					break;

				}



				if (retVal != 0)

				{

					_result.Message = HataGoster(retVal, "Fatura başlatılamadı{FP3_Start}");
					_result.IsSuccess = false;

					return _result;
				}



				ReferansNumarasi = orderNumber;



				retVal = GMPSmartDLL.FP3_OptionFlags(_currentInterface, ReferansNumarasi, ref optionFlags,
					(ulong)(eOptionFlags.Print_Done | eOptionFlags.Print_Unused | eOptionFlags.Print_Docno), 0, 10000);



				if (retVal != 0)

				{

					_result.Message = HataGoster(retVal, "Fatura başlatılamadı{FP3_OptionFlags}");
					_result.IsSuccess = false;

					return _result;
				}



				// The invoice record must reach the device before the header is printed.
				retVal = Json_GMPSmartDLL.FP3_SetInvoice(_currentInterface, ReferansNumarasi, ref finvoice, ref _mStTicket,
					10000);



				if (retVal != 0)

				{

					_result.Message = HataGoster(retVal, "Fatura başlatılamadı{FP3_SetInvoice}");
					_result.IsSuccess = false;

					return _result;
				}



				retVal = GMPSmartDLL.FP3_TicketHeader(_currentInterface, ReferansNumarasi, TTicketType.TInvoice, 10000);



				// As with delivery notes, a missing TSM configuration does not fail the header
				// step.
				if (retVal != 0 && retVal != (uint)eGMPerrRet.TSM_NO_CONFIGURATION_FOUND)

				{

					_result.Message = HataGoster(retVal, "Fatura başlatılamadı{FP3_TicketHeader}");
					_result.IsSuccess = false;

					return _result;
				}



				_result.Message = "Fatura başlatıldı";
				_result.IsSuccess = true;

				return _result;
			}

			_result.Message = "Eşleşme yok";
			_result.IsSuccess = false;

			return _result;
		}



		/// <summary>

		///     Bu metod Aldığı veriyi

		///     COMMAND TYPE            (2 Byte)

		///     COMMAND LENGTH          (2 Byte)

		///     COMMAND VALUE           (N Byte)

		///     COMMAND TYPE            (2 Byte)

		///     COMMAND LENGTH          (2 Byte)

		///     COMMAND VALUE           (N Byte)

		///     Hexdecimal değerelere dönüştürür

		/// </summary>

		/// <param name="commandName">Baskı fonksiyonun adı</param>

		/// <param name="commandType">tipi</param>

		/// <param name="buffer">Gitmesini istediğiniz veri</param>

		/// <param name="bufferLen">Verinin uzunluğu</param>

		private void BachListEkle(string commandName, int commandType, byte[] buffer, int bufferLen)

		{

			// Layout of each entry: 4 bytes of command type, 2 bytes of payload length, then the
			// payload, later rendered as one hex string.
			var command = new byte[bufferLen + 6];

			var commandTypeHex = new byte[4];

			var commandTypeLen = 0;
			// stringToByteArray reverses byte order, so the type ends up least significant byte
			// first in the first four bytes; a short hex string leaves the upper bytes zero.
			stringToByteArray(commandType.ToString("X2"), commandTypeHex, ref commandTypeLen);

			Buffer.BlockCopy(commandTypeHex, 0, command, 0, 4);



			var commandLengthHex = new byte[2];

			var commandLengthLen = 0;
			// Odd-length hex is left-padded so it parses in pairs: a length of 300 gives "12C",
			// padded to "012C", stored reversed as 0x2C, 0x01.
			var lenH = bufferLen.ToString("X2");

			if (lenH.Length % 2 == 1) lenH = "0" + lenH;

			stringToByteArray(lenH, commandLengthHex, ref commandLengthLen);

			Buffer.BlockCopy(commandLengthHex, 0, command, 4, 2);

			// Only bufferLen bytes of the 1024-byte work buffer are kept.
			Buffer.BlockCopy(buffer, 0, command, 6, bufferLen);



			// commandName is not part of the stored entry; only type, length and payload are
			// queued.
			_bachList.Add(ByteArrayToString(command, (bufferLen + 6)));

		}



		/// <summary>

		///     Ürün ekler

		/// </summary>

		/// <param name="order">İndirim uygulanacak satırın sırası</param>

		/// <param name="departmanId">1 - 12 arasındaki Departmanlar</param>

		/// <param name="price">Fiyat, kuruş cinsinden. 1.50 TL ise 150</param>

		/// <param name="quantity">Miktar</param>

		/// <param name="name">Adı</param>

		/// <param name="barcode">Barkod</param>

		/// <param name="tartilir">Tartılır mı</param>

		/// <param name="discount">İndirim tutarı</param>

		/// <param name="kacaBolunur">Miktar hassasiyeti</param>

		/// <returns></returns>

		public SybenoResult AddPRoduct(ushort order, int departmanId, uint price, uint quantity, string name,
			string barcode = "", byte tartilir = 0, int discount = 0, byte kacaBolunur = 0)

		{

			// Queues an item sale, and optionally a discount on that line, instead of sending it;
			// the device sees it when the queue is flushed.
			_result.Clear();

			var prItem = new ST_ITEM

			{

				type = (byte)EItemType.ITEM,

				subType = (byte)EItemSubType.PERCENT,

				deptIndex = (byte)(departmanId - 1),

				amount = price,

				currency = (ushort)ECurrency.CURRENCY_TL,

				count = quantity,

				unitType = tartilir,

				pluPriceIndex = 0,

				countPrecition = kacaBolunur,

				name = name,

				barcode = barcode

			};



			try

			{

				var commandBuffer = new byte[1024];

				// The library serialises the item into commandBuffer and returns how many bytes it
				// used.
				var tamponLen = Json_GMPSmartDLL.prepare_ItemSale(commandBuffer, commandBuffer.Length, ref prItem);

				BachListEkle("prepare_SetTaxFree", (int)eGMPcommand.FISCAL_BUFFER_CMD, commandBuffer, tamponLen);



				// A positive discount adds a second queued entry right after the item, targeting
				// the line given by order.
				if (discount > 0)

				{

					tamponLen = GMPSmartDLL.prepare_Minus(commandBuffer, commandBuffer.Length, discount, order);

					BachListEkle("prepare_Minus", (int)eGMPcommand.FISCAL_BUFFER_CMD, commandBuffer, tamponLen);

				}



				// The queue is flushed once it holds 25 or more entries; an item with a discount
				// adds two, so a flush can happen with 25 or 26 entries.
				if (_bachList.Count >= 25)

				{

					_result = PrintBatch();



					if (_result.IsSuccess)

					{

						// The queue is reset only after a successful flush; after a failure the
						// entries stay and are sent again by the next PrintBatch.
						YenibachList();

					}



					// When a flush happens, the caller receives the batch result rather than "Ürün
					// eklendi".
					return _result;
				}
			}

			catch (Exception e)

			{

				_result.Message = e.Message;
				_result.IsSuccess = false;

				return _result;
			}

			_result.Message = "Ürün eklendi";
			_result.IsSuccess = true;

			return _result;
		}



		/// <summary>

		///     Toplu komut gönderme

		/// </summary>

		/// <param name="m">Fiş tipi</param>

		public SybenoResult PrintBatch(string m = "Ürün")

		{

			// Sends everything queued in _bachList: GetBatchCommand packs it into TLV blocks, then
			// each block goes to the device as one multiple-command call.
			_result.Clear();

			uint retVal = 0;

			var sendBuffer = new byte[16 * 1024];

			var gReturnCodes = new ST_MULTIPLE_RETURN_CODE[1024];

			var mStTicket = new ST_TICKET();

			uint subCommand = 0;

			var subCommandBuf = new byte[16 * 1024];

			ushort subCommandBufLen = 0;

			// Passed by reference to FP3_MultipleCommand, which updates it; afterwards it bounds
			// the scan of gReturnCodes.
			var sendBufferLen = (ushort)512;



			var len = (ushort)GetBatchCommand(sendBuffer);



			// An empty queue counts as success with a "nothing to print" message.
			if (len == 0)

			{

				_result.Message = "Yazılacak " + m + " bulunamadı{sendBufferLen == 0)}";
				_result.IsSuccess = true;
				return _result;

			}



			ushort i = 0;

			while (i < len && retVal == 0)

			{

				// Each block is read as a tag, a two-byte length and then the value, and i
				// advances past all three.
				i = (ushort)(i + GMPSmartDLL.gmpReadTLVtag(ref subCommand, sendBuffer, i));

				i = (ushort)(i + GMPSmartDLL.gmpReadTLVlen_HL(ref subCommandBufLen, sendBuffer, i));

				Buffer.BlockCopy(sendBuffer, i, subCommandBuf, 0, subCommandBufLen);

				i = (ushort)(i + subCommandBufLen);

				ushort returndeger = 0;

				if (subCommand == (uint)eGMPcommand.FISCAL_BUFFER_CMD || subCommand == (uint)eGMPcommand.NETWORK_AWARE_FISCAL_BUFFER_CMD)

				{

					// Buffered command blocks go to the device in one call, and per-sub-command
					// results land in gReturnCodes.
					retVal = Json_GMPSmartDLL.FP3_MultipleCommand(_currentInterface, ref ReferansNumarasi, ref gReturnCodes,
						ref sendBufferLen, subCommandBuf, subCommandBufLen, ref mStTicket, 600000);



					sendBufferLen = (ushort)(sendBufferLen + returndeger);

				}

				else if (subCommand == (uint)eGMPcommand.FISCAL_NON_BUFFER_CMD || subCommand == (uint)eGMPcommand.NETWORK_AWARE_FISCAL_NON_BUFFER_CMD)

				{

					// Non-buffered blocks are not sent here; the nonzero value ends the loop and
					// the whole batch is reported as failed.
					retVal = 0xFFFF;

					sendBufferLen = (ushort)(sendBufferLen + returndeger);

				}

			}



			// Even when the call succeeded, each sub-command carries its own return code, so the
			// first nonzero one turns the batch into a failure.
			if (retVal == 0)

			{

				var i1 = 0;

				while (i1 < sendBufferLen)

				{

					var errMsg = new byte[256];

					// Empty slots and entries without a sub-command index are skipped instead of
					// being read as errors.
					if (gReturnCodes[i1] == null)

					{

						i1++;

						continue;

					}

					/* Sub command info hasn't been parsed */

					if (gReturnCodes[i1].indexOfSubCommand == 0 || gReturnCodes[i1].subCommand == 0)

					{

						i1++;

						continue;

					}



					GMPSmartDLL.GetErrorMessage(gReturnCodes[i1].retcode, errMsg);



					if (gReturnCodes[i1].retcode != 0)

					{

						_result.Message = HataGoster(gReturnCodes[i1].retcode, "");
						_result.IsSuccess = false;

						return _result;

					}



					i1++;
				}



				// The queue is emptied only after the whole batch was accepted, so failed entries
				// are kept for another try.
				YenibachList();
				// m only changes the text, e.g. "Toplu Odeme Sonu yazdırıldı" when EndReceipt
				// calls with "Odeme Sonu".
				_result.Message = "Toplu " + m + " yazdırıldı";
				_result.IsSuccess = true;

				return _result;
			}



			_result.Message = HataGoster(retVal, "");
			_result.IsSuccess = false;

			return _result;
		}



		/// <summary>

		///     Yapılan işlemlerin hepsini tek bir formata getirir

		/// </summary>

		/// <param name="sendBuffer"></param>

		/// <returns></returns>

		private int GetBatchCommand(byte[] sendBuffer)

		{

			// Tracks the type of the group being built; 0 means no group has started yet.
			uint saveSubCommand = 0;

			var saveSubCommandLen = 0;

			var subCommandBuf = new byte[16 * 1024];

			ushort subCommandBufLen = 0;



			//Get Batch Command

			foreach (string tCommand in _bachList)

			{

				var outStrByteArr = new byte[1024];

				int arrLen = 0;

				ushort cLen = 0;



				// Parsing with stringToByteArray reverses the whole entry, so the type lands in
				// the last four bytes and the length just before them, both most significant byte
				// first.
				stringToByteArray(tCommand, outStrByteArr, ref arrLen);



				if (arrLen != 0)

				{

					uint subCommand = 0;

					var tSaveSubCommand = "";

					// Reads the last four bytes as hex to get the command type, e.g. bytes 00 00
					// 00 21 give 0x21.
					for (var i = (arrLen - 4); i < arrLen; i++)

					{

						tSaveSubCommand += outStrByteArr[i].ToString("X2");

					}



					subCommand = uint.Parse(tSaveSubCommand, System.Globalization.NumberStyles.HexNumber);



					var tSaveCommandLen = "";

					// The two bytes before the type hold the payload length, e.g. 01 2C gives 300.
					for (var i = (arrLen - 6); i < (arrLen - 4); i++)

					{

						tSaveCommandLen += outStrByteArr[i].ToString("X2");

					}



					cLen = ushort.Parse(tSaveCommandLen, System.Globalization.NumberStyles.HexNumber);



					if (saveSubCommand == 0)

						saveSubCommand = subCommand;



					// When the type changes, the block collected so far is written to sendBuffer
					// as one TLV and a new block starts.
					if (saveSubCommand != subCommand)

					{

						saveSubCommandLen = saveSubCommandLen +
						                    GMPSmartDLL.gmpSetTLV_HL(sendBuffer, saveSubCommandLen, saveSubCommand, subCommandBuf,
							                    subCommandBufLen);

						subCommandBufLen = 0;
						saveSubCommand = subCommand;

					}

					// Parsing the same entry again without reversal puts the payload back in
					// original order at offset 6.
					stringToByteArray_Rev(tCommand, outStrByteArr, ref arrLen);

					Buffer.BlockCopy(outStrByteArr, 6, subCommandBuf, subCommandBufLen, cLen);

					// Entries of the same type are joined: three buffer commands of 20, 30 and 12
					// bytes become one 62-byte TLV value.
					subCommandBufLen = (ushort)(subCommandBufLen + cLen);

				}

			}



			// The last open block is only written here, after the loop.
			if (subCommandBufLen != 0)

			{

				saveSubCommandLen = saveSubCommandLen + GMPSmartDLL.gmpSetTLV_HL(sendBuffer, saveSubCommandLen, saveSubCommand,
					subCommandBuf, subCommandBufLen);

			}



			// Total number of bytes written to sendBuffer; 0 when the queue was empty.
			return saveSubCommandLen;



		}



		/// <summary>

		///     İndirim yapar

		/// </summary>

		/// <param name="indirim"></param>

		/// <returns></returns>

		public SybenoResult AltIndirim(int indirim)

		{

			// Applies a discount to the current document straight away rather than through the
			// queue.
			_result.Clear();

			Yenim_stTicket();

			// Because this is immediate, item sales still waiting in _bachList reach the device
			// after the discount; flush with PrintBatch first when the discount must follow them.
			var retVal = Json_GMPSmartDLL.FP3_Minus(_currentInterface, ReferansNumarasi, indirim, "İndirim", ref _mStTicket,
				65535, 10000);



			if (retVal == 0)

			{

				_result.Message = "İndirim yapıldı";
				_result.IsSuccess = true;

				return _result;
			}



			_result.Message = HataGoster(retVal, "");
			_result.IsSuccess = false;

			return _result;
		}



		/// <summary>

		///     Nakit Ödeme Alındığında

		/// </summary>

		/// <param name="tutar"></param>

		/// <returns></returns>

		public SybenoResult Cash(uint tutar)

		{

			// Pays tutar in cash on the current document; like the other payment methods, it needs
			// a document opened by FisBaslat, FaturaBaslat or IrsaliyeBaslat.
			_result.Clear();

			Yenim_stTicket();

			var paymentInfo = new ST_PAYMENT_REQUEST[1];



			for (var i = 0; i < paymentInfo.Length; i++)
			{
				paymentInfo[i] = new ST_PAYMENT_REQUEST();
			}



			paymentInfo[0].typeOfPayment = (uint)EPaymentTypes.PAY_CASH;

			paymentInfo[0].subtypeOfPayment = 0;

			paymentInfo[0].payAmount = tutar; // ödeme tutarı 12,50TL ödenmek istenirse 1250

			paymentInfo[0].payAmountCurrencyCode = (ushort)ECurrency.CURRENCY_TL;



			// int.MaxValue is the timeout, so the call waits on the device as long as it takes.
			var retVal = Json_GMPSmartDLL.FP3_Payment(_currentInterface, ReferansNumarasi, ref paymentInfo[0],
				ref _mStTicket, int.MaxValue);



			if (retVal == 0)

			{

				// The ticket returned with the payment supplies the Z and receipt numbers.
				ZNumber = _mStTicket.ZNo;
				ReceiptNumber = _mStTicket.FNo;
				_result.Message = "Ödeme alındı";
				_result.IsSuccess = true;

				return _result;
			}



			_result.Message = HataGoster(retVal, "Ödeme alınamadı{FP3_Payment}" + (uint)EPaymentTypes.PAY_CASH);
			_result.IsSuccess = false;

			return _result;
		}



		/// <summary>

		///     Veresiye Ödeme Alındığında

		/// </summary>

		/// <param name="tutar"></param>

		/// <returns></returns>

		public SybenoResult Veresiye(uint tutar)

		{

			// Same flow as Cash, with the PAY_Koz payment type.
			_result.Clear();

			Yenim_stTicket();

			var paymentInfo = new ST_PAYMENT_REQUEST[1];



			for (var i = 0; i < paymentInfo.Length; i++)
			{
				paymentInfo[i] = new ST_PAYMENT_REQUEST();
			}



			paymentInfo[0].typeOfPayment = (uint)EPaymentTypes.PAY_Koz;

			paymentInfo[0].subtypeOfPayment = 0;

			paymentInfo[0].payAmount = tutar; // ödeme tutarı 12,50TL ödenmek istenirse 1250

			paymentInfo[0].payAmountCurrencyCode = (ushort)ECurrency.CURRENCY_TL;



			var retVal = Json_GMPSmartDLL.FP3_Payment(_currentInterface, ReferansNumarasi, ref paymentInfo[0],
				ref _mStTicket, int.MaxValue);



			if (retVal == 0)

			{

				ZNumber = _mStTicket.ZNo;
				ReceiptNumber = _mStTicket.FNo;
				_result.Message = "Ödeme alındı";
				_result.IsSuccess = true;

				return _result;
			}



			_result.Message = HataGoster(retVal, "Ödeme alınamadı{FP3_Payment}" + (uint)EPaymentTypes.PAY_CASH);
			_result.IsSuccess = false;

			return _result;
		}



		/// <summary>

		///     Other Alındığında

		/// </summary>

		/// <param name="tutar"></param>

		/// <param name="tip"></param>

		/// <returns></returns>

		public SybenoResult Other(uint tutar, ulong tip)

		{

			// tip is the payment type code; it is narrowed from ulong to uint when stored in the
			// request.
			_result.Clear();

			Yenim_stTicket();

			var paymentInfo = new ST_PAYMENT_REQUEST[1];



			for (var i = 0; i < paymentInfo.Length; i++)
			{
				paymentInfo[i] = new ST_PAYMENT_REQUEST();
			}



			paymentInfo[0].typeOfPayment = (uint)tip;

			paymentInfo[0].subtypeOfPayment = 0;

			paymentInfo[0].payAmount = tutar; // ödeme tutarı 12,50TL ödenmek istenirse 1250

			paymentInfo[0].payAmountCurrencyCode = (ushort)ECurrency.CURRENCY_TL;

			// Only PAY_BONUS payments get a fixed payment name.
			if (tip == (uint)EPaymentTypes.PAY_BONUS)

			{

				paymentInfo[0].paymentName = "SYBENO";

			}



			var retVal = Json_GMPSmartDLL.FP3_Payment(_currentInterface, ReferansNumarasi, ref paymentInfo[0],
				ref _mStTicket, int.MaxValue);



			if (retVal == 0)

			{

				ZNumber = _mStTicket.ZNo;
				ReceiptNumber = _mStTicket.FNo;
				_result.Message = "Ödeme alındı";
				_result.IsSuccess = true;

				return _result;
			}



			_result.Message = HataGoster(retVal, "Ödeme alınamadı{FP3_Payment}" + tip);
			_result.IsSuccess = false;

			return _result;
		}



		/// <summary>

		///     Banka kartı ile ödeme alır

		/// </summary>

		/// <param name="tutar">Ödenecek tutar</param>

		/// <param name="bankaId">

		///     bankId eğer girilmezse bankId sorulur

		/// </param>

		/// <param name="taksitSayisi">Banka maksimum taksit sayısı yada 1 düz ödeme</param>

		/// <param name="holdUp"></param>

		/// <returns></returns>

		public SybenoResult Bank(uint tutar, ushort bankaId = 0, int taksitSayisi = 0, Func<string, bool, bool> holdUp = null)

		{

			// Asks the device which payment applications it has before requesting a card payment,
			// and fails early when there are none.
			_result.Clear();

			byte numberOfApplications = 0;

			byte numberOfReturnedApplications = 0;

			ST_PAYMENT_APPLICATION_INFO[] applicationInfo = new ST_PAYMENT_APPLICATION_INFO[24];

			// Up to 24 application entries can come back; only the count is checked afterwards.
			var retVal = Json_GMPSmartDLL.FP3_GetPaymentApplicationInfo(_currentInterface, ref numberOfApplications,
				ref numberOfReturnedApplications, ref applicationInfo, 24);



			if (retVal != 0)

			{

				_result.Message = HataGoster(retVal, "");
				_result.IsSuccess = false;

				return _result;
			}



			if (numberOfReturnedApplications == 0)

			{

				_result.Message = "Banka Ödeme uygulaması bulunamadı";
				_result.IsSuccess = false;

				return _result;
			}



			var paymentInfo = new ST_PAYMENT_REQUEST[1];



			for (var i = 0; i < paymentInfo.Length; i++)
			{
				paymentInfo[i] = new ST_PAYMENT_REQUEST();
			}



			// A taksitSayisi of 0 selects subtype 1 (single payment); any other value selects
			// subtype 2 and is sent as the installment count.
			paymentInfo[0].subtypeOfPayment = (uint)(taksitSayisi == 0 ? 0x01 : 0x02);

			var numberOfInstallments = taksitSayisi;

			var bonus = 0;

			paymentInfo[0].typeOfPayment = (uint)EPaymentTypes.PAY_KK;

			paymentInfo[0].payAmount = tutar;

			paymentInfo[0].payAmountBonus = (uint)bonus;

			paymentInfo[0].payAmountCurrencyCode = (ushort)ECurrency.CURRENCY_TL;

			// A bankaId of 0 is passed through unchanged.
			paymentInfo[0].bankBkmId = bankaId;

			paymentInfo[0].numberOfinstallments = (ushort)numberOfInstallments;

			paymentInfo[0].transactionFlag = 0;



			// A fixed text is sent as raw data for the payment application.
			paymentInfo[0].rawData =
				System.Text.Encoding.Default.GetBytes("RawData from external application for the payment application");

			paymentInfo[0].rawDataLen = (ushort)paymentInfo[0].rawData.Length;

			try
			{

				// Unlike Cash, this does not refresh _mStTicket first and does not copy the Z and
				// receipt numbers afterwards.
				retVal = Json_GMPSmartDLL.FP3_Payment(_currentInterface, ReferansNumarasi, ref paymentInfo[0],
					ref _mStTicket, int.MaxValue);

			}

			catch (Exception)

			{

				// Any exception from the call is reported with the bare message "1803".
				_result.Message = "1803";
				_result.IsSuccess = false;

				return _result;

			}



			switch (retVal)

			{

				case 0:

					_result.Message = "Banka ödemesi alındı";
					_result.IsSuccess = true;

					return _result;

				// Code 2085 gets its own short message instead of the HataGoster text.
				case 2085:

					_result.Message = "Ödeme başarısız {2085}";
					_result.IsSuccess = false;

					return _result;

				default:

					var message = HataGoster(retVal, "");



					_result.Message = message + "{1803}";
					_result.IsSuccess = false;

					return _result;
			}
		}



		/// <summary>

		///     Yemek kartı ile ödeme alır

		/// </summary>

		/// <param name="tutar">Tutar</param>

		/// <param name="yemekCekiId">Yemek kartı uygulama no</param>

		/// <returns></returns>

		public SybenoResult FoodCard(uint tutar, ushort yemekCekiId = 0)

		{

			// Food-card payment: checks for installed value-added applications, then pays with the
			// chosen application id.
			_result.Clear();

			byte numberOfApplications = 24, numberOfReturnedApplications = 0;

			var applicationInfo = new ST_PAYMENT_APPLICATION_INFO[24];

			for (var i = 0; i < applicationInfo.Length; i++)
			{
				applicationInfo[i] = new ST_PAYMENT_APPLICATION_INFO();
			}



			// numberOfApplications starts at 24 while the last argument is 8, so at most 8 entries
			// are requested here.
			var retVal = Json_GMPSmartDLL.FP3_GetVasApplicationInfo(_currentInterface, ref numberOfApplications,
				ref numberOfReturnedApplications, ref applicationInfo, 8);



			if (retVal != 0)

			{

				_result.Message = HataGoster(retVal, "");
				_result.IsSuccess = false;

				return _result;

			}



			if (numberOfReturnedApplications == 0)

			{

				_result.Message = "ÖKC Üzerinde Ödeme Uygulanaması Bulunamadı";
				_result.IsSuccess = false;

				return _result;

			}



			var paymentInfo = new ST_PAYMENT_REQUEST[1];



			for (var i = 0; i < paymentInfo.Length; i++)
			{
				paymentInfo[i] = new ST_PAYMENT_REQUEST();
			}



			paymentInfo[0].typeOfPayment = (uint)EPaymentTypes.PAY_FOOD_CARD;

			paymentInfo[0].subtypeOfPayment = 0;

			paymentInfo[0].payAmount = tutar; // ödeme tutarı 12,50TL ödenmek istenirse 1250

			paymentInfo[0].payAmountCurrencyCode = (ushort)ECurrency.CURRENCY_TL;

			// The food-card application id travels in the bankBkmId field.
			paymentInfo[0].bankBkmId = yemekCekiId;

			paymentInfo[0].numberOfinstallments = 0;



			retVal = Json_GMPSmartDLL.FP3_Payment(_currentInterface, ReferansNumarasi, ref paymentInfo[0],
				ref _mStTicket, int.MaxValue);



			if (retVal == 0)

			{

				_result.Message = "Yemek çeki ödemesi alındı";
				_result.IsSuccess = true;

				return _result;
			}



			_result.Message = HataGoster(retVal, "Yemek çeki ödemesi alınaMAdı\n");
			_result.IsSuccess = false;

			return _result;
		}



		/// <summary>

		///     Ödeme sonrası bitirme

		/// </summary>

		/// <param name="messages">Özel mesajlar</param>

		/// <returns></returns>

		public SybenoResult EndReceipt(List<string> messages)

		{

			// Finishes the receipt in three device steps: one batch prints totals and the
			// pre-footer part, then the user messages, then a second batch prints the footer.
			_result.Clear();

			Yenim_stTicket();

			// The queue is reset here, so item sales still waiting in it are dropped; send them
			// with PrintBatch before calling EndReceipt.
			YenibachList();



			var commandBuffer = new byte[1024];

			var tamponLen = GMPSmartDLL.prepare_PrintTotalsAndPayments(commandBuffer, commandBuffer.Length);

			BachListEkle("prepare_PrintTotalsAndPayments", (int)eGMPcommand.FISCAL_BUFFER_CMD, commandBuffer, tamponLen);



			commandBuffer = new byte[1024];

			tamponLen = GMPSmartDLL.prepare_PrintBeforeMF(commandBuffer, commandBuffer.Length);

			BachListEkle("prepare_PrintBeforeMF", (int)eGMPcommand.FISCAL_BUFFER_CMD, commandBuffer, tamponLen);



			// This result is overwritten below; only the footer batch decides IsSuccess.
			_result = PrintBatch("Odeme Sonu");



			// Messages go between the two batches, and their success is not checked.
			Mesaj(messages);



			// Toplu gönderdikten sonra mutlaka _blist boşaltılmali

			_result.Clear();

			YenibachList();



			commandBuffer = new byte[1024];

			tamponLen = GMPSmartDLL.prepare_PrintMF(commandBuffer, commandBuffer.Length);

			BachListEkle("prepare_PrintMF", (int)eGMPcommand.FISCAL_BUFFER_CMD, commandBuffer, tamponLen);

			_result = PrintBatch("Fiş sonu");



			if (_result.IsSuccess)

			{

				// Reads the finished ticket to report Z and receipt numbers and the payments
				// actually taken.
				var retVal = Json_GMPSmartDLL.FP3_GetTicket(_currentInterface, ReferansNumarasi, ref _mStTicket, 10000);



				if (_result.IsSuccess && retVal == 0)

				{

					ZNumber = _mStTicket.ZNo;
					ReceiptNumber = _mStTicket.FNo;
					var odemeler = new List<Pay>();

					if (_mStTicket?.stPayment != null)
					{

						// Payment entries are read until the first null slot, which marks the end
						// of the filled part.
						foreach (var ts in _mStTicket.stPayment)

						{

							if (ts != null)

							{

								odemeler.Add(new Pay
								{

									Amount = ts.payAmount,

									TypeOfPayment = (TypeOfPayment)ts.typeOfPayment,

									BankaId = ts.stBankPayment?.bankBkmId ?? 0

								});

							}

							else
							{

								break;

							}

						}

					}

					_result.PayList = odemeler;



					return _result;
				}

				// A successful print whose ticket read failed still returns success, but with
				// PayList null.
				_result.PayList = null;

				return _result;
			}



			return _result;
		}





		/// <summary>

		///     In endReceipt AFTER print ticket footer

		/// </summary>

		/// <param name="messages"></param>

		/// <returns></returns>

		public bool Mesaj(List<string> messages)

		{

			try

			{

				// Throws on a null list, which the catch turns into false.
				ushort numOfUserMessage = (ushort)messages.Count;



				if (numOfUserMessage > 0)

				{

					var userMessage = new ST_USER_MESSAGE[numOfUserMessage];



					for (var i = 0; i < userMessage.Length; i++)

					{

						// The length is cast to byte, so messages over 255 characters get a
						// wrapped length.
						var t = new ST_USER_MESSAGE { message = messages[i], len = (byte)messages[i].Length };



						// Messages containing "Çağrıno" or "Para" are printed in money format; all
						// others as plain text, and all are right-aligned.
						if (t.message.Contains("Çağrıno") || t.message.Contains("Para"))

						{

							// Fiyat formatında yazılabilir

							t.flag = (uint)eUserMessageFlags.ADJUST_MSG_RIGHT | (uint)eUserMessageFlags.ADJUST_FORMAT_MONEY;

						}

						else
						{

							t.flag = (uint)eUserMessageFlags.ADJUST_MSG_RIGHT | (uint)eUserMessageFlags.ADJUST_FORMAT_ASCII;

						}



						userMessage[i] = t;

					}



					// Sent straight to the device on the current document, not through the batch
					// queue.
					_mStTicket = new ST_TICKET();

					var retVal = Json_GMPSmartDLL.FP3_PrintUserMessage(_currentInterface, ReferansNumarasi, ref userMessage,
						numOfUserMessage, ref _mStTicket, 10000);



					return retVal == 0;

				}



				// An empty list returns false without contacting the device.
				return false;

			}

			catch (Exception)

			{

				return false;
			}

		}



		/// <summary>

		/// Başlatılmış fişi iptal eder

		/// </summary>

		/// <param name="kapaTilacakFis"></param>

		/// <returns></returns>

		public SybenoResult FisIptal(ulong kapaTilacakFis = 0)
		{

			_result.Clear();

			Yenim_stTicket();



			// 0 means "the current document", so FisBaslat can pass an explicit order number while
			// other callers rely on ReferansNumarasi.
			if (kapaTilacakFis == 0)
			{

				kapaTilacakFis = ReferansNumarasi;
			}



			// Voids every line on the document; it does not close it, and callers follow with
			// CloseDocument.
			var retVal = Json_GMPSmartDLL.FP3_VoidAll(_currentInterface, kapaTilacakFis, ref _mStTicket, 10000);



			if (retVal == 0)

			{

				_result.Message = "Fiş iptal edildi";
				_result.IsSuccess = true;

				return _result;
			}



			// GMP_FISCALIZED, where payment was already taken, gets a message saying a paid
			// receipt cannot be voided.
			_result.Message = HataGoster(retVal,
				retVal == (uint)eGMPerrRet.GMP_FISCALIZED ? "Ödeme yapılmış fiş iptal edilemez{FP3_VoidAll}" : "Fiş iptal edilemedi{FP3_VoidAll}");
			_result.IsSuccess = false;

			return _result;
		}



		/// <summary>

		///     Ödemeyi iptal eder

		/// </summary>

		/// <param name="index">

		///     İptal edilecek ödemenin sırası

		/// </param>

		/// <returns></returns>

		public SybenoResult OdemeIptal(ushort index = 0)

		{

			// index picks which payment on the current document to void; 0 is the default.
			_result.Clear();

			Yenim_stTicket();

			var retVal =
				Json_GMPSmartDLL.FP3_VoidPayment(_currentInterface, ReferansNumarasi, index, ref _mStTicket, 100000);



			if (retVal != 0)

			{

				_result.Message = HataGoster(retVal, "Ödeme iptal edilemedi{FP3_VoidPayment}");
				_result.IsSuccess = false;

				return _result;
			}



			_result.Message = "Ödeme iptal edildi";
			_result.IsSuccess = true;

			return _result;
		}



		/// <summary>

		///     Açık fişi kapatır

		/// </summary>

		/// <param name="kapaTilacakFis"></param>

		/// <returns></returns>

		public SybenoResult CloseDocument(ulong kapaTilacakFis = 0)
		{

			// As in FisIptal, 0 falls back to the current document.
			if (kapaTilacakFis == 0)

			{

				kapaTilacakFis = ReferansNumarasi;

			}



			var retVal = GMPSmartDLL.FP3_Close(_currentInterface, kapaTilacakFis, 10000);



			if (retVal == 0)

			{

				// ReferansNumarasi is reset even when an explicit, different document number was
				// closed.
				ReferansNumarasi = 0;

				_result.Message = "Açık fiş kapatıldı";
				_result.IsSuccess = true;

				return _result;
			}



			_result.Message = HataGoster(retVal, "Açık fiş kapatılamadı{FP3_Close}");
			_result.IsSuccess = false;

			return _result;
		}



		/// <summary>

		///     Ascii metni byte dizisine kopyalar

		/// </summary>

		/// <param name="str">Çevirilecek</param>

		/// <param name="arr">Hedef byte dizisi</param>

		private void ConvertAscToBcdArray(string str, ref byte[] arr)

		{

			// Uses the platform default encoding and copies str.Length bytes, so the target array
			// must hold at least that many.
			Array.Copy(System.Text.Encoding.Default.GetBytes(str), 0, arr, 0, str.Length);

		}



		/// <summary>

		///     Hex metni byte dizisine çevirir

		/// </summary>

		/// <param name="s">string</param>

		/// <param name="outByteArr">elde edilen bytearray</param>

		private static void ConvertstringToHexArray(string s, ref byte[] outByteArr)

		{

			// Parses pairs of characters as hex bytes in order; an odd trailing character is
			// ignored.
			var arr = new byte[s.Length / 2];



			for (var i = 0; i < arr.Length; i++)

			{

				var hex = s.Substring(i * 2, 2);

				arr[i] = Convert.ToByte(hex, 16);

			}



			// Only the parsed bytes are copied, so any extra bytes in outByteArr stay as they
			// were.
			Array.Copy(arr, 0, outByteArr, 0, arr.Length); // get sub array without '0x'

		}



		/// <summary>

		///     Boş benzersiz kimlik döndürür

		/// </summary>

		/// <returns></returns>

		private byte[] GetUniqueIdByInterface()

		{

			// Returns 24 zero bytes on every call.
			var uniqueId = new byte[24];



			return uniqueId;
		}



		/// <summary>

		///     Hata oluştuğu zaman hata bilgisini gösterir

		/// </summary>

		/// <param name="h">Hata kodu</param>

		/// <param name="mesaj">Messaj</param>

		/// <returns></returns>

		string HataGoster(uint h, string mesaj)

		{

			// Two codes get a short fixed text and skip the library lookup and device details.
			switch (h)

			{

				case 61447:

					return "61447";

				case 32:

					return "32 Kağıt bitmiş olabilir";
			}

			var errMsg = new byte[256];

			// The library fills errMsg with its text for the code, which GMP_Tools.SetEncoding
			// turns into a lower-cased, trimmed string.
			GMPSmartDLL.GetErrorMessage(h, errMsg);

			var cihazbilgisi = "<size=8>Cihaz seri no :" + _cihazSeriNo + " <br> Cihaz ip: " + _cihazIp + "</size>";

			// The code is printed as at least four hex digits, e.g. 501 becomes 0x01F5.
			var hataKodu = "<size=8>Hata kodu     : 0x" + h.ToString("X2").PadLeft(4, '0') + "<br>" + "Hata açıklama : " +
			               GMP_Tools.SetEncoding(errMsg).Trim().ToLower() + "</size>";

			// "{" opens a small white line and "}" closes it, so "Fiş başlatılamadı{FP3_Start}"
			// shows the function name under the red heading.
			var Mesaj = "<size=12><b><color=#ff0000>" +
			            mesaj.Replace("{", "<br><size=8><color=#ffffff>").Replace("}", "</color></size><br>") + "</color></b></size>";
			// The result is rich text with size, color and br tags, meant for a display that
			// renders them.
			return Mesaj + "<br><br><br>" + hataKodu + cihazbilgisi;

		}



		private void stringToByteArray(string s, byte[] outByteArr, ref int outByteArrLen)

		{

			// Parses hex pairs and stores them reversed: "0102" gives 0x02, 0x01; BachListEkle and
			// GetBatchCommand rely on this reversal.
			var arr = new byte[s.Length / 2];



			for (var i = 0; i < arr.Length; i++)

			{

				var hex = s.Substring(i * 2, 2);

				arr[arr.Length - 1 - i] = Convert.ToByte(hex, 16);

			}



			// Reports how many bytes were written so callers can read only that part of
			// outByteArr.
			outByteArrLen = arr.Length; // length for send buffer ...

			Array.Copy(arr, 0, outByteArr, 0, arr.Length); // get sub array without '0x'

		}



		private string ByteArrayToString(byte[] buffer, int bufferLen)

		{

			var tCommand = string.Empty;

			// Two uppercase hex digits per byte, in buffer order.
			for (var i = 0; i < bufferLen; i++)

			{

				tCommand += buffer[i].ToString("X2");

			}



			return tCommand;
		}



		private void stringToByteArray_Rev(string s, byte[] outByteArr, ref int outByteArrLen)

		{

			// Parses hex pairs in their original order, unlike stringToByteArray, so
			// GetBatchCommand can reach the payload at offset 6.
			var arr = new byte[s.Length / 2];



			for (var i = 0; i < arr.Length; i++)

			{

				var hex = s.Substring(i * 2, 2);

				arr[i] = Convert.ToByte(hex, 16);

			}



			outByteArrLen = arr.Length; // length for send buffer ...

			Array.Copy(arr, 0, outByteArr, 0, arr.Length); // get sub array without '0x'

		}





		/// <summary>

		/// Gönderilen parametrelere göre kapatılmamış fiş var mı yok mu onu kontrol eder<br/>

		/// Tutar ve tahsilat eşitse fişi tamamlamaya çalışır, "0" döner<br/>

		/// Tahsilat yoksa fişi iptal eder<br/>

		/// Banka tahsilatı varsa işlem yapmaz<br/>

		/// </summary>

		/// <param name="kapatilmamisFisNumarasi"></param>

		/// <param name="pFisTutari"></param>

		/// <returns></returns>

		public SybenoResult BitmemisFisVarmi(ulong kapatilmamisFisNumarasi, uint pFisTutari)

		{



			// Checks a possibly unfinished document against the amount the caller expects and then
			// completes it, voids it or leaves it alone.
			Yenim_stTicket();

			ulong currentOption = 0;

			// Setting the option flags on the given document also confirms that it can still be
			// addressed; a failure ends the check with an error.
			var retVal = GMPSmartDLL.FP3_OptionFlags(_currentInterface, kapatilmamisFisNumarasi, ref currentOption,

				(ulong)(eOptionFlags.Print_Done | eOptionFlags.Print_Unused | eOptionFlags.Print_Docno), 0, 10000);

			if (retVal == 0)
			{

				retVal = Json_GMPSmartDLL.FP3_GetTicket(_currentInterface, kapatilmamisFisNumarasi, ref _mStTicket, 10000);

				if (retVal == 0)
				{

					ZNumber = _mStTicket.ZNo;
					ReceiptNumber = _mStTicket.FNo;
					var odemeler = new List<Pay>();
					// odenenTutar is what was paid and fisTutari is the receipt total, both as the
					// device reports them.
					var odenenTutar = _mStTicket.TotalReceiptPayment;
					var fisTutari = _mStTicket.TotalReceiptAmount;
					var tahsilataGonderildimi = false;

					if (_mStTicket?.stPayment != null)
					{

						foreach (var ts in _mStTicket.stPayment)

						{

							if (ts != null)

							{
								ushort bankaId = 0;
								// A payment counts as a bank collection only when it carries a
								// bank id above 0.
								if (ts.stBankPayment != null)
								{
									bankaId = ts.stBankPayment.bankBkmId;
									if (bankaId > 0)
									{
										tahsilataGonderildimi = true;
									}
								}
								odemeler.Add(new Pay
								{

									Amount = ts.payAmount,

									TypeOfPayment = (TypeOfPayment)ts.typeOfPayment,

									BankaId = bankaId

								});

							}

							else
							{

								break;

							}

						}

					}



					// Total and payment must both equal the expected amount, e.g. 1000 expected,
					// 1000 total and 1000 paid; the receipt is then completed and "0" returned
					// with the payments.
					if (fisTutari == pFisTutari && pFisTutari == odenenTutar)
					{
						// Success is reported only when the finishing step got through MF.
						if (BitmemisFisVarsaTamamlamaya_calis(kapatilmamisFisNumarasi, _mStTicket) != 3)
						{
							_result.IsSuccess = false;
							_result.Message = "Fiş tamamlanamadı";
							_result.PayList = odemeler;
							return _result;
						}
						_result.IsSuccess = true;
						_result.Message = "0";
						_result.PayList = odemeler;
						return _result;

					}



					// Nothing paid: the document is voided and closed, and the result reports
					// failure with "FişVarTahsilatYok".
					if (odenenTutar == 0)
					{
						_result = FisIptal(kapatilmamisFisNumarasi);
						CloseDocument(kapatilmamisFisNumarasi);
						_result.IsSuccess = false;
						_result.Message = "FişVarTahsilatYok";
						_result.PayList = null;
						return _result;
					}



					// Some payment but no bank payment, e.g. 600 of 1000 in cash, is also voided
					// and closed; a void or close that fails is returned with its own message.
					if (tahsilataGonderildimi == false)
					{
						_result = FisIptal(kapatilmamisFisNumarasi);
						if (_result.IsSuccess)
						{
							_result = CloseDocument(kapatilmamisFisNumarasi);
						}
						if (_result.IsSuccess)
						{
							_result.IsSuccess = false;
							_result.Message = "FişFarklıBankaTahsilatiYok";
						}
						_result.PayList = null;
						return _result;
					}



					// A bank payment is present, so the document is left untouched and the
					// payments are returned for the caller to handle.
					_result.IsSuccess = false;
					_result.Message = "-1|BankaTahsilatı vardı işlem yapılamadı";
					_result.PayList = odemeler;
					return _result;
				}

				_result.Message = HataGoster(retVal, "Fiş kontrol edilemedi{FP3_GetTicket}");
				_result.IsSuccess = false;
				_result.PayList = null;
				return _result;
			}

			_result.Message = HataGoster(retVal, "Fiş kontrol edilemedi{FP3_OptionFlags}");
			_result.IsSuccess = false;
			_result.PayList = null;
			return _result;



		}





		/// <summary>

		/// Tehlikeli bir kodu içerir dikkatli kullanın !!!!!!!

		/// </summary>

		/// <param name="kapatilmamisFisNumarasi"></param>

		/// <param name="mStTicket"></param>

		/// <param name="holdUp"></param>

		/// <returns></returns>

		public int BitmemisFisVarsaTamamlamaya_calis(ulong kapatilmamisFisNumarasi, ST_TICKET mStTicket, Func<string, bool, bool> holdUp = null)

		{

			// Records the last completion step that succeeded: 1 totals, 2 pre-footer, 3 footer; 0
			// means none ran.
			int sonuc = 0;

			try
			{

				if (mStTicket != null)
				{

					// Runs only when total and payment are both positive and equal; otherwise it
					// returns 0 without touching the device.
					if (mStTicket.TotalReceiptAmount > 0 && mStTicket.TotalReceiptPayment > 0)
					{

						if (mStTicket.TotalReceiptAmount == mStTicket.TotalReceiptPayment)
						{



							// These are direct calls, not the batch used by EndReceipt, and each
							// one runs even if the one before it failed.
							var retVal =

								GMPSmartDLL.FP3_PrintTotalsAndPayments(_currentInterface, kapatilmamisFisNumarasi, 10000);

							// An open-document answer counts as success for each step.
							if (retVal == 0 || retVal == (uint)eGMPerrRet.GMP_BORDEROPEN)

							{

								sonuc = 1;

							}


							retVal = GMPSmartDLL.FP3_PrintBeforeMF(_currentInterface, kapatilmamisFisNumarasi, 10000);

							if (retVal == 0 || retVal == (uint)eGMPerrRet.GMP_BORDEROPEN)

							{

								sonuc = 2;

							}


							retVal = GMPSmartDLL.FP3_PrintMF(_currentInterface, kapatilmamisFisNumarasi, 100000);

							if (retVal == 0 || retVal == (uint)eGMPerrRet.GMP_BORDEROPEN)

							{

								// Because steps do not stop on failure, 3 only says the footer
								// step succeeded, not the earlier ones.
								sonuc = 3;

							}

						}

					}

				}

				return sonuc;
			}
			catch (Exception e)

			{

				holdUp?.Invoke(e.Message, false);

				return sonuc;
			}

		}



		/// <summary>

		/// Rapor alır

		/// </summary>

		/// <param name="eFunc"></param>

		/// <param name="password"></param>

		/// <param name="startZNumber"></param>

		/// <param name="endZNumber"></param>

		/// <param name="checkDate"></param>

		/// <param name="startDate"></param>

		/// <param name="endDate"></param>

		/// <returns></returns>



		public SybenoResult Raporlar(FunctionFlags eFunc, string password = "0000", int startZNumber = 0, int endZNumber = 0,

			bool checkDate = false, DateTime? startDate = null, DateTime? endDate = null)

		{

			// When pairing fails, the result Esles left behind is returned.
			if (!EslesmeKontrol())

				return _result;



			ST_FUNCTION_PARAMETERS funcPar;



			funcPar = new ST_FUNCTION_PARAMETERS();



			// A Z-number range is used only when both ends are above 0.
			if (startZNumber > 0 && endZNumber > 0)

			{

				funcPar.start.ZNo = Convert.ToUInt32(startZNumber);

				funcPar.finish.ZNo = Convert.ToUInt32(endZNumber);

			}



			funcPar.Password.supervisor = password; // x,z password 0000 normally

			// Dates are used only when checkDate is set and both are given; they cover the whole
			// start day through 23:59:59 on the end day, with years cut to two digits.
			if (checkDate && startDate != null && endDate != null)
			{

				funcPar.start.date.day = (byte)startDate.Value.Day;

				funcPar.start.date.month = (byte)startDate.Value.Month;

				funcPar.start.date.year = Convert.ToByte(startDate.Value.Year.ToString().Substring(2, 2));

				funcPar.start.time.hour = 0;

				funcPar.start.time.minute = 0;

				funcPar.start.time.second = 0;

				funcPar.finish.date.day = (byte)endDate.Value.Day;

				funcPar.finish.date.month = (byte)endDate.Value.Month;

				funcPar.finish.date.year = Convert.ToByte(endDate.Value.Year.ToString().Substring(2, 2));

				funcPar.finish.time.hour = 23;

				funcPar.finish.time.minute = 59;

				funcPar.finish.time.second = 59;

			}



			// Report calls get a 120-second timeout.
			var retVal = Json_GMPSmartDLL.FP3_FunctionReports(_currentInterface, (int)eFunc, ref funcPar, 120000);



			if (retVal == 0)

			{

				// A report run is treated as ending any current document.
				ReferansNumarasi = 0;

				_result.Message = "Rapor alındı";
				_result.IsSuccess = true;

				return _result;
			}



			_result.Message = HataGoster(retVal, "Rapor alınamadı{FP3_FunctionReports}");
			_result.IsSuccess = false;

			return _result;
		}



		/// <summary>

		///     Para çekmecesini açar

		/// </summary>

		/// <param name="password"></param>

		/// <returns></returns>

		public SybenoResult CashDrawerOpen(string password = "0000")

		{

			// Opens the drawer through the same function call used for reports, with the
			// supervisor password.
			if (EslesmeKontrol())

			{

				ST_FUNCTION_PARAMETERS funcPar;



				funcPar = new ST_FUNCTION_PARAMETERS();

				funcPar.Password.supervisor = password; // x,z password 0000 normally



				uint retVal = Json_GMPSmartDLL.FP3_FunctionReports(_currentInterface, (int)eFunctions.CASH_DRAWER, ref funcPar, 120000);



				if (retVal == 0)

				{

					ReferansNumarasi = 0;

					_result.Message = "Ok";
					_result.IsSuccess = true;

					return _result;
				}



				_result.Message = HataGoster(retVal, "Fail{FP3_FunctionReports}");
				_result.IsSuccess = false;

				return _result;

			}

			// When pairing fails, the result left by Esles is returned.
			return _result;
		}



		public SybenoResult KeyLock()

		{

			uint retcode = 0;

			// Writes the int 4 as four bytes in machine byte order; KeyUnLock writes 0 to the same
			// tag.
			byte[] buf = BitConverter.GetBytes(4);

			// Unlike most calls, the key lock methods do not check pairing first.
			retcode = GMPSmartDLL.FP3_SetTlvData(_currentInterface, 0xDFEE68, buf, 4);

			if (retcode != 0)

			{

				_result.Message = HataGoster(retcode, "Serbest girisli satis kapatilamadi{FP3_SetTlvData}");
				_result.IsSuccess = false;

				return _result;

			}



			_result.Message = "Ok";
			_result.IsSuccess = true;

			return _result;



		}



		public SybenoResult KeyUnLock()

		{

			uint retcode = 0;

			byte[] buf = BitConverter.GetBytes(0);

			retcode = GMPSmartDLL.FP3_SetTlvData(_currentInterface, 0xDFEE68, buf, 4);

			if (retcode != 0)

			{

				_result.Message = HataGoster(retcode, "Serbest girisli satis acilamadi{FP3_SetTlvData}");
				_result.IsSuccess = false;

				return _result;

			}



			_result.Message = "Ok";
			_result.IsSuccess = true;

			return _result;
		}



		public SybenoResult KeyLockControl()

		{

			uint retcode = 0;

			byte[] info = new byte[4];

			Int16 iLenRecvTlvData = 0;



			// Reads the four bytes that KeyLock and KeyUnLock write to their tag; IsSuccess reports
			// only whether the read worked.
			retcode = GMPSmartDLL.FP3_GetTlvData(_currentInterface, 0xDFEE68, info, 4, ref iLenRecvTlvData);

			if (retcode != 0)

			{

				_result.Message = HataGoster(retcode, "Serbest girisli satis acilamadi{FP3_GetTlvData}");
				_result.IsSuccess = false;

				return _result;

			}



			// The value read is the lock state: 4 as KeyLock writes it (locked), 0 as KeyUnLock
			// writes it (open).
			_result.Message = BitConverter.ToInt32(info, 0).ToString();
			_result.IsSuccess = true;

			return _result;
		}



		public SybenoResult PrintPay(uint total, string customerName, string TCKN, string VKN, string belgeNo, DateTime belgeDate)

		{

			// The document date is sent as day, month and two-digit year, each padded to two
			// digits.
			var date = belgeDate.Day.ToString().PadLeft(2, '0') + belgeDate.Month.ToString().PadLeft(2, '0') + belgeDate.Year.ToString().Substring(2, 2).PadLeft(2, '0');



			// Works on the current document, and total is passed as an int.
			var retcode = Json_GMPSmartDLL.Json_FP3_CariHesap(_currentInterface, ReferansNumarasi, (int)total, ref _mStTicket, customerName, TCKN, VKN, belgeNo, date, 10000);



			if (retcode != 0)

			{

				_result.Message = HataGoster(retcode, "Başlık bilgileri okunamadı{FP3_GetTicketHeader}");
				_result.IsSuccess = false;

				return _result;

			}



			_result.IsSuccess = true;

			return _result;
		}



		/// <summary>

		/// Fiş limiti, başlık bilgileri ve departmanları cihaza yükler

		/// </summary>

		/// <param name="setting"></param>

		/// <param name="ticketLimit">Baskı limiti üzerine ticket çıkmaz</param>

		/// <param name="sifre">Yetkili şifresi</param>

		/// <returns></returns>

		public SybenoResult LoadSetting(SettingModel setting, uint ticketLimit = 88000, string sifre = "0000")
		{
			// Order matters: the ticket limit is set first, then the header is read, changed and
			// written back, then tax rates are read so departments can be matched to them.
			if (EslesmeKontrol())
			{
				ST_TAX_RATE[] taxInfo = new ST_TAX_RATE[8];

				// ÜSTEKİ YÜZDELERE GÖRE KDV LERDEN BİRİYLE EŞLEŞTİRİLİYOR MANTIK BUDUR!

				ST_DEPARTMENT[] stDepartments = new ST_DEPARTMENT[12];



				byte[] ticketUpperLimit = new byte[6];

				// The limit is padded to 12 digits and read as six hex pairs: 88000 becomes
				// "000000088000", giving 00 00 00 08 80 00.
				ConvertstringToHexArray(ticketLimit.ToString().PadLeft(12, '0'), ref ticketUpperLimit);



				uint retcode = GMPSmartDLL.FP3_SetTlvData(_currentInterface, 0xDFED54, ticketUpperLimit, 6);



				if (retcode != 0)

				{

					_result.Message = HataGoster(retcode, "Fiyat limiti ayarlanamdı{FP3_SetTlvData}");
					_result.IsSuccess = false;

					return _result;

				}



				var header = new ST_TICKET_HEADER();

				ushort pos = 0;

				ushort len = 0;

				// The current header is read first so fields not set below keep their device
				// values.
				retcode = Json_GMPSmartDLL.FP3_GetTicketHeader(_currentInterface, 0xFF, ref header, ref pos, 10000);

				if (retcode != 0)

				{

					_result.Message = HataGoster(retcode, "Başlık bilgileri okunamadı{FP3_GetTicketHeader}");
					_result.IsSuccess = false;

					return _result;

				}



				// HeaderLines needs at least nine entries and FooterLines at least one, or
				// indexing throws before anything is sent.
				header.szMerchName1 = setting.HeaderLines[0];

				header.szMerchName2 = setting.HeaderLines[1];

				header.szMerchAddr1 = setting.HeaderLines[2];

				header.szMerchAddr2 = setting.HeaderLines[3];

				header.szMerchAddr3 = setting.HeaderLines[4];

				header.VATOffice = setting.HeaderLines[5];

				header.VATNumber = setting.HeaderLines[6];

				header.MersisNo = setting.HeaderLines[7];

				header.TicariSicilNo = setting.HeaderLines[8];

				// The first footer line becomes the web address only if it contains "www".
				if (setting.FooterLines[0] != "" && setting.FooterLines[0].Contains("www"))
				{

					header.WebAddress = setting.FooterLines[0];

				}



				retcode = Json_GMPSmartDLL.FP3_FunctionChangeTicketHeader(_currentInterface, sifre, ref pos, ref len, ref header, 100000);



				// The internal-error code gets a message telling the user to take a Z report from
				// the register.
				if (retcode == (uint)eGMPerrRet.GMP_ECR_INTERNAL_ERROR)

				{
					_result.Message = HataGoster(retcode, "Programı kapatıp Kasadan <size=24><color=#ff0000>Z</color></size> raporu almalısınız");
					_result.IsSuccess = false;

					return _result;

				}



				// An open-document answer is accepted as success for the header change.
				if (retcode != 0 && retcode != (uint)eGMPerrRet.GMP_BORDEROPEN)

				{

					_result.Message = HataGoster(retcode, "Başlıklar gönderilemedi{FP3_FunctionChangeTicketHeader}");
					_result.IsSuccess = false;

					return _result;

				}



				int ret_count, numOfRates, ret_count2, numOfDep;

				numOfRates = numOfDep = 0;

				ret_count = ret_count2 = 0;



				retcode = Json_GMPSmartDLL.FP3_GetTaxRates(_currentInterface, ref numOfRates, ref ret_count, ref taxInfo, 8);



				if (retcode != 0)

				{

					_result.Message = HataGoster(retcode, "Kdvler alınamadı{FP3_GetTaxRates}");
					_result.IsSuccess = false;

					return _result;

				}



				// Departments are read for their count, then the array is replaced below.
				retcode = Json_GMPSmartDLL.FP3_GetDepartments(_currentInterface, ref numOfDep, ref ret_count2, ref stDepartments, 12);



				if (retcode != 0)

				{

					_result.Message = HataGoster(retcode, "Departmanlar alınamadı{FP3_GetDepartments}");
					_result.IsSuccess = false;

					return _result;

				}



				/* Depertmanı yeniden şekillendiriyorum */
				for (var i = 0; i < stDepartments.Length; i++)

				{

					// All 12 entries start blank, so any department not listed in
					// setting.Departman is sent empty.
					stDepartments[i] = new ST_DEPARTMENT();

				}



				foreach (var departman in setting.Departman)
				{

					// Ids are 1-based, so valid ids run from 1 to 12; anything else throws.
					var depId = Convert.ToInt32(departman.Id) - 1;

					var adi = Convert.ToString(departman.Name);

					// The rate is scaled by 100 and must equal a device taxRate exactly, e.g. a
					// VatRate of 8 becomes 800.
					var vatRate = (ushort)(Convert.ToDecimal(departman.Vat.VatRate) * 100);



					// With no matching rate the department silently falls back to tax index 0.
					var vatRateIndex = 0;

					for (var j = 0; j < ret_count; j++)

					{

						if (taxInfo[j].taxRate == vatRate)

						{

							vatRateIndex = j;

							break;

						}

					}



					stDepartments[depId].u8TaxIndex = Convert.ToByte(vatRateIndex);

					stDepartments[depId].szDeptName = adi;

					stDepartments[depId].iUnitType = (EItemUnitTypes)Enum.Parse(typeof(EItemUnitTypes), "ITEM_NUMBER", true);

					// Every department gets unit type ITEM_NUMBER, price 100, currency TL and no
					// limit.
					stDepartments[depId].u64Price = Convert.ToUInt64(100);

					stDepartments[depId].iCurrencyType = (GMPSmartDLLNet.ECurrency)Enum.Parse(typeof(GMPSmartDLLNet.ECurrency), "CURRENCY_TL", true);

					stDepartments[depId].u64Limit = ulong.MaxValue;

				}



				// With an empty password the departments are not sent and the error result below
				// is returned.
				retcode = (uint)eGMPerrRet.GMP_ERROR;

				if (sifre != "")

				{

					retcode = Json_GMPSmartDLL.FP3_SetDepartments(_currentInterface, ref stDepartments, 12, sifre);

				}



				switch (retcode)

				{

					case 0:

						// Success also clears the current document number.
						ReferansNumarasi = 0;

						_result.Message = "Departmanlar gönderildi";
						_result.IsSuccess = true;

						return _result;

					case (uint)eGMPerrRet.GMP_ECR_INTERNAL_ERROR:

						_result.Message = HataGoster(retcode,
							"Programı kapatıp Kasadan <size=24><color=#ff0000>Z</color></size> raporu almalısınız");
						_result.IsSuccess = false;

						return _result;

					default:

						_result.Message = HataGoster(retcode, "Departmanlar gönderilemedi{FP3_SetDepartments}");
						_result.IsSuccess = false;

						return _result;
				}

			}

			_result.IsSuccess = false;
			return _result;
		}



		/// <summary>
		/// Values are sent as the invoice source byte by FaturaBaslat.
		/// </summary>
		public enum FaturaTipi

		{

			FATURA = 0,

			E_FATURA = 1,

			E_ARSIV = 2,

		}
	}

}
