using Microsoft.Win32;
using System.Windows.Forms;

namespace ErpKurulumArac
{
    class Araclar
    {
        public bool SQLKurulumu()
        {
            // Registry.LocalMachine already starts at HKEY_LOCAL_MACHINE, so this path is resolved
            // below that root.
            RegistryKey _rLM=Registry.LocalMachine.OpenSubKey(@"\HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Microsoft SQL Server\Instance Names\SQL");
            string [] keyvalue = Registry.LocalMachine.GetSubKeyNames();
            string sub="";
            foreach (string str in keyvalue)
            {
                sub += str + "\r\n";
            }
            // Shows every top-level subkey name of HKEY_LOCAL_MACHINE, one per line; the result is
            // always false.
            MessageBox.Show(sub);
            return false;   
        }
        public void Test()
        {
            // Throws if the Zenlabex key or its InstalledInstances value does not exist under the
            // current user.
            MessageBox.Show(Registry.CurrentUser.OpenSubKey("Zenlabex").GetValue("InstalledInstances").ToString());
        }
    }
}
