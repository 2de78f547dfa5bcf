using System;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.HQLs;
using Mivorio.Empresarial.BD.Tabelas;
using Mivorio.IntegracaoSyn.Entidades.Enumeradores;
using Mivorio.IntegracaoSyn.Entidades.Lancamentos.Base;
using Mivorio.IntegracaoSyn.Entidades.Relatorios.Fiscal;

namespace Mivorio.Empresarial.IntegracaoSyn.Servicos.Buscas.OutrasNotas {
    public class BuscarCentroCustoServico {
        private readonly BancoContextoBase _contexto;

        public BuscarCentroCustoServico(BancoContextoBase contexto) {
            _contexto = contexto;
        }

        /// <summary>
        /// Form of payment code 0 selects the cash extension. Convert.ToInt32 throws on text that
        /// is not a number, and turning a null extension into 0 gives "0". When there is no split
        /// row, the cost center and percentage are left null.
        /// </summary>
        private CentroCusto Criar(OutrasNotasEmitidas notas, CustosDesdobrados custosDesdobrados, NaturezaMaterial natureza) {
            return new CentroCusto {
                                       CodigoCFOP = (notas.CodigoFormaPagamento == 0? Convert.ToInt32(natureza.DescricaoExtensaoContabilVista) : Convert.ToInt32(natureza.DescricaoExtensaoContabil)).ToString(),
                                       CodigoCentroCusto = custosDesdobrados?.CodigoCentroCusto,
                                       Percentual = custosDesdobrados?.NumeroPercentual
                                   };
        }
    }
}
