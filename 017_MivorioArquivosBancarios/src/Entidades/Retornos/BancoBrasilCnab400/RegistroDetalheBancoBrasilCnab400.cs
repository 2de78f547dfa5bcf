/*
 * Maps selected fields of a BancoBrasilCnab400 return detail line and leaves the rest unmapped.
 * The class does not implement IRegistroExpressao. Read through LeitorBancario, it therefore needs
 * the overload taking an identifier and a TipoIdentificacao, because the parameterless one would
 * pass a null identifier.
 */
using Mivorio.ArquivosBancarios.Bancos.BancoBrasilCnab400.Entidade;
using Mivorio.LeitorArquivo.Atributos;
using System;

namespace Mivorio.ArquivosBancarios.Entidades.Retornos.BancoBrasilCnab400
{
    public class RegistroDetalheBancoBrasilCnab400
    {
        [DadoNumerico(PosicaoInicial = 40, PosicaoFinal = 46)]
        public int CodigoLancamento { get; set; }

        [DadoNumerico(PosicaoInicial = 47, PosicaoFinal = 53)]
        public int NumeroParcela { get; set; }

        [DadoTexto(PosicaoInicial = 63, PosicaoFinal = 79)]
        public string NossoNumero { get; set; }

        /// <summary>
        /// Declared with DadoNumerico but typed as the TipoCobrancaBB400 enum, so the reader has to
        /// turn the digit in column 80 into that enum.
        /// </summary>
        [DadoNumerico(PosicaoInicial = 80, PosicaoFinal = 80)]
        public TipoCobrancaBB400 TipoCobranca { get; set; }

        [DadoNumerico(PosicaoInicial = 86, PosicaoFinal = 87)]
        public int CodigoNaturezaRecebimento { get; set; }

        [DadoNumerico(PosicaoInicial = 108, PosicaoFinal = 109)]
        public int CodigoOcorrenciaBaixa { get; set; }

        [DadoData(PosicaoInicial = 110, PosicaoFinal = 115, FormatoData = "ddMMyy")]
        public DateTime DataLiquidacao { get; set; }

        [DadoTexto(PosicaoInicial = 116, PosicaoFinal = 125)]
        public string NumeroDocumento { get; set; }

        [DadoTexto(PosicaoInicial = 126, PosicaoFinal = 145)]
        public string Brancos { get; set; }

        [DadoDecimal(PosicaoInicial = 152, PosicaoFinal = 164, QuantidadeCasas = 2)]
        public decimal ValorTitulo { get; set; }

        /// <summary>
        /// Nullable, like DataCredito and unlike DataLiquidacao. Its columns, 146–151, come before
        /// ValorTitulo's, so the attribute, not the declaration order, places it.
        /// </summary>
        [DadoData(PosicaoInicial = 146, PosicaoFinal = 151, FormatoData = "ddMMyy")]
        public DateTime? DadaVencimento { get; set; }

        [DadoData(PosicaoInicial = 175, PosicaoFinal = 180, FormatoData = "ddMMyy")]
        public DateTime? DataCredito { get; set; }

        /// <summary>
        /// Only seven columns, 181–187, directly after DataCredito at 175–180.
        /// </summary>
        [DadoDecimal(PosicaoInicial = 181, PosicaoFinal = 187, QuantidadeCasas = 2)]
        public decimal ValorTarifa { get; set; }

        [DadoDecimal(PosicaoInicial = 240, PosicaoFinal = 252, QuantidadeCasas = 2)]
        public decimal ValorDesconto { get; set; }

        [DadoDecimal(PosicaoInicial = 253, PosicaoFinal = 265, QuantidadeCasas = 2)]
        public decimal ValorRecebido { get; set; }

        [DadoDecimal(PosicaoInicial = 266, PosicaoFinal = 278, QuantidadeCasas = 2)]
        public decimal ValorJuros { get; set; }

        [DadoDecimal(PosicaoInicial = 279, PosicaoFinal = 291, QuantidadeCasas = 2)]
        public decimal ValorOutros { get; set; }
    }
}
