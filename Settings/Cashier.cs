/*
 * Holds one cashier as an id, a name and a Pwd string, all settable. OtherSettings keeps these in
 * its Cashiers list, and the parameterless constructor lets an empty instance be filled property
 * by property.
 */
namespace Settings
{
    public class Cashier
    {
        private int id = 0;
        private string name = "";
        private string pwd = "";

        public Cashier() { }
        public Cashier(int id, string name, string pwd)
        {
            this.id = id;
            this.name = name;
            this.pwd = pwd;
        }

        public int Id {
            get { return id; }
            set { id = value; }
        }
        public string Name {
            get { return name; }
            set { name = value; }
        }
        public string Pwd {
            get { return pwd; }
            set { pwd = value; }
        }
    }
}
