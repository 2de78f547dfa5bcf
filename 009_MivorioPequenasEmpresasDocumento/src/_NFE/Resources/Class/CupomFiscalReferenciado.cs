namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class
{
    /// <summary>
    /// Reference to a fiscal coupon issued by an ECF, identified by document model, the ECF
    /// sequential order number and the operation order counter.
    /// </summary>
    public class CupomFiscalReferenciado
    {
        /// <summary>
        /// Código do modelo do documento fiscal
        /// </summary>
        public string Modelo { get; set; }

        /// <summary>
        /// Número do Ordem Sequencial do ECF
        /// </summary>
        public int Numero { get; set; }

        /// <summary>
        /// Número do Contador de Ordem de Operação
        /// </summary>
        public int NumeroContador { get; set; }
    }
}
