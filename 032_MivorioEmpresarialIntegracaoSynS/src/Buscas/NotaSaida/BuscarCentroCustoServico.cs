/*
 * Builds a CentroCusto entry from an output invoice, a cost split record and a material nature;
 * _contexto is only stored by the constructor.
 */
using System;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas;
using Mivorio.Empresarial.IntegracaoSyn.Servicos.Comuns;
using Mivorio.Empresarial.Repositorio;
using Mivorio.Empresarial.Utilitarios;
using Mivorio.IntegracaoSyn.Entidades.Lancamentos.Base;
using Mivorio.Empresarial.IntegracaoSyn.Servicos.IntegradoraSyn;
using Mivorio.Empresarial.IntegracaoSyn.Servicos.Validacoes;
using Mivorio.Empresarial.IntegracaoSyn.Validacoes;

namespace Mivorio.Empresarial.IntegracaoSyn.Servicos.Buscas.NotaSaida
{
    public class BuscarCentroCustoServico
    {
        private readonly BancoContextoBase _contexto;

        public BuscarCentroCustoServico(BancoContextoBase contexto)
        {
            _contexto = contexto;
        }

        private CentroCusto Criar(NotaFiscal notas, CustosDesdobrados custosDesdobrados,
            NaturezaMaterial natureza)
        {
            // CodigoCFOP takes the nature's Vista extension when CodigoFormaPagamento is 0 and the
            // regular extension otherwise. The int round trip drops leading zeros ("07" becomes
            // "7") and throws on non-numeric text. A null custosDesdobrados leaves the code and
            // percentage null.
            return new CentroCusto()
            {
                CodigoCFOP = (notas.CodigoFormaPagamento == 0 ? Convert.ToInt32(natureza.DescricaoExtensaoContabilVista) : Convert.ToInt32(natureza.DescricaoExtensaoContabil)).ToString(),
                CodigoCentroCusto = custosDesdobrados?.CodigoCentroCusto,
                Percentual = custosDesdobrados?.NumeroPercentual
            };
        }
    }
}
