using System;

namespace Mivorio.Empresarial.Entities.Estoque
{
    /// <summary>
    /// The parameters of the stock recalculation procedure for a document (company, branch, origin of
    /// the document, its entry code and the kardex date), named as the procedure's parameters.
    /// </summary>
    public class DadosProcedureParametrosCalculaEstoque
    {
        public int CD_EMPRESA { get; set; }
        public int CD_FILIAL { get; set; }
        /// <summary>Origin of the document in the kardex (43 for a complementary note of services).</summary>
        public int CD_ORIGEM { get; set; }
        public int CD_LANCAMENTO { get; set; }
        public DateTime DT_KARDEX { get; set; }
    }
}
