using Mivorio.PequenasEmpresas.Utils.Resources.Enums;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Enums;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class
{
    /// <summary>
    /// Informações necessárias para realizar a inutilização de uma NFe/NFCe
    /// </summary>
    public class NFEInutilizar
    {
        /// <summary>
        /// Estado da UF
        /// </summary>
        public UnidadeFederativa UF { get; set; }

        /// <summary>
        /// Ano de Inutilização da NFe/NFCe
        /// </summary>
        public int Ano { get; set; }

        /// <summary>
        /// CNPJ de quem esta inutilizando a NFe/NFCe
        /// </summary>
        public string CNPJ { get; set; }

        /// <summary>
        /// Modelo da NFe/NFCe a ser inutilizado
        /// </summary>
        public TipoModelo Modelo { get; set; }

        /// <summary>
        /// Série da NFe/NFCe a ser inutilizado
        /// </summary>
        public string Serie { get; set; }

        /// <summary>
        /// Número da NFe/NFCe Inicial a ser Inutilizado
        /// </summary>
        public int NumeroNotaInicial { get; set; }

        /// <summary>
        /// Número da NFe/NFCe Finalizado a ser inutilizado
        /// </summary>
        public int NumeroNotaFinal { get; set; }

        /// <summary>
        /// Justificativa da Inutilização da NFe/NFCe
        ///
        /// Obs.: Mínimo de 15 caracteres e Máximo de 255 caracteres
        /// </summary>
        public string Justificativa { get; set; }
    }
}
