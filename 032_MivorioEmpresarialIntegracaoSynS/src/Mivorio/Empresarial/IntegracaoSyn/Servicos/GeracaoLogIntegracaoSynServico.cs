using System;
using System.Collections;
using System.Collections.Generic;
using System.Linq;
using LinqKit;
using LinqToDB;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas.Arquivos;
using Mivorio.Empresarial.Entities.Financeiro.Enumeradores;
using Mivorio.Empresarial.IntegracaoSyn.Entidades;
using Mivorio.GeradorArquivoTexto;
using Mivorio.IntegracaoSyn.Entidades.Lancamentos.LogIntegracaoSyn;

namespace Mivorio.Empresarial.IntegracaoSyn.Servicos
{
    /// <summary>
    /// The integration log of a Syn batch. Before the batch is sent, GerarLogIntegracaoSyn lists in it
    /// one row per document it carries (the fiscal document, coupon, bill or ledger lines: their
    /// number, series and, where the line carries them, the code and accounting origin of the entry),
    /// with the company and branch of the filters and the integration kind the service is given:
    /// (description, origin table). Once Syn has accepted the batch, AtualizarTabelaLogIntegracaoSyn
    /// writes those rows to TBL_LOG_INTEGRACAO_SYN with the id Syn returned, each keyed by the code of
    /// its entry in the origin table, which the services read to leave integrated entries out.
    /// </summary>
    public class GeracaoLogIntegracaoSynServico<T>
    {
        private static readonly string[] PropriedadesNumero = { "NumeroDocumento", "NumeroNf", "NumeroDuplicata" };

        private readonly BancoContextoBase _contexto;
        private readonly FiltrosIntegracao _filtros;
        private readonly (string Descricao, string Tabela) _tipoIntegracao;

        public GeracaoLogIntegracaoSynServico(BancoContextoBase contexto)
        {
            _contexto = contexto;
        }

        public GeracaoLogIntegracaoSynServico(FiltrosIntegracao filtros, (string, string) tipoIntegracao = default)
        {
            _filtros = filtros;
            _tipoIntegracao = tipoIntegracao;
        }

        public void GerarLogIntegracaoSyn(ref T dados)
        {
            if (!(dados is DadosLogIntegracaoSyn dadosLog))
                return;

            var linhas = new List<ConteudoLinha>();
            ColetarLinhas(dados, linhas, new HashSet<object>());

            dadosLog.GeracaoLogIntegracaoSyn = linhas
                .Select(CriarLog)
                .Where(x => x.NumeroDocumento.HasValue)
                .GroupBy(x => new { x.NumeroDocumento, x.NumeroSerie })
                .Select(x => x.First())
                .ToList();
        }

        public void AtualizarTabelaLogIntegracaoSyn(T dados, int idIntegracaoSyn)
        {
            if (!(dados is DadosLogIntegracaoSyn dadosLog) || dadosLog.GeracaoLogIntegracaoSyn == null)
                return;

            foreach (var log in dadosLog.GeracaoLogIntegracaoSyn)
            {
                var codigoLancamento = log.CodigoLancamento ?? BuscarCodigoLancamento(log);
                var registro = codigoLancamento.HasValue
                    ? _contexto.LogsIntegracoesSyn.FirstOrDefault(x => x.DescricaoOrigemTabela == log.DescricaoOrigemTabela && x.CodigoLancamento == codigoLancamento)
                    : null;

                registro = registro ?? new LogIntegracaoSyn();
                registro.IdIntegracaoSyn = idIntegracaoSyn;
                registro.DataIntegracao = log.DataIntegracao;
                registro.CodigoEmpresa = log.CodigoEmpresa;
                registro.CodigoFilial = log.CodigoFilial;
                registro.CodigoLancamento = codigoLancamento;
                registro.NumeroDocumento = log.NumeroDocumento;
                registro.NumeroSerie = log.NumeroSerie;
                registro.CodigoOrigemContabil = (int?)log.CodigoOrigemContabil;
                registro.DescricaoOrigemFiscal = log.DescricaoOrigemFiscal;
                registro.DescricaoOrigemTabela = log.DescricaoOrigemTabela;

                if (registro.Codigo == 0)
                    registro.Codigo = _contexto.InserirERetornarId(registro);
                else
                    _contexto.Atualizar(registro);
            }
        }

        private GeracaoLogIntegracaoSyn CriarLog(ConteudoLinha linha)
        {
            var tipo = linha.GetType();
            var numero = PropriedadesNumero.Select(x => tipo.GetProperty(x)?.GetValue(linha)).FirstOrDefault(x => x != null);
            var serie = tipo.GetProperty("Serie")?.GetValue(linha) as string;
            var codigoLancamento = tipo.GetProperty("CodigoLancamento")?.GetValue(linha);
            var origemContabil = tipo.GetProperty("CodigoOrigem")?.GetValue(linha) as OrigemContabilizacao?;

            return new GeracaoLogIntegracaoSyn
            {
                DataIntegracao = DateTime.Now,
                CodigoEmpresa = _filtros.CodigoEmpresa,
                CodigoFilial = _filtros.CodigoFilial,
                CodigoLancamento = codigoLancamento == null ? (long?)null : Convert.ToInt64(codigoLancamento),
                NumeroDocumento = long.TryParse(Convert.ToString(numero), out var valor) ? valor : (long?)null,
                NumeroSerie = int.TryParse(serie, out var numeroSerie) ? numeroSerie : (int?)null,
                CodigoOrigemContabil = origemContabil,
                DescricaoOrigemFiscal = _tipoIntegracao.Descricao,
                DescricaoOrigemTabela = _tipoIntegracao.Tabela
            };
        }

        /// <summary>The document lines of the batch: every line with a document number, at any depth.</summary>
        private static void ColetarLinhas(object objeto, List<ConteudoLinha> linhas, HashSet<object> visitados)
        {
            if (objeto == null || objeto is string || objeto.GetType().IsValueType || !visitados.Add(objeto))
                return;

            if (objeto is ConteudoLinha linha)
            {
                if (PropriedadesNumero.Any(x => linha.GetType().GetProperty(x) != null))
                    linhas.Add(linha);
                return;
            }

            if (objeto is IEnumerable itens)
            {
                foreach (var item in itens)
                    ColetarLinhas(item, linhas, visitados);
                return;
            }

            foreach (var propriedade in objeto.GetType().GetProperties().Where(x => x.GetIndexParameters().Length == 0 && x.Name != nameof(DadosLogIntegracaoSyn.GeracaoLogIntegracaoSyn)))
                ColetarLinhas(propriedade.GetValue(objeto), linhas, visitados);
        }

        /// <summary>
        /// The code of the entry the row stands for, when its line does not carry it: the row of the origin table (a document table of the
        /// filters) with the row's company, branch and document number.
        /// </summary>
        private long? BuscarCodigoLancamento(GeracaoLogIntegracaoSyn log)
        {
            if (string.IsNullOrEmpty(log.DescricaoOrigemTabela) || !log.NumeroDocumento.HasValue)
                return null;

            var tabela = typeof(Ifiltros).Assembly.GetTypes()
                .FirstOrDefault(x => x.IsClass && typeof(Ifiltros).IsAssignableFrom(x)
                                     && string.Equals(_contexto.MappingSchema.GetEntityDescriptor(x).Name.Name, log.DescricaoOrigemTabela, StringComparison.OrdinalIgnoreCase));
            if (tabela == null)
                return null;

            return (long?)typeof(GeracaoLogIntegracaoSynServico<T>)
                .GetMethod(nameof(BuscarCodigo), System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Instance)
                .MakeGenericMethod(tabela)
                .Invoke(this, new object[] { log });
        }

        private long? BuscarCodigo<TTabela>(GeracaoLogIntegracaoSyn log) where TTabela : class, Ifiltros
        {
            var numero = log.NumeroDocumento.ToString();
            var chave = _contexto.MappingSchema.GetEntityDescriptor(typeof(TTabela)).Columns.First(x => x.IsPrimaryKey);
            var filtro = PredicateBuilder.New<Ifiltros>(x => x.CodigoEmpresa == log.CodigoEmpresa && x.CodigoFilial == log.CodigoFilial && x.NumeroDocumento == numero);
            var registro = _contexto.GetTable<TTabela>().AsQueryable().Where(filtro).FirstOrDefault();

            return registro == null ? (long?)null : Convert.ToInt64(chave.GetProviderValue(registro));
        }
    }
}
