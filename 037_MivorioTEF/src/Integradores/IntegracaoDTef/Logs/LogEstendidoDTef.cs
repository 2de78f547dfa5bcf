/*
 * Layout of the extended DTef record that every transaction parser reads alongside the main
 * record, mainly for the brand code and cardholder name. In declaration order the fields total 235
 * characters, so the extended line must be at least that long.
 */
using Mivorio.TEF.Entidades.Base;
using Mivorio.TEF.Integradores.IntegracaoDTef.Logs.Enumeradores;
using System;

namespace Mivorio.TEF.Integradores.IntegracaoDTef.Logs
{
    internal class LogEstendidoDTef : LogTransacoesDTefBase
    {
        [ExtratorValorString(Indice = 0, Tamanho = 4)]
        public int NumeroEmpresa { get; set; }
        [ExtratorValorString(Indice = 1, Tamanho = 6)]
        public int NumeroLoja { get; set; }
        [ExtratorValorString(Indice = 2, Tamanho = 3)]
        public string TipoRegistro { get; set; } = string.Empty;
        [ExtratorValorString(Indice = 3, Tamanho = 8)]
        public DateTime Data { get; set; }
        [ExtratorValorString(Indice = 4, Tamanho = 6)]
        public TimeSpan Hora { get; set; }
        [ExtratorValorString(Indice = 5, Tamanho = 2)]
        public int CodigoTransacao { get; set; }
        [ExtratorValorString(Indice = 6, Tamanho = 3)]
        public int NumeroEquipamento { get; set; }
        /// <summary>
        /// From position 32 this layout differs from the main records: it has a six-character
        /// control number instead of the eight-character fiscal number.
        /// </summary>
        [ExtratorValorString(Indice = 7, Tamanho = 6)]
        public int NumeroControle { get; set; }
        /// <summary>
        /// Three 12-digit amounts at 38-50, 50-62 and 62-74, each with two implied decimals.
        /// </summary>
        [ExtratorValorString(Indice = 8, Tamanho = 12)]
        public decimal ValorOriginal { get; set; }
        [ExtratorValorString(Indice = 9, Tamanho = 12)]
        public decimal ValorDeconto { get; set; }
        [ExtratorValorString(Indice = 10, Tamanho = 12)]
        public decimal ValorFinal { get; set; }
        /// <summary>
        /// Characters 74-78, kept as text. Callers copy it to Bandeira and left-pad it to five
        /// characters for CodigoBandeiraSitef, so a blank field, which arrives as an empty string,
        /// yields "00000".
        /// </summary>
        [ExtratorValorString(Indice = 11, Tamanho = 4)]
        public string CodigoBandeira { get; set; } = string.Empty;
        [ExtratorValorString(Indice = 12, Tamanho = 4)]
        public int CodigoProdutoRede { get; set; }
        [ExtratorValorString(Indice = 13, Tamanho = 4)]
        public int CodigoBandeiraRede { get; set; }
        [ExtratorValorString(Indice = 14, Tamanho = 15)]
        public string NumeroControleRede { get; set; } = string.Empty;
        /// <summary>
        /// Two- and eight-digit numeric codes parsed as int; blanks give 0.
        /// </summary>
        [ExtratorValorString(Indice = 15, Tamanho = 2)]
        public int CodigoTefTerceiro { get; set; }
        [ExtratorValorString(Indice = 16, Tamanho = 8)]
        public int CodigoRedeTerceniro { get; set; }
        [ExtratorValorString(Indice = 17, Tamanho = 8)]
        public int CodigoBandeiraTerceniro { get; set; }
        [ExtratorValorString(Indice = 18, Tamanho = 14)]
        public string CnpjRedeAdquirinte { get; set; } = string.Empty;
        [ExtratorValorString(Indice = 19, Tamanho = 12)]
        public string NsuControleRedeAdicional { get; set; } = string.Empty;
        /// <summary>
        /// Has no initializer, but extraction always assigns it at least string.Empty.
        /// </summary>
        [ExtratorValorString(Indice = 20, Tamanho = 4)]
        public string CodigoBandeiraSefaz { get; set; }
        /// <summary>
        /// Characters 149-181, copied trimmed to NomeCartao by each caller.
        /// </summary>
        [ExtratorValorString(Indice = 21, Tamanho = 32)]
        public string NomePortador { get; set; } = string.Empty;
        [ExtratorValorString(Indice = 22, Tamanho = 54)]
        public string Reservado { get; set; } = string.Empty;

        public override InformacoesTransacao ObterInformacoesTransacao(DadosTransacao dadosTransacao, string log, string logEstendido)
        {
            LogEstendidoDTef logEstendidoDTef = new LogEstendidoDTef().ExecutarExtracao<LogEstendidoDTef>(logEstendido);

            throw new NotImplementedException();
        }
    }
}
