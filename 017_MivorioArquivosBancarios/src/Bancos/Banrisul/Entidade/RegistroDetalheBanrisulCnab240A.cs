/*
 * Describes one fixed-width detail line as properties, each tagged with an attribute giving a
 * field number and a start and end position in the line. The ranges run from 0 to 239 with no
 * gaps, each starting one past the previous end, so the line is 240 characters wide. Fields marked
 * DadoNumerico map to int. All others, dates and amounts included, use DadoTexto and stay strings.
 * PadraoIdentificacao supplies a pattern built around the letter A in the segment code.
 */
using System.Text.RegularExpressions;
using Mivorio.ArquivosBancarios.Bancos.Unicred.Entidade;
using Mivorio.LeitorArquivo.Atributos;

namespace Mivorio.ArquivosBancarios.Bancos.Banrisul.Entidade
{
    /// <summary>
    /// Implementing IRegistroExpressao only obliges the class to provide PadraoIdentificacao; the
    /// layout itself lives entirely in the attributes.
    /// </summary>
    public class RegistroDetalheBanrisulCnab240A : IRegistroExpressao
    {
        [DadoTexto(Indice = 1, PosicaoInicial = 0, PosicaoFinal = 2)]
        public string NumeroBanco { get; set; }
        [DadoNumerico(Indice = 2, PosicaoInicial = 3, PosicaoFinal = 6)]
        public int LoteServico { get; set; }
        [DadoNumerico(Indice = 3, PosicaoInicial = 7, PosicaoFinal = 7)]
        public int TipoRegistro { get; set; }
        [DadoNumerico(Indice = 4, PosicaoInicial = 8, PosicaoFinal = 12)]
        public int SequencialRegistroLote { get; set; }
        /// <summary>
        /// Position 13, the character the identification pattern expects to be A.
        /// </summary>
        [DadoTexto(Indice = 5, PosicaoInicial = 13, PosicaoFinal = 13)]
        public string CodigoSegmento { get; set; }
        [DadoNumerico(Indice = 6, PosicaoInicial = 14, PosicaoFinal = 14)]
        public int TipoMovimento { get; set; }
        [DadoTexto(Indice = 7, PosicaoInicial = 15, PosicaoFinal = 16)]
        public string CondigoInstrucaoMovimento { get; set; }
        [DadoTexto(Indice = 8, PosicaoInicial = 17, PosicaoFinal = 19)]
        public string CodigoCameraCompensacao { get; set; }
        [DadoTexto(Indice = 8, PosicaoInicial = 20, PosicaoFinal = 22)]
        public string CodigoBancoFornecedor { get; set; }
        [DadoTexto(Indice = 9, PosicaoInicial = 23, PosicaoFinal = 27)]
        public string AgenciaBancoFornecedor { get; set; }
        [DadoTexto(Indice = 10, PosicaoInicial = 28, PosicaoFinal = 28)]
        public string Filler { get; set; }
        /// <summary>
        /// Thirteen characters, 29 to 41, framed by the one-character fillers at 28 and 42.
        /// </summary>
        [DadoTexto(Indice = 11, PosicaoInicial = 29, PosicaoFinal = 41)]
        public string NumeroContaCorrente { get; set; }
        [DadoTexto(Indice = 12, PosicaoInicial = 42, PosicaoFinal = 42)]
        public string Filler2 { get; set; }
        [DadoTexto(Indice = 13, PosicaoInicial = 43, PosicaoFinal = 72)]
        public string NomeFornecedor { get; set; }
        [DadoNumerico(Indice = 14, PosicaoInicial = 73, PosicaoFinal = 87)]
        public int SeuNumero { get; set; }
        [DadoTexto(Indice = 15, PosicaoInicial = 88, PosicaoFinal = 92)]
        public string Finalidade { get; set; }
        /// <summary>
        /// Eight characters kept as text: no DadoData conversion is applied, so the property holds
        /// the characters as they appear in the line.
        /// </summary>
        [DadoTexto(Indice = 16, PosicaoInicial = 93, PosicaoFinal = 100)]
        public string DataCredito { get; set; }
        [DadoTexto(Indice = 17, PosicaoInicial = 101, PosicaoFinal = 103)]
        public string TipoMoeda { get; set; }
        [DadoTexto(Indice = 18, PosicaoInicial = 104, PosicaoFinal = 118)]
        public string Filler3 { get; set; }
        /// <summary>
        /// Fifteen characters kept as text rather than converted with DadoDecimal, so no decimal
        /// scaling happens in this class.
        /// </summary>
        [DadoTexto(Indice = 19, PosicaoInicial = 119, PosicaoFinal = 133)]
        public string ValorACreditar { get; set; }
        [DadoTexto(Indice = 20, PosicaoInicial = 134, PosicaoFinal = 153)]
        public string NossoNumero { get; set; }
        [DadoTexto(Indice = 21, PosicaoInicial = 154, PosicaoFinal = 161)]
        public string DataEfetivacaoCredito { get; set; }
        [DadoTexto(Indice = 22, PosicaoInicial = 162, PosicaoFinal = 176)]
        public string ValorCreditoEfetuado { get; set; }
        [DadoTexto(Indice = 23, PosicaoInicial = 177, PosicaoFinal = 181)]
        public string Filler4 { get; set; }
        [DadoTexto(Indice = 24, PosicaoInicial = 182, PosicaoFinal = 201)]
        public string CIT { get; set; }
        [DadoTexto(Indice = 25, PosicaoInicial = 202, PosicaoFinal = 202)]
        public string TipoInscricao { get; set; }
        [DadoTexto(Indice = 26, PosicaoInicial = 203, PosicaoFinal = 216)]
        public string NumeroCpfCnpjFornecedor { get; set; }
        [DadoTexto(Indice = 27, PosicaoInicial = 217, PosicaoFinal = 218)]
        public string Febraban { get; set; }
        [DadoTexto(Indice = 28, PosicaoInicial = 219, PosicaoFinal = 228)]
        public string Filler5 { get; set; }
        [DadoTexto(Indice = 29, PosicaoInicial = 229, PosicaoFinal = 229)]
        public string Filler6 { get; set; }
        /// <summary>
        /// The last field, 230 to 239, ends the 240-character line.
        /// </summary>
        [DadoTexto(Indice = 30, PosicaoInicial = 230, PosicaoFinal = 239)]
        public string CodigoOcorrenciaRetorno { get; set; }

        /// <summary>
        /// Thirteen digits followed by A lines up with positions 0 to 12, which hold the bank,
        /// batch, record type and sequence fields, and with the segment code at 13. The pattern has
        /// no anchors, so it can match at any point of the text it is tested against. Each read of
        /// the property builds a new Regex.
        /// </summary>
        public Regex PadraoIdentificacao => new Regex(@"\d{13}A");
    }
}
