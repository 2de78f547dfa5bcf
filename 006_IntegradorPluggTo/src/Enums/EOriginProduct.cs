/*
 * Product origin codes: the first three take 0, 1 and 2, then NacionalComPPB is 4 and
 * ImportacaoDiretaSemSimilarNacional is 6, leaving 3 and 5 unnamed.
 */
namespace IntegradorPluggTo.Enums
{
    public enum EOriginProduct
    {
        ProcedenciaNacional,
        ImportacaoDireta,
        EstrangeriaAdquiridomercadoInterno,
        NacionalComPPB = 4,
        ImportacaoDiretaSemSimilarNacional = 6
    }
}
