using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Class.Abstract;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Enums;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Enums;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Class.Informacoes
{
    /// <summary>
    /// #754
    /// </summary>
    public class InformacoesProprietario : Pessoa
    {
        /// <summary>
        /// Registro Nacional de Transportador Rodoviário de Carga.
        /// </summary>
        public string RNTRC { get; set; }

        /// <summary>
        /// Tipo do Proprietário
        /// </summary>
        public TipoProprietario TipoProprietario { get; set; }

        /// <summary>
        /// Endereço do Proprietário.
        /// </summary>
        public MunicipioUF Municipio { get; set; }
    }
}
