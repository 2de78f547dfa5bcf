/*
 * Parses a DTef credit sale record and its extended record into InformacoesTransacao.
 * ExecutarExtracao fills a new LogCreditoDTef from the main line and a new LogEstendidoDTef from
 * the extended line. ObterInformacoesTransacao then copies the brand, NSUs, card number,
 * instalment count, error text and holder name. It always reports a credit transaction that is not
 * marked successful.
 */
using Mivorio.TEF.Entidades.Base;
using Mivorio.TEF.Integradores.IntegracaoDTef.Logs.Enumeradores;
using System;

namespace Mivorio.TEF.Integradores.IntegracaoDTef.Logs
{
    internal class LogCreditoDTef : LogTransacoesDTefBase
    {
        /// <summary>
        /// In declaration order the layout totals 255 characters. It has the same widths as the
        /// cancellation and debit records for its first 61 characters and for positions 149-192 and
        /// 247-255.
        /// </summary>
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
        [ExtratorValorString(Indice = 7, Tamanho = 8)]
        public int NumeroFiscalEquipamento { get; set; }
        [ExtratorValorString(Indice = 8, Tamanho = 6)]
        public int NumeroCupom { get; set; }
        /// <summary>
        /// Occupies 46-58 as digits with two implied decimals, for example "000000012345" for
        /// 123.45.
        /// </summary>
        [ExtratorValorString(Indice = 9, Tamanho = 12)]
        public decimal ValorTransacao { get; set; }
        [ExtratorValorString(Indice = 10, Tamanho = 1)]
        public ETipoColetaCartao TipoColetaCartao { get; set; }
        [ExtratorValorString(Indice = 11, Tamanho = 2)]
        public int NumeroAutorizador { get; set; }
        [ExtratorValorString(Indice = 12, Tamanho = 37)]
        public string NumeroCartao { get; set; } = string.Empty;
        [ExtratorValorString(Indice = 13, Tamanho = 4)]
        public int VencimentoCartao { get; set; }
        [ExtratorValorString(Indice = 14, Tamanho = 2)]
        public string TipoOperacao { get; set; } = string.Empty;
        /// <summary>
        /// Characters 104-106: "03" becomes 3, and two blanks become 0 through the default-value
        /// rule.
        /// </summary>
        [ExtratorValorString(Indice = 15, Tamanho = 2)]
        public int NumeroParcelas { get; set; }
        [ExtratorValorString(Indice = 16, Tamanho = 10)]
        public string Reservado { get; set; } = string.Empty;
        /// <summary>
        /// ValorParcela and ValorTaxaServico follow at 116-128 and 128-140 and are parsed like
        /// ValorTransacao.
        /// </summary>
        [ExtratorValorString(Indice = 17, Tamanho = 12)]
        public decimal ValorParcela { get; set; }
        [ExtratorValorString(Indice = 18, Tamanho = 12)]
        public decimal ValorTaxaServico { get; set; }
        [ExtratorValorString(Indice = 19, Tamanho = 9)]
        public string Reservado2 { get; set; } = string.Empty;
        [ExtratorValorString(Indice = 20, Tamanho = 2)]
        public int CodigoResposta { get; set; }
        [ExtratorValorString(Indice = 21, Tamanho = 9)]
        public string NsuControleRede { get; set; } = string.Empty;
        [ExtratorValorString(Indice = 22, Tamanho = 6)]
        public int NsuControle { get; set; }
        [ExtratorValorString(Indice = 23, Tamanho = 6)]
        public string NumeroAutorizacaoRede { get; set; } = string.Empty;
        [ExtratorValorString(Indice = 24, Tamanho = 20)]
        public string MensagemErro { get; set; } = string.Empty;
        [ExtratorValorString(Indice = 25, Tamanho = 12)]
        public decimal ValorTaxaEmbarque { get; set; }
        /// <summary>
        /// Kept as text, so any leading zeros in these 14 characters survive.
        /// </summary>
        [ExtratorValorString(Indice = 26, Tamanho = 14)]
        public string CpfCnpj { get; set; } = string.Empty;
        [ExtratorValorString(Indice = 27, Tamanho = 29)]
        public string Reservado3 { get; set; } = string.Empty;
        [ExtratorValorString(Indice = 28, Tamanho = 4)]
        public int CodigoOperadora { get; set; }
        [ExtratorValorString(Indice = 29, Tamanho = 4)]
        public int NumeroAutorizador8 { get; set; }

        public override InformacoesTransacao ObterInformacoesTransacao(DadosTransacao dadosTransacao, string log, string logEstendido)
        {
            // The extended line is parsed first. Either parse fails with
            // ArgumentOutOfRangeException if its line is shorter than its layout.
            LogEstendidoDTef logEstendidoDTef = new LogEstendidoDTef().ExecutarExtracao<LogEstendidoDTef>(logEstendido);
            var informacoesLog = new LogCreditoDTef().ExecutarExtracao<LogCreditoDTef>(log);

            // CodigoBandeiraSitef left-pads the brand to five characters, so "0012" becomes
            // "00012", and Nsu pads to six digits. The card number is the first 20 characters of
            // its field, trimmed, and ReciboOperadora is always "0".
            return new InformacoesTransacao()
            {
                Bandeira = logEstendidoDTef.CodigoBandeira.ToString().Trim(),
                CodigoBandeiraSitef = logEstendidoDTef.CodigoBandeira.ToString().PadLeft(5, '0').Trim(),
                CodigoLancamento = dadosTransacao.CodigoLancamento,
                DescricaoErro = informacoesLog.MensagemErro.Trim(),
                Nsu = informacoesLog.NsuControle.ToString().Trim().PadLeft(6, '0'),
                NsuHost = informacoesLog.NsuControleRede.Trim(),
                NumeroCartao = informacoesLog.NumeroCartao.Substring(0, 20).Trim(),
                ProcessamentoComSucesso = false,
                QuantidadeParcelas = informacoesLog.NumeroParcelas,
                ReciboOperadora = 0.ToString().Trim(),
                TransacaoCredito = true,
                NomeCartao = logEstendidoDTef.NomePortador.Trim()
            };
        }
    }
}
