using System;
using System.Collections.Generic;
using System.Linq;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.DBO;
using Mivorio.Empresarial.Entities.Excecoes;

namespace Mivorio.Empresarial.Negocios.Faturamento
{
    /// <summary>
    /// A document of type T (invoice, purchase, bill, cheque, transfer...) about to be copied: the date the copy
    /// takes, checked against the closed accounting periods (TBL_CONFIGURACOES_PERIODO_CONTABIL) of the
    /// document's company and branch.
    /// </summary>
    public class LancamentoServico<T>
    {
        /// <summary>The documents' tables and keys (as the copy screens' own SQL names them), by the name of their entity type; other types by their mapping.</summary>
        private static readonly Dictionary<string, (string Tabela, string Chave)> Tabelas = new Dictionary<string, (string, string)>
        {
            { "NotaFiscal", ("TBL_NOTAS_FATURAMENTO", "CD_LANCAMENTO") },
            { "NotaCompra", ("TBL_COMPRAS_NOTAFISCAL_ENTRADA", "CD_ENTRADA") },
            { "OutrasNotas", ("TBL_NOTAS_EMITIDAS", "CD_NOTA") },
            { "TituloPagar", ("TBL_FINANCEIRO_TITULOS_APAGAR", "CD_LANCAMENTO") },
            { "TituloReceber", ("TBL_FINANCEIRO_TITULOS_ARECEBER", "CD_LANCAMENTO") },
            { "ChequeEmitido", ("TBL_FINANCEIRO_CHEQUES_EMITIDOS", "CD_LANCAMENTO") },
            { "ChequeRecebido", ("TBL_FINANCEIRO_CHEQUES_RECEBIDOS", "CD_LANCAMENTO") },
            { "ContaCorrenteTransferencia", ("TBL_FINANCEIRO_CONTA_CORRENTE_TRANSFERENCIAS", "CD_TRANSFERENCIA") },
            { "LancamentoDiario", ("TBL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS", "CD_LANCAMENTO") },
            { "Requisicao", ("TBL_REQUISICAO", "CD_REQUISICAO") },
        };

        private readonly IRepositorioBase _repositorio;
        private readonly int _codigoLancamento;

        public LancamentoServico(IRepositorioBase repositorio, int codigoLancamento)
        {
            _repositorio = repositorio;
            _codigoLancamento = codigoLancamento;
        }

        /// <summary>
        /// Today's date, the emission date of the copy; throws PeriodoContabilFechadoExcecao when today lies in a
        /// closed period of the document's company and branch.
        /// </summary>
        public DateTime RetornarDataEmissaoConformePeriodoContabil()
        {
            var hoje = DateTime.Today;
            var (tabela, chave) = TabelaDocumento();
            using (var contexto = (_repositorio as RepositorioBase)?.AbrirContexto() ?? new BancoContextoBase())
            {
                var documento = contexto.Consultar<EmpresaFilial>($"SELECT CD_EMPRESA AS Empresa, CD_FILIAL AS Filial FROM {tabela} WHERE {chave} = @codigo",
                    new DataParameter("codigo", _codigoLancamento)).FirstOrDefault();
                if (documento == null)
                    return hoje;

                var fechado = contexto.Consultar<int>(
                    "SELECT COUNT(*) FROM TBL_CONFIGURACOES_PERIODO_CONTABIL WHERE CD_EMPRESA = @empresa AND CD_FILIAL = @filial " +
                    "AND X_PERIODO_FECHADO = @sim AND DT_INICIO <= @hoje AND DT_FIM >= @hoje",
                    new DataParameter("empresa", documento.Empresa), new DataParameter("filial", documento.Filial),
                    new DataParameter("sim", true), new DataParameter("hoje", hoje)).First() > 0;
                if (fechado)
                    throw new PeriodoContabilFechadoExcecao("ATENÇÃO!" + Environment.NewLine +
                        "A Data Informada encontra-se dentro do Período Contábil/Fiscal Fechado para esta Empresa / Filial." + Environment.NewLine +
                        "Verifique as configurações pelo Menu: " + Environment.NewLine + " [Gerenciador de Empresas / Configuração do Período Contábil/Fiscal]");
            }
            return hoje;
        }

        private static (string Tabela, string Chave) TabelaDocumento()
        {
            if (Tabelas.TryGetValue(typeof(T).Name, out var conhecida))
                return conhecida;
            var descritor = Mapeamento.Esquema.GetEntityDescriptor(typeof(T));
            var chave = descritor.Columns.FirstOrDefault(c => c.IsPrimaryKey)
                ?? throw new InvalidOperationException($"{typeof(T).Name} não tem chave mapeada.");
            return (descritor.Name.Name, chave.ColumnName);
        }

        private class EmpresaFilial
        {
            public int Empresa { get; set; }
            public int Filial { get; set; }
        }
    }
}
