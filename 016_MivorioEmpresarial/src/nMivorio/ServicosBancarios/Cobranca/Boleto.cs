using System;
using System.Collections.Generic;
using nMivorio.ServicosBancarios.Cobranca.Dominio;

namespace nMivorio.ServicosBancarios.Cobranca
{
    /// <summary>
    /// One bank slip (título de cobrança): payee, payer, portfolio and the values and instructions the bank
    /// registers through the remittance file of its BancoBoleto.
    /// </summary>
    public class Boleto
    {
        public Banco BancoBoleto { get; private set; }
        public Cedente CedenteBoleto { get; private set; }
        public Sacado SacadoBoleto { get; private set; }
        public CarteiraCobranca Carteira { get; private set; }

        public string Aceite { get; set; }
        public string CodigoLancamento { get; set; }
        public DateTime DataProcessamento { get; set; }
        public DateTime DataVencimento { get; set; }
        public EspecieDocumento Especie { get; set; }
        public bool ExbirValorMulta { get; set; }
        public List<CodigoInstrucao> InstrucoesDoBoleto { get; private set; } = new List<CodigoInstrucao>();
        public string NossoNumero { get; set; }
        /// <summary>Check digit of NossoNumero, set by the bank's FormatarBoleto.</summary>
        public string DigitoNossoNumero { get; set; }
        public string NumeroDocumento { get; set; }
        public uint NumeroParcela { get; set; }
        public uint QtdParcelas { get; set; }
        public decimal PercentualDesconto { get; set; }
        public decimal PercentualJurosMora { get; set; }
        public decimal PercentualMulta { get; set; }
        public uint QtdDiasDesconto { get; set; }
        public uint QtdDiasMulta { get; set; }
        public uint QtdDiasProtesto { get; set; }
        public bool Protestar { get; set; }
        public decimal ValorBoleto { get; set; }
        /// <summary>Movement code of the agreement (CD_COMANDO), sent unless CodigoOcorrenciaRemessa is set.</summary>
        public int CodigoComando { get; set; }
        public Ocorrencia CodigoOcorrenciaRemessa { get; set; }

        /// <summary>A slip of bank nrBanco (e.g. "004", Banco do Nordeste) for the payee, payer and portfolio.</summary>
        public static Boleto CriarBoleto(string nrBanco, Cedente cedente, Sacado sacado, CarteiraCobranca carteira)
        {
            return new Boleto { BancoBoleto = Banco.CriarBanco(nrBanco), CedenteBoleto = cedente, SacadoBoleto = sacado, Carteira = carteira };
        }

        /// <summary>A copy of the slip with its own instruction list.</summary>
        public static Boleto CriarBoleto(Boleto boleto)
        {
            var copia = (Boleto)boleto.MemberwiseClone();
            copia.InstrucoesDoBoleto = new List<CodigoInstrucao>(boleto.InstrucoesDoBoleto);
            return copia;
        }
    }
}
