/*
 * Loads the connection strings of ERP12.exe.config and P_POS.exe.Config from the application
 * folder into DatabaseInfo objects and writes edited values back. The constructor parses the ERP
 * file into DBList and the POS entries named local and server into DBPcPosLocal and DBPcPosServer,
 * keeping both XML documents in memory. Kaydet saves a timestamped backup, rebuilds the ERP
 * connectionStrings section from DBList, and rewrites the POS file only when PCPosDbDegisti is
 * set. The ListBox helpers copy DBList and LsServer into controls.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Windows.Forms;
using System.Xml;

namespace ErpKurulumArac
{
    class ErpAyarlar
    {
        /// <summary>
        /// Both paths point at files next to the running executable.
        /// </summary>
        string ErpDosyaAdi = Application.StartupPath+"\\ERP12.exe.config";
        string PosDosyaAdi = Application.StartupPath + "\\P_POS.exe.Config";
        private XmlDocument icerik;
        public List<DataServer> LsServer = new List<DataServer>();
        public List<DatabaseInfo> DBList = new List<DatabaseInfo>();

        public DatabaseInfo DBPcPosLocal;
        public DatabaseInfo DBPcPosServer;
        public DatabaseInfo DBServis;

        /// <summary>
        /// The caller must set this after changing the POS entries; otherwise Kaydet leaves the POS
        /// file untouched.
        /// </summary>
        public bool PCPosDbDegisti = false;
        

        public XmlDocument Icerik
        {
            get
            {
                return icerik;
            }

            set
            {
                icerik = value;
            }
        }

        private XmlDocument PosIcerik;

        

        public ErpAyarlar()
        {
            icerik = new XmlDocument();
            PosIcerik = new XmlDocument();
            // Any parse failure, such as a missing configuration or connectionStrings element, is
            // caught below and shown in full; a failure in the ERP file also skips the POS file,
            // leaving partly filled lists.
            try
            {
                if (File.Exists(ErpDosyaAdi))
                {
                    icerik.Load(ErpDosyaAdi);
                    Listele();
                }
                else
                {
                    MessageBox.Show(ErpDosyaAdi + " Bulunamadı");
                }

                if (File.Exists(PosDosyaAdi))
                {
                    PosIcerik.Load(PosDosyaAdi);
                    ListelePos();
                }
                else
                {
                    MessageBox.Show(PosDosyaAdi + " Bulunamadı");
                }
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.ToString());
            }
        }

        private void ListelePos()
        {
            
            // Unattached placeholders stand in until a matching entry is found; they carry no
            // attributes, so if local or server is missing the reads below throw and the
            // constructor's catch reports it.
            XmlNode nodLocal = PosIcerik.CreateElement("add");
            XmlNode nodServer = PosIcerik.CreateElement("add");

            foreach (XmlNode ND in PosIcerik["configuration"]["connectionStrings"].ChildNodes)
            {
                // Comments and text nodes have no Attributes and are skipped, as are elements
                // without a name.
                if (ND.Attributes == null || ND.Attributes["name"] == null) continue;
                // Names match case-insensitively; when an entry name repeats, the last one wins.
                if(ND.Attributes["name"].Value.ToLower()== "local")
                {
                    nodLocal = ND;
                }
                if (ND.Attributes["name"].Value.ToLower() == "server")
                {
                    nodServer = ND;
                }
            }
            if (DBPcPosLocal == null)
            {
                DBPcPosLocal = new DatabaseInfo();
            }

            if (DBPcPosServer == null)
            {
                DBPcPosServer = new DatabaseInfo();
            }
            DBPcPosLocal.ConnectionString = nodLocal.Attributes["connectionString"].Value;
            DBPcPosServer.ConnectionString = nodServer.Attributes["connectionString"].Value;

            // Text keeps the name as written in the file, e.g. "Local".
            DBPcPosLocal.Text = nodLocal.Attributes["name"].Value;
            DBPcPosServer.Text = nodServer.Attributes["name"].Value;
        }



        private void Listele()
        {
          
             
            foreach (XmlNode ND in icerik["configuration"]["connectionStrings"].ChildNodes)
            {
                if (ND.Attributes == null || ND.Attributes["name"] == null) continue;
                // Each named element becomes an entry, in file order; one without a
                // connectionString attribute throws in DataBaseEkle.
                DataBaseEkle(ND);
                
                
            }

            
           

        }

        private void DataBaseEkle(XmlNode ND)
        {
            DatabaseInfo DB = new DatabaseInfo();
            DB.Text = ND.Attributes["name"].Value;
            DB.ConnectionString = ND.Attributes["connectionString"].Value;
            DBList.Add(DB);
        }
        /// <summary>
        /// Only the argument is trimmed and stored names are compared upper-cased as they are, so "
        /// srv01 " matches "SRV01" but not "SRV01 ". On an empty list it returns false without
        /// reading serverName, so null is accepted then.
        /// </summary>
        public bool ListedeServerVarmi(string serverName)
        {
            if (LsServer.Count > 0)
            {

                foreach (DataServer dt in LsServer)
                {
                    if (dt.ServerName.ToUpper() == serverName.Trim().ToUpper())
                    {
                        return true;
                    }
                }
                return false;
            }
            else
            {
                return false;
            }
        }



        public void DataBaseYukle(ref ListBox CMB)
        {
            if(this.DBList.Count>0)
            {
                foreach (var item in DBList)
                {
                    
                    // The DatabaseInfo objects themselves are added, so the list box shows their
                    // ToString unless a DisplayMember is set.
                    CMB.Items.Add(item);
                }
            }
        }

        public void ServerYukle( ref ListBox LS)
        {
            if (this.LsServer.Count > 0)
            {
                foreach (var item in LsServer)
                {

                    LS.Items.Add(item.ServerName);
                }
            }
        }

        public void Yedekle()
        {
            // The suffix is a two-digit year, month, day, hour and minute; a second backup within
            // the same minute overwrites the first.
            string hedefDosya = ErpDosyaAdi.Trim() + "." + DateTime.Now.ToString("yyMMddHHmm");
            // Saves the in-memory document, which matches the loaded file only until Kaydet
            // changes it.
            icerik.Save(hedefDosya);
        }

        public void PosYedekle(XmlDocument PosIcerik)
        {
            string hedefDosya = PosDosyaAdi.Trim() + "." + DateTime.Now.ToString("yyMMddHHmm");
            PosIcerik.Save(hedefDosya);
        }
        public void Kaydet()
        {
            // The backup runs before RemoveAll so it keeps the previous connection strings.
            Yedekle();
            
            XmlNode NODListe= icerik["configuration"]["connectionStrings"];
            // RemoveAll drops every child and any attribute of the section, so entries absent from
            // DBList are lost.
            NODListe.RemoveAll();
            foreach (var item in DBList)
            {
                // Called before ConnectionString is read so the value written is whatever
                // ConnectionStringCreate leaves.
                item.ConnectionStringCreate();
                XmlNode nod = icerik.CreateElement("add");
                XmlAttribute attriname = icerik.CreateAttribute("name");
                attriname.Value = item.Text;
                XmlAttribute attricon = icerik.CreateAttribute("connectionString");
                attricon.Value = item.ConnectionString;
                nod.Attributes.Append(attriname);
                nod.Attributes.Append(attricon);

                NODListe.AppendChild(nod);
            }

            icerik.Save(ErpDosyaAdi);

            // The POS file changes only when flagged and present on disk.
            if (PCPosDbDegisti && File.Exists(PosDosyaAdi))
            {
                PosYedekle(PosIcerik);

                XmlNode PosNODListe = PosIcerik["configuration"]["connectionStrings"];
                // Fresh local and server elements with empty connection strings stand in when the
                // file lacks those entries.
                XmlNode nodLocal = PosIcerik.CreateElement("add");
                ((XmlElement)nodLocal).SetAttribute("name", "local");
                ((XmlElement)nodLocal).SetAttribute("connectionString", "");
                XmlNode nodServer = PosIcerik.CreateElement("add");
                ((XmlElement)nodServer).SetAttribute("name", "server");
                ((XmlElement)nodServer).SetAttribute("connectionString", "");
                foreach (XmlNode ND in PosNODListe.ChildNodes)
                {
                    if (ND.Attributes == null || ND.Attributes["name"] == null) continue;
                    if (ND.Attributes["name"].Value.ToLower() == "local")
                    {
                        nodLocal = ND;
                    }
                    if (ND.Attributes["name"].Value.ToLower() == "server")
                    {
                        nodServer = ND;
                    }
                }
               
                // A ParentNode equal to the section tells a found entry from a placeholder; found
                // entries are detached so that both end up last, local before server, after any
                // other entries.
                if (nodLocal.ParentNode == PosNODListe) PosNODListe.RemoveChild(nodLocal);
                if (nodServer.ParentNode == PosNODListe) PosNODListe.RemoveChild(nodServer);
                // A null DatabaseInfo leaves the entry's current connection string in place.
                if (DBPcPosLocal != null)
                {
                    nodLocal.Attributes["connectionString"].Value = DBPcPosLocal.ConnectionString;
                }

                if (DBPcPosServer != null)
                {
                    nodServer.Attributes["connectionString"].Value = DBPcPosServer.ConnectionString;
                }
                PosNODListe.AppendChild(nodLocal);
                PosNODListe.AppendChild(nodServer);
                PosIcerik.Save(PosDosyaAdi);
            }
        }

        

    }
}
