using System;
using System.Linq;
using System.Windows.Forms;

namespace Mivorio.Empresarial.Utilitarios
{
    /// <summary>Fills the screens' combo boxes from an enumeration.</summary>
    public static class UtilitarioComboBox
    {
        /// <summary>
        /// Lists the enumeration's descriptions in value order, so an item's index is its value (the screens
        /// save SelectedIndex); with <paramref name="itemVazio"/> an empty first item comes before them.
        /// </summary>
        public static void PopularComboBoxComEnum<T>(ComboBox combo, bool itemVazio) where T : struct
        {
            combo.Items.Clear();
            if (itemVazio) combo.Items.Add(string.Empty);
            foreach (var valor in Enum.GetValues(typeof(T)).Cast<Enum>().OrderBy(v => Convert.ToInt32(v)))
                combo.Items.Add(valor.BuscarDescricaoEnumerador());
        }
    }
}
