/*
 * Pairs a HeadBlock with a Z number. HeadItems starts null and ZNumber starts at 0 until they are
 * set.
 */
namespace IntegrationCore
{
    public class ReportData
    {
        private HeadBlock headItems;
        public HeadBlock HeadItems
        {
            get { return headItems; }
            set { headItems = value; }
        }

        private int zNumber;
        public int ZNumber
        {
            get { return zNumber; }
            set { zNumber = value; }
        }
    }
}
