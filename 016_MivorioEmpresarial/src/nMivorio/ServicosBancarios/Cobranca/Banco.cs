using System;
using System.Collections.Generic;

namespace nMivorio.ServicosBancarios.Cobranca
{
    /// <summary>A collecting bank: formats its slips and writes their remittance files.</summary>
    public abstract class Banco
    {
        protected Banco(string nrBanco)
        {
            NrBanco = nrBanco;
        }

        /// <summary>Three-digit clearing code of the bank (e.g. "004").</summary>
        public string NrBanco { get; private set; }

        /// <summary>Puts the slip's our-number in the bank's form and computes its check digit.</summary>
        public abstract void FormatarBoleto(Boleto boleto);

        /// <summary>The lines of a CNAB-400 remittance file: header, one detail per slip, trailer.</summary>
        public abstract List<string> GerarRemessaCnab400(IEnumerable<Boleto> boletos);

        /// <summary>The bank of a clearing code; NotSupportedException for a bank without slips here.</summary>
        public static Banco CriarBanco(string nrBanco)
        {
            switch (nrBanco)
            {
                case "004": return new BancoNordeste();
                default: throw new NotSupportedException($"Banco {nrBanco} não tem cobrança por este módulo.");
            }
        }
    }
}
