/*
 * Holds the service-wide shared state and a few helpers. erpDataBaseListLoad fills the database
 * list from Servis.Set or, if that gives nothing, from the ERP config file. Service1 then passes
 * that list to taskManager, and the tasks record their threads in taskList and threadTaskControl.
 * DL is one data layer shared by every caller, and erpEmailHesap is the mail account that
 * ReportDesign creates on first use. The other helpers fetch and publish the public IP and check
 * numbers and mail addresses.
 */
using System;
using System.Collections.Generic;
using ERPServis.Data;
using System.IO;
using System.Xml;
using System.Threading;
using System.Net;
using System.Text.RegularExpressions;

namespace ERPServis
{
    static class Basic
    {
        public static DataBaseLayer DL = new DataBaseLayer();
        public static List<dbItem> dbList = new List<dbItem>();
        public static List<ITask> taskList = new List<ITask>();
        public static Thread threadTaskControl;
        public static EmailHesap erpEmailHesap;       
        /// <summary>The service folder, ending with a separator (Mono's service host gives BaseDirectory without one).</summary>
        public static string ServicePath = AppDomain.CurrentDomain.BaseDirectory.TrimEnd('\\', '/') + Path.DirectorySeparatorChar;

        internal static void ServiceSettingRead()
        {
            
            
        }

        public static void erpDataBaseListLoad()
        {

            // Each line reads Name|ConnectionString|taskString. For example, Main|Data
            // Source=srv;Initial Catalog=ERP12|1 gives the name Main, that connection string and
            // task string 1. A line with only a name leaves ConnectionString unset, and a missing
            // third field becomes 0. Every line, blank ones too, adds an entry.
            string serviceSettingName = Basic.ServicePath + "Servis.Set";
            if (File.Exists(serviceSettingName))
            {
                string[] lines = File.ReadAllLines(serviceSettingName);
                foreach (var line in lines)
                {
                    var alanlar = line.Split('|');
                    dbItem dbi = new dbItem();
                    dbi.Name = alanlar[0];
                    if (alanlar.Length > 1)
                    {
                        dbi.ConnectionString = alanlar[1];
                    }
                    if (alanlar.Length > 2)
                    {
                        dbi.taskString =alanlar[2];
                    }
                    else
                    {
                        dbi.taskString = "0";
                    }

                    dbList.Add(dbi);
                }
                // The config file is read only when Servis.Set is missing or gave no entries, so
                // the two sources are not merged.
                if (dbList.Count > 0) return;
            }

            string erpConfigFileName = Basic.ServicePath + "Erp12.exe.config";
            if (File.Exists(erpConfigFileName))
            {
                LoadDbList(erpConfigFileName);
                return;
            }
            else
            {
                Log.Add("Config Dosyası Bulunamadı", "Bulunamayan Dosya : " + erpConfigFileName);
                return;
            }
        }

        private static void LoadDbList(string erpConfigFileName)
        {
            try
            {
                XmlDocument erpConfig = new XmlDocument();
                erpConfig.Load(erpConfigFileName);
                // If the configuration or connectionStrings element is missing, the indexer
                // returns null and this chain throws a NullReferenceException, which the catch
                // logs. Entries added before an exception stay in the list.
                foreach (XmlNode item in erpConfig["configuration"]["connectionStrings"].ChildNodes)
                {
                    // Nodes other than elements, such as comments, have null Attributes. Entries
                    // without a name or connectionString are skipped and the load goes on.
                    if (item.Attributes == null || item.Attributes["name"] == null || item.Attributes["connectionString"] == null) continue;
                    dbItem dat = new dbItem();
                    dat.Name = item.Attributes["name"].Value;
                    dat.ConnectionString = item.Attributes["connectionString"].Value;
                    dat.taskString = "0";
                    Basic.dbList.Add(dat);
                }
                Log.Add("DataBase Sayısı : " + dbList.Count.ToString());
            }
            catch (Exception ex)
            {
                Log.Add("Config Okunamadı", erpConfigFileName, ex.Message);
            }
        }

        /// <summary>
        /// Downloads the page at the StatikIpKontrolUrl app setting and returns the first run of
        /// four dot-separated groups of one to three digits. A page without such a run gives an
        /// empty string, and so does a download error, which is also logged.
        /// </summary>
        public static string GetStaticIp()
        {
            string url = System.Configuration.ConfigurationManager.AppSettings["StatikIpKontrolUrl"];
            System.Net.WebClient c = new System.Net.WebClient();
          
            try
            {
                var data = c.DownloadString(url);

                Regex ip = new Regex(@"\b\d{1,3}\.\d{1,3}\.\d{1,3}\.\d{1,3}\b");

                return ip.Match(data).Value;
            }
            catch(Exception ex)
            {
                Log.Add("IP Adres Alınamadı",ex.Message);
                return "";
            }

        }


        public static void SendStaticIp(dbItem dbi)
        {
            string staticIpUserName = "YOUR_USER_NAME";
            string staticIpPassword = "YOUR_PASSWORD";
            string staticIpDbPort = "1433";

            DataBaseLayer dl = new DataBaseLayer();
            // The old address is read from the single-row view VKASACEPTEIP. Its value lives in
            // the view definition itself, which is why an update recreates the view.
            string eskiIp = dl.GetDict(dbi, "SELECT IP FROM VKASACEPTEIP")["IP"].ToString();
            string yeniIp = GetStaticIp();
            if (eskiIp != yeniIp)
            {
                using (WebClient client = new WebClient())
                {
                    var url = System.Configuration.ConfigurationManager.AppSettings["KasaCepteIpUrl"] + "?servistenGelenKullaniciAdi=" + staticIpUserName + "&servistenGelenSifre=" + staticIpPassword + "&servistenGelenIpAdresi=" + yeniIp+"&servistenGelenPort="+staticIpDbPort ;
                    // The view is replaced only when the remote call answers with exactly this
                    // text. Any other reply leaves the stored address unchanged, so the next call
                    // tries again.
                    if (client.DownloadString(url) == "Serverda Ip Basariyla Degistirildi!")
                    {
                        // CREATE VIEW fails on a name that already exists, so the old view is
                        // dropped first. Between the two statements the view does not exist.
                        dl.Exec(dbi,"DROP VIEW VKASACEPTEIP");

                        dl.Exec(dbi,"CREATE VIEW VKASACEPTEIP AS SELECT '" + yeniIp + "' IP");
                    }
                }
            }
        }




        public static Int64 getInt64(object obj, Int64 defaultValue)
        {
            Int64 convertedValue = defaultValue;
            // TryParse writes 0 to its out value when it fails, so the default has to be put back.
            // For example, "42" gives 42, while "4.5" or "abc" gives defaultValue.
            if (!Int64.TryParse(obj.ToString(), out convertedValue))
            {
                convertedValue = defaultValue;
            }
            return convertedValue;
        }

        public static bool emailIsValid(string email)
        {
            string expression = "\\w+([-+.']\\w+)*@\\w+([-.]\\w+)*\\.\\w+([-.]\\w+)*";
            if (Regex.IsMatch(email, expression))
            {
                if (Regex.Replace(email, expression, string.Empty).Length == 0)
                {
                    return true;
                }
                else
                {
                    return false;
                }
            }
            else
            {
                return false;
            }
        }

    }
}
