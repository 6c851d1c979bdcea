// Stand-in for the Windows Media Player ActiveX control (AxWMPLib.AxWindowsMediaPlayer and the
// WMPLib settings interface). No COM and no decoder on Mono: the control keeps the URL it is given
// and the play settings, and shows the playing file's name on its face.
using System.Collections.Generic;
using System.ComponentModel;
using System.Windows.Forms;

namespace WMPLib
{
    public interface IWMPSettings
    {
        void setMode(string modeName, bool value);
        bool getMode(string modeName);
    }

    internal class Settings : IWMPSettings
    {
        readonly Dictionary<string, bool> modes = new Dictionary<string, bool>();
        public void setMode(string modeName, bool value) { modes[modeName] = value; }
        public bool getMode(string modeName) { bool v; return modes.TryGetValue(modeName, out v) && v; }
    }
}

namespace AxWMPLib
{
    public class AxWindowsMediaPlayer : Control, ISupportInitialize
    {
        string url = "";

        public AxHost.State OcxState { get; set; }
        public WMPLib.IWMPSettings settings { get; } = new WMPLib.Settings();

        /// <summary>The file or address to play; setting it starts "playing" it.</summary>
        public string URL
        {
            get { return url; }
            set { url = value ?? ""; Text = System.IO.Path.GetFileName(url); Invalidate(); }
        }

        public void BeginInit() { }
        public void EndInit() { }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            TextRenderer.DrawText(e.Graphics, Text, Font, ClientRectangle, ForeColor);
        }
    }
}
