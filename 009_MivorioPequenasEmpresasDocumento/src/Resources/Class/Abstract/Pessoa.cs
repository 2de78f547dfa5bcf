namespace Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Class.Abstract
{
    /// <summary>Pessoa física ou jurídica envolvida no documento (emitente, remetente, tomador...).</summary>
    public abstract class Pessoa
    {
        /// <summary>CNPJ (14 dígitos) ou CPF (11 dígitos), só os dígitos.</summary>
        public string CNPJCPF { get; set; }
        public string NomeRazaoSocial { get; set; }
        public string NomeFantasia { get; set; }
        public string IE { get; set; }
        public string Telefone { get; set; }
        public string Email { get; set; }
    }
}
