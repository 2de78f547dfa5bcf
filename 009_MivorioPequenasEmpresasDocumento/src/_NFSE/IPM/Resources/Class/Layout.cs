// Layout classes and enums that the code of this namespace uses, with the members it uses.
namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.IPM.Resources.Class
{
    public partial class ListaNfse
    {
        /// <summary>
        /// None of these classes carries XmlType or XmlRoot, so their elements are written with no
        /// namespace and named exactly like the lower-case properties.
        /// </summary>
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.IPM.Resources.Class.ListaNfseNfse nfse { get; set; }
    }
    public partial class ListaNfseNfse
    {
        /// <summary>
        /// id goes on the nfse start tag as an attribute.
        /// </summary>
        [System.Xml.Serialization.XmlAttribute]
        public string id { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.IPM.Resources.Class.ListaNfseNfseNF nf { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.IPM.Resources.Class.ListaNfseNfsePrestador prestador { get; set; }
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.IPM.Resources.Class.ListaNfseNfseTomador tomador { get; set; }
        /// <summary>
        /// XmlElement on an array drops the wrapper element: each entry becomes its own itens
        /// element directly under nfse, and a null array writes none.
        /// </summary>
        [System.Xml.Serialization.XmlElement("itens")]
        public global::Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.IPM.Resources.Class.ListaNfseNfseLista[] itens { get; set; }
    }
    public partial class ListaNfseNfseLista
    {
        /// <summary>
        /// Every field, amounts and rates included, is a string, so the number format is whatever
        /// the caller puts in; a null string is left out.
        /// </summary>
        public string codigo_item_lista_servico { get; set; }
        public string descritivo { get; set; }
        public string aliquota_item_lista_servico { get; set; }
        public string situacao_tributaria { get; set; }
        public string valor_tributavel { get; set; }
        public string valor_deducao { get; set; }
        public string valor_issrf { get; set; }
        public string unidade_quantidade { get; set; }
        public string unidade_valor_unitario { get; set; }
        public string tributa_municipio_prestador { get; set; }
        public string codigo_local_prestacao_servico { get; set; }
        public string unidade_codigo { get; set; }
    }
    public partial class ListaNfseNfseNF
    {
        /// <summary>
        /// The totals are strings as well and are sent exactly as given.
        /// </summary>
        public string valor_total { get; set; }
        public string valor_desconto { get; set; }
        public string valor_ir { get; set; }
        public string valor_inss { get; set; }
        public string valor_contribuicao_social { get; set; }
        public string valor_rps { get; set; }
        public string valor_pis { get; set; }
        public string valor_cofins { get; set; }
        public string observacao { get; set; }
        public string numero { get; set; }
    }
    public partial class ListaNfseNfsePrestador
    {
        public string cpfcnpj { get; set; }
        public string cidade { get; set; }
    }
    public partial class ListaNfseNfseTomador
    {
        public string tipo { get; set; }
        public string cpfcnpj { get; set; }
        public string ie { get; set; }
        public string nome_razao_social { get; set; }
        public string sobrenome_nome_fantasia { get; set; }
        public string logradouro { get; set; }
        public string email { get; set; }
        public string numero_residencia { get; set; }
        public string complemento { get; set; }
        public string ponto_referencia { get; set; }
        public string bairro { get; set; }
        public string cidade { get; set; }
        public string cep { get; set; }
        public string ddd_fone_comercial { get; set; }
        public string fone_comercial { get; set; }
        public string ddd_fone_residencial { get; set; }
        public string fone_residencial { get; set; }
        public string ddd_fax { get; set; }
        public string fone_fax { get; set; }
    }
    /// <summary>Envia o arquivo FileToUpload a Url por upload (multipart/form-data), com os campos de Nvc e os valores de Header no cabeçalho; dá o texto da resposta.</summary>
    public partial class NfseUploadArquivo
    {
        public string Url { get; set; }
        public string FileToUpload { get; set; }
        public string FileParameter { get; set; }
        public string ContentType { get; set; }
        public global::System.Collections.Specialized.NameValueCollection Nvc { get; set; }
        public global::System.Collections.Specialized.NameValueCollection Header { get; set; }
        /// <summary>
        /// Builds the whole multipart body by hand: the form fields first, then a single file part,
        /// then the closing boundary. It returns the response text boxed as object.
        /// </summary>
        public object HttpUploadFile()
        {
            // The boundary is built from the clock's tick count in hex; for example, 255 ticks
            // would give ----ff. Multipart requires that this string not occur inside any part.
            var limite = "----" + global::System.DateTime.Now.Ticks.ToString("x");
            var pedido = global::System.Net.WebRequest.Create(Url);
            pedido.Method = "POST";
            pedido.ContentType = "multipart/form-data; boundary=" + limite;
            // Enumerating a NameValueCollection yields its keys, and a key with several values
            // gets them joined by commas. Header and Nvc must not be null, or this foreach throws.
            foreach (string nome in Header)
                pedido.Headers[nome] = Header[nome];
            var campos = new global::System.Text.StringBuilder();
            foreach (string nome in Nvc)
                campos.Append("--" + limite + "\r\nContent-Disposition: form-data; name=\"" + nome + "\"\r\n\r\n" + Nvc[nome] + "\r\n");
            // This opens the file part only. Path.GetFileName sends just the last path segment, so
            // C:\temp\lote.xml goes out as lote.xml. The file's bytes must follow this blank line
            // directly.
            campos.Append("--" + limite + "\r\nContent-Disposition: form-data; name=\"" + FileParameter + "\"; filename=\"" + global::System.IO.Path.GetFileName(FileToUpload) + "\"\r\nContent-Type: " + ContentType + "\r\n\r\n");
            using (var corpo = pedido.GetRequestStream())
            {
                // The write order is fixed: the UTF-8 header text, then the raw file read whole
                // into memory, then CRLF and the closing --boundary--. The leading CRLF of that
                // last piece is what ends the file part.
                foreach (var parte in new[] { global::System.Text.Encoding.UTF8.GetBytes(campos.ToString()), global::System.IO.File.ReadAllBytes(FileToUpload), global::System.Text.Encoding.ASCII.GetBytes("\r\n--" + limite + "--\r\n") })
                    corpo.Write(parte, 0, parte.Length);
            }
            // GetResponse sends the request and waits; disposing the reader closes the response
            // stream.
            using (var resposta = new global::System.IO.StreamReader(pedido.GetResponse().GetResponseStream()))
                return resposta.ReadToEnd();
        }
    }
}
