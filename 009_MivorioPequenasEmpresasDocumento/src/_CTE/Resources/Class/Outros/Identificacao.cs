using System.Security.Cryptography;
using System.Xml.Serialization;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Class.Envolvidos;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Enums;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Class.Abstract;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Class.Outros
{
    /// <summary>
    /// #1218 Operação referente ao CT-e.
    /// </summary>
    public class Identificacao : IdentificacaoNFeCTe
    {
        /// <summary>
        /// Código do CFOP conforme tabela de CFOPs.
        /// </summary>
        public string CFOP { get; set; }

        /// <summary>
        /// Formato de Impressão Ex: 1(DACTE Retrato) 2(DACTE Paisagem).
        /// </summary>
        public int FormatoImpressao { get; set; }

        /// <summary>
        /// Tipo da Emissão do CT-e (Normal/Contingência).
        /// </summary>
        public TipoEmissao TipoEmissao { get; set; }

        /// <summary>
        /// Kind of CT-e. It decides which of the complement, voiding or substitution references
        /// apply.
        /// </summary>
        public TipoCTE TipoCTe { get; set; }

        /// <summary>
        /// Chave do CT-e Referenciado.
        /// </summary>
        public string ChaveCTEReferenciado { get; set; }

        /// <summary>
        /// Identificação do Municipio de envio do CT-e.
        /// </summary>
        public MunicipioUF MunicipioEnvio { get; set; }

        /// <summary>
        /// Tipo do Transporte.
        /// </summary>
        public TipoModal Modal { get; set; }

        /// <summary>
        /// Tipo do Serviço.
        /// </summary>
        public TipoServico TipoServico { get; set; }

        /// <summary>
        /// Informações do Municipio Inicial.
        /// </summary>
        public MunicipioUF MunicipioInicial { get; set; }

        /// <summary>
        /// Informações do Municipio Final.
        /// </summary>
        public MunicipioUF MunicipioFinal { get; set; }

        /// <summary>
        /// Indicador Se o Tomador Retira no Aeroporto.
        /// </summary>
        public bool Retira { get; set; }

        /// <summary>
        /// Detalhes da Retirada.
        /// </summary>
        public string DetalhesRetirada { get; set; }

        /// <summary>
        /// Indica Quem é o Responsavel do CT-e.
        /// </summary>
        public TipoTomador Tomador { get; set; }

        /// <summary>
        /// Informações do Outro tomador, só será usado Entrada e Saida.
        /// </summary>
        public OutrosTomador OutrosTomador { get; set; }
    }
}
