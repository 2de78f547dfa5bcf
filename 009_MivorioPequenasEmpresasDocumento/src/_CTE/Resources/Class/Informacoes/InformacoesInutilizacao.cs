using Mivorio.PequenasEmpresas.Utils.Resources.Enums;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Class.Informacoes
{
    /// <summary>
    /// 852
    /// </summary>
    public class InformacoesInutilizacao
    {
        /// <summary>
        /// Código do Estado
        /// </summary>
        public UnidadeFederativa UF { get; set; }

        /// <summary>
        /// Ano em que está sendo pedido a inutilização
        /// </summary>
        public short AnoInutilizacao { get; set; }

        /// <summary>
        /// CNPJ do emitente
        /// </summary>
        public string CNPJ { get; set; }

        /// <summary>
        /// Modelo do documento fiscal
        /// </summary>
        public int Modelo { get; set; }

        /// <summary>
        /// Série do CT-e
        /// </summary>
        public int Serie { get; set; }

        /// <summary>
        /// Número Inicial
        /// </summary>
        public int NumeroInicial { get; set; }

        /// <summary>
        /// Número Final
        /// </summary>
        public int NumeroFinal { get; set; }

        /// <summary>
        /// Justificativa da Inutilização
        /// Deve ter no mínimo 15 letras e no máximo 255.
        /// </summary>
        public string Justificativa { get; set; }
    }
}
