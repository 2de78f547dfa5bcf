/*
 * Builds one PIS/COFINS line per valid item of a purchase note. Buscar loads the needed materials
 * in one query, along with the payment form and the company. Criar then copies the item's tax
 * data, derives the CFOP number and computes the revenue with CalcularValorReceita.
 */
using System.Linq;
using System.Collections.Generic;
using System;
using System.Text.RegularExpressions;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas;
using Mivorio.Empresarial.Entities.Empresa.Enum;
using Mivorio.Empresarial.Repositorio.Repositorios.BandeiraPos;
using Mivorio.Empresarial.Utilitarios;
using Mivorio.IntegracaoSyn.Entidades.Enumeradores;
using Mivorio.IntegracaoSyn.Entidades.Lancamentos.Base;
using Mivorio.IntegracaoSyn.Entidades.Lancamentos.Entrada;
using TipoPagamento = Mivorio.Empresarial.BD.Enumeradores.TipoPagamento;

namespace Mivorio.Empresarial.IntegracaoSyn.Servicos.Buscas.NotaEntrada
{
    public class BuscarItensServico
    {
        private readonly BancoContextoBase _contexto;

        public BuscarItensServico(BancoContextoBase contexto)
        {
            _contexto = contexto;
        }

        // Converte um NotaCompraItens em um ImpostoFederal
        private ImpostoFederal Criar(NotaCompraItens notaCompraItens, Material Material, NaturezaMaterial natureza, FormaPagamento formaPagamento, Empresa empresa)
        {
            // The credit type comes from the material and falls back to the nature when the
            // material has none. PIS and COFINS both use the same credit type.
            var item = new ImpostoFederal
            {
                Sequencia = notaCompraItens.Codigo,
                CodigoProduto = notaCompraItens.CodigoMaterial.ToString(),
                CodigoCfop = int.Parse(Regex.Replace(notaCompraItens.DescricaoCfop, "[^0-9]", "") + (formaPagamento.TipoPagamento != TipoPagamento.Vista ? natureza.DescricaoExtensaoContabil : natureza.DescricaoExtensaoContabilVista)),
                ReceitaPisCofins = CalcularValorReceita(notaCompraItens, empresa),
                BaseCalculoPisCofins = notaCompraItens.ValorBasePisCofins,
                Quantidade = notaCompraItens.Quantidade,

                CodigoSituacaoTributariaPis = notaCompraItens.CodigoSituacaoTributariaPis,
                AliquotaPis = notaCompraItens.AliquotaPis,
                ValorPis = notaCompraItens.ValorPis,
                TipoCreditoPis = Material.CodigoTabelaSpedtipoCreditoPisCofins ?? natureza?.CodigoTabelaSpedTipoCreditoPisCofins,

                CodigoSituacaoTributariaCofins = notaCompraItens.CodigoSituacaoTributariaCofins,
                AliquotaCofins = notaCompraItens.AliquotaCofins,
                ValorCofins = notaCompraItens.ValorCofins,
                TipoCreditoCofins = Material.CodigoTabelaSpedtipoCreditoPisCofins ?? natureza?.CodigoTabelaSpedTipoCreditoPisCofins
            };
            return item;
        }

        /// <summary>
        /// Fuel-trade companies count only the total plus IPI. Other companies also add the ICMS ST
        /// and any positive ValorReceitaPisCofins. For example, a total of 100.00, IPI 5.00, ICMS
        /// ST 8.00 and revenue 2.00 give 115.00, or 105.00 for a fuel-trade company.
        /// </summary>
        public decimal CalcularValorReceita(NotaCompraItens item, Empresa empresa)
        {
            if (empresa.RamoAtividade != RamoAtividade.ComercioDeCombustiveis)
            {
                var eletronico = item.ValorReceitaPisCofins > 0.00m ? item.ValorReceitaPisCofins : 0.00m;
                return item.ValorTotal + item.ValorIpi + item.ValorIcmsSt + eletronico;
            }
            else
            {
                return item.ValorTotal + item.ValorIpi;
            }

        }

        /// <summary>The PIS/COFINS line of each valid item of the invoice.</summary>
        public List<ImpostoFederal> Buscar(NotaCompra nota, List<NotaCompraItens> itensValidos)
        {
            // Only distinct material codes are queried, so each material is loaded once however
            // many items share it.
            var codigosMateriais = itensValidos.Select(x => x.CodigoMaterial).Distinct().ToList();
            var materiais = _contexto.Materiais.Where(x => codigosMateriais.Contains(x.Codigo)).ToList();
            var formaPagamento = _contexto.ObterTabela<FormaPagamento>().FirstOrDefault(x => x.Codigo == nota.CodigoFormaPagamento) ?? new FormaPagamento();
            // First throws when the note's company is missing.
            var empresa = _contexto.Empresas.First(x => x.Codigo == nota.CodigoEmpresa);

            // First throws when an item's material was not found.
            return itensValidos
                .Select(x => Criar(x, materiais.First(m => m.Codigo == x.CodigoMaterial), x.NaturezaMaterial, formaPagamento, empresa))
                .ToList();
        }
}
}
