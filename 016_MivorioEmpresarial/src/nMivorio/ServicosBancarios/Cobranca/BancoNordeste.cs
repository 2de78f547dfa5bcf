/*
 * Formats Banco do Nordeste slips and writes their CNAB-400 remittance. FormatarBoleto reduces the
 * our-number to 7 digits and stores its check digit from Utilidades.Mod11. The detail record sends
 * both values as stored, so FormatarBoleto runs before GerarRemessaCnab400. The remittance builds
 * its header from the first slip's payee, adds one Detalhe line per slip and ends with a trailer.
 * The helpers at the end turn each value into its fixed-width field.
 */
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using System.Text;
using nMivorio.ServicosBancarios.Cobranca.Dominio;
using nMivorio.Tools;

namespace nMivorio.ServicosBancarios.Cobranca
{
    /// <summary>
    /// Banco do Nordeste (004): our-number of 7 digits with a modulo-11 digit (weights 2 to 8) and the
    /// CNAB-400 remittance (header 0, detail 1, trailer 9, 400 characters each, sequence in 395-400).
    /// </summary>
    public class BancoNordeste : Banco
    {
        public BancoNordeste() : base("004")
        {
        }

        public override void FormatarBoleto(Boleto boleto)
        {
            // Num keeps only the digits before fitting them to 7, so a masked "12.345" is read as
            // "12345".
            boleto.NossoNumero = Num(boleto.NossoNumero, 7);
            boleto.DigitoNossoNumero = Utilidades.Mod11(boleto.NossoNumero, 8).ToString(CultureInfo.InvariantCulture);
        }

        public override List<string> GerarRemessaCnab400(IEnumerable<Boleto> boletos)
        {
            var lista = boletos.ToList();
            // Only the first slip's payee fills the header; with no slips the header is still
            // written, from an empty account and a null name.
            var cedente = lista.Count > 0 ? lista[0].CedenteBoleto : null;
            var conta = cedente?.ContaBancaria ?? new ContaBancaria();
            var linhas = new List<string>
            {
                "01REMESSA01" + Txt("COBRANCA", 15) + Num(conta.Agencia, 4) + "00" + Num(conta.Conta, 7) + Num(conta.DigitoConta, 1)
                + Txt("", 6) + Txt(cedente?.Nome, 30) + NrBanco + Txt("B.DO NORDESTE", 15) + Data(DateTime.Today) + Txt("", 294) + Num(1, 6)
            };
            // Line numbers follow the list count: the header is 1 and the first detail is 2, so
            // with three slips the trailer gets 5.
            foreach (var boleto in lista)
                linhas.Add(Detalhe(boleto, linhas.Count + 1));
            linhas.Add("9" + Txt("", 393) + Num(linhas.Count + 1, 6));
            return linhas;
        }

        private string Detalhe(Boleto b, int sequencial)
        {
            var conta = b.CedenteBoleto.ContaBancaria;
            var sacado = b.SacadoBoleto;
            var endereco = sacado.Endereco ?? new Endereco();
            var instrucoes = b.InstrucoesDoBoleto;
            var cpfCnpj = Digitos(sacado.CpfCnpj);
            // Daily interest from the monthly rate; the discount runs until QtdDiasDesconto days before the due date.
            var jurosDia = Math.Round(b.ValorBoleto * b.PercentualJurosMora / 100m / 30m, 2);
            // A 5 percent discount on 300.00 gives 15.00; a zero discount sets the limit to
            // MinValue, which Data writes as 000000.
            var desconto = Math.Round(b.ValorBoleto * b.PercentualDesconto / 100m, 2);
            var limiteDesconto = desconto > 0 ? b.DataVencimento.AddDays(-b.QtdDiasDesconto) : DateTime.MinValue;
            // The remittance occurrence's code is used instead of CodigoComando when one is set.
            var ocorrencia = b.CodigoOcorrenciaRemessa?.Codigo ?? b.CodigoComando;

            // Fields are appended in record order. The fine percentage is rounded away from zero
            // to a whole number (2.5 becomes 3). Only the first two instructions are sent, with 0
            // for missing ones. The payer type is 02 for 14 digits, 01 for 11 and 00 otherwise.
            // Protest days are 0 unless Protestar is set.
            var linha = new StringBuilder("1")
                .Append(Txt("", 16)).Append(Num(conta.Agencia, 4)).Append("00").Append(Num(conta.Conta, 7)).Append(Num(conta.DigitoConta, 1))
                .Append(Num((int)Math.Round(b.PercentualMulta, MidpointRounding.AwayFromZero), 2)).Append(Txt("", 4))
                // Participant's control (38-62), read back by the return file: launch and installment.
                .Append(Txt("CR" + Num(b.CodigoLancamento, 7) + Num(b.NumeroParcela, 7), 25))
                .Append(Num(b.NossoNumero, 7)).Append(Num(b.DigitoNossoNumero, 1))
                .Append(Num(0, 10)).Append(Num(0, 6)).Append(Num(0, 13)).Append(Txt("", 8))
                .Append(Txt(b.Carteira?.Codigo, 1)).Append(Num(ocorrencia, 2)).Append(Txt(b.NumeroDocumento, 10))
                .Append(Data(b.DataVencimento)).Append(Valor(b.ValorBoleto)).Append(NrBanco).Append(Num(0, 4)).Append(' ')
                .Append(Num(b.Especie?.Codigo ?? 0, 2)).Append(Txt(b.Aceite, 1)).Append(Data(b.DataProcessamento))
                .Append(Num(instrucoes.Count > 0 ? instrucoes[0].Codigo : 0, 2)).Append(Num(instrucoes.Count > 1 ? instrucoes[1].Codigo : 0, 2))
                .Append(Valor(jurosDia)).Append(Data(limiteDesconto)).Append(Valor(desconto)).Append(Valor(0m)).Append(Valor(0m))
                .Append(cpfCnpj.Length == 14 ? "02" : cpfCnpj.Length == 11 ? "01" : "00").Append(Num(cpfCnpj, 14))
                .Append(Txt(sacado.Nome, 40)).Append(Txt(Logradouro(endereco), 40)).Append(Txt(endereco.Bairro, 12))
                .Append(Num(endereco.Cep, 8)).Append(Txt(endereco.Cidade, 15)).Append(Txt(endereco.Uf, 2))
                .Append(Txt(Avalista(sacado), 40)).Append(Num(b.Protestar ? b.QtdDiasProtesto : 0u, 2)).Append('0')
                .Append(Num(sequencial, 6));
            return linha.ToString();
        }

        /// <summary>Guarantor as the form's setAvalista writes it: name, then " CNPJ" or " CPF" and the digits.</summary>
        private static string Avalista(Sacado sacado)
        {
            var documento = Digitos(sacado.CpfCnpjAvalista);
            // The name cut to 21 plus " CNPJ" plus 14 digits, or to 25 plus " CPF" plus 11 digits,
            // fills 40 characters either way.
            if (documento.Length == 14) return Txt(sacado.NomeAvalista, 21) + " CNPJ" + documento;
            if (documento.Length == 11) return Txt(sacado.NomeAvalista, 25) + " CPF" + documento;
            // Without 11 or 14 digits the name is left out and only the digits found, possibly
            // none, are written.
            return documento;
        }

        private static string Logradouro(Endereco e)
        {
            // Spaces and dashes are trimmed from both ends, so " - Apto 2 " becomes "Apto 2".
            var complemento = (e.Complemento ?? string.Empty).Trim().Trim('-').Trim();
            // Blank parts are skipped and the rest are joined by single spaces: "Rua", "Alfa",
            // null, "" gives "Rua Alfa".
            return string.Join(" ", new[] { e.TipoLogradouro, e.Logradouro, e.Numero, complemento }
                .Where(p => !string.IsNullOrWhiteSpace(p)).Select(p => p.Trim()));
        }

        private static string Digitos(string texto) => new string((texto ?? string.Empty).Where(char.IsDigit).ToArray());
        private static string Txt(string texto, int tamanho) => Utilidades.Preencher(texto ?? string.Empty, tamanho, true, true);
        /// <summary>
        /// Punctuation is dropped before padding, so the decimal 12.50 becomes the digits 1250.
        /// </summary>
        private static string Num(object numero, int tamanho) => Utilidades.Preencher(Digitos(Convert.ToString(numero, CultureInfo.InvariantCulture)), tamanho);
        private static string Valor(decimal valor) => Utilidades.Preencher(valor, 13);
        /// <summary>
        /// DateTime.MinValue stands for no date and is written as six zeros.
        /// </summary>
        private static string Data(DateTime data) => data == DateTime.MinValue ? "000000" : data.ToString("ddMMyy", CultureInfo.InvariantCulture);
    }
}
