/*
 * Renumbers the tab order of every control on a form. It records each control with its depth,
 * sorts by depth, then top to bottom, then left to right, and gives each control its position in
 * that order.
 */
using System.Collections.Generic;
using System.Windows.Forms;
using System.Linq;

namespace Mivorio.FormBase
{
    public class TabOrder
    {
        const int FIRST_CONTAINER = 0;

        List<ControlInfo> ControlsInfo = new List<ControlInfo>();

        public TabOrder(Form form)
        {
            MapControls(form, FIRST_CONTAINER);
            SetTabIndex(SortByDepth());
        }

        void MapControls(Control control, int level)
        {
            control.Controls.Cast<Control>().ToList().ForEach(x =>
            {

                if (x.Controls.Count > 0)
                {
                    MapControls(x, level + 1);
                }

                // Children are added before their parent. The stable sort reorders them, so
                // insertion order only decides ties.
                ControlsInfo.Add(new ControlInfo() { Control = x, Level = level });
            });
        }

        List<ControlInfo> SortByDepth()
        {
            return ControlsInfo.OrderBy(x => x.Level).ThenBy(x => x.Control.Location.Y).ThenBy(x => x.Control.Location.X).ToList();

        }

        void SetTabIndex(List<ControlInfo> containers)
        {
            // Indices run from 0 across the whole form. For example, two top-level fields at Y 10
            // with X 5 and X 50 get 0 and 1, and every nested control comes after them.
            containers.ForEach(x => x.Control.TabIndex = containers.IndexOf(x));
        }
    }
}
