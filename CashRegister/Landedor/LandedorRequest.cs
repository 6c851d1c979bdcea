/*
 * Defines the JSON envelope sent to the device, a wrapper for the device's replies, and the disk
 * store for pairing records. LandedorMessage is built only through Parse, ConnError or Timeout. Ok
 * is true only for a parsed reply whose status is success, and Message picks the text shown for
 * failures. LandedorPairingStore keeps one file per device IP in the app folder, reads it
 * leniently and replaces it through a temporary file.
 */
using System;
using Extensions;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;

namespace CashRegister.Landedor
{
    /// <summary>Cihaza giden zarf: { "type": "&lt;zarf&gt;", "data": ... }.</summary>
    internal sealed class LandedorRequest
    {
        public string type { get; set; }
        public object data { get; set; }
    }

    /// <summary>Cihazdan gelen zarf: { "type", "status", "data", "message"? }.
    /// status "success" ⇒ başarı, "error" ⇒ hata.</summary>
    internal sealed class LandedorMessage
    {
        public string Raw;
        public JObject Json;
        public bool IsConnError;  // bağlantı hatası — mantıksal cevap yok
        public bool IsTimeout; // cihaz cevap vermedi

        private LandedorMessage() { }

        public static LandedorMessage Parse(string raw)
        {
            // Empty or invalid JSON leaves Json null. Type, Status and Data then read as null, Ok
            // is false, and Message falls back to the generic device error.
            var m = new LandedorMessage { Raw = raw };
            if (!string.IsNullOrEmpty(raw))
            {
                try { m.Json = JObject.Parse(raw); }
                catch { m.Json = null; }
            }
            return m;
        }

        public static LandedorMessage ConnError(string message)
        {
            return new LandedorMessage { IsConnError = true, Raw = message };
        }

        public static LandedorMessage Timeout()
        {
            return new LandedorMessage { IsTimeout = true, Raw = "Cihaz yanıt vermedi (zaman aşımı)" };
        }

        public string Type => Json?["type"]?.ToString();
        public string Status => Json?["status"]?.ToString(); // "success"/"error"/—
        /// <summary>
        /// A reply whose status is neither success nor error counts as neither Ok nor IsError.
        /// </summary>
        public bool IsError => string.Equals(Status, "error", StringComparison.OrdinalIgnoreCase);
        public bool Ok => !IsConnError && !IsTimeout && string.Equals(Status, "success", StringComparison.OrdinalIgnoreCase);
        /// <summary>
        /// Null when data is missing or is not an object, for example when it is an array.
        /// </summary>
        public JObject Data => Json?["data"] as JObject;

        public T DataAs<T>() where T : class
        {
            // Returns null instead of throwing when data is absent or does not convert to T.
            try { return Json?["data"]?.ToObject<T>(); }
            catch { return null; }
        }

        public string Message
        {
            get
            {
                // For connection errors and timeouts, Raw holds human-readable text rather than
                // JSON.
                if (IsConnError || IsTimeout) return Raw;
                string m = Json?["message"]?.ToString();
                // Example: an error reply without a message yields Cihaz hatası (error), and a
                // reply with no status yields just Cihaz hatası.
                return m.ExEmpty() ? ("Cihaz hatası" + (Status.ExEmpty() ? "" : " (" + Status + ")")) : m;
            }
        }
    }

    /// <summary>Eşleme kaydını cihaz IP'sine göre ayrı bir JSON dosyasında saklar.</summary>
    internal sealed class LandedorPairingStore
    {
        private readonly CashRegisterModel _cashRegister;
        private readonly LandedorDiag _diag;

        public LandedorPairingStore(CashRegisterModel cashRegister, LandedorDiag diag)
        {
            _cashRegister = cashRegister;
            _diag = diag;
        }

        private string FilePath()
        {
            // Cihaz IP'sine göre dosya: her cihazın kendi eşleme kaydı olur
            string folder = _cashRegister.AppFolder.ExEmpty() ? "." : _cashRegister.AppFolder;
            // Colons and dots become underscores, so a.b.c.d maps to landedor_a_b_c_d.json, and a
            // null Ip gives landedor_.json.
            string tag = (_cashRegister.Ip ?? "").Replace(":", "_").Replace(".", "_");
            return System.IO.Path.Combine(folder, "landedor_" + tag + ".json");
        }

        public LandedorPairing Load()
        {
            // A missing file, an empty file and any read or parse failure all return null alike.
            try
            {
                string path = FilePath();
                if (!System.IO.File.Exists(path)) return null;
                string json = System.IO.File.ReadAllText(path);
                if (json.ExEmpty()) return null;
                return Newtonsoft.Json.JsonConvert.DeserializeObject<LandedorPairing>(json);
            }
            catch { return null; }
        }

        /// <summary>Eşleme kaydını diske JSON olarak yazar.</summary>
        public void Save(LandedorPairing pairing)
        {
            try
            {
                string json = Newtonsoft.Json.JsonConvert.SerializeObject(pairing, Newtonsoft.Json.Formatting.Indented);
                string path = FilePath();
                // The JSON goes to a .tmp file first, and only a fully written file takes the real
                // name.
                string tmp = path + ".tmp";
                System.IO.File.WriteAllText(tmp, json);
                if (System.IO.File.Exists(path))
                    System.IO.File.Replace(tmp, path, null); // atomik değiştirme: yarım dosya okunmuyor
                else
                    System.IO.File.Move(tmp, path);
                // Logged only after the file is in place. Any earlier failure is swallowed, so a
                // failed save keeps the previous record and writes no log line.
                _diag.Log("[PAIRING-SAVE] reconnectUrl=" + (pairing?.reconnectUrl ?? "(yok)") + " serial=" + (pairing?.deviceSerial ?? "(yok)"));
            }
            catch { }
        }
    }
}
