using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Class.Abstract;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Class.Coletas
{
    /// <summary>
    /// #829
    /// </summary>
    public class EmissorOrdemColeta : Pessoa
    {
        /// <summary>
        /// Código interno de Uso da Transportadora.
        /// </summary>
        public int CodigoInterno { get; set; }

        /// <summary>
        /// Código do Município do Emitente Preencher com Código do IBGE, exceto para as operações de exportação utilizar EX.
        /// </summary>
        public MunicipioUF Municipio { get; set; }
    }

}
