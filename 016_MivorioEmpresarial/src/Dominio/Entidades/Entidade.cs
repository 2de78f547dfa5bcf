namespace Mivorio.Empresarial.Dominio.Entidades
{
    /// <summary>The contact data of a customer or supplier (TBL_ENTIDADES) the phone book lists beside its own contacts.</summary>
    public class Entidade
    {
        /// <summary>"E": the line comes from the registration of an entity.</summary>
        public string DS_TIPO { get; set; }

        public string dsFantasia { get; set; }

        public string nrDdd { get; set; }

        public string nrTelefone { get; set; }

        public string dsEmail { get; set; }

        public string dsEntidade { get; set; }
    }
}
