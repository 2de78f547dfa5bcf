using System;
using Caliburn.Micro;
using Mivorio.Empresarial.BD;

namespace Mivorio.Empresarial.Design.ViewModels.Mercos
{
    /// <summary>
    /// The integration table of the sales-force apps (026 menus Integração Mercos, with the company's mobile
    /// keys and block flag from its order settings, and PluggTo, without them). Thin: it holds what 026
    /// passes; the sync it drives (part 034) is not written yet.
    /// </summary>
    public class IntegracaoMercosMobileViewModel : Screen
    {
        public IntegracaoMercosMobileViewModel(BancoContexto contexto, int codigoEmpresa, int codigoFilial, int codigoUsuario, DateTime dataInicial, DateTime dataFinal)
        {
            Contexto = contexto;
            CodigoEmpresa = codigoEmpresa;
            CodigoFilial = codigoFilial;
            CodigoUsuario = codigoUsuario;
            DataInicial = dataInicial;
            DataFinal = dataFinal;
            DisplayName = "Tabela de Integração";
        }

        public IntegracaoMercosMobileViewModel(BancoContexto contexto, int codigoEmpresa, int codigoFilial, int codigoUsuario, DateTime dataInicial, DateTime dataFinal,
                                               string chaveAplicacao, string chaveEmpresa, bool enviaBloqueio)
            : this(contexto, codigoEmpresa, codigoFilial, codigoUsuario, dataInicial, dataFinal)
        {
            ChaveAplicacao = chaveAplicacao;
            ChaveEmpresa = chaveEmpresa;
            EnviaBloqueio = enviaBloqueio;
        }

        public BancoContexto Contexto { get; }

        public int CodigoEmpresa { get; }

        public int CodigoFilial { get; }

        public int CodigoUsuario { get; }

        public DateTime DataInicial { get; }

        public DateTime DataFinal { get; }

        public string ChaveAplicacao { get; }

        public string ChaveEmpresa { get; }

        public bool EnviaBloqueio { get; }
    }
}
