/*
 * Records a paid DARF as an outgoing cash entry. Gerar reads the invoicing settings of the
 * service's company and throws InvalidOperationException when they carry no DARF current account.
 * Otherwise it inserts one daily entry in the branch passed to the call, with the value as
 * VL_SAIDA, the DARF number as NR_DOCUMENTO, and a note naming the DARF and the entry.
 */
using System;
using System.Linq;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.DBO;

namespace Mivorio.Empresarial.Negocios.Financeiro
{
    /// <summary>
    /// The cash entry of a paid DARF (the duty-free invoice's tax): an outgoing daily entry (TBL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS)
    /// on the invoicing settings' DARF current account, ledger account and history (TBL_NOTAS_FATURAMENTO_CONFIGURACOES CD_CONTA_CORRENTE_DARF,
    /// CD_CONTA_CONTABIL_DARF, CD_HISTORICO_CONTABIL_DARF), with the DARF number as the document.
    /// </summary>
    public class GeracaoLancamentoDiarioServico
    {
        private readonly IRepositorioBase _repositorio;
        private readonly int _codigoEmpresa;
        private readonly int _codigoFilial;

        public GeracaoLancamentoDiarioServico(IRepositorioBase repositorio, int codigoEmpresa, int codigoFilial)
        {
            _repositorio = repositorio;
            _codigoEmpresa = codigoEmpresa;
            _codigoFilial = codigoFilial;
        }

        /// <summary>
        /// The branch written is this codigoFilial parameter; the company comes from the
        /// constructor.
        /// </summary>
        public void Gerar(int codigoLancamento, int codigoFilial, string numeroDarf, decimal valor)
        {
            using (var contexto = new BancoContexto())
            {
                // TOP 1 without ORDER BY: if the company has several settings rows, the one read
                // is whichever the server returns first.
                var configuracao = contexto.Query<ConfiguracaoDarf>(
                    "SELECT TOP 1 CD_CONTA_CORRENTE_DARF AS ContaCorrente, CD_CONTA_CONTABIL_DARF AS ContaContabil, CD_HISTORICO_CONTABIL_DARF AS Historico FROM TBL_NOTAS_FATURAMENTO_CONFIGURACOES WHERE CD_EMPRESA = @empresa",
                    new DataParameter("empresa", _codigoEmpresa)).FirstOrDefault();
                // Only the current account is required. A null ledger account or history is
                // written as null.
                if (configuracao?.ContaCorrente == null)
                    throw new InvalidOperationException("Conta corrente do DARF não configurada nas configurações do faturamento.");
                // All four dates take the server's GETDATE() at insert. For example, numeroDarf
                // "123" and codigoLancamento 45 give DS_OBS "DARF 123 - Lançamento 45".
                contexto.Execute(
                    "INSERT INTO TBL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS (CD_EMPRESA, CD_FILIAL, CD_CONTA_CORRENTE, CD_CONTA_SAIDA, CD_HISTORICO, DT_LANCAMENTO, DT_CONTABIL, DS_OBS, NR_DOCUMENTO, VL_SAIDA, DT_CADASTRO, DT_ATUALIZACAO) " +
                    "VALUES (@empresa, @filial, @conta, @contabil, @historico, GETDATE(), GETDATE(), @obs, @documento, @valor, GETDATE(), GETDATE())",
                    new DataParameter("empresa", _codigoEmpresa), new DataParameter("filial", codigoFilial), new DataParameter("conta", configuracao.ContaCorrente),
                    new DataParameter("contabil", configuracao.ContaContabil), new DataParameter("historico", configuracao.Historico),
                    new DataParameter("obs", $"DARF {numeroDarf} - Lançamento {codigoLancamento}"), new DataParameter("documento", numeroDarf), new DataParameter("valor", valor));
            }
        }

        /// <summary>
        /// Nullable columns, so a settings row with empty DARF fields maps without failing and the
        /// check above can detect them.
        /// </summary>
        private class ConfiguracaoDarf
        {
            public int? ContaCorrente { get; set; }
            public int? ContaContabil { get; set; }
            public int? Historico { get; set; }
        }
    }
}
