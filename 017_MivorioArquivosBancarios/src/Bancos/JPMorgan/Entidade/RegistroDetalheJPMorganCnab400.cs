/*
 * Maps one fixed-width, 400-column detail line onto properties. Each attribute gives the
 * zero-based first and last column of its field. The adjacent ranges 0–0, 1–2 and 3–16 show that
 * both ends are inclusive. The attribute kind picks text, integer, ddMMyy date or two-decimal
 * amount. Implementing IRegistroExpressao, taken from the Unicred namespace, lets LeitorBancario's
 * parameterless LerInformacoes read the regex from a fresh instance and use it to select lines
 * instead of a type code. No two ranges overlap.
 */
using Mivorio.ArquivosBancarios.Bancos.Unicred.Entidade;
using Mivorio.LeitorArquivo.Atributos;
using System;
using System.Text.RegularExpressions;

namespace Mivorio.ArquivosBancarios.Bancos.JPMorgan.Entidade
{
    public class RegistroDetalheJPMorganCnab400 : IRegistroExpressao
    {
        [DadoTexto(PosicaoInicial = 0, PosicaoFinal = 0)]
        public string IdentificacaoRegistro { get; set; }

        [DadoTexto(PosicaoInicial = 1, PosicaoFinal = 2)]
        public string CodigoInscricaoBeneficiario { get; set; }

        /// <summary>
        /// Fourteen columns (3 through 16), held as text rather than parsed as a number.
        /// </summary>
        [DadoTexto(PosicaoInicial = 3, PosicaoFinal = 16)]
        public string NumeroInscricaoBeneficiario { get; set; }

        [DadoTexto(PosicaoInicial = 17, PosicaoFinal = 20)]
        public string Agencia { get; set; }

        [DadoTexto(PosicaoInicial = 21, PosicaoFinal = 27)]
        public string ContaCorrente { get; set; }
        
        [DadoTexto(PosicaoInicial = 28, PosicaoFinal = 28)]
        public string Zeros { get; set; }

        [DadoTexto(PosicaoInicial = 29, PosicaoFinal = 36)]
        public string Brancos { get; set; }

        [DadoTexto(PosicaoInicial = 37, PosicaoFinal = 61)]
        public string UsoEmpresa { get; set; }

        /// <summary>
        /// Twelve columns, 62–73, kept as text, while the later NossoNumeroCorrespondente is
        /// declared numeric.
        /// </summary>
        [DadoTexto(PosicaoInicial = 62, PosicaoFinal = 73)]
        public string NossoNumero { get; set; }

        [DadoTexto(PosicaoInicial = 74, PosicaoFinal = 81)]
        public string Brancos2 { get; set; }

        /// <summary>
        /// Three columns held as text, whereas the Sisprime layout reads its carteira as a single
        /// numeric column.
        /// </summary>
        [DadoTexto(PosicaoInicial = 82, PosicaoFinal = 84)]
        public string NumeroCarteira { get; set; }
        
        [DadoNumerico(PosicaoInicial = 85, PosicaoFinal = 96)]
        public int NossoNumeroCorrespondente { get; set; }
        
        [DadoTexto(PosicaoInicial = 97, PosicaoFinal = 107)]
        public string Brancos3 { get; set; }

        [DadoNumerico(PosicaoInicial = 108, PosicaoFinal = 109)]
        public int CodigoOcorrencia { get; set; }

        /// <summary>
        /// Six columns, 110–115, matching the six-character ddMMyy format; for example, 150324 is
        /// day 15, month 03, year 24.
        /// </summary>
        [DadoData(PosicaoInicial = 110, PosicaoFinal = 115, FormatoData = "ddMMyy")]
        public DateTime DataOcorrencia { get; set; }

        [DadoTexto(PosicaoInicial = 116, PosicaoFinal = 125)]
        public string NumeroDocumento { get; set; }

        [DadoTexto(PosicaoInicial = 126, PosicaoFinal = 133)]
        public string NossoNumero2 { get; set; }

        [DadoTexto(PosicaoInicial = 134, PosicaoFinal = 145)]
        public string Brancos4 { get; set; }

        [DadoData(PosicaoInicial = 146, PosicaoFinal = 151, FormatoData = "ddMMyy")]
        public DateTime DataVencimentoTitulo { get; set; }

        /// <summary>
        /// Thirteen columns, 152–164, with 2 declared decimal places; if the reader places them as
        /// the last two digits, 0000000012345 becomes 123.45. Descontos, ValorPago and JurosMora
        /// use the same 13-column shape.
        /// </summary>
        [DadoDecimal(PosicaoInicial = 152, PosicaoFinal = 164, QuantidadeCasas = 2)]
        public decimal ValorTitulo { get; set; }

        [DadoTexto(PosicaoInicial = 165, PosicaoFinal = 167)]
        public string CodigoBanco { get; set; }

        [DadoTexto(PosicaoInicial = 168, PosicaoFinal = 168)]
        public string Zeros2 { get; set; }
        
        [DadoTexto(PosicaoInicial = 169, PosicaoFinal = 172)]
        public string Agencia2 { get; set; }

        [DadoTexto(PosicaoInicial = 173, PosicaoFinal = 174)]
        public string Especie { get; set; }

        /// <summary>
        /// Unlike the amounts around it, the tariff at 175–187 is declared as text, so callers get
        /// the raw characters with no decimal places applied. Abatimentos at 227–239 is declared
        /// the same way.
        /// </summary>
        [DadoTexto(PosicaoInicial = 175, PosicaoFinal = 187)]
        public string ValorTarifa { get; set; }

        [DadoTexto(PosicaoInicial = 188, PosicaoFinal = 213)]
        public string Brancos5 { get; set; }

        [DadoTexto(PosicaoInicial = 214, PosicaoFinal = 226)]
        public string Zeros3 { get; set; }

        [DadoTexto(PosicaoInicial = 227, PosicaoFinal = 239)]
        public string Abatimentos { get; set; }

        [DadoDecimal(PosicaoInicial = 240, PosicaoFinal = 252, QuantidadeCasas = 2)]
        public decimal Descontos { get; set; }

        [DadoDecimal(PosicaoInicial = 253, PosicaoFinal = 265, QuantidadeCasas = 2)]
        public decimal ValorPago { get; set; }

        [DadoDecimal(PosicaoInicial = 266, PosicaoFinal = 278, QuantidadeCasas = 2)]
        public decimal JurosMora { get; set; }

        [DadoTexto(PosicaoInicial = 279, PosicaoFinal = 291)]
        public string Zeros4 { get; set; }
        
        [DadoTexto(PosicaoInicial = 292, PosicaoFinal = 294)]
        public string Brancos6 { get; set; }

        [DadoData(PosicaoInicial = 295, PosicaoFinal = 300, FormatoData = "ddMMyy")]
        public DateTime DataCredito { get; set; }

        [DadoTexto(PosicaoInicial = 301, PosicaoFinal = 304)]
        public string Zeros5 { get; set; }

        [DadoTexto(PosicaoInicial = 305, PosicaoFinal = 310)]
        public string Brancos7 { get; set; }
        
        [DadoTexto(PosicaoInicial = 311, PosicaoFinal = 323)]
        public string Zeros6 { get; set; }
        
        /// <summary>
        /// Thirty columns, 324–353, read as text.
        /// </summary>
        [DadoTexto(PosicaoInicial = 324, PosicaoFinal = 353)]
        public string NomePagador { get; set; }

        [DadoTexto(PosicaoInicial = 354, PosicaoFinal = 376)]
        public string Brancos8 { get; set; }

        [DadoTexto(PosicaoInicial = 377, PosicaoFinal = 378)]
        public string Erros { get; set; }

        [DadoTexto(PosicaoInicial = 379, PosicaoFinal = 390)]
        public string Brancos9 { get; set; }

        [DadoTexto(PosicaoInicial = 392, PosicaoFinal = 393)]
        public string CodigoLiquidacao { get; set; }

        /// <summary>
        /// The last six columns, 394–399, end the 400-column line.
        /// </summary>
        [DadoTexto(PosicaoInicial = 394, PosicaoFinal = 399)]
        public string SequencialRegistro { get; set; }

        /// <summary>
        /// Every access builds a new Regex because the property is expression-bodied. The pattern
        /// needs the line to begin with 29 digits, covering columns 0–28: IdentificacaoRegistro,
        /// both inscription fields, Agencia, ContaCorrente and Zeros. A space or letter anywhere in
        /// that span means the line does not match.
        /// </summary>
        public Regex PadraoIdentificacao => new Regex(@"^[0-9]{29}");
    }
}
