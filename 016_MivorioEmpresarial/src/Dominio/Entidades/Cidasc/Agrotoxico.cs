namespace Mivorio.Empresarial.Dominio.Entidades.Cidasc
{
    /// <summary>A pesticide of the CIDASC register, as the pesticide search returns the one chosen.</summary>
    public class Agrotoxico
    {
        /// <summary>The pesticide's id in the CIDASC register, kept on the material.</summary>
        public int idAgrotoxico { get; set; }
    }
}
