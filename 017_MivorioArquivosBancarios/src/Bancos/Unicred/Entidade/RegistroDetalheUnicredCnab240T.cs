/*
 * Maps the T segment of a 240-column detail line, with dates read as eight-character ddMMyyyy. It
 * covers the register and bank codes, Nosso Número and its check digit, the due date and face
 * value, the collecting bank and agency, and the tariff. Only selected ranges are mapped, so
 * columns such as 14, 17–22 and 105–197 are read by no property. PadraoIdentificacao separates
 * these lines from the U-segment lines read by the sibling class.
 */
using Mivorio.LeitorArquivo.Atributos;
using System;
using System.Text.RegularExpressions;

namespace Mivorio.ArquivosBancarios.Bancos.Unicred.Entidade
{
    public class RegistroDetalheUnicredCnab240T : IRegistroExpressao
    {
        [DadoTexto(PosicaoInicial = 0, PosicaoFinal = 6)]
        public string CodigoBanco { get; set; }

        [DadoTexto(PosicaoInicial = 7, PosicaoFinal = 7)]
        public string DetelheRegistro { get; set; }
        
        [DadoNumerico(PosicaoInicial = 8, PosicaoFinal = 12)]
        public int NumeroSequencialRegistroLote { get; set; }
        
        /// <summary>
        /// Column 13 holds the segment letter that the regex below requires to be T.
        /// </summary>
        [DadoTexto(PosicaoInicial = 13, PosicaoFinal = 13)]
        public string CodigoSegemento { get; set; }
       
        [DadoNumerico(PosicaoInicial = 15, PosicaoFinal = 16)]
        public int CodigoMovimento { get; set; }
        
        [DadoTexto(PosicaoInicial = 23, PosicaoFinal = 36)]
        public string CodigoBeneficiario { get; set; }
        
        /// <summary>
        /// Eighteen columns parsed into a long. An int tops out at ten digits, while every 18-digit
        /// value fits in a long.
        /// </summary>
        [DadoNumerico(PosicaoInicial = 38, PosicaoFinal = 55)]
        public long NossoNumero { get; set; }
        
        [DadoNumerico(PosicaoInicial = 56, PosicaoFinal = 56)]
        public int DigitoVerificadorNossoNumero { get; set; }

        [DadoTexto(PosicaoInicial = 58, PosicaoFinal = 72)]
        public string SeuNumeroTitulo { get; set; }

        /// <summary>
        /// Columns 64–66 lie inside SeuNumeroTitulo's range of 58–72, so both properties read them.
        /// </summary>
        [DadoTexto(PosicaoInicial = 64, PosicaoFinal = 66)]
        public string NumeroParcela { get; set; }

        [DadoData(PosicaoInicial = 73, PosicaoFinal = 80, FormatoData = "ddMMyyyy")]
        public DateTime DataVencimento { get; set; }
        
        [DadoDecimal(PosicaoInicial = 81, PosicaoFinal = 95, QuantidadeCasas = 2)]
        public decimal ValorNominalTitulo { get; set; }
        
        [DadoNumerico(PosicaoInicial = 96, PosicaoFinal = 98)]
        public int NumeroBanco { get; set; }
        
        [DadoNumerico(PosicaoInicial = 99, PosicaoFinal = 103)]
        public int AgenciaCobradoraRecebedora { get; set; }
        
        [DadoNumerico(PosicaoInicial = 104, PosicaoFinal = 104)]
        public int DigitoVerificadorAgencia { get; set; }
        
        [DadoDecimal(PosicaoInicial = 198, PosicaoFinal = 212, QuantidadeCasas = 2)]
        public decimal ValorTarifaCustas { get; set; }
        
        [DadoTexto(PosicaoInicial = 213, PosicaoFinal = 220)]
        public string ComplementeMovimento{ get; set; }

        [DadoTexto(PosicaoInicial = 221, PosicaoFinal = 222)]
        public string TipoInstrucaoOrigem { get; set; }

        /// <summary>
        /// The pattern is not anchored, so a match may start anywhere in the line. On a segment
        /// line it lines up as 13 digits at 0–12, T at 13, one whitespace at 14, two digits at
        /// 15–16 (CodigoMovimento) and six whitespace characters at 17–22.
        /// </summary>
        public Regex PadraoIdentificacao => new Regex("\\d{13}T\\s{1}\\d{2}\\s{6}");

    }
}
