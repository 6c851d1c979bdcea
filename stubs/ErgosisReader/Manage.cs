// Stand-in for ErgosisReader.Manage, the serial card reader P_POS's sale screen opens: a plain
// connected reader that opens and closes its port as asked. No card is presented on this
// machine, so ReadingCardNumber (the number of a card read) is never raised.
namespace ErgosisReader
{
    public delegate void ReadingCardNumberEventHandler(long CardNumber);

    public class Manage
    {
#pragma warning disable 67
        public event ReadingCardNumberEventHandler ReadingCardNumber;
#pragma warning restore 67

        private readonly string _port;
        private bool _open;

        public Manage(int port, int baudRate)
        {
            _port = "COM" + port + ":" + baudRate;
        }

        public void OpenReaderPort()
        {
            _open = true;
        }

        public void CloseReaderPort()
        {
            _open = false;
        }

        public override string ToString()
        {
            return _port + (_open ? " open" : " closed");
        }
    }
}
