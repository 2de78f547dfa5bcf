using System.Collections.Generic;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class
{
    public class NFSERetorno
    {
        public NFSERetorno()
        {
            Mensagens = new Dictionary<string, string>();
        }
        public string Protocolo { get; set; }
        public string Xml { get; set; }
        public string XmlConsulta { get; set; }
        public Dictionary<string, string> Mensagens { get; set; }
        /// <summary>Etapa em que o envio falhou; NAO_INFORMADO enquanto nenhuma falhou.</summary>
        public ERRO_NFSE Erro { get; set; }
        /// <summary>Texto do retorno (ou, só gerando os dados, o XML a enviar).</summary>
        public string Mensagem { get; set; }
        /// <summary>O XML gerado, que o faturamento grava e assina antes do envio.</summary>
        public string XmlCriptografado { get; set; }
        /// <summary>Código de situação devolvido ("D": nota em duplicidade).</summary>
        public string Codigo { get; set; }
    }

    /// <summary>Etapa em que a emissão de uma NFS-e falhou.</summary>
    public enum ERRO_NFSE
    {
        NAO_INFORMADO,
        AMBIENTE_HOMOLOGACAO,
        ERRO_GERACAO,
        ERRO_ENVIO
    }
}
