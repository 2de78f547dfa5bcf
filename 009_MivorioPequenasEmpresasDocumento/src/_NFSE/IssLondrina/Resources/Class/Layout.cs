// Layout classes and enums that the code of this namespace uses, with the members it uses.
using System.Linq;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.IssLondrina.Resources.Extensions;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.IssLondrina.Resources.Class
{
    public partial class tcConsultarNfseServicoPrestadoEnvio
    {
        /// <summary>
        /// A plain request class with no XML attributes, so each property name is also the field
        /// name.
        /// </summary>
        public string ccm { get; set; }
        public string cnpj { get; set; }
        public string cpf { get; set; }
        public string senha { get; set; }
        public int numero_nfse { get; set; }
    }
    public partial class tcDescricaoCancelaNota
    {
        public string ccm { get; set; }
        public string cnpj { get; set; }
        public string cpf { get; set; }
        public string senha { get; set; }
        public int nota { get; set; }
        public string motivo { get; set; }
        public string email { get; set; }
    }
    public partial class tcDescricaoRps
    {
        public string ccm { get; set; }
        public string cnpj { get; set; }
        public string cpf { get; set; }
        public string senha { get; set; }
        public string aliquota { get; set; }
        public int servico { get; set; }
        public string situacao { get; set; }
        public string valor { get; set; }
        /// <summary>
        /// The @ prefix lets the C# keyword base serve as the property name; serialization and
        /// reflection see it simply as base.
        /// </summary>
        public string @base { get; set; }
        public string ir { get; set; }
        public string pis { get; set; }
        public string cofins { get; set; }
        public string csll { get; set; }
        public string inss { get; set; }
        public string retencao_iss { get; set; }
        public int incentivo_fiscal { get; set; }
        public string cod_municipio_prestacao_servico { get; set; }
        public string cod_pais_prestacao_servico { get; set; }
        public string cod_municipio_incidencia { get; set; }
        public string descricaoNF { get; set; }
        public int tomador_tipo { get; set; }
        public string tomador_cnpj { get; set; }
        public string tomador_email { get; set; }
        public string tomador_ie { get; set; }
        public string tomador_im { get; set; }
        public string tomador_razao { get; set; }
        public string tomador_endereco { get; set; }
        public string tomador_numero { get; set; }
        public string tomador_complemento { get; set; }
        public string tomador_bairro { get; set; }
        public string tomador_CEP { get; set; }
        public string tomador_cod_cidade { get; set; }
        public string tomador_fone { get; set; }
        public string tomador_ramal { get; set; }
        public string tomador_fax { get; set; }
        /// <summary>
        /// The RPS date is carried as three separate ints, for day, month and year, rather than as
        /// a DateTime.
        /// </summary>
        public int rps_num { get; set; }
        public string rps_serie { get; set; }
        public int rps_dia { get; set; }
        public int rps_mes { get; set; }
        public int rps_ano { get; set; }
    }
    public partial class tcEstruturaDescricaoErros
    {
        [System.Xml.Serialization.XmlAttribute]
        public string id { get; set; }
        /// <summary>
        /// Typed object, so it holds whatever the service puts there, and readers must check its
        /// runtime type before use.
        /// </summary>
        public object DescricaoProcesso { get; set; }
        public object DescricaoErro { get; set; }
    }
    public partial class tcRetornoNota
    {
        public int Resultado { get; set; }
        public string Nota { get; set; }
    }
    /// <summary>
    /// Cliente do serviço compilado do WSDL (WebService): os objetos do provedor vão copiados nos tipos
    /// do serviço (CastExtensions) e voltam o retorno e os parâmetros de saída (a lista de erros), nessa ordem.
    /// </summary>
    public partial class WebServiceLondrina : global::Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Class.WebService
    {
        public WebServiceLondrina(string wsdl, string serviceName, global::System.Security.Cryptography.X509Certificates.X509Certificate2 certificado) : base(wsdl, serviceName, certificado) { }

        /// <summary>
        /// Looks up the remote method by name, fills in the missing trailing arguments, converts
        /// every argument and then invokes the method.
        /// </summary>
        public override T ExecuteMethod<T>(string methodName, params object[] parameters)
        {
            var metodo = GetRemoteMethodInfo(methodName);
            // Pads the caller's arguments with nulls up to the method's parameter count, then
            // converts each slot to that parameter's type. For example, a 3-parameter method
            // called with 2 arguments gets a third null slot. Passing more arguments than the
            // method has parameters makes the array size negative, which throws OverflowException.
            var remotos = parameters.Concat(new object[metodo.GetParameters().Length - parameters.Length]).ToArray()
                .CastMany(metodo.GetParameters().Select(p => p.ParameterType).ToArray());
            // Invoke copies out and ref results back into remotos, so the slots after the caller's
            // arguments now hold output values. In the example above the result is { return value,
            // remotos[2] }. T must accept an object[], or the cast throws.
            return (T)(object)new[] { metodo.Invoke(WebServiceInstance, remotos) }.Concat(remotos.Skip(parameters.Length)).ToArray();
        }
    }
}
