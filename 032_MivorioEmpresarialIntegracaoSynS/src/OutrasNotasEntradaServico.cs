/*
 * Builds one ERP entry batch from issued notes of document types with operation code 1 that are
 * not cancelled and have not yet been integrated. BuscarDados selects the notes and returns null
 * if there are none. It then fills supplier and product lists for the whole batch and adds one
 * segment per note, which several lookup services fill from the note and its eligible items.
 * Finally it has the integration log generator process the batch.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Enumeradores;
using Mivorio.Empresarial.BD.Tabelas;
using Mivorio.Empresarial.BD.Tabelas.Arquivos;
using Mivorio.Empresarial.IntegracaoSyn.Entidades;
using Mivorio.IntegracaoSyn.Entidades;
using Mivorio.IntegracaoSyn.Integracoes;
using Mivorio.Empresarial.IntegracaoSyn.Servicos.Buscas;
using Mivorio.Empresarial.IntegracaoSyn.Servicos.Buscas.OutrasNota.Entrada;
using Mivorio.Empresarial.IntegracaoSyn.Servicos.Buscas.OutrasNotas;
using ErpEntradas = Mivorio.IntegracaoSyn.Entidades.Lancamentos.Entrada;
using LinqToDB.Extensions;
using Mivorio.Empresarial.Utilitarios.Enums.Faturamento;

namespace Mivorio.Empresarial.IntegracaoSyn.Servicos
{
    public partial class OutrasNotasEntradaServico : ServicoBase<EntradasIntegracao, ErpEntradas.Lancamento>
    {
        /// <summary>
        /// Not used here except to hand it to the integration log generator in BuscarDados.
        /// </summary>
        private readonly (string, string) _tipoIntegracao;

        public OutrasNotasEntradaServico(BancoContextoBase contexto, DadosErp dadosErp, int codigoFilial, (string, string) tipoIntegracao)
            : base(contexto, TipoServico.NotasEntrada, dadosErp, codigoFilial)
        {
            _tipoIntegracao = tipoIntegracao;
        }

        /// <summary>
        /// A note is kept when reintegration is requested, when no log row for the notes table
        /// matches its code, or when the matching log row has no IdIntegracaoSyn yet. Notes of
        /// cancelled status and notes whose document type operation code is not 1 are always
        /// dropped.
        /// </summary>
        private List<OutrasNotasEmitidas> BuscarNotas(FiltrosIntegracao filtros)
        {
            return (from outrasNotas in _contexto.OutrasNotas.Where(GeradorFiltros(filtros))
                join tipoDocumento in _contexto.TiposDocumento
                    on outrasNotas.CodigoTipoDocumento equals tipoDocumento.Codigo
                join synLog in _contexto.LogsIntegracoesSyn.Where(log => log.DescricaoOrigemTabela == "TBL_NOTAS_EMITIDAS")
                    on (long?)outrasNotas.Codigo equals synLog.CodigoLancamento into synLogJoin
                from synLogIntegracaoLeft in synLogJoin.DefaultIfEmpty()
                where filtros.ReintegrarLancamentos || synLogIntegracaoLeft == null || !synLogIntegracaoLeft.IdIntegracaoSyn.HasValue
                where tipoDocumento.CodigoOperacao == 1 && (outrasNotas.Status != EStatusLancamento.Cancelado)
                select outrasNotas).ToList();
        }

        /// <summary>
        /// Only items whose material nature has IntegrarContabilidade set are returned. Each item
        /// gets its nature attached, so later services can read it without another query.
        /// </summary>
        private List<OutrasNotasItens> BuscarProdutosValidos(int codigo) =>
            (from item in _contexto.OutrasNotasItens
                join natureza in _contexto.NaturezasMateriais on item.CodigoCme equals natureza.Codigo
                where item.CodigoNota == codigo && natureza.IntegrarContabilidade
                select GerarProdutosValidos(item, natureza)).ToList();

        /// <summary>
        /// Sets the navigation property on the item that was passed in and returns that same
        /// instance, so the projection yields the item itself with its nature filled.
        /// </summary>
        private OutrasNotasItens GerarProdutosValidos(OutrasNotasItens item, NaturezaMaterial natureza)
        {
            item.NaturezaMaterial = natureza;
            return item;
        }

        protected override ErpEntradas.Lancamento BuscarDados(FiltrosIntegracao filtros)
        {
            var listaOutrasNotas = BuscarNotas(filtros);

            // With no eligible notes the method stops here, so no log is generated and callers
            // receive null.
            if (listaOutrasNotas.Any() == false)
                return null;

            // Suppliers and products are looked up once for all notes. Products come from every
            // item of the notes, with no IntegrarContabilidade filter, and each material is listed
            // once.
            var lancamento = new ErpEntradas.Lancamento
            {
                NumeroLancamentosIntegrados = listaOutrasNotas.Count,
                Fornecedores = new BuscaPessoasServico(_contexto).Buscar(listaOutrasNotas.Select(x => x.CodigoEntidade).ToList()),
                Produtos = new BuscaProdutosServico(_contexto)
                    .Buscar(BuscarProdutos(listaOutrasNotas.Select(x => x.Codigo).ToList())
                        .Select(x => x.Codigo).ToList(), _entidadeFilial)
            };
            lancamento.Segmentos = new List<ErpEntradas.Segmentos>();
            // One segment is added per note, in the order the note query returned them.
            foreach (var nota in listaOutrasNotas)
            {
                // The same filtered item list is passed to the document, CFOP tax, item detail and
                // PIS/COFINS services. The other services query by note code alone.
                var itensOutrasNotas = BuscarProdutosValidos(nota.Codigo).ToList();
                lancamento.Segmentos.Add(new ErpEntradas.Segmentos
                {
                    DocumentosFiscais = new BuscarNotaEntradaServico(_contexto).Buscar(nota, _entidadeFilial, itensOutrasNotas),
                    ImpostosCfop = new BuscarImpostosCfopServico(_contexto).Buscar(nota, itensOutrasNotas, true),
                    DetalhamentosProdutos = new BuscarDetalhamentoItensServico(_contexto).Buscar(nota, itensOutrasNotas),
                    ImpostosFederais = new BuscarImpostosPisCofinsServico(_contexto).Buscar(nota, itensOutrasNotas),
                    DuplicatasAPagar = new BuscarDuplicataApagarServico(_contexto).Buscar(nota.Codigo),
                    DuplicatasAPagarParcelas = new BuscarDuplicataApagarParcelaServico(_contexto).Buscar(nota.Codigo),
                    ImpostosIbsCbs = new BuscarImpostosIbsCbsOutrasNotasServico(_contexto).Buscar(nota.Codigo, filtros.CodigoEmpresa),
                    ImpostosEstaduais = new BuscarImpostosEstaduaisServico(_contexto).Buscar(nota.Codigo)
                });
            }

            // Runs only after every segment is built. The batch is passed by ref, so the generator
            // may replace the instance that is returned.
            new GeracaoLogIntegracaoSynServico<ErpEntradas.Lancamento>(filtros, _tipoIntegracao)
                .GerarLogIntegracaoSyn(ref lancamento);
            return lancamento;
        }

        /// <summary>The items of the given notes.</summary>
        private List<Material> BuscarProdutos(List<int> codigosNotas) =>
            (from item in _contexto.OutrasNotasItens
             join material in _contexto.Materiais on item.CodigoProduto equals material.Codigo
             where codigosNotas.Contains(item.CodigoNota)
             select material).Distinct().ToList();
}
}
