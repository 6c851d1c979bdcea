// Stand-in for ImpProSimDLLNet.ImpProDLL, the bank payment terminal SDK that P_POS's
// SybenoBankaPosManage drives. No terminal is reached: it acts as one plain connected terminal that
// approves every purchase it is sent (after a parameters step and a card-read step), and keeps its
// transactions so a retry can look one up by its unique id. Return codes: 0 success, 1 not found,
// 2 bad handle.
using System;
using System.Collections.Generic;

namespace ImpProSimDLLNet
{
    public static class ImpProDLL
    {
        const uint Ok = 0, NotFound = 1, BadHandle = 2;
        const uint Handle = 1;
        /// <summary>BKM id of the bank this terminal is set up with.</summary>
        const ushort AcquirerBkmId = 46;
        const string SerialNumber = "IMP0000000000001";

        static readonly Dictionary<string, ST_TRANS> done = new Dictionary<string, ST_TRANS>();
        static readonly Dictionary<ST_TRANS, int> steps = new Dictionary<ST_TRANS, int>();
        static int uniqueCounter, batch = 1, stan;

        public static uint Imp_GetInterfaceHandleList(uint[] handles, uint count)
        {
            if (handles == null || count == 0 || handles.Length == 0) return BadHandle;
            handles[0] = Handle;
            return Ok;
        }

        public static uint Imp_GetTerminalInfo(uint handle, ST_TERMINAL_INFO info, uint timeout)
        {
            if (handle != Handle) return BadHandle;
            info.szPosSerialNumber = SerialNumber;
            return Ok;
        }

        /// <summary>A 16-digit id: the time to the second and a running number.</summary>
        public static uint Imp_GenerateUniqueID(ref string id)
        {
            lock (done)
            {
                uniqueCounter = (uniqueCounter + 1) % 10000;
                id = DateTime.Now.ToString("yyMMddHHmmss") + uniqueCounter.ToString("0000");
            }
            return Ok;
        }

        public static uint Imp_LastTransactionLookup(uint handle, ST_TRANS trans, uint timeout)
        {
            if (handle != Handle) return BadHandle;
            ST_TRANS found;
            lock (done)
                if (trans.szTransUniqueID == null || !done.TryGetValue(trans.szTransUniqueID, out found)) return NotFound;
            Fill(trans, found);
            return Ok;
        }

        /// <summary>Advances the transaction one step: send parameters, read the card, then the bank's approval.</summary>
        public static uint Imp_ExecuteTransactionStep(uint handle, ST_TRANS trans, uint timeout)
        {
            if (handle != Handle) return (uint)ST_TRANS_RESULT_ECR.TR_RES_ERR_UNKNOWN;
            int step;
            lock (done)
            {
                steps.TryGetValue(trans, out step);
                steps[trans] = step + 1;
            }
            if (step == 0) return (uint)ST_TRANS_RESULT_ECR.TR_RES_IN_PROGRESS_SND_MESSAGE_MSR_SEND_PARAMETERS;
            if (step == 1)
            {
                trans.stBankSelectionInfo.CardInputType = ST_CARD_INPUT_TYPE.CARD_TYPE_CHIP;
                return (uint)ST_TRANS_RESULT_ECR.TR_RES_IN_PROGRESS_SND_MESSAGE_MSR_READ_CARD;
            }
            lock (done)
            {
                steps.Remove(trans);
                trans.TransactionResult = ST_TRANS_RESULT_NO.TR_RESULT_APPROVED;
                trans.AmountReceivedFromPOS = trans.Amount;
                trans.AuthorizedAmount = trans.Amount;
                trans.AuthorizedBankBkmID = AcquirerBkmId;
                trans.CardInputType = trans.stBankSelectionInfo.CardInputType;
                trans.szBatch = batch.ToString();
                trans.szStan = (++stan).ToString("000000");
                trans.szTerminalID = "00000001";
                trans.szMerchantID = "000000000000001";
                trans.szTransactionDateTime = DateTime.Now.ToString("yyyyMMddHHmmss");
                trans.szAuthorizationNumber = stan.ToString("000000");
                trans.szRRN = DateTime.Now.ToString("yyMMdd") + trans.szStan;
                trans.szBankAppResponseCode = "00";
                trans.szBankAppResponseDesc = "İŞLEM ONAYLANDI";
                trans.szBankSpecificResponseDesc = "";
                if (trans.szTransUniqueID != null) done[trans.szTransUniqueID] = trans.Copy();
            }
            return (uint)ST_TRANS_RESULT_ECR.TR_RES_COMPLETED;
        }

        static void Fill(ST_TRANS target, ST_TRANS source)
        {
            foreach (var f in typeof(ST_TRANS).GetFields())
                f.SetValue(target, f.GetValue(source));
        }
    }
}
