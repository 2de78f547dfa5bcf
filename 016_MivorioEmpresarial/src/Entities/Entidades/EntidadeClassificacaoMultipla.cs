namespace Mivorio.Empresarial.Entities.Entidades
{
    /// <summary>One of the classifications of an entity that has several (TBL_ENTIDADES_CLASSIFICACAO_MULTIPLA).</summary>
    public class EntidadeClassificacaoMultipla
    {
        public int CodigoEntidade { get; set; }

        /// <summary>The screens also name the entity the customer.</summary>
        public int CodigoCliente => CodigoEntidade;

        public int CodigoClassificacao { get; set; }
        public string DescricaoClassificacao { get; set; }
    }
}
