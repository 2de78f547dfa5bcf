namespace Mivorio.Empresarial.Dominio.Entidades
{
    /// <summary>
    /// A contact of the phone book (TBL_AGENDA_TELEFONICA) as the phone-book grid lists it; DS_TIPO "E" marks a
    /// line taken from a customer's or supplier's registration instead of the phone book.
    /// </summary>
    public class AgendaTelefonica
    {
        public string DS_TIPO { get; set; }

        public int CD_CONTATO { get; set; }

        public string dsContato { get; set; }

        public string nrDdd { get; set; }

        public string nrTelefone { get; set; }

        public string dsEmail { get; set; }

        public string dsEntidade { get; set; }
    }
}
