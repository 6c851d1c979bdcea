/*
 * Declares the contract for a task that runs on its own Thread against a selected dbItem. The task
 * carries its Name, Status, start time and a stop flag, and is driven through Start and Stop.
 */
using System;
using System.Threading;

namespace ERPServis
{
    interface ITask
    {
        string Name { get; set; }
        int Periot { get; set; }
        string Status { get; set; }

        dbItem selectdb { get; set; }
        bool taskStop { get; set; }
        Thread taskThread { get; set; }

        DateTime startTime { get; set; }
        char setKey { get; set; }

        void Start();
        void Stop();
    }
}
