using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Class.Abstract;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Enums;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class
{
    /// <summary>
    /// Classe para informar os dados do Emitente
    /// </summary>
    public class Emitente : Pessoa
    {
        /// <summary>
        /// Issuer's own address. Unlike Destinatario and LocalEntregaRetirada, which expose it as
        /// Endereco, here it is named EnderecoEmitente, so code that maps both parties cannot treat
        /// them uniformly by property name.
        /// </summary>
        public Endereco EnderecoEmitente { get; set; }

        /// <summary>
        /// Informar a IE do substituto:
        ///
        /// O campo deverá ser preenchido com a Inscrição Estadual do 
        /// contribuinte substituto tributário
        ///
        /// CAMPO OPCIONAL
        /// </summary>
        public string IESubstituto { get; set; }

        /// <summary>
        /// Inscrição Municipal
        ///
        /// CAMPO OPCIONAL
        /// </summary>
        public string IM { get; set; }

        /// <summary>
        /// CNAE Fiscal
        /// 
        /// Campo opcional. Campo de informação dos códigos do CNAE Fiscal, sem o sinal gráfico de “/” e “-” de 
        /// formatação, a ser criado para obrigação do Simples Nacional
        ///
        /// Obs.: Será validado que o CNAE informado deve estar cadastrado na SEFAZ 
        /// como sendo da atividade econômica de prestação de serviços
        ///
        /// CAMPO OPCIONAL
        /// </summary>
        public string CNAE { get; set; }

        /// <summary>
        /// Regime tributário do emitente
        /// </summary>
        public RegimeTributario RegimeTributario { get; set; }
    }
}
