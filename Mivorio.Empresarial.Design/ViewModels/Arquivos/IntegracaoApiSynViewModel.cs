using System;
using Caliburn.Micro;

namespace Mivorio.Empresarial.Design.ViewModels.Arquivos
{
    /// <summary>
    /// The fiscal/accounting integration with Syn (026 menu "Integração Fiscal/Contábil - SYN"). Thin: it
    /// holds the company, branch and date 026 passes; sending through the Syn services (part 032) is not
    /// written yet.
    /// </summary>
    public class IntegracaoApiSynViewModel : Screen
    {
        public IntegracaoApiSynViewModel(int codigoEmpresa, int codigoFilial, DateTime data)
        {
            CodigoEmpresa = codigoEmpresa;
            CodigoFilial = codigoFilial;
            Data = data;
            DisplayName = "Integração Fiscal/Contábil - SYN";
        }

        public int CodigoEmpresa { get; }

        public int CodigoFilial { get; }

        public DateTime Data { get; }
    }
}
