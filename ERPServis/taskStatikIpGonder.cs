/*
 * Keeps a remote service informed of this machine's public IP for one database. Each cycle reads
 * the last sent IP and the key from the view VKASACEPTEIP. When the current IP differs, it posts
 * the key and IP as JSON to the URL in app settings. On success it recreates the view with the new
 * IP, so later cycles see no change. A missing key or a failed post ends the thread until the
 * control thread restarts it.
 */
using Newtonsoft.Json;
using RestSharp;
using System;
using System.Net;
using System.Threading;

namespace ERPServis
{
    internal class taskStatikIpGonder : ITask
    {
        public string Name { get; set; }
        public int Periot { get; set; }
        public string Status { get; set; }
        public dbItem selectdb { get; set; }
        public bool taskStop { get; set; }
        public Thread taskThread { get; set; }
        public DateTime startTime { get; set; }
        public char setKey { get; set; }

        /// <summary>
        /// Explicit interface implementation that forwards to StartAsync. StartAsync does not
        /// return until the thread has been started.
        /// </summary>
        void ITask.Start() { StartAsync(); }
        public void StartAsync()
        {
            if (taskThread == null)
            {
                taskThread = new Thread(new ThreadStart(taskStart));
            }

            taskThread.Name = Name + "[" + selectdb.Name + "]";
            taskThread.Start();
        }

        private void taskStart()
        {
            while (!taskStop)
            {
                try
                {
                    Data.DataBaseLayer DL = new Data.DataBaseLayer();
                    var dict = DL.GetDict(selectdb, "SELECT * FROM VKASACEPTEIP");
                    // If the view has no IP column, the indexer throws. The catch below logs it
                    // and the loop retries after the sleep.
                    var member = dict["IP"].ToString();
                    var ip = Basic.GetStaticIp();

                    if (
                        !dict.ContainsKey("KEYSTR")
                        || dict["KEYSTR"] == DBNull.Value
                        || dict["KEYSTR"].ToString() == ""
                        )
                    {
                        Log.Add("Kasa Cepte Key Bulunamadı. Kurulum Aracından Girmelisiniz.", "", "");
                        // The break ends the thread, and taskControlRun restarts it within 120 s.
                        // The key check therefore repeats on every restart until a key is entered.
                        break;
                    }
                    else if (member != ip)
                    {
                        var keystr = dict["KEYSTR"].ToString();

                        // Sets the protocols for the whole process, which affects every
                        // ServicePointManager-based connection, not just this request.
                        ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls
                                                    | SecurityProtocolType.Tls11
                                                    | SecurityProtocolType.Tls12;


                        var client = new RestClient(System.Configuration.ConfigurationManager.AppSettings["KasaCepteStatikIpUrl"]);

                        var request = new RestRequest(Method.POST);
                        request.RequestFormat = DataFormat.Json;
                        request.AddHeader("Content-Type", "application/json");

                        // Serialized as {"key":...,"value":...} through the Ippacket properties.
                        var ipPacket = new Ippacket { key = keystr, value = ip };
                        string res = JsonConvert.SerializeObject(ipPacket);
                        request.AddJsonBody(res);

                        var response = client.Execute(request);
                        // Compares the status enum's name, so only HTTP 200 counts as success.
                        if (response.StatusCode.ToString() == "OK")
                        {
                            // The view is the only store of the last sent IP. Recreating it with
                            // the new value stops the same IP from being posted again.
                            DL.Exec(selectdb, "DROP VIEW VKASACEPTEIP");
                            DL.Exec(selectdb, "CREATE VIEW VKASACEPTEIP AS SELECT N'" + (ip ?? "").Replace("'", "''") + "' AS IP,N'" + keystr.Replace("'", "''") + "' AS KEYSTR");
                            Log.Add("Ip Gönderildi : " + ip, response.StatusCode.ToString(), response.Content.ToString());
                        }
                        else
                        {
                            Log.Add("Ip Gönderilemedi : " + ip, response.StatusCode.ToString(), response.Content.ToString());
                            // A rejected post ends the thread, so it is retried only when the
                            // control thread restarts it.
                            break;
                        }

                    }
                }
                catch (Exception ex)
                {
                    Log.Add("Hata", Name, ex.Message);
                }



                // Periot is in minutes, 15 by default, so an unchanged IP is checked every 15
                // minutes.
                Thread.Sleep(Periot * 60 * 1000);
            }
        }

        public void Stop()
        {
            taskStop = true;
        }

        public taskStatikIpGonder()
        {
            Name = "Kasa Cepte Statik Ip Gönder";
            Periot = 15;
            Status = "Stop";
            startTime = DateTime.Now;
            setKey = '2';
        }
    }

    public class Ippacket
    {
        public string key { get; set; }
        public string value { get; set; }
    }
}
