namespace dalroLor_DDA.ServicosBancarios.Segmento_Safra
{
    /// <summary>
    /// Header record of the return file. Every field is kept as a string, and this class parses and
    /// validates nothing. Fields whose comments say REMESSA or list several banks hold whatever the
    /// filling code puts there.
    /// </summary>
    public class RetornoSafraHeader
    {
        /// <summary>
        /// Registro Header
        /// Valor: 0
        /// </summary>
        public string CodigoRegistro { get; set; }

        /// <summary>
        /// Código de remessa/Retorno
        /// VALOR: 1
        /// </summary>
        public string CodigoArquivo { get; set; }

        /// <summary>
        /// Identificação da Remessa
        /// REMESSA
        /// </summary>
        public string IdentArquivo { get; set; }

        /// <summary>
        /// Tipo de Serviço
        /// </summary>
        public string CodigoServico { get; set; }

        /// <summary>
        /// Edens de Serviço
        /// </summary>
        public string EdensServico { get; set; }

        /// <summary>
        /// Número da Conta Corrente
        /// </summary>
        public string NumeroConta { get; set; }

        /// <summary>
        /// Código da Agencia para o cliente
        /// </summary>
        public string CodigoAgencia { get; set; }

        /// <summary>
        /// Nome do Cliente
        /// </summary>
        public string NomeCliente { get; set; }

        /// <summary>
        /// Código do Banco (Emissor)
        /// 422 / 215 / 748
        /// </summary>
        public string BancoDepositante { get; set; }

        /// <summary>
        /// Nome do Banco (Depositante)
        /// SAFRA / COOPERATIVA / SICREDI
        /// </summary>
        public string NomeBanco { get; set; }

        /// <summary>
        /// Data de Geração / Existe
        /// </summary>
        public string DataGeracao { get; set; }

        /// <summary>
        /// CPF ou CNPJ do depositante
        /// </summary>
        public string CPFCNPJCliente { get; set; }

        /// <summary>
        /// Data Atual / Data do Crédito
        /// </summary>
        public string DataAtual { get; set; }

        /// <summary>
        /// Número do arquivo sequencial (Retorno)
        /// </summary>
        public string NumeroArquivo { get; set; }

        /// <summary>
        /// Número Sequencial do Registro no Arquivo (Retorno)
        /// </summary>
        public string NumeroSequencial { get; set; }
    }
}
