namespace IntegradorTerceiroDocFiscal.DTos.Nfse
{
    /// <summary>
    /// This is an array, so each address is its own element and no comma joining is needed.
    /// </summary>
    public class CampoExtraDTo
    {
        /// <summary>
        /// Adiciona todos os e-mails nessa propriedade, separando cada um deles por vírgula. Exemplo: [email1@dominio.example, email2@dominio.example, email3@dominio.example]
        /// </summary>
        public string[] CopiasEmail { get; set; }
    }
}
