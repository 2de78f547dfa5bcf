using System;

namespace Mivorio.Empresarial.Negocios.Dtos
{
    /// <summary>An NBS (service nomenclature) record as frm_Materiais_NBS binds it to its fields.</summary>
    public class MaterialNbsDto
    {
        /// <summary>Empty for a record not yet saved.</summary>
        public int? Codigo { get; set; }
        public string NumeroNbs { get; set; }
        public string DescricaoNbs { get; set; }
        public string CodigoCapitulo { get; set; }
        public string DescricaoAliquota { get; set; }
        /// <summary>Approximate tax burden (%) printed on invoices.</summary>
        public decimal? AliquotaTributosNotaFiscal { get; set; }
        /// <summary>Approximate tax burden (%) for imported services.</summary>
        public decimal? AliquotaTributosNotaFiscalImportacao { get; set; }
        public int? CodigoUsuarioCadastro { get; set; }
        public DateTime? DataCadastro { get; set; }
        public int? CodigoUsuarioAtualizou { get; set; }
        public DateTime? DataAtualizacao { get; set; }
    }
}
