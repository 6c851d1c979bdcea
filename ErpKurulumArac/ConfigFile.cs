/*
 * Builds an application configuration file in memory as an XmlDocument and writes it to disk. The
 * constructor creates the XML declaration and a configuration root with empty configSections and
 * connectionStrings children. ConnectionStringAdd then appends add entries to the
 * connectionStrings node, which is kept in a field. Save first appends the fixed appSettings,
 * system.diagnostics and system.web sections, built with the NodEkle and NodEkleAciklama helpers,
 * and then writes the whole document. Connection strings therefore have to be added before Save to
 * appear in the file.
 */
using System;
using System.Linq;
using System.Xml;

namespace ErpKurulumArac
{
    class ConfigFile
    {
        /// <summary>
        /// Only read and written through DosyaAdi; Save writes to a fixed file name whatever this
        /// holds.
        /// </summary>
        string dosyaAdi;
        XmlDocument Icerik;
        /// <summary>
        /// Kept as fields so later calls can append under the root and under connectionStrings
        /// without searching the document.
        /// </summary>
        XmlNode Nconfiguration;
        XmlNode NconnectionStrings;

        public string DosyaAdi
        {
            get { return dosyaAdi; }
            set { dosyaAdi = value; }
        }

        public ConfigFile()
        {
            Icerik = new XmlDocument();
            XmlDeclaration XmlDecl = Icerik.CreateXmlDeclaration("1.0", "utf-8", null);
            
            // The document is still empty here, so DocumentElement is null and InsertBefore with a
            // null reference node puts the declaration at the end, which makes it the first child;
            // the root appended below follows it.
            XmlElement root = Icerik.DocumentElement;
            Icerik.InsertBefore(XmlDecl, root);

            Nconfiguration = Icerik.CreateElement("configuration");
            XmlNode configSections = Icerik.CreateElement("configSections");

            NconnectionStrings = Icerik.CreateElement("connectionStrings");

            // The root must be attached before its children are added so that the document has a
            // single element root ahead of configSections and connectionStrings.
            Icerik.AppendChild(Nconfiguration);
            Nconfiguration.AppendChild(configSections);

            Nconfiguration.AppendChild(NconnectionStrings);
        }

        public void ConnectionStringAdd(string Name, string ConnectionString)
        {
            // Each call appends one more add element and does not check for an existing entry with
            // the same name, so repeating a name gives duplicate entries.
            XmlNode add = Icerik.CreateElement("add");
            XmlAttribute nameAttr = Icerik.CreateAttribute("name");
            XmlAttribute connectionAttr = Icerik.CreateAttribute("connectionString");
            XmlAttribute providerAttr = Icerik.CreateAttribute("providerName");

            nameAttr.Value = Name;
            connectionAttr.Value = ConnectionString;
            // Every connection string gets this provider, whatever the database type.
            providerAttr.Value = @"System.Data.SqlClient";

            add.Attributes.Append(nameAttr);
            add.Attributes.Append(connectionAttr);
            add.Attributes.Append(providerAttr);
            NconnectionStrings.AppendChild(add);
        }

        /// <summary>
        /// Builds an element but does not attach it, so the caller decides where it goes. A null
        /// Attribs array fails at the Length check, while an empty one gives a bare element.
        /// </summary>
        public XmlNode NodEkle(string name, string[] Attribs)
        {
            // <add key=\"Language\" value=\"tr-TR\"/>   Böyle bir kod oluşturmak için
            //name değişkenin add isim aöma yazılıyor, [0]
            //Attribs  [0] key, [1] value olmak üzere iki yeni nitelik ekleniyor

            XmlNode Node = Icerik.CreateElement(name);

            if (Attribs.Length>0)
            {
                foreach (string item in Attribs)
                {
                    // Empty entries are skipped, which is why the second "" in add5 adds nothing.
                    if (item != "") 
                    {
                        // The split result is used only for the attribute name and to tell whether
                        // any '=' exists.
                        string[] Atribselement = item.Split('=');

                        XmlAttribute att = Icerik.CreateAttribute(Atribselement[0]);

                        if (Atribselement.Length > 1)
                            att.Value = item.Substring(item.IndexOf("=", 0) + 1, (item.Length - item.IndexOf("=", 0)-1));
                        else
                            att.Value = "";

                        // If an attribute with the same name is already present,
                        // XmlAttributeCollection.Append removes it, so the last entry for a name
                        // wins.
                        Node.Attributes.Append(att);
                    }
                }
            }

            return Node;

        }

        /// <summary>
        /// Returns an unattached comment node; the text is written inside a comment, so markup such
        /// as the add lines passed in stays inert.
        /// </summary>
        public XmlNode NodEkleAciklama(string Metin)
        {
            return Icerik.CreateComment(Metin);
        }
        
        /// <summary>
        /// Appends appSettings, system.diagnostics and system.web after connectionStrings; calling it
        /// twice would duplicate these sections.
        /// </summary>
        public void DigerIcerikler()
        {
            //appSettings için değerler
            XmlNode appsettings = Icerik.CreateElement("appSettings");
            string[] add1 = {"key=Language","value=tr-TR"};
            string[] add2 = { "key=IN-MEMORY", "value=EVETT" };
            string[] add3 = { "key=WECART-appKey", "value=test" };
            string[] add4 = { "key=WECART-appSecret", "value=test" };
            // The empty second entry is skipped by NodEkle, so this element gets only a key
            // attribute.
            string[] add5 = { "key=ClientSettingsProvider.ServiceUri", "" };
            appsettings.AppendChild(NodEkle("add", add1));
            appsettings.AppendChild(NodEkle("add", add2));
            appsettings.AppendChild(NodEkle("add", add3));
            appsettings.AppendChild(NodEkle("add", add4));
            appsettings.AppendChild(NodEkle("add", add5));
            // These comments hold alternative Language lines that a user can swap in by hand.
            appsettings.AppendChild(NodEkleAciklama("<add key=\"Language\" value=\"en-EN\"/>"));
            appsettings.AppendChild(NodEkleAciklama("<add key=\"Language\" value=\"ar-SA\"/>"));
            appsettings.AppendChild(NodEkleAciklama("<add key=\"Language\" value=\"ru-RU\"/>"));
            Nconfiguration.AppendChild(appsettings);

            //system.diagnostics
            XmlNode system_diagnostics = Icerik.CreateElement("system.diagnostics");
            XmlNode sources = Icerik.CreateElement("sources");
            sources.AppendChild(NodEkleAciklama("This section defines the logging configuration for My.Application.Log"));

            // source is built with explicit attributes rather than NodEkle, and its listeners are
            // nested inside it.
            XmlNode source = Icerik.CreateElement("source");
            XmlAttribute name = Icerik.CreateAttribute("name");
            name.Value = "DefaultSource";
            source.Attributes.Append(name);

            XmlAttribute switchName = Icerik.CreateAttribute("switchName");
            switchName.Value = "DefaultSwitch";
            source.Attributes.Append(switchName);

            sources.AppendChild(source);

            XmlNode listeners = Icerik.CreateElement("listeners");
            string[] add = { "name=FileLog" };
            listeners.AppendChild(NodEkle("add", add));
            listeners.AppendChild(NodEkleAciklama("Uncomment the below section to write to the Application Event Log"));
            listeners.AppendChild(NodEkleAciklama("<add name=\"EventLog\"/>"));
            // listeners goes under source, not directly under sources or system.diagnostics.
            source.AppendChild(listeners);

            system_diagnostics.AppendChild(sources);

            XmlNode switches = Icerik.CreateElement("switches");
            string[] switchAdd = { "name=DefaultSwitch", "value=Information" };
            switches.AppendChild(NodEkle("add", switchAdd));
            system_diagnostics.AppendChild(switches);

            XmlNode sharedListeners = Icerik.CreateElement("sharedListeners");
            // The type value keeps its inner '=' signs because NodEkle splits only at the first
            // one.
            string[] downAdd = { "name=FileLog", "type=Microsoft.VisualBasic.Logging.FileLogTraceListener, Microsoft.VisualBasic, Version = 8.0.0.0, Culture = neutral, PublicKeyToken = b03f5f7f11d50a3a, processorArchitecture = MSIL", "initializeData=FileLogWriter" };
            sharedListeners.AppendChild(NodEkle(@"add", downAdd));
            sharedListeners.AppendChild(NodEkleAciklama(@"Uncomment the below section and replace APPLICATION_NAME with the name of your application to write to the Application Event Log"));
            sharedListeners.AppendChild(NodEkleAciklama(@"<add name=""EventLog"" type=""System.Diagnostics.EventLogTraceListener"" initializeData=""APPLICATION_NAME""/>"));

            system_diagnostics.AppendChild(sharedListeners);

            Nconfiguration.AppendChild(system_diagnostics);

            XmlNode sys_web = Icerik.CreateElement("system.web");
            XmlNode membership = Icerik.CreateElement("membership");
            XmlAttribute defaultProvider = Icerik.CreateAttribute("defaultProvider");
            defaultProvider.Value = "ClientAuthenticationMembershipProvider";
            membership.Attributes.Append(defaultProvider);
            sys_web.AppendChild(membership);
            XmlNode providers = Icerik.CreateElement("providers");
            // "serviceUri" has no '=', so it becomes an attribute with an empty value.
            string[] nodAdd = { "name=ClientAuthenticationMembershipProvider", "type=System.Web.ClientServices.Providers.ClientFormsAuthenticationMembershipProvider, System.Web.Extensions, Version = 4.0.0.0, Culture = neutral, PublicKeyToken = 31bf3856ad364e35", "serviceUri"};
            providers.AppendChild(NodEkle("add", nodAdd));
            // providers is placed inside membership, after the defaultProvider attribute.
            membership.AppendChild(providers);

            Nconfiguration.AppendChild(sys_web);
        }

        public void Save()
        {
            // The fixed sections are appended on every call, so each further Save writes another
            // copy of them.
            DigerIcerikler();
            
            
            // The path is relative, so the file goes into the process's current working directory
            // and replaces any file of that name there.
            Icerik.Save("erp12.exe.config");
            
        }
        
    }

}
