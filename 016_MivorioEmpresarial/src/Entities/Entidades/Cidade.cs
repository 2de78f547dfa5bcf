namespace Mivorio.Empresarial.Entities.Entidades
{
    /// <summary>A city (TBL_ENDERECO_CIDADES) with its state.</summary>
    public class Cidade
    {
        public int Codigo { get; set; }
        public string Descricao { get; set; }
        public string UF { get; set; }

        /// <summary>The city's state (TBL_ENDERECO_ESTADOS.CD_ESTADO).</summary>
        public int CodigoEstado { get; set; }
    }
}
