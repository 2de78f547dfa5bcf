using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas
{
    public partial class OutrasNotasEmitidas
    {
        /// <summary>
        /// The import declaration (calviFen's DeclaracaoImportacao) the other note was issued for, as the other-notes screens pass it
        /// to ObterDeclaracaoImportacao. 026's SQL shows no column of TBL_NOTAS_EMITIDAS for it, so it is not mapped: the service
        /// that loads the note fills it; Nothing means no declaration.
        /// </summary>
        [NotColumn]
        public int? CodigoDeclaracaoImportacao { get; set; }
    }
}
