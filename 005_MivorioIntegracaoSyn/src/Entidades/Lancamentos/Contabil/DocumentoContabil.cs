/*
 * Describes one accounting entry as a ConteudoLinha. Twelve properties, numbered 1 to 12 by
 * Indice, hold the branch, date, document number, debit and credit accounts with their
 * descriptions, the amount, a history code and a complement. The constructor passes an empty
 * string and two false flags to the base.
 */
using Mivorio.Empresarial.Entities.Financeiro.Enumeradores;
using Mivorio.GeradorArquivoTexto;
using System;

namespace Mivorio.IntegracaoSyn.Entidades.Lancamentos.Contabil
{
    public class DocumentoContabil : ConteudoLinha
    {
        /// <summary>
        /// Read-only and set to "C", so every instance carries the same value at Indice 1.
        /// </summary>
        [ValorTexto(Indice = 1)]
        public string Identificador { get; } = "C";

        [ValorTexto(Indice = 2)]
        public string Filial { get; set; }

        [ValorData(Indice = 3)]
        public DateTime Data { get; set; }

        /// <summary>
        /// Always empty and read-only. Unlike the other text fields, it sets IgnorarFormatoString.
        /// </summary>
        [ValorTexto(Indice = 4, IgnorarFormatoString = true)]
        public string NumeroLote { get; } = string.Empty;

        [ValorTexto(Indice = 5)]
        public string NumeroDocumento { get; set; }

        [ValorTexto(Indice = 6)]
        public string ContaDebito { get; set; }

        [ValorTexto(Indice = 7)]
        public string DescricaoContaDebito { get; set; }

        [ValorTexto(Indice = 8)]
        public string ContaCredito { get; set; }

        [ValorTexto(Indice = 9)]
        public string DescricaoContaCredito { get; set; }

        [ValorDecimal(Indice = 10)]
        public decimal Valor { get; set; }

        [ValorTexto(Indice = 11)]
        public string CodigoHistorico { get; set; }

        [ValorTexto(Indice = 12)]
        public string Complemento { get; set; }

        /// <summary>
        /// CodigoLancamento and CodigoOrigem have no Valor attribute, so they sit outside the
        /// Indice numbering of the line fields.
        /// </summary>
        public long CodigoLancamento { get; set; }

        public OrigemContabilizacao CodigoOrigem { get; set; }

        public DocumentoContabil() : base(string.Empty, false, false) { }
    }
}
