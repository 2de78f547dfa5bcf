/*
 * Line record for a person or company, marked by "A": identity and federal registration, address,
 * phone, tax characteristics and web contacts. Every property is tagged with its
 * GeradorArquivoTexto value kind.
 */
using Mivorio.GeradorArquivoTexto;
using Mivorio.IntegracaoSyn.Entidades.Enumeradores;
using System;

namespace Mivorio.IntegracaoSyn.Entidades.Lancamentos.Base
{
    public class Pessoa : ConteudoLinha
    {
        [ValorTexto]
        public string Identificador { get; } = "A";

        [ValorTexto]
        public string NomePessoa { get; set; }

        /// <summary>
        /// Non-nullable. An unset value is 0, which is not a TipoInscricaoFederal member (1 to 4),
        /// so it must be assigned.
        /// </summary>
        [ValorNumerico]
        public TipoInscricaoFederal TipoInscricaoFederal { get; set; }

        [ValorTexto]
        public string InscricaoFederal { get; set; }

        [ValorData]
        public DateTime? DataNascimento { get; set; }

        /// <summary>
        /// Get-only with an initializer, so in this class it is always Normal, even though the type
        /// allows null.
        /// </summary>
        [ValorNumerico]
        public TipoFornecedor? TipoFornecedor { get; } = Enumeradores.TipoFornecedor.Normal;

        [ValorTexto]
        public string Suframa { get; set; }

        #region Endereço

        [ValorTexto]
        public string Logradouro { get; set; }

        [ValorTexto]
        public string Endereco { get; set; }

        /// <summary>
        /// Nullable; stays null when no number is given.
        /// </summary>
        [ValorNumerico]
        public int? NumeroEndereco { get; set; }

        [ValorTexto]
        public string Complemento { get; set; }

        [ValorTexto]
        public string Bairro { get; set; }

        [ValorTexto]
        public string SiglaEstado { get; set; }

        [ValorTexto]
        public string CodigoRais { get; set; }

        [ValorTexto]
        public string Cep { get; set; }

        #endregion

        #region Contato

        /// <summary>
        /// Area code and number are kept in separate nullable ints.
        /// </summary>
        [ValorNumerico]
        public int? Ddd { get; set; }

        /// <summary>
        /// An int holds at most 2,147,483,647, so a nine-digit number fits but a ten-digit one
        /// above that limit cannot be stored.
        /// </summary>
        [ValorNumerico]
        public int? Telefone { get; set; }

        #endregion

        #region Caracteristicas

        [ValorDecimal]
        public decimal? AliquotaSimplesNacional { get; set; }

        /// <summary>
        /// Non-nullable bool; an unset value means false.
        /// </summary>
        [ValorBoleano]
        public bool ProdutorRural { get; set; }

        [ValorTexto]
        public string InscricaoProdutor { get; set; }

        [ValorTexto]
        public string InscricaoEstadual { get; set; }

        [ValorTexto]
        public string InscricaoMunicipal { get; set; }

        [ValorTexto]
        public string AtividadeFederal { get; set; }

        #endregion

        [ValorTexto]
        public string Email { get; set; }

        [ValorTexto]
        public string PaginaInternet { get; set; }
    }
}
