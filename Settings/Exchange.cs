/*
 * Holds one exchange entry as an id, a name and a decimal Rate that starts at zero. The
 * constructor stores its excRate argument as Rate, and OtherSettings keeps these entries in its
 * Exchanges list.
 */
namespace Settings
{
    public class Exchange
    {
        private int id = 0;
        private string name = "";
        private decimal rate = 0.00M;

        public Exchange() { }
        public Exchange(int id, string name, decimal excRate)
        {
            this.id = id;
            this.name = name;
            this.rate = excRate;
        }

        public int Id {
            get { return id; }
            set { id = value; }
        }
        public string Name {
            get { return name; }
            set { name = value; }
        }
        public decimal Rate {
            get { return rate; }
            set { rate = value; }
        }
    }
}
