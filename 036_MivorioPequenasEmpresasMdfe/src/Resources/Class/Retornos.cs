using Mivorio.PequenasEmpresas.Mdfe.Class;

namespace Mivorio.PequenasEmpresas.Mdfe.Resources.Class
{
    /// <summary>Resultado da transmissão de um MDF-e: status, chave e protocolo, com o XML autorizado e o enviado.</summary>
    public class RetornoTransmitir
    {
        public string CodigoStatus { get; set; }
        public string Status { get; set; }
        public string Chave { get; set; }
        public string Protocolo { get; set; }
        public string Xml { get; set; }
        public string XmlEnvio { get; set; }
        public TMDFe Mdfe { get; set; }
        public TRetConsReciMDFe ReciboRetorno { get; set; }
    }

    /// <summary>Resultado do registro de um evento (cancelamento, encerramento, pagamento).</summary>
    public class RetornoEvento
    {
        public string Chave { get; set; }
        public string CodigoStatus { get; set; }
        public string Status { get; set; }
        public string Protocolo { get; set; }
        public TRetEvento ReciboRetorno { get; set; }
        public string Xml { get; set; }
        public string XmlEnvio { get; set; }
    }

    /// <summary>Resultado da consulta da situação de um MDF-e pela chave.</summary>
    public class RetornoSituacao
    {
        public string Chave { get; set; }
        public string CodigoStatus { get; set; }
        public string Status { get; set; }
        public string Protocolo { get; set; }
        public TRetConsSitMDFe ReciboRetorno { get; set; }
        public string Xml { get; set; }
        public string XmlEnvio { get; set; }
    }
}
