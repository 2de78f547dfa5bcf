using System.Collections.Generic;

namespace Mivorio.Empresarial.Dominio.Entidades.ImportacaoNfseNotaEntrada
{
    /// <summary>One NFS-e read from the files chosen on frm_Importar_NFSe_NotaFiscal_Entrada (service invoices received, imported as purchase notes), shown as a grid row.</summary>
    public class NfseImportacao
    {
        /// <summary>Row key of the grid (its "Id" column).</summary>
        public long Id { get; set; }
        public long IdNaGrid { get; set; }
        public int Codigo { get; set; }
        public string ChaveNfse { get; set; }
        /// <summary>True when the document of the other party is a CNPJ, false for a CPF.</summary>
        public bool BoolCnpj { get; set; }
        /// <summary>True when the note was already imported; such notes are skipped.</summary>
        public bool NotaDuplicada { get; set; }
        public int? CodigoFornecedor { get; set; }
        public string NomeFornecedor { get; set; }
        /// <summary>CNPJ of the recipient (this company), matched against the registered branch.</summary>
        public string CnpjDestinatario { get; set; }
        public decimal Valor { get; set; }
        public System.DateTime? DataEntrada { get; set; }
        public DadosCadastrarParte DadosCadastrarFornecedor { get; set; }
        public List<NfseImportacaoItem> Itens { get; set; } = new List<NfseImportacaoItem>();
    }

    /// <summary>Registration data of the other party of the note, taken from the file.</summary>
    public class DadosCadastrarParte
    {
        public string Cnpj { get; set; }
        public string InscricaoMunicipal { get; set; }
        public string Endereco { get; set; }
        public string EnderecoNumero { get; set; }
        public string Complemento { get; set; }
        public string Bairro { get; set; }
        public string Cep { get; set; }
        public string Email { get; set; }
    }
}
