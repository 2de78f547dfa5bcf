using System;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Class.Coletas
{
    /// <summary>
    /// #827
    /// </summary>
    public class OrdensColeta
    {
        /// <summary>
        /// Série da Ordem de Coleta. Utilizar 001, se não houver na ordem ".
        /// </summary>
        public string Serie { get; set; }

        /// <summary>
        /// Número da Ordem.
        /// </summary>
        public int NumeroOrdem { get; set; }
        /// <summary>
        /// Issue date of the collection order. It defaults to DateTime.MinValue.
        /// </summary>
        public DateTime DataEmissao { get; set; }

        /// <summary>
        /// Dados do Emissor da Ordem de Coleta.
        /// </summary>
        public EmissorOrdemColeta EmissorOrdemColeta { get; set; }
    }
}
