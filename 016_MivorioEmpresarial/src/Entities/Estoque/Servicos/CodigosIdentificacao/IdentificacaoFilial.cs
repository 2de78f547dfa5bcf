namespace Mivorio.Empresarial.Entities.Estoque.Servicos.CodigosIdentificacao
{
    /// <summary>
    /// The identification code a service has at a branch (TBL_IDENTIFICACAO_FILIAL), as the identification codes screen
    /// lists them (its SELECT aliases the columns to these names).
    /// </summary>
    public class IdentificacaoFilial
    {
        public int Codigo { get; set; }

        public string Identificacao { get; set; }

        public int CodigoFilial { get; set; }

        public string Filial { get; set; }
    }
}
