namespace Mivorio.Empresarial.Entities.Entidades
{
    /// <summary>One of an entity's delivery addresses (TBL_ENTIDADES_ENDERECO_ENTREGA), by item.</summary>
    public class EntidadeEnderecoEntrega
    {
        public int CodigoEntidade { get; set; }
        public int CodigoItem { get; set; }

        /// <summary>The address in one line: street, number, complement, district.</summary>
        public string DescricaoEndereco { get; set; }
    }
}
