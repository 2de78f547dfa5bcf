/*
 * Groups IBS and CBS data for an NFS-e: adjustment and gross-revenue amounts, linked payments and
 * a Simples Nacional totalizer, all stored as strings. The payment DTO can also be built from
 * typed values, which its constructor turns into the same string form.
 */
namespace Mivorio.Empresarial.TalsaRo.Entidades.FilaNotaFiscalServico
{
    using System.Collections.Generic;
    using Mivorio.Empresarial.TalsaRo.Entidades.Enums;

    public class NFSeIbsCbsDto
    {
        public string ValorCalculoAjusteBaseCalculoIbsCbs { get; set; }
        public string ValorReceitaBrutaSimplesNacional { get; set; }
        public string IndicadorConsumidorFinal { get; set; }
        public string ValorIbsAjuste { get; set; }
        public string ValorCbsAjuste { get; set; }

        public List<NFSeIbsCbsPagamentoVinculadoDto> PagamentosVinculados { get; set; }
        public NFSeIbsCbsTotalizadorDto TotalizadorIbsCbs { get; set; }
    }

    public class NFSeIbsCbsPagamentoVinculadoDto
    {
        public string NumeroPagamento { get; set; }
        public string IdTransacao { get; set; }
        public string TipoMeioPagamento { get; set; }
        public string CnpjRecebedor { get; set; }
        public string CnpjInstituicaoFinanceiraPsp { get; set; }

        public NFSeIbsCbsPagamentoVinculadoDto() { }

        /// <summary>
        /// Converts typed inputs to strings: numeroPagamento 2 becomes "2", and the payment-type
        /// enum is written as its underlying integer, so a member valued 3 becomes "3", not its
        /// name. The CNPJ strings and transaction id are stored unchanged, null included.
        /// </summary>
        public NFSeIbsCbsPagamentoVinculadoDto(
            int numeroPagamento,
            string idTransacao,
            ETipoMeioPagamentoNFe tipoMeioPagamento,
            string cnpjRecebedor,
            string cnpjInstituicaoFinanceiraPsp)
        {
            NumeroPagamento = numeroPagamento.ToString();
            IdTransacao = idTransacao;
            TipoMeioPagamento = ((int)tipoMeioPagamento).ToString();
            CnpjRecebedor = cnpjRecebedor;
            CnpjInstituicaoFinanceiraPsp = cnpjInstituicaoFinanceiraPsp;
        }
    }

    public class NFSeIbsCbsTotalizadorDto
    {
        public NFSeIbsCbsTotalizadorSimplesNacionalDto TributacaoSimplesNacional { get; set; }
    }

    public class NFSeIbsCbsTotalizadorSimplesNacionalDto
    {
        public string AliquotaIbs { get; set; }
        public string ValorIbs { get; set; }
        public string AliquotaCbs { get; set; }
        public string ValorCbs { get; set; }
    }
}
