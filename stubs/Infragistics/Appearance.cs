// Stands in for the Infragistics.Win shared types (Appearance) and for the Infragistics namespaces
// the project imports but does not otherwise use.
using System;
using System.Drawing;

namespace Infragistics.Win
{
    /// <summary>Colours of a grid row, or the image index of a toolbar tool; tells its owner when changed.</summary>
    public class Appearance
    {
        readonly Action changed;
        Color backColor, backColor2, foreColor;
        object image;

        internal Appearance(Action changed) { this.changed = changed; }

        public Color BackColor { get => backColor; set { backColor = value; changed(); } }

        /// <summary>Kept like the original: it only tints a gradient, and no gradient style is set.</summary>
        public Color BackColor2 { get => backColor2; set { backColor2 = value; changed(); } }

        public Color ForeColor { get => foreColor; set { foreColor = value; changed(); } }

        /// <summary>An Integer index into the owner's image list; -1 (or Nothing) is no image.</summary>
        public object Image { get => image; set { image = value; changed(); } }
    }
}

namespace Infragistics.Shared { internal class NamespaceAnchor { } }
namespace Infragistics.Win.Misc { internal class NamespaceAnchor { } }
namespace Infragistics.Win.UltraWinTree { internal class NamespaceAnchor { } }
namespace Infragistics.Win.UltraWinEditors { internal class NamespaceAnchor { } }
