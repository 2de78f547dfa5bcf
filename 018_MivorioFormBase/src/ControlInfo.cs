/*
 * Pairs a control with its nesting depth so TabOrder can sort controls by level.
 */
using System.Windows.Forms;

namespace Mivorio.FormBase
{
    class ControlInfo
    {
        public Control Control { get; set; }
        public int Level { get; set; }
    }
}
