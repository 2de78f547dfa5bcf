/*
 * Wraps one AliquotaDTo holding municipal, state and federal rates.
 */
namespace IntegradorTerceiroDocFiscal.DTos.Nfse
{
    public class DetalhadoDTo
    {
        public AliquotaDTo Aliquota { get; set; }
    }
}
