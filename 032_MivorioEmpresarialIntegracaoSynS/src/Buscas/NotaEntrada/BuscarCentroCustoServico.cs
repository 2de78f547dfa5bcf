/*
 * Builds cost center lines for an entry invoice item. Each CentroCusto takes its cost center code
 * and percentage from one cost split row, and its CFOP code from the item's CFOP digits plus an
 * accounting extension taken from the material nature.
 */
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas;
using Mivorio.Empresarial.IntegracaoSyn.Factorys.Lancamentos.Entrada.Base;
using Mivorio.IntegracaoSyn.Entidades;
using Mivorio.IntegracaoSyn.Entidades.Lancamentos.Base;
using System.Text.RegularExpressions;

namespace Mivorio.Empresarial.IntegracaoSyn.Servicos.Buscas.NotaEntrada
{
    /// <summary>
    /// Busca os centros de custos vinculados a um item de NF de Entrada
    /// </summary>
    public class BuscarCentroCustoServico
    {
        private readonly BancoContextoBase _contexto;

        public BuscarCentroCustoServico(BancoContextoBase contexto)
        {
            _contexto = contexto;
        }



        /// <summary>
        /// The CFOP code keeps only the digits of DescricaoCfop and appends one of the nature's two
        /// accounting extensions. It uses DescricaoExtensaoContabilVista when the payment type is
        /// Vista and DescricaoExtensaoContabil for any other payment type.
        /// </summary>
        private CentroCusto Criar(NotaCompra notas, NotaCompraItens itens, CustosDesdobrados custosDesdobrados, NaturezaMaterial natureza, FormaPagamento formaPagamento)
        {
            return new CentroCusto
            { 
                CodigoCFOP = new Regex("[^0-9]").Replace(itens.DescricaoCfop, "") + (formaPagamento.TipoPagamento != BD.Enumeradores.TipoPagamento.Vista ? natureza.DescricaoExtensaoContabil : natureza.DescricaoExtensaoContabilVista),
                CodigoCentroCusto = custosDesdobrados.CodigoCentroCusto,
                Percentual = custosDesdobrados.NumeroPercentual
            };
        }
    }
}
