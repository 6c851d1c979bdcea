/*
 * Outcome of one Sybeno call: Onay tells success, Mesaj carries the message shown to the user and
 * Odemeler the payments the device recorded, one "type,amount,bankId;" entry each. Sybeno keeps one
 * instance and Clear resets it (not approved, empty texts) before each call.
 */
namespace SYBENO
{
    public class Result
    {
        public bool Onay { get; set; }
        public string Mesaj { get; set; } = "";
        public string Odemeler { get; set; } = "";

        public void Clear()
        {
            Onay = false;
            Mesaj = "";
            Odemeler = "";
        }
    }
}
