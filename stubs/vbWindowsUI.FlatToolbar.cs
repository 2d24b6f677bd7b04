// Stand-in for vbWindowsUI's FlatToolbar (not served by any registry): a ToolBar with flat buttons.
using System.Windows.Forms;

namespace vbWindowsUI
{
    public class FlatToolbar : ToolBar
    {
        public FlatToolbar() { Appearance = ToolBarAppearance.Flat; }
    }
}
