/*
 * Pairs a HeadBlock with a sale reference number. The block starts null and the number starts at
 * 0, and neither is checked when set.
 */
namespace IntegrationCore
{
    public class ResultReqData
    {
        private HeadBlock headItems;
        public HeadBlock HeadItems
        {
            get { return headItems; }
            set { headItems = value; }
        }

        private int saleRefNumber;
        public int SaleRefNumber
        {
            get { return saleRefNumber; }
            set { saleRefNumber = value; }
        }
    }
}
