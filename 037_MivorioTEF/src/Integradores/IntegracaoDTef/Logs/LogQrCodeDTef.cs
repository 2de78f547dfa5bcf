/*
 * Parses a DTef Pix/QR code record and its extended record into InformacoesTransacao. This layout
 * has no card, instalment or error-message fields, so those results are filled with empty text or
 * zero, and TransacaoCredito is set to true.
 */
using Mivorio.TEF.Entidades.Base;
using System;

namespace Mivorio.TEF.Integradores.IntegracaoDTef.Logs
{
    internal class LogQrCodeDTef : LogTransacoesDTefBase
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
        [ExtratorValorString(Indice = 7, Tamanho = 8)]
        public int NumeroFiscalEquipamento { get; set; }
        [ExtratorValorString(Indice = 8, Tamanho = 6)]
        public int NumeroCupom { get; set; }
        [ExtratorValorString(Indice = 9, Tamanho = 12)]
        public decimal ValorTransacao { get; set; }
        /// <summary>
        /// The response code follows the amount directly at 58-60, which shifts every later field
        /// relative to the card layouts.
        /// </summary>
        [ExtratorValorString(Indice = 10, Tamanho = 2)]
        public int CodigoResposta { get; set; }
        /// <summary>
        /// An 80-character field at 60-140, copied trimmed to NsuHost.
        /// </summary>
        [ExtratorValorString(Indice = 11, Tamanho = 80)]
        public string NsuControleRede { get; set; } = string.Empty;
        /// <summary>
        /// Characters 140-146; 987 becomes Nsu "000987".
        /// </summary>
        [ExtratorValorString(Indice = 12, Tamanho = 6)]
        public int NsuControle { get; set; }
        [ExtratorValorString(Indice = 13, Tamanho = 80)]
        public string NumeroAutorizacaoRede { get; set; } = string.Empty;
        /// <summary>
        /// Characters 226-251, read as text; the layout totals 255 characters.
        /// </summary>
        [ExtratorValorString(Indice = 14, Tamanho = 25)]
        public string MetodoPagamento { get; set; } = string.Empty;
        [ExtratorValorString(Indice = 15, Tamanho = 4)]
        public int NumeroAutorizador8 { get; set; }

        public override InformacoesTransacao ObterInformacoesTransacao(DadosTransacao dadosTransacao, string log, string logEstendido)
        {
            LogEstendidoDTef logEstendidoDTef = new LogEstendidoDTef().ExecutarExtracao<LogEstendidoDTef>(logEstendido);
            // Both lines are parsed into new objects before mapping. A main line shorter than 255
            // characters makes the extraction throw ArgumentOutOfRangeException.
            var informacoesLog = new LogQrCodeDTef().ExecutarExtracao<LogQrCodeDTef>(log);

            // Brand and holder name come from the extended record exactly as in the card parsers.
            // ProcessamentoComSucesso stays false and ReciboOperadora is "0".
            return new InformacoesTransacao()
            {
                Bandeira = logEstendidoDTef.CodigoBandeira.ToString().Trim(),
                CodigoBandeiraSitef = logEstendidoDTef.CodigoBandeira.ToString().PadLeft(5, '0').Trim(),
                CodigoLancamento = dadosTransacao.CodigoLancamento,
                DescricaoErro = string.Empty,
                Nsu = informacoesLog.NsuControle.ToString().Trim().PadLeft(6, '0'),
                NsuHost = informacoesLog.NsuControleRede.Trim(),
                NumeroCartao = string.Empty,
                ProcessamentoComSucesso = false,
                QuantidadeParcelas = 0,
                ReciboOperadora = 0.ToString().Trim(),
                TransacaoCredito = true,
                NomeCartao = logEstendidoDTef.NomePortador.Trim()
            };
        }
    }
}
