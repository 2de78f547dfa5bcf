namespace Mivorio.Empresarial.Dominio.Entidades
{
    /// <summary>A purchase request (TBL_COMPRAS_SOLICITACAO) as the purchase reports show its requester.</summary>
    public class ComprasSolicitacao
    {
        public int cdSolicitacao { get; set; }
        public string dsSolicitante { get; set; }
    }

    /// <summary>A management contract (TBL_CONTRATOS_GESTAO) as its invoice generation reads it: the city the service is provided in.</summary>
    public class ContratoGestao
    {
        public int cdContrato { get; set; }
        public int? cdCidade { get; set; }
    }
}
