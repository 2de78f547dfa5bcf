/*
 * Parses a DTef cancellation record and its extended record into InformacoesTransacao. The
 * attributed properties define the layout, which ExecutarExtracao reads left to right.
 * ObterInformacoesTransacao parses both lines into new objects and copies selected fields. The
 * result is marked as an unsuccessful credit transaction whose cancelled NSU comes from the
 * caller's DadosTransacao.
 */
using Mivorio.TEF.Entidades.Base;
using Mivorio.TEF.Integradores.IntegracaoDTef.Logs.Enumeradores;
using System;

namespace Mivorio.TEF.Integradores.IntegracaoDTef.Logs
{
    internal class LogCancelamentoDTef : LogTransacoesDTefBase
    {
        /// <summary>
        /// In declaration order the fields span 255 characters: the card number occupies 61-98, the
        /// response code 149-151 and the error message 172-192.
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
        /// Twelve digits with two implied decimals, split by ConverterValorObjeto.
        /// </summary>
        [ExtratorValorString(Indice = 9, Tamanho = 12)]
        public decimal ValorTransacao { get; set; }
        /// <summary>
        /// One character parsed with Enum.Parse; a blank character yields the enum's default value.
        /// </summary>
        [ExtratorValorString(Indice = 10, Tamanho = 1)]
        public ETipoColetaCartao TipoColetaCartao { get; set; }
        [ExtratorValorString(Indice = 11, Tamanho = 2)]
        public int NumeroAutorizador { get; set; }
        [ExtratorValorString(Indice = 12, Tamanho = 37)]
        public string NumeroCartao { get; set; } = string.Empty;
        [ExtratorValorString(Indice = 14, Tamanho = 4)]
        public int VencimentoCartao { get; set; }
        [ExtratorValorString(Indice = 15, Tamanho = 4)]
        public string Reservado { get; set; } = string.Empty;
        /// <summary>
        /// Parsed but not copied to the result; NsuCancelado below is taken from dadosTransacao.Nsu
        /// instead.
        /// </summary>
        [ExtratorValorString(Indice = 16, Tamanho = 6)]
        public int NsuControleCancelado { get; set; }
        [ExtratorValorString(Indice = 17, Tamanho = 37)]
        public string Reservado2 { get; set; } = string.Empty;
        [ExtratorValorString(Indice = 18, Tamanho = 2)]
        public int CodigoResposta { get; set; }
        [ExtratorValorString(Indice = 19, Tamanho = 9)]
        public string NsuControleRede { get; set; } = string.Empty;
        [ExtratorValorString(Indice = 20, Tamanho = 6)]
        public int NsuControle { get; set; }
        [ExtratorValorString(Indice = 21, Tamanho = 6)]
        public string NumeroAutorizacaoRede { get; set; } = string.Empty;
        [ExtratorValorString(Indice = 22, Tamanho = 20)]
        public string MensagemErro { get; set; } = string.Empty;
        [ExtratorValorString(Indice = 23, Tamanho = 55)]
        public string Reservado3 { get; set; } = string.Empty;
        [ExtratorValorString(Indice = 24, Tamanho = 4)]
        public int CodigoOperadora { get; set; }
        [ExtratorValorString(Indice = 25, Tamanho = 4)]
        public int NumeroAutorizador8 { get; set; }

        public override InformacoesTransacao ObterInformacoesTransacao(DadosTransacao dadosTransacao, string log, string logEstendido)
        {
            // The extended line supplies the brand code and holder name, and the main line
            // supplies the NSUs, card number and error text.
            LogEstendidoDTef logEstendidoDTef = new LogEstendidoDTef().ExecutarExtracao<LogEstendidoDTef>(logEstendido);
            var informacoesLog = new LogCancelamentoDTef().ExecutarExtracao<LogCancelamentoDTef>(log);

            InformacoesTransacao informacoesTransacao = new InformacoesTransacao();
            {
                informacoesTransacao.Bandeira = logEstendidoDTef.CodigoBandeira.ToString().Trim() ?? string.Empty;
                // A blank brand field arrives as an empty string and becomes "00000"; "0012"
                // becomes "00012".
                informacoesTransacao.CodigoBandeiraSitef = logEstendidoDTef.CodigoBandeira.ToString().PadLeft(5, '0').Trim() ?? string.Empty;
                informacoesTransacao.CodigoLancamento = dadosTransacao?.CodigoLancamento ?? 0;
                informacoesTransacao.DescricaoErro = informacoesLog.MensagemErro.Trim() ?? string.Empty;
                // An NSU of 123 is written as "000123", restoring leading zeros that the int
                // conversion dropped.
                informacoesTransacao.Nsu = informacoesLog.NsuControle.ToString().Trim().PadLeft(6, '0') ?? string.Empty;
                informacoesTransacao.NsuHost = informacoesLog.NsuControleRede.Trim() ?? string.Empty;
                // Keeps the first 20 of the 37 card characters. A blank card field arrives as an
                // empty string, and Substring then throws.
                informacoesTransacao.NumeroCartao = informacoesLog.NumeroCartao.Substring(0, 20).Trim() ?? string.Empty;
                // Fixed to false here; the parsed CodigoResposta is not consulted.
                informacoesTransacao.ProcessamentoComSucesso = false;
                informacoesTransacao.QuantidadeParcelas = 0;
                informacoesTransacao.ReciboOperadora = 0.ToString().Trim() ?? string.Empty;
                informacoesTransacao.TransacaoCredito = true;
                informacoesTransacao.NomeCartao = logEstendidoDTef.NomePortador.Trim() ?? string.Empty;
                informacoesTransacao.NsuCancelado = dadosTransacao.Nsu;
            }

            return informacoesTransacao;
        }
    }
}
