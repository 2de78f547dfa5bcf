// Stand-in for MRG.Controls.UI.LoadingCircleToolStripMenuItem (outside control, not served by any
// registry): a ToolStrip item that hosts a LoadingCircle, reached by the callers as LoadingCircleControl.
using System.Windows.Forms;

namespace MRG.Controls.UI
{
    public class LoadingCircleToolStripMenuItem : ToolStripControlHost
    {
        public LoadingCircleToolStripMenuItem() : base(new LoadingCircle())
        {
        }

        public LoadingCircle LoadingCircleControl
        {
            get { return (LoadingCircle)Control; }
        }
    }
}
