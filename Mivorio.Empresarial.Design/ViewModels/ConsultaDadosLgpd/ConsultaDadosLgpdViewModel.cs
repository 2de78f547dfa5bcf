using System;
using Caliburn.Micro;

namespace Mivorio.Empresarial.Design.ViewModels.ConsultaDadosLgpd
{
    /// <summary>
    /// The LGPD personal-data lookup (026 menu Cliente Dados LGPD). It asks the program to open a client's
    /// record through EventoChamarTela with the entity code (026 frm_Principal.ChamarCliente). Thin: the
    /// lookup itself is not written yet.
    /// </summary>
    public class ConsultaDadosLgpdViewModel : Screen
    {
        public ConsultaDadosLgpdViewModel()
        {
            DisplayName = "Consulta de dados LGPD";
        }

        public event Action<int> EventoChamarTela;

        /// <summary>Opens the client record of the entity in the program.</summary>
        public void AbrirCadastro(int codigoEntidade)
        {
            EventoChamarTela?.Invoke(codigoEntidade);
        }
    }
}
