using System;
using System.Linq;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas;

namespace Mivorio.Empresarial.Negocios.Faturamento.Contratos
{
    /// <summary>
    /// Managed contracts (TBL_CONTRATOS_GESTAO) and their fixed and variable service values
    /// (TBL_CONTRATOS_GESTAO_VALORES_FIXOS / _VARIAVEIS): the total contracted for a service
    /// (VL_TOTAL_SERVICO), what is already set or billed against it, and the header's contract value.
    /// </summary>
    public class ContratosServico
    {
        private const string ValoresServico =
            "SELECT VL_TOTAL_SERVICO, VL_VALOR AS VL_LANCADO, CD_VALOR_FIXO, NULL AS CD_VALOR_VARIAVEL FROM TBL_CONTRATOS_GESTAO_VALORES_FIXOS WHERE CD_CONTRATO = @contrato AND CD_SERVICO = @servico " +
            "UNION ALL SELECT VL_TOTAL_SERVICO, VL_UNITARIO * NR_QUANTIDADE, NULL, CD_VALOR_VARIAVEL FROM TBL_CONTRATOS_GESTAO_VALORES_VARIAVEIS WHERE CD_CONTRATO = @contrato AND CD_SERVICO = @servico";

        private readonly BancoContextoBase _contexto;

        public ContratosServico(BancoContextoBase contexto)
        {
            _contexto = contexto;
        }

        /// <summary>Some service of the contract has a contracted total.</summary>
        public bool PossuiContrato(int codigoContrato)
        {
            return _contexto.Consultar<int>(
                "SELECT (SELECT COUNT(*) FROM TBL_CONTRATOS_GESTAO_VALORES_FIXOS WHERE CD_CONTRATO = @contrato AND VL_TOTAL_SERVICO > 0) + " +
                "(SELECT COUNT(*) FROM TBL_CONTRATOS_GESTAO_VALORES_VARIAVEIS WHERE CD_CONTRATO = @contrato AND VL_TOTAL_SERVICO > 0)",
                new DataParameter("contrato", codigoContrato)).FirstOrDefault() > 0;
        }

        /// <summary>The total contracted for the service in the contract (0 when none).</summary>
        public decimal BuscarTotalPorContrato(int codigoContrato, int codigoServico)
        {
            return Consultar($"SELECT MAX(VL_TOTAL_SERVICO) FROM ({ValoresServico}) V", codigoContrato, codigoServico);
        }

        /// <summary>The sum of the contract's fixed values of the service.</summary>
        public decimal BuscarValorTotalContratoValoresFixos(int codigoContrato, int codigoServico)
        {
            return Consultar($"SELECT SUM(VL_LANCADO) FROM ({ValoresServico}) V WHERE CD_VALOR_FIXO IS NOT NULL", codigoContrato, codigoServico);
        }

        /// <summary>The sum of the contract's variable values (unit price times quantity) of the service.</summary>
        public decimal BuscarValorTotalContratoValoresVariaveis(int codigoContrato, int codigoServico)
        {
            return Consultar($"SELECT SUM(VL_LANCADO) FROM ({ValoresServico}) V WHERE CD_VALOR_VARIAVEL IS NOT NULL", codigoContrato, codigoServico);
        }

        /// <summary>What the invoices already billed of the service's values in the contract.</summary>
        public decimal BuscarSaldoTotalContrato(int codigoContrato, int codigoServico)
        {
            return Consultar(
                $"SELECT SUM(V.VL_LANCADO) FROM ({ValoresServico}) V WHERE EXISTS (SELECT 1 FROM SEL_CONTRATOS_GESTAO_NOTAS_FATURAMENTO_VINCULADAS N " +
                "WHERE N.CD_CONTRATO = @contrato AND (N.CD_SERVICO_FIXO = V.CD_VALOR_FIXO OR N.CD_SERVICO_VARIAVEL = V.CD_VALOR_VARIAVEL))", codigoContrato, codigoServico);
        }

        /// <summary>The service's contracted total in the contract.</summary>
        public ServicoContrato BuscarContratoPorServico(int codigoContrato, int codigoServico)
        {
            return new ServicoContrato
            {
                CodigoContrato = codigoContrato,
                CodigoServico = codigoServico,
                ValorServico = BuscarTotalPorContrato(codigoContrato, codigoServico),
            };
        }

        /// <summary>The service (TBL_MATERIAIS) when the contract has values of it; null otherwise.</summary>
        public Material BuscarServicoContratado(int codigoServico, int codigoContrato)
        {
            var contratado = _contexto.Consultar<int>($"SELECT COUNT(*) FROM ({ValoresServico}) V",
                new DataParameter("contrato", codigoContrato), new DataParameter("servico", codigoServico)).FirstOrDefault() > 0;
            return contratado ? _contexto.BuscarUmRegistro<Material>(m => m.Codigo == codigoServico) : null;
        }

        /// <summary>
        /// The contract's value (VL_CONTRATO): its fixed values plus its variable values, rounded to the
        /// number of decimals the invoicing settings give for contract totals.
        /// </summary>
        public void RecalcularValorContratoCabecalho(long codigoContrato, int numeroCasasDecimais)
        {
            _contexto.Executar(
                "UPDATE TBL_CONTRATOS_GESTAO SET VL_CONTRATO = ROUND(" +
                "ISNULL((SELECT SUM(VL_VALOR) FROM TBL_CONTRATOS_GESTAO_VALORES_FIXOS WHERE CD_CONTRATO = @contrato), 0) + " +
                "ISNULL((SELECT SUM(VL_UNITARIO * NR_QUANTIDADE) FROM TBL_CONTRATOS_GESTAO_VALORES_VARIAVEIS WHERE CD_CONTRATO = @contrato), 0), @casas) " +
                "WHERE CD_CONTRATO = @contrato",
                new DataParameter("contrato", codigoContrato), new DataParameter("casas", Math.Max(numeroCasasDecimais, 0)));
        }

        private decimal Consultar(string sql, int codigoContrato, int codigoServico)
        {
            return _contexto.Consultar<decimal?>(sql, new DataParameter("contrato", codigoContrato), new DataParameter("servico", codigoServico)).FirstOrDefault() ?? 0m;
        }
    }

    /// <summary>A service of a contract and the total contracted for it.</summary>
    public class ServicoContrato
    {
        public int CodigoContrato { get; set; }
        public int CodigoServico { get; set; }
        public decimal ValorServico { get; set; }
    }
}
