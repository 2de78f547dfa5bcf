/*
 * Lists the item details of a point-of-sale sale. Buscar joins each item of the sale to its
 * material and maps the pair through Criar. Criar copies the item's quantity, values and ICMS,
 * IPI, ISS and substitution taxes, and fixes the exempt, other, freight, insurance and toll fields
 * at zero.
 */
using System.Collections.Generic;
using System.Linq;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas;
using Mivorio.IntegracaoSyn.Entidades.Lancamentos.NfceCfe;

namespace Mivorio.Empresarial.IntegracaoSyn.Servicos.Buscas.NfceCfe;

public class BuscarDetalhamentoDocumentoFiscal
{
    private readonly BancoContextoBase _contexto;

    public BuscarDetalhamentoDocumentoFiscal(BancoContextoBase contexto)
    {
        _contexto = contexto;
    }

    public List<DetalhamentoDocumentoFiscal> Buscar(int codigo)
    {
        // Items whose material is missing are left out by the inner join. No order is set, so rows
        // come in the order the source returns them.
        var buscaLancamento = from lancamento in _contexto.LancamentoPdvItens
            join material in _contexto.Materiais on lancamento.CodigoMaterial equals material.Codigo
            where lancamento.CodigoPdv == codigo
            select Criar(lancamento, material);
            
        return buscaLancamento.ToList();
    }

    /// <summary>
    /// The nature is the item's CFOP text with its dots removed and then parsed, so "5.102" becomes
    /// 5102; the text must therefore hold only digits and dots. The stock type is the material's
    /// ownership indicator plus one. The freight nature indicator is always 9, and the ICMS
    /// situation and the IPI seal quantity are left null.
    /// </summary>
    private DetalhamentoDocumentoFiscal Criar(LancamentoPdvItens lancamento, Material material)
    {
        return new DetalhamentoDocumentoFiscal
        {
            Sequencia = lancamento.SequenciaItem,
            Natureza =int.Parse(lancamento.DescricaoCfop.Replace(".","")),
            Produto = lancamento.DescricaoMaterial,
            UnidadeMedida =  lancamento.DescricaoUnidade,
            Quantidade = lancamento.NumeroQuantidade,
            ValorUnitario = lancamento.ValorUnitario,
            ValorTotal =  lancamento.ValorTotal,
            CodigoSubstituicaoTributaria = lancamento.DescricaoSituacaoTributaria,
            BaseCalculoIcms =  lancamento.ValorBaseIcms,
            AliquotaIcms = lancamento.AliquotaIcms,
            ValorIcms = lancamento.ValorIcms,
            IsentaIcms = 0.00m,
            OutrasIcms = 0.00m,
            CodigoSituacaoTributariaIpi = 0,
            BaseCalculoIpi =  lancamento.ValorBaseIpi,
            AliquotaIpi = lancamento.AliquotaIpi,
            ValorIpi = lancamento.ValorIpi,
            IsentasIpi = 0.00m,
            OutrasIpi = 0.00m,
            CodigoSituacaoTributariaIss= 0,
            BaseCalculoIss =  lancamento.ValorBaseIss,
            AliquotaIss = lancamento.AliquotaIss,
            ValorIss = lancamento.ValorIss,
            IsentaIss = 0.00m,
            CodigoSituacaoTributariaIcms = null,
            BaseCalculoSituacaoTributaria = lancamento.ValorBaseIcmsSubstituicao,
            AliquotaSubstituicaoTributaria = lancamento.AliquotaIcmsSubstituicao,
            ValorSubstituicaoTributaria = lancamento.ValorIcmsSubstituicao,
            IsentaSubstituicaoTributaria = 0.00m,
            OutrasSubstituicaoTributaria = 0.00m,
            ValorDesconto = lancamento.ValorDescontoItem,
            ValorDespesaAcessoria =  0.00m,
            TipoEstoque = material.IndicadorPropriedade + 1,
            QuantidadeSeloControleIpi = null,
            ValorFrete = 0.00m,
            ValorPedagio = 0.00m,
            ValorSeguro =0.00m,
            AbatimentoNaoTributado =0.00m,
            IndicadorNaturezaFrete = 9
        };
    }
}
