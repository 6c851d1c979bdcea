/*
 * Finds, installs, removes, starts and stops the Windows service whose display name, upper-cased
 * with spaces removed, reads ERP12SERVIS. ServisKontrolEt scans the service list and caches the
 * matching controller in Erp12Services and its status in Durum. The constructor runs it first and
 * each action re-runs it afterwards, so the getters report what the last scan saw. Install fetches
 * a download address from the application settings, downloads and extracts a zip into a Servis
 * folder, then registers the executable with the .NET 4 installutil tool. UnInstall runs the same
 * tool with -u on the executable path read from the registry, and failures are kept in Hata or
 * shown in a message box.
 */
using System;
using System.Collections.Generic;
using System.Net;
using System.IO;
using System.ServiceProcess;
using System.Windows.Forms;
using System.Diagnostics;
using System.IO.Compression;
using Microsoft.Win32;
using System.Globalization;

namespace ErpKurulumArac
{
    class ERPServis
    {
        /// <summary>
        /// Cached status of the located service; it is set to Stopped whenever no service is found,
        /// so callers must check servisVar to tell "stopped" from "absent".
        /// </summary>
        private ServiceControllerStatus Durum = ServiceControllerStatus.Stopped;
        /// <summary>
        /// Last exception caught by a scan, install, uninstall, download or extraction; the next
        /// failure overwrites it and nothing clears it.
        /// </summary>
        Exception Hata;
        bool servisVar;
        /// <summary>
        /// Controller of the found service, or null when the last scan found none; ServisStart,
        /// ServisStop and the path getters depend on it.
        /// </summary>
        ServiceController Erp12Services;
        public List<DatabaseInfo> dbListe; 
        public ERPServis()
        {
            if (dbListe == null)
            {
                dbListe =new List<DatabaseInfo>();
            }

            // Scanning here fills servisVar, Durum and Erp12Services before any getter is read.
            ServisKontrolEt();
        }

        public bool GetServisVar()
        {
            return servisVar;
        }

        public ServiceControllerStatus GetServisStatus()
        {
            return Durum;
        }

        /// <summary>
        /// Returns a Turkish label with the enum name in parentheses, e.g. Running gives "Çalışıyor
        /// (Running)"; it reads the cached Durum, so it is only as current as the last
        /// ServisKontrolEt.
        /// </summary>
        public string GetDurum()
        {
            if (!servisVar)
            {
                return "Servis Bulunamadı";
            }
            else
            {
                if (Durum == ServiceControllerStatus.ContinuePending)
                {
                    return "Bekliyor (" + Durum.ToString() + ")";
                }

             

                if (Durum == ServiceControllerStatus.Paused)
                {
                    return "Duraklatıldı (" + Durum.ToString() + ")";
                }
                if (Durum == ServiceControllerStatus.PausePending)
                {
                    return "Duraklatılıyor (" + Durum.ToString() + ")";
                }
                if (Durum == ServiceControllerStatus.Running)
                {
                    return "Çalışıyor (" + Durum.ToString() + ")";
                }
                if (Durum == ServiceControllerStatus.StartPending)
                {
                    return "Başlatılıyor (" + Durum.ToString() + ")";
                }
                if (Durum == ServiceControllerStatus.Stopped)
                {
                    return "Durduruldu (" + Durum.ToString() + ")";
                }
                if (Durum == ServiceControllerStatus.StopPending)
                {
                    return "Durduruluyor (" + Durum.ToString() + ")";
                }
                return "Belirsiz (" + Durum.ToString() + ")";

            }
        }

        public void ServisKontrolEt()
        {
            ServiceController[] services;
            string servises = string.Empty;
            // Cleared first so that a failed or fruitless scan leaves no stale controller behind.
            Erp12Services = null;
            try
            {
                services = ServiceController.GetServices();
            }
            catch (Exception ex)
            {
                // No service manager on this machine: the service counts as not found.
                Hata = ex;
                servisVar = false;
                Durum = ServiceControllerStatus.Stopped;
                return;
            }

            foreach (ServiceController servis in services)
            {

                servises = servises + servis.ServiceName + System.Environment.NewLine;

             
                // A fixed culture keeps the upper-casing independent of the machine culture; under
                // a Turkish culture "i" would become a dotted İ and "Servis" would never match.
                var cultureInfo = new CultureInfo("en");
                // Spaces are stripped, so a display name such as "Erp12 Servis" becomes
                // "ERP12SERVIS" and matches; the first match ends the scan.
                if (servis.DisplayName.ToUpper(cultureInfo).Replace(" ","")== "ERP12SERVIS")
                {
                    servisVar = true;
            
                    Erp12Services = servis;

                    Durum = Erp12Services.Status;
                    return;
                }
            }
            servisVar = false;
            Durum = ServiceControllerStatus.Stopped;




        }


        public void UnInstall()
        {
            ServisKontrolEt();
            // Runs only when the service is registered and its executable still exists at the path
            // the registry gives.
            if (Erp12Services != null && File.Exists(GetServisFileName()))
            {
                string servisFile = GetServisFileName();
                string windir = Environment.GetEnvironmentVariable("windir");
                Process sc = new Process();
                // installutil from the .NET Framework 4 folder under the Windows directory does
                // the unregistering; Start launches it without waiting for it to exit.
                sc.StartInfo.FileName = windir + @"\microsoft.net\framework\v4.0.30319\installutil.exe";

                sc.StartInfo.Arguments = "-u \"" + servisFile + "\"";
                try
                {
                    sc.Start();
                }
                catch (Exception ex)
                {
                    Hata = ex;
                    MessageBox.Show(ex.Message);
                }
                // Because the tool may still be running, this rescan can still find the service
                // and its old status.
                ServisKontrolEt();
                
            }

        }

        public string GetServisPathName()
        {
            // Reads the service's ImagePath value; this dereferences Erp12Services, so the last
            // scan must have found the service.
            RegistryKey keyz = Registry.LocalMachine.OpenSubKey("SYSTEM\\CurrentControlSet\\Services\\" + Erp12Services.ServiceName);
            if (keyz != null)
            {
                FileInfo fi = new FileInfo(keyz.GetValue("ImagePath").ToString().Replace('"'.ToString(), ""));
                DirectoryInfo di = new DirectoryInfo(fi.DirectoryName.ToString());

                // Quotes are stripped before parsing, so a quoted ImagePath of
                // C:\Prog\Servis\ERPServis.exe yields the folder C:\Prog\Servis.
                return di.ToString();
                
            }
            else
            {
                // Without a registry key the fallback is a file path under the startup folder, not
                // a folder.
                return Application.StartupPath + @"\Servis\" + Erp12Services.ServiceName+ ".Exe";
            }
        }

        public string GetServisFileName()
        {
            // Same lookup as GetServisPathName, but the full executable path is returned rather
            // than its folder.
            RegistryKey keyz = Registry.LocalMachine.OpenSubKey("SYSTEM\\CurrentControlSet\\Services\\" + Erp12Services.ServiceName);
            if (keyz != null)
            {
                FileInfo fi = new FileInfo(keyz.GetValue("ImagePath").ToString().Replace('"'.ToString(), ""));
                return fi.FullName;
            }
            else
            {
                return Application.StartupPath + @"\Servis\" + Erp12Services.ServiceName + ".Exe";
            }

        }
        public void Install()
        {
            // The executable is expected at this fixed path in the Servis subfolder of the startup
            // folder.
            string path = Application.StartupPath + @"\Servis\ERPServis.exe";
            // Extraction is tried only after a successful download; when the download fails, an
            // executable already at path is still installed.
            if (servisIndir())
            {
                // A failed extraction is shown and nothing is installed.
                if (!zipAc()) { MessageBox.Show(Hata.Message); return; }
            }

            if (File.Exists(path))
            {

                string windir = Environment.GetEnvironmentVariable("windir");
                Process sc = new Process();
                sc.StartInfo.FileName = windir + @"\microsoft.net\framework\v4.0.30319\installutil.exe";

                // Install mode takes only the quoted executable path, without the -u switch that
                // UnInstall passes.
                sc.StartInfo.Arguments = "\"" + path + "\"";
                try
                {
                    sc.Start();
                }
                catch (Exception ex)
                {
                    Hata = ex;
                    MessageBox.Show(ex.Message);
                }
                ServisKontrolEt();
            }
            else
            {
                // Reached when neither the extraction nor an earlier install left the executable
                // at path.
                MessageBox.Show("Dosya Bulunamadı");
            }
        }

        public void ServisStart()
        {
            // Without a found service the status text is shown instead of starting anything.
            if (Erp12Services == null)
            {
                MessageBox.Show(GetDurum());
                return;
            }
            // Acts only from Stopped or StopPending; a running or paused service is left as it is,
            // with no message.
            if (Erp12Services.Status == ServiceControllerStatus.Stopped || Erp12Services.Status == ServiceControllerStatus.StopPending)
            {
                try
                {
                    Erp12Services.Start();

                }
                catch (Exception ex)
                {
                    MessageBox.Show(ex.Message);
                    
                }
                finally
                {
                    // The rescan runs whether Start succeeded or threw, replacing Erp12Services
                    // with a fresh controller and its current status.
                    ServisKontrolEt();
                }
            }
        }

        public void ServisStop()
        {
            if (Erp12Services == null)
            {
                MessageBox.Show(GetDurum());
                return;
            }
            // Only a Running service is stopped; in every other state nothing happens.
            if (Erp12Services.Status == ServiceControllerStatus.Running)
            {
                try
                {
                    Erp12Services.Stop();
                    // Stop returns without waiting, so the rescan may record StopPending; when
                    // Stop throws, the rescan is skipped.
                    ServisKontrolEt();
                }
                catch (Exception ex)
                {
                    MessageBox.Show(ex.Message);
                }

            }
        }

        private bool zipAc()
        {
            try
            {
                // The files of a previous install are overwritten; every entry must stay inside
                // the Servis folder.
                string klasor = Path.GetFullPath("Servis") + Path.DirectorySeparatorChar;
                // These relative names resolve against the current working directory, as do the
                // Servis folder above and the downloaded file.
                using (ZipArchive arsiv = ZipFile.OpenRead(@"ERPServis.Zip"))
                {
                    foreach (ZipArchiveEntry giris in arsiv.Entries)
                    {
                        // An entry "../x.exe" resolves one level above Servis, fails the prefix
                        // test and aborts the extraction; entries written before it stay on disk.
                        string dosya = Path.GetFullPath(Path.Combine(klasor, giris.FullName));
                        if (!dosya.StartsWith(klasor, StringComparison.OrdinalIgnoreCase))
                            throw new IOException(giris.FullName + " Servis klasörünün dışına çıkıyor.");
                        Directory.CreateDirectory(Path.GetDirectoryName(dosya));
                        // Entries with an empty Name are folders, for which only the directory is
                        // created.
                        if (giris.Name.Length > 0) giris.ExtractToFile(dosya, true);
                    }
                }
                return true;
            }
            catch (Exception ex)
            {
                Hata = ex;
                return false;
            }

        }

        private bool servisIndir()
        {
            // Downloading under a separate name keeps the previous zip intact until the download
            // completes.
            string Name = "wErpServis.zip";
            bool bKontrol = false;
            using (WebClient Client = new WebClient())
            {
                try
                {
                    // A failure while fetching the address is caught below too, so the method
                    // returns false instead of throwing.
                    string path = linkAl();
                    Client.BaseAddress = path;
                    // With no proxy and empty credentials the request goes straight to the server
                    // without authentication.
                    Client.Proxy = null;
                    Client.Credentials = new NetworkCredential();
                    Client.DownloadFile(path, Name);// Download the file
                    bKontrol = true;
                    // Replace drops every "w", turning "wErpServis.zip" into "ErpServis.zip"; an
                    // existing copy is deleted first because File.Move does not overwrite.
                    if (File.Exists(Name.Replace("w", "")))
                    {
                        File.Delete(Name.Replace("w", ""));
                    }
                    File.Move(Name, Name.Replace("w", ""));
                }
                catch (Exception ex)
                {
                    Hata = ex;
                    bKontrol = false;
                }
            }
            return bKontrol;

        }

        string linkAl()
        {
            // The settings value points to a resource whose body is itself the download address.
            string url = Properties.Settings.Default.ServisLinkAdres;
            using (WebClient Client = new WebClient())
            {
               
                Client.BaseAddress = url;
                Client.Proxy = null;
                Client.Credentials = new NetworkCredential();
                

                // Surrounding double quotes are trimmed, so a body returned as a quoted string
                // yields the bare address.
                return Client.DownloadString(url).TrimStart('"').TrimEnd('"');
            }



        }


        public Exception GetHata()
        {
            // May be null, or an exception left over from an earlier operation.
            return Hata;
        }

        public void servisSetSave()
        {
            if (dbListe.Count > 0)
            {
                // GetServisPathName dereferences Erp12Services, so a non-empty dbListe needs a
                // service found by the last scan.
                string PathName = GetServisPathName();
                foreach (var item in dbListe)
                {
                    
                }
            }
        }
    }
}
