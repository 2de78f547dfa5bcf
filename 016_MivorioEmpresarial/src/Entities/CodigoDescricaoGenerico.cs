namespace Mivorio.Empresarial.Entities
{
    /// <summary>A code with its description, as a combo box lists the values of a table or an enumeration.</summary>
    public class CodigoDescricaoGenerico
    {
        public int Codigo { get; set; }

        public string Descricao { get; set; }
    }
}
