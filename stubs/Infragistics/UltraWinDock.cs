// Stands in for the Infragistics UltraWinDock controls: a docking area shows its pane's child panes as
// the pages of a TabControl; the selected page is the active pane.
using System.Collections.Generic;
using System.ComponentModel;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinDock
{
    public class UltraDockManager : Component
    {
        public UltraDockManager(IContainer container) { container?.Add(this); }

        public Control HostControl { get; set; }
    }

    public class WindowDockingArea : Control
    {
        DockAreaPane pane;

        public DockAreaPane Pane
        {
            get => pane;
            set
            {
                Controls.Clear();
                pane = value;
                if (pane != null) Controls.Add(pane.tabs);
            }
        }
    }

    public abstract class DockablePaneBase
    {
        internal DockableGroupPane parent;
        internal readonly TabPage page = new TabPage();

        public string Key { get; set; }

        public string Text { get => page.Text; set => page.Text = value; }

        /// <summary>Brings the pane's tab to the front.</summary>
        public void Activate()
        {
            if (parent != null) parent.tabs.SelectedTab = page;
        }

        /// <summary>True when the pane's tab is the selected one.</summary>
        public bool IsActive => parent != null && parent.tabs.SelectedTab == page;
    }

    public class DockableGroupPane : DockablePaneBase
    {
        internal readonly TabControl tabs = new TabControl { Dock = DockStyle.Fill };

        internal DockableGroupPane(string key)
        {
            Key = key;
            Panes = new DockablePanesCollection(this);
            page.Controls.Add(tabs);
        }

        public DockablePanesCollection Panes { get; }
    }

    public class DockAreaPane : DockableGroupPane
    {
        public DockAreaPane() : base(null) { }

        public DockAreaPane(string key) : base(key) { }
    }

    public class DockablePanesCollection
    {
        readonly DockableGroupPane owner;
        readonly List<DockablePaneBase> panes = new List<DockablePaneBase>();

        internal DockablePanesCollection(DockableGroupPane owner) { this.owner = owner; }

        public void Add(DockablePaneBase pane)
        {
            panes.Add(pane);
            pane.parent = owner;
            owner.tabs.TabPages.Add(pane.page);
        }

        public DockablePaneBase this[int index] => panes[index];
    }

    /// <summary>A pane showing one control, which fills its tab.</summary>
    public class DockableControlPane : DockablePaneBase
    {
        Control control;

        public DockableControlPane(string key, string text, Control control)
        {
            Key = key;
            Text = text;
            Control = control;
        }

        public Control Control
        {
            get => control;
            set
            {
                page.Controls.Clear();
                control = value;
                if (control == null) return;
                control.Dock = DockStyle.Fill;
                page.Controls.Add(control);
            }
        }
    }

    public class DockableWindow : Control { }

    public class AutoHideControl : Control { }

    public class UnpinnedTabArea : Control { }
}
