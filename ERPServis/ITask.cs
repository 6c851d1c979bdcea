/*
 * Contract for a background job: its name, period, status, target database, stop flag and thread,
 * started by Start and ended by Stop.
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
