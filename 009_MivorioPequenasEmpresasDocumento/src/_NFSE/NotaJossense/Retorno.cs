/*
 * Holds a reply's outcome: its time, whether it succeeded, its protocol, and its messages, which
 * start as an empty list.
 */
using System;
using System.Collections.Generic;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaJossense
{
    public class Retorno
    {
        public DateTime DataHora { get; set; }

        public bool Sucesso { get; set; }

        public string Protocolo { get; set; }

        public List<MensagemRetorno> Mensagens { get; set; } = new List<MensagemRetorno>();
    }
}
