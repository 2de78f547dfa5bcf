/*
 * Uses the same fixed-width scheme as the JPMorgan detail class, but with this layout's own
 * boundaries. The account is one 17-column field. Nosso Número is split into an 11-column number
 * and a one-column check digit. Bank-use and error areas sit in other columns. Dates are
 * six-column ddMMyy and amounts are 13 columns with 2 decimal places. Implementing
 * IRegistroExpressao lets the parameterless LerInformacoes select lines with the 29-digit pattern.
 */
using Mivorio.ArquivosBancarios.Bancos.Unicred.Entidade;
using Mivorio.LeitorArquivo.Atributos;
using System;
using System.Text.RegularExpressions;

namespace Mivorio.ArquivosBancarios.Bancos.Sisprime.Entidade
{
    public class RegistroDetalheSisprimeCnab400 : IRegistroExpressao
    {
        [DadoTexto(PosicaoInicial = 0, PosicaoFinal = 0)]
        public string IdentificacaoRegistro { get; set; }

        [DadoTexto(PosicaoInicial = 1, PosicaoFinal = 2)]
        public string CodigoInscricaoBeneficiario { get; set; }

        [DadoTexto(PosicaoInicial = 3, PosicaoFinal = 16)]
        public string NumeroInscricaoBeneficiario { get; set; }
        
        /// <summary>
        /// Three columns, 17–19, where the JPMorgan layout puts Agencia.
        /// </summary>
        [DadoTexto(PosicaoInicial = 17, PosicaoFinal = 19)]
        public string Zeros { get; set; }

        /// <summary>
        /// Seventeen columns, 20 through 36. The first nine of them (20–28) fall under the 29-digit
        /// pattern, so they must be digits for a line to match.
        /// </summary>
        [DadoTexto(PosicaoInicial = 20, PosicaoFinal = 36)]
        public string ContaCorrente { get; set; }
        
        [DadoTexto(PosicaoInicial = 37, PosicaoFinal = 61)]
        public string NumeroControleParticipante { get; set; }

        [DadoTexto(PosicaoInicial = 62, PosicaoFinal = 69)]
        public string Zeros2 { get; set; }

        /// <summary>
        /// Eleven columns, 70–80; its check digit follows alone in column 81.
        /// </summary>
        [DadoTexto(PosicaoInicial = 70, PosicaoFinal = 80)]
        public string NossoNumero { get; set; }

        [DadoTexto(PosicaoInicial = 81, PosicaoFinal = 81)]
        public string DigitoAutoConferencia { get; set; }
        
        [DadoTexto(PosicaoInicial = 82, PosicaoFinal = 91)]
        public string UsoDoBanco { get; set; }

        [DadoTexto(PosicaoInicial = 92, PosicaoFinal = 106)]
        public string UsoDoBanco2 { get; set; }

        /// <summary>
        /// A single column parsed as an int, so this carteira holds one digit, 0–9.
        /// </summary>
        [DadoNumerico(PosicaoInicial = 107, PosicaoFinal = 107)]
        public int NumeroCarteira { get; set; }

        [DadoNumerico(PosicaoInicial = 108, PosicaoFinal = 109)]
        public int CodigoOcorrencia { get; set; }

        [DadoData(PosicaoInicial = 110, PosicaoFinal = 115, FormatoData = "ddMMyy")]
        public DateTime DataOcorrencia { get; set; }

        [DadoTexto(PosicaoInicial = 116, PosicaoFinal = 125)]
        public string NumeroDocumento { get; set; }

        /// <summary>
        /// Nineteen columns, 126–144, wider than the JPMorgan layout's eight-column NossoNumero2.
        /// </summary>
        [DadoTexto(PosicaoInicial = 126, PosicaoFinal = 144)]
        public string NossoNumero2 { get; set; }

        [DadoData(PosicaoInicial = 146, PosicaoFinal = 151, FormatoData = "ddMMyy")]
        public DateTime DataVencimentoTitulo { get; set; }

        [DadoDecimal(PosicaoInicial = 152, PosicaoFinal = 164, QuantidadeCasas = 2)]
        public decimal ValorTitulo { get; set; }

        [DadoTexto(PosicaoInicial = 165, PosicaoFinal = 167)]
        public string CodigoBanco { get; set; }

        /// <summary>
        /// This layout's only agency field sits at 169–172, right after CodigoBanco. The JPMorgan
        /// layout keeps Agencia2 in the same columns.
        /// </summary>
        [DadoTexto(PosicaoInicial = 169, PosicaoFinal = 172)]
        public string Agencia { get; set; }

        [DadoTexto(PosicaoInicial = 173, PosicaoFinal = 174)]
        public string Especie { get; set; }

        [DadoTexto(PosicaoInicial = 175, PosicaoFinal = 187)]
        public string ValorTarifa { get; set; }

        /// <summary>
        /// Declared as text like ValorTarifa, so other expenses come back as raw characters with no
        /// decimal places applied.
        /// </summary>
        [DadoTexto(PosicaoInicial = 188, PosicaoFinal = 200)]
        public string ValorOutrasDespesas { get; set; }

        [DadoTexto(PosicaoInicial = 201, PosicaoFinal = 213)]
        public string Zeros3 { get; set; }

        [DadoTexto(PosicaoInicial = 214, PosicaoFinal = 226)]
        public string Zeros4 { get; set; }

        [DadoTexto(PosicaoInicial = 227, PosicaoFinal = 239)]
        public string Abatimentos { get; set; }

        [DadoDecimal(PosicaoInicial = 240, PosicaoFinal = 252, QuantidadeCasas = 2)]
        public decimal Descontos { get; set; }

        [DadoDecimal(PosicaoInicial = 253, PosicaoFinal = 265, QuantidadeCasas = 2)]
        public decimal ValorPago{ get; set; }

        [DadoDecimal(PosicaoInicial = 266, PosicaoFinal = 278, QuantidadeCasas = 2)]
        public decimal JurosMora { get; set; }

        [DadoTexto(PosicaoInicial = 279, PosicaoFinal = 291)]
        public string Zeros5 { get; set; }
        
        [DadoTexto(PosicaoInicial = 292, PosicaoFinal = 294)]
        public string Brancos { get; set; }

        [DadoData(PosicaoInicial = 295, PosicaoFinal = 300, FormatoData = "ddMMyy")]
        public DateTime DataCredito { get; set; }

        [DadoTexto(PosicaoInicial = 301, PosicaoFinal = 317)]
        public string Brancos2 { get; set; }

        /// <summary>
        /// Ten columns, 318–327, where the JPMorgan layout has a two-column field.
        /// </summary>
        [DadoTexto(PosicaoInicial = 318, PosicaoFinal = 327)]
        public string Erros { get; set; }

        [DadoTexto(PosicaoInicial = 328, PosicaoFinal = 393)]
        public string Brancos3 { get; set; }

        [DadoTexto(PosicaoInicial = 394, PosicaoFinal = 399)]
        public string SequencialRegistro { get; set; }

        /// <summary>
        /// Rebuilt on each access. It needs 29 leading digits: IdentificacaoRegistro, the two
        /// inscription fields, Zeros and the first nine columns of ContaCorrente.
        /// </summary>
        public Regex PadraoIdentificacao => new Regex(@"^[0-9]{29}");
    }
}
