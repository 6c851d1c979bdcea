/*
 * Collects the parts of a Z report reply behind read-only public properties: an error, the main
 * block, an extension block, cashier data and a waiting count. Only code in the same assembly can
 * fill it, through the internal Set methods. The three block properties return null and the count
 * returns 0 until their setters are called.
 */
namespace IntegrationCore
{
    public class ZResponse
    {
        private FcrError responseError;
        public FcrError ResponseError
        {
            get { return responseError; }
        }
        internal void SetResponseError(FcrError error)
        {
            this.responseError = error;
        }

        private ZDetail zBlock;
        public ZDetail ZBlock
        {
            get { return zBlock; }
        }

        private int waitingZCount;
        public int WaitingZCount
        {
            get { return waitingZCount; }
        }

        private ZReportExtention zExtentionBlock;
        public ZReportExtention ZExtentionBlock
        {
            get { return zExtentionBlock; }
        }

        private ZCashierData cashierBlock;
        public ZCashierData CashierBlock
        {
            get { return cashierBlock; }
        }

        internal void SetZBlock(ZDetail zDetail)
        {
            this.zBlock = zDetail;
        }
        internal void SetWaitingZCount(int count)
        {
            this.waitingZCount = count;
        }
        internal void SetZReportExtention(ZReportExtention zExtention)
        {
            this.zExtentionBlock = zExtention;
        }
        internal void SetCashierBlock(ZCashierData cashierData)
        {
            cashierBlock = cashierData;
        }
    }
}
