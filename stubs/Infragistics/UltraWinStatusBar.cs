// Stands in for the Infragistics UltraWinStatusBar control: a StatusStrip whose panels are status labels.
using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinStatusBar
{
    public class UltraStatusBar : StatusStrip
    {
        public UltraStatusBar() { Panels = new PanelsCollection(this); }

        public PanelsCollection Panels { get; }
    }

    public class PanelsCollection
    {
        readonly UltraStatusBar bar;
        readonly List<UltraStatusPanel> panels = new List<UltraStatusPanel>();

        internal PanelsCollection(UltraStatusBar bar) { this.bar = bar; }

        public UltraStatusPanel Add(string key)
        {
            var panel = new UltraStatusPanel(key);
            panels.Add(panel);
            bar.Items.Add(panel.label);
            return panel;
        }

        public UltraStatusPanel this[int index] => panels[index];
    }

    public class UltraStatusPanel
    {
        internal readonly ToolStripStatusLabel label = new ToolStripStatusLabel { Spring = true, TextAlign = ContentAlignment.MiddleLeft };

        internal UltraStatusPanel(string key) { Key = key; }

        public string Key { get; }

        public string Text { get => label.Text; set => label.Text = value; }
    }
}
