// Stands in for the Infragistics UltraWinToolbars controls: the manager's toolbars are ToolStrips whose
// items are made from the tools by key; a click on an item raises the manager's ToolClick.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinToolbars
{
    public delegate void ToolClickEventHandler(object sender, ToolClickEventArgs e);

    public class ToolClickEventArgs : EventArgs
    {
        internal ToolClickEventArgs(ToolBase tool) { Tool = tool; }

        public ToolBase Tool { get; }
    }

    public enum DockedPosition { Top, Bottom, Left, Right }

    public class UltraToolbarsManager : Component
    {
        internal readonly List<UltraToolbarsDockArea> areas = new List<UltraToolbarsDockArea>();
        Control container;
        ImageList images;

        public UltraToolbarsManager(IContainer container)
        {
            container?.Add(this);
            Tools = new ToolsCollection(this);
            Toolbars = new UltraToolbarsCollection(this);
        }

        public Control DockWithinContainer { get => container; set { container = value; Rebuild(); } }

        /// <summary>The images that the tools' AppearancesSmall.Appearance.Image indexes.</summary>
        public ImageList ImageListSmall { get => images; set { images = value; Rebuild(); } }

        public ToolsCollection Tools { get; }

        public UltraToolbarsCollection Toolbars { get; }

        public event ToolClickEventHandler ToolClick;

        internal void OnToolClick(ToolBase tool) => ToolClick?.Invoke(this, new ToolClickEventArgs(tool));

        /// <summary>Remakes every toolbar's items from the tool keys and puts the toolbars in their host.</summary>
        internal void Rebuild()
        {
            foreach (var tool in Tools.tools) tool.items.Clear();
            Control host = areas.Find(a => a.DockedPosition == DockedPosition.Top) ?? container;
            foreach (var bar in Toolbars.bars)
            {
                bar.strip.Items.Clear();
                foreach (var tool in bar.Tools.Placed()) bar.strip.Items.Add(tool.CreateItem(false));
                if (host != null && bar.strip.Parent != host)
                {
                    host.Controls.Add(bar.strip);
                    host.Controls.SetChildIndex(bar.strip, 0); // docking takes the last child first: the first bar stays topmost
                }
            }
        }
    }

    public class UltraToolbarsCollection
    {
        readonly UltraToolbarsManager manager;
        internal readonly List<UltraToolbar> bars = new List<UltraToolbar>();

        internal UltraToolbarsCollection(UltraToolbarsManager manager) { this.manager = manager; }

        public UltraToolbar AddToolbar(string key)
        {
            var bar = new UltraToolbar(key, manager);
            bars.Add(bar);
            manager.Rebuild();
            return bar;
        }

        public UltraToolbar this[int index] => bars[index];

        public UltraToolbar this[string key] =>
            bars.Find(b => string.Equals(b.Key, key, StringComparison.OrdinalIgnoreCase)) ?? throw new KeyNotFoundException(key);
    }

    public class UltraToolbar
    {
        internal readonly ToolStrip strip = new ToolStrip { Dock = DockStyle.Top };

        internal UltraToolbar(string key, UltraToolbarsManager manager)
        {
            Key = key;
            Tools = new ToolsCollection(manager);
        }

        public string Key { get; }

        public string Text { get => strip.Text; set => strip.Text = value; }

        public ToolsCollection Tools { get; }
    }

    /// <summary>
    /// The manager's collection holds the tools themselves (Add, AddRange, by key); a toolbar's or popup
    /// menu's holds the keys of the manager's tools it shows (AddTool, AddTools).
    /// </summary>
    public class ToolsCollection
    {
        internal UltraToolbarsManager manager;
        internal readonly List<ToolBase> tools = new List<ToolBase>();
        readonly List<string> keys = new List<string>();

        internal ToolsCollection(UltraToolbarsManager manager) { this.manager = manager; }

        public ToolBase this[string key] =>
            tools.Find(t => string.Equals(t.Key, key, StringComparison.OrdinalIgnoreCase)) ?? throw new KeyNotFoundException(key);

        public void Add(ToolBase tool)
        {
            tools.Add(tool);
            tool.manager = manager;
            if (tool is PopupMenuTool popup) popup.Tools.manager = manager;
            manager.Rebuild();
        }

        public void AddRange(ToolBase[] tools)
        {
            foreach (var tool in tools) Add(tool);
        }

        public void AddTool(string key)
        {
            keys.Add(key);
            manager?.Rebuild();
        }

        public void AddTools(string[] keys)
        {
            foreach (var key in keys) AddTool(key);
        }

        /// <summary>The manager's tools for the keys placed here (keys not yet added to the manager are skipped).</summary>
        internal IEnumerable<ToolBase> Placed()
        {
            foreach (var key in keys)
            {
                var tool = manager.Tools.tools.Find(t => string.Equals(t.Key, key, StringComparison.OrdinalIgnoreCase));
                if (tool != null) yield return tool;
            }
        }
    }

    public abstract class ToolBase
    {
        internal UltraToolbarsManager manager;
        internal readonly List<ToolStripItem> items = new List<ToolStripItem>();

        protected ToolBase(string key)
        {
            Key = key;
            SharedProps = new SharedProps(this);
        }

        public string Key { get; }

        /// <summary>The caption, state and image every placement of the tool shows.</summary>
        public SharedProps SharedProps { get; }

        internal ToolStripItem CreateItem(bool inMenu)
        {
            var item = NewItem(inMenu);
            items.Add(item);
            Apply(item);
            return item;
        }

        internal abstract ToolStripItem NewItem(bool inMenu);

        internal void Refresh()
        {
            foreach (var item in items) Apply(item);
        }

        void Apply(ToolStripItem item)
        {
            item.Text = SharedProps.Caption;
            item.Enabled = SharedProps.Enabled;
            int index = Convert.ToInt32(SharedProps.AppearancesSmall.Appearance.Image ?? -1);
            var list = manager?.ImageListSmall;
            item.Image = list != null && index >= 0 && index < list.Images.Count ? list.Images[index] : null;
        }
    }

    public class SharedProps
    {
        readonly ToolBase tool;
        string caption = "";
        bool enabled = true;

        internal SharedProps(ToolBase tool)
        {
            this.tool = tool;
            AppearancesSmall = new AppearancesSmall(tool);
        }

        public string Caption { get => caption; set { caption = value; tool.Refresh(); } }

        public bool Enabled { get => enabled; set { enabled = value; tool.Refresh(); } }

        public AppearancesSmall AppearancesSmall { get; }
    }

    public class AppearancesSmall
    {
        internal AppearancesSmall(ToolBase tool) { Appearance = new Appearance(tool.Refresh); }

        public Appearance Appearance { get; }
    }

    public class ButtonTool : ToolBase
    {
        public ButtonTool(string key) : base(key) { }

        internal override ToolStripItem NewItem(bool inMenu)
        {
            ToolStripItem item = inMenu
                ? new ToolStripMenuItem()
                : (ToolStripItem)new ToolStripButton { DisplayStyle = ToolStripItemDisplayStyle.ImageAndText };
            item.Click += (s, e) => manager?.OnToolClick(this);
            return item;
        }
    }

    /// <summary>A drop-down menu of the manager's tools whose keys its Tools holds.</summary>
    public class PopupMenuTool : ToolBase
    {
        public PopupMenuTool(string key) : base(key) { Tools = new ToolsCollection(null); }

        public ToolsCollection Tools { get; }

        internal override ToolStripItem NewItem(bool inMenu)
        {
            ToolStripDropDownItem item = inMenu ? new ToolStripMenuItem() : (ToolStripDropDownItem)new ToolStripDropDownButton();
            if (manager != null)
                foreach (var tool in Tools.Placed()) item.DropDownItems.Add(tool.CreateItem(true));
            return item;
        }
    }

    /// <summary>The strip along one side of the form that holds the manager's toolbars; sizes to them.</summary>
    public class UltraToolbarsDockArea : Panel
    {
        UltraToolbarsManager manager;
        DockedPosition position;

        public UltraToolbarsDockArea()
        {
            AutoSize = true;
            AutoSizeMode = AutoSizeMode.GrowAndShrink;
            Dock = DockStyle.Top;
        }

        public UltraToolbarsManager ToolbarsManager
        {
            get => manager;
            set
            {
                manager?.areas.Remove(this);
                manager = value;
                manager?.areas.Add(this);
                manager?.Rebuild();
            }
        }

        public DockedPosition DockedPosition
        {
            get => position;
            set
            {
                position = value;
                Dock = value == DockedPosition.Top ? DockStyle.Top
                    : value == DockedPosition.Bottom ? DockStyle.Bottom
                    : value == DockedPosition.Left ? DockStyle.Left : DockStyle.Right;
                manager?.Rebuild();
            }
        }
    }
}
