/*
 * Describes one fixed-width detail line as properties whose attributes give a field number and a
 * start and end position, with the last field ending at 399. Dates are parsed with the ddMMyy
 * pattern through DadoData and amounts become decimal through DadoDecimal. Carteira,
 * IdentificacaoOcorrencia and NumeroSequenciaRegistro become int. These properties therefore hold
 * converted values rather than raw characters, while the remaining fields stay text.
 * PadraoIdentificacao supplies the pattern that IRegistroExpressao requires.
 */
using System;
using System.Text.RegularExpressions;
using Mivorio.ArquivosBancarios.Bancos.Unicred.Entidade;
using Mivorio.LeitorArquivo.Atributos;

namespace Mivorio.ArquivosBancarios.Bancos.Inter.Entidade
{
    public class RegistroDetalheInterCnab400: IRegistroExpressao
    {
        /// <summary>
        /// Positions 0 to 0 take the first character of the line. TipoInscricaoEmpresa (1 to 2)
        /// reads the two characters after it.
        /// </summary>
        [DadoTexto(Indice = 1, PosicaoInicial = 0, PosicaoFinal = 0)]
        public string IdentificacaoRegistro { get; set; }

        [DadoTexto(Indice = 2, PosicaoInicial = 1, PosicaoFinal = 2)]
        public string TipoInscricaoEmpresa { get; set; }

        /// <summary>
        /// Fifteen characters, 3 to 17, kept as text.
        /// </summary>
        [DadoTexto(Indice = 3, PosicaoInicial = 3, PosicaoFinal = 17)]
        public string NumeroInscricaoEmpresa { get; set; }

        [DadoTexto(Indice = 4, PosicaoInicial = 18, PosicaoFinal = 19)]
        public string Zeros { get; set; }

        [DadoTexto(Indice = 5, PosicaoInicial = 20, PosicaoFinal = 37)]
        public string IdentificacaoEmpresa { get; set; }

        [DadoTexto(Indice = 6, PosicaoInicial = 38, PosicaoFinal = 62)]
        public string NumeroControleParticipante { get; set; }

        [DadoTexto(Indice = 7, PosicaoInicial = 63, PosicaoFinal = 69)]
        public string Zeros1 { get; set; }

        [DadoTexto(Indice = 8, PosicaoInicial = 70, PosicaoFinal = 80)]
        public string IdentificacaoTituloBanco { get; set; }

        [DadoTexto(Indice = 9, PosicaoInicial = 81, PosicaoFinal = 85)]
        public string Branco { get; set; }

        /// <summary>
        /// Three characters, 86 to 88, read as an int.
        /// </summary>
        [DadoNumerico(Indice = 10, PosicaoInicial = 86, PosicaoFinal = 88)]
        public int Carteira { get; set; }

        /// <summary>
        /// Two characters, 89 to 90, read as an int.
        /// </summary>
        [DadoNumerico(Indice = 11, PosicaoInicial = 89, PosicaoFinal = 90)]
        public int IdentificacaoOcorrencia { get; set; }

        /// <summary>
        /// Six characters in ddMMyy order, so 150124 gives day 15, month 01 and two-digit year 24.
        /// Being a plain DateTime, it has no empty value, unlike the nullable DataCredito.
        /// </summary>
        [DadoData(Indice = 12, PosicaoInicial = 91, PosicaoFinal = 96, FormatoData = "ddMMyy")]
        public DateTime DataOcorrenciaBanco { get; set; }

        [DadoTexto(Indice = 13, PosicaoInicial = 98, PosicaoFinal = 106)]
        public string NumeroDocumento { get; set; }

        [DadoTexto(Indice = 14, PosicaoInicial = 107, PosicaoFinal = 117)]
        public string NossoNumeroCorrespondente { get; set; }

        /// <summary>
        /// Same six-character ddMMyy format as DataOcorrenciaBanco, taken from 118 to 123.
        /// </summary>
        [DadoData(Indice = 15, PosicaoInicial = 118, PosicaoFinal = 123, FormatoData = "ddMMyy")]
        public DateTime DataVencimentoTitulo { get; set; }

        /// <summary>
        /// Thirteen characters, 124 to 136, converted to decimal by DadoDecimal.
        /// </summary>
        [DadoDecimal(Indice = 16, PosicaoInicial = 124, PosicaoFinal = 136)]
        public decimal ValorTitulo { get; set; }

        [DadoTexto(Indice = 17, PosicaoInicial = 137, PosicaoFinal = 139)]
        public string BancoCobrador { get; set; }

        [DadoTexto(Indice = 18, PosicaoInicial = 140, PosicaoFinal = 143)]
        public string AgenciaCobradora { get; set; }

        [DadoTexto(Indice = 19, PosicaoInicial = 144, PosicaoFinal = 145)]
        public string EspecieTitulo { get; set; }

        [DadoTexto(Indice = 20, PosicaoInicial = 147, PosicaoFinal = 160)]
        public string Brancos { get; set; }

        /// <summary>
        /// Amount converted to decimal in the same way as ValorTitulo.
        /// </summary>
        [DadoDecimal(Indice = 21, PosicaoInicial = 159, PosicaoFinal = 171)]
        public decimal ValorPago { get; set; }

        /// <summary>
        /// Nullable, so a credit date may be absent on a line. The range 172 to 177 is six
        /// characters, as many as the ddMMyy pattern has.
        /// </summary>
        [DadoData(Indice = 22, PosicaoInicial = 172, PosicaoFinal = 177, FormatoData = "ddMMyy")]
        public DateTime? DataCredito { get; set; }

        [DadoTexto(Indice = 23, PosicaoInicial = 177, PosicaoFinal = 180)]
        public string Brancos2 { get; set; }

        [DadoTexto(Indice = 24, PosicaoInicial = 181, PosicaoFinal = 222)]
        public string NomePagador { get; set; }

        [DadoTexto(Indice = 25, PosicaoInicial = 221, PosicaoFinal = 225)]
        public string Brancos3 { get; set; }

        [DadoTexto(Indice = 26, PosicaoInicial = 226, PosicaoFinal = 239)]
        public string NumeroInscricaoPagador { get; set; }

        [DadoTexto(Indice = 27, PosicaoInicial = 241, PosicaoFinal = 381)]
        public string MotivoRejeicaoCodigo { get; set; }

        [DadoTexto(Indice = 28, PosicaoInicial = 380, PosicaoFinal = 393)]
        public string Brancos4 { get; set; }

        /// <summary>
        /// Five digits, 395 to 399, the highest positions of any field here.
        /// </summary>
        [DadoNumerico(Indice = 29, PosicaoInicial = 395, PosicaoFinal = 399)]
        public int NumeroSequenciaRegistro { get; set; }

        /// <summary>
        /// Two digits, then eighteen whitespace characters, then 33 characters from the bracketed
        /// class. The pattern has no anchors, so it can match anywhere in the text it is tested on.
        /// Each read of the property builds a new instance.
        /// </summary>
        public Regex PadraoIdentificacao => new Regex(@"\d\d\s{18}[A-Za-z-0-9]{33}");
    }
}
