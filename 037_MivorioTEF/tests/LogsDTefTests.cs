/*
 * Builds D-TEF return records from (value, width) pairs and checks that the log readers take each
 * field from its position. LogCreditoDTef, LogDebitoDTef and LogCancelamentoDTef read one record
 * each. LogTransacoesDTef.ObterInformacoesTransacao picks a layout from the DadosTransacao flags
 * and merges it with the extended record. xUnit builds and disposes one instance per test, so
 * every test parses under pt-BR and hands back the culture it found.
 */
using System;
using System.Globalization;
using System.Linq;
using System.Threading;
using Mivorio.TEF.Entidades.Base;
using Mivorio.TEF.Integradores.IntegracaoDTef;
using Mivorio.TEF.Integradores.IntegracaoDTef.Logs;
using Mivorio.TEF.Integradores.IntegracaoDTef.Logs.Enumeradores;
using Xunit;

namespace MivorioTEF.Tests
{
    /// <summary>
    /// Reads D-TEF fixed-width return records written here field by field, in the pt-BR culture the
    /// program runs in.
    /// </summary>
    public class LogsDTefTests : IDisposable
    {
        /// <summary>
        /// Field initializers run before the constructor body, so this captures the thread's
        /// culture before it is switched.
        /// </summary>
        private readonly CultureInfo _culturaAnterior = Thread.CurrentThread.CurrentCulture;

        public LogsDTefTests()
        {
            Thread.CurrentThread.CurrentCulture = new CultureInfo("pt-BR");
        }

        public void Dispose()
        {
            Thread.CurrentThread.CurrentCulture = _culturaAnterior;
        }

        /// <summary>Joins fields, each padded with spaces to its width.</summary>
        private static string Registro(params (string valor, int tamanho)[] campos)
        {
            // A value longer than its width fails the test instead of shifting every later field.
            Assert.All(campos, c => Assert.True(c.valor.Length <= c.tamanho, c.valor));
            return string.Concat(campos.Select(c => c.valor.PadRight(c.tamanho)));
        }

        /// <summary>
        /// Common prefix of every record: seven fields, 32 characters in all.
        /// </summary>
        private static readonly (string, int)[] Cabecalho =
        {
            ("0001", 4), ("000002", 6), ("CRT", 3), ("14122026", 8), ("103015", 6), ("01", 2), ("003", 3)
        };

        /// <summary>
        /// Extended record, 32 + 203 = 235 characters; it supplies the brand 0002 and the
        /// cardholder name to the transaction tests.
        /// </summary>
        private static string Estendido() => Registro(Cabecalho.Concat(new (string, int)[]
        {
            ("000042", 6), ("000000012345", 12), ("000000000000", 12), ("000000012345", 12), ("0002", 4),
            ("0101", 4), ("0202", 4), ("NSUREDE00000001", 15), ("00", 2), ("00000000", 8), ("00000000", 8),
            ("12345678000199", 14), ("", 12), ("99", 4), ("MARIA SILVA", 32), ("", 54)
        }).ToArray());

        /// <summary>
        /// Credit record, 32 + 223 = 255 characters, the same total the debit, Pix and cancellation
        /// records reach.
        /// </summary>
        private static string Credito() => Registro(Cabecalho.Concat(new (string, int)[]
        {
            ("00000123", 8), ("004711", 6), ("000000012345", 12), ("2", 1), ("05", 2), ("4111111111111111", 37),
            ("1228", 4), ("02", 2), ("03", 2), ("", 10), ("000000004115", 12), ("000000000000", 12), ("", 9),
            ("00", 2), ("123456789", 9), ("000042", 6), ("AB12CD", 6), ("", 20), ("000000000000", 12),
            ("12345678000199", 14), ("", 29), ("0010", 4), ("0005", 4)
        }).ToArray());

        [Fact]
        public void RegistroCredito_TemOsCamposNasPosicoesDoLeiaute()
        {
            string linha = Credito();
            Assert.Equal(255, linha.Length);
            Assert.Equal(235, Estendido().Length);

            var log = new LogCreditoDTef().ExecutarExtracao<LogCreditoDTef>(linha);

            // Worked values: "14122026" read as ddMMyyyy gives 14 Dec 2026, "103015" gives
            // 10:30:15, "000000012345" with two implied decimals gives 123.45, "000000004115"
            // gives 41.15, and the trailing "0010" and "0005" give 10 and 5.
            Assert.Equal(new DateTime(2026, 12, 14), log.Data);
            Assert.Equal(new TimeSpan(10, 30, 15), log.Hora);
            Assert.Equal(4711, log.NumeroCupom);
            Assert.Equal(123.45m, log.ValorTransacao);
            // The single digit "2" becomes (ETipoColetaCartao)2 even though the enum names no
            // member.
            Assert.Equal((ETipoColetaCartao)2, log.TipoColetaCartao);
            Assert.Equal(41.15m, log.ValorParcela);
            Assert.Equal(0m, log.ValorTaxaServico);
            Assert.Equal(10, log.CodigoOperadora);
            Assert.Equal(5, log.NumeroAutorizador8);
        }

        [Fact]
        public void TransacaoCredito_LeORegistroDeCreditoEOEstendido()
        {
            // TransacaoCredito selects the credit layout, and the extended record adds the brand
            // and the cardholder name.
            var dados = new DadosTransacao { CodigoLancamento = 4711, TransacaoCredito = true };

            var info = new LogTransacoesDTef().ObterInformacoesTransacao(dados, Credito(), Estendido());

            Assert.Equal(4711, info.CodigoLancamento);
            Assert.Equal("000042", info.Nsu);
            Assert.Equal("123456789", info.NsuHost);
            Assert.Equal("4111111111111111", info.NumeroCartao);
            Assert.Equal(3, info.QuantidadeParcelas);
            // The extended record's "0002" is kept as Bandeira and padded to five digits, "00002",
            // for CodigoBandeiraSitef.
            Assert.Equal("0002", info.Bandeira);
            Assert.Equal("00002", info.CodigoBandeiraSitef);
            Assert.Equal("MARIA SILVA", info.NomeCartao);
            // The blank 20-character message field reads as an empty string, not as spaces.
            Assert.Equal(string.Empty, info.DescricaoErro);
            Assert.True(info.TransacaoCredito);
        }

        [Fact]
        public void TransacaoDebitoAVista_LeORegistroDeDebito()
        {
            string linha = Registro(Cabecalho.Concat(new (string, int)[]
            {
                ("00000123", 8), ("004711", 6), ("000000005000", 12), ("", 1), ("05", 2), ("5555444433332222", 37),
                ("0127", 4), ("01", 2), ("00", 2), ("00", 2), ("14122026", 8), ("000000000000", 12),
                ("000000000000", 12), ("1", 1), ("00000000", 8), ("51", 2), ("987654321", 9), ("000043", 6),
                ("", 6), ("SALDO INSUFICIENTE", 20), ("", 55), ("0010", 4), ("0005", 4)
            }).ToArray());
            Assert.Equal(255, linha.Length);
            // With TransacaoCredito false and PagamentoAVista true, the same call reads the debit
            // layout, where "000000005000" gives 50.
            var dados = new DadosTransacao { CodigoLancamento = 4712, PagamentoAVista = true };

            var info = new LogTransacoesDTef().ObterInformacoesTransacao(dados, linha, Estendido());

            Assert.False(info.TransacaoCredito);
            Assert.Equal("000043", info.Nsu);
            Assert.Equal("987654321", info.NsuHost);
            Assert.Equal("5555444433332222", info.NumeroCartao);
            // The message field after the authorization code is read and trimmed, giving the text
            // without its padding.
            Assert.Equal("SALDO INSUFICIENTE", info.DescricaoErro);
            Assert.Equal(50m, new LogDebitoDTef().ExecutarExtracao<LogDebitoDTef>(linha).ValorTransacao);
        }

        [Fact]
        public void TransacaoPix_LeORegistroDeQrCode()
        {
            string linha = Registro(Cabecalho.Concat(new (string, int)[]
            {
                ("00000123", 8), ("004711", 6), ("000000002500", 12), ("00", 2), ("E1234567820261214103015ABCDEF", 80),
                ("000044", 6), ("AUT-PIX-1", 80), ("PIX", 25), ("0005", 4)
            }).ToArray());
            Assert.Equal(255, linha.Length);
            // TransacaoPix selects the QR code layout. NsuHost comes from its first 80-character
            // field, and with no card field NumeroCartao is empty, while the name still comes from
            // the extended record.
            var dados = new DadosTransacao { CodigoLancamento = 4713, TransacaoPix = true };

            var info = new LogTransacoesDTef().ObterInformacoesTransacao(dados, linha, Estendido());

            Assert.Equal("000044", info.Nsu);
            Assert.Equal("E1234567820261214103015ABCDEF", info.NsuHost);
            Assert.Equal(string.Empty, info.NumeroCartao);
            Assert.Equal("MARIA SILVA", info.NomeCartao);
        }

        [Fact]
        public void Cancelamento_LeORegistroDeCancelamentoEGuardaONsuCancelado()
        {
            string linha = Registro(Cabecalho.Concat(new (string, int)[]
            {
                ("00000123", 8), ("004711", 6), ("000000012345", 12), ("2", 1), ("05", 2), ("4111111111111111", 37),
                ("1228", 4), ("", 4), ("000042", 6), ("", 37), ("00", 2), ("111222333", 9), ("000045", 6),
                ("XY98ZW", 6), ("", 20), ("", 55), ("0010", 4), ("0005", 4)
            }).ToArray());
            Assert.Equal(255, linha.Length);
            var dados = new DadosTransacao { CodigoLancamento = 4711, TransacaoCredito = true, Nsu = "000042" };

            // cancelamento: true selects the cancellation layout. Nsu is the new 000045, while
            // NsuCancelado and NsuControleCancelado read the original 000042, as text and as the
            // number 42.
            var info = new LogTransacoesDTef().ObterInformacoesTransacao(dados, linha, Estendido(), cancelamento: true);

            Assert.Equal("000045", info.Nsu);
            Assert.Equal("111222333", info.NsuHost);
            Assert.Equal("000042", info.NsuCancelado);
            Assert.Equal("4111111111111111", info.NumeroCartao);
            Assert.Equal(42, new LogCancelamentoDTef().ExecutarExtracao<LogCancelamentoDTef>(linha).NsuControleCancelado);
        }

        [Fact]
        public void DebitoParcelado_NaoTemLeiaute()
        {
            // None of credit, Pix or cash payment is set, and no layout exists for that case, so
            // the call throws NotImplementedException.
            var dados = new DadosTransacao { PagamentoAVista = false };

            Assert.Throws<NotImplementedException>(() =>
                new LogTransacoesDTef().ObterInformacoesTransacao(dados, Credito(), Estendido()));
        }
    }
}
