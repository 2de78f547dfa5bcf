/*
 * Maps the U segment: interest, discount, amount paid and two ddMMyyyy dates. It also reads the
 * lot sequence number and movement code from columns 8–12 and 15–16, the same columns the T class
 * uses.
 */
using Mivorio.LeitorArquivo.Atributos;
using System;
using System.Text.RegularExpressions;

namespace Mivorio.ArquivosBancarios.Bancos.Unicred.Entidade
{
    public class RegistroDetalheUnicredCnab240U : IRegistroExpressao
    {
        [DadoNumerico(PosicaoInicial = 8, PosicaoFinal = 12)]
        public int NumeroSequencialRegistroLote { get; set; }

        [DadoNumerico(PosicaoInicial = 15, PosicaoFinal = 16)]
        public int CodigoMovimentacao { get; set; }

        [DadoDecimal(PosicaoInicial = 17, PosicaoFinal = 31, QuantidadeCasas = 2)]
        public decimal ValorJurosMultasEncargos{ get; set; }

        [DadoDecimal(PosicaoInicial = 32, PosicaoFinal = 46, QuantidadeCasas = 2)]
        public decimal ValorDesconto { get; set; }

        [DadoDecimal(PosicaoInicial = 77, PosicaoFinal = 91, QuantidadeCasas = 2)]
        public decimal ValorPago { get; set; }

        [DadoData(PosicaoInicial = 137, PosicaoFinal = 144, FormatoData = "ddMMyyyy")]
        public DateTime DataOcorrencia { get; set; }

        [DadoData(PosicaoInicial = 145, PosicaoFinal = 152, FormatoData = "ddMMyyyy")]
        public DateTime DataRepasse { get; set; }

        /// <summary>
        /// Differs from the T pattern by requiring U at column 13, and it omits the six-whitespace
        /// check after the movement code.
        /// </summary>
        public Regex PadraoIdentificacao => new Regex("\\d{13}U\\s{1}\\d{2}");

    }
}
