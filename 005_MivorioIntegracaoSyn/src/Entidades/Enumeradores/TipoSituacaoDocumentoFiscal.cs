/*
 * Lists the situations a fiscal document can have, each tied to an explicit integer code from 0 to
 * 8.
 */
namespace Mivorio.IntegracaoSyn.Entidades.Enumeradores
{
    public enum TipoSituacaoDocumentoFiscal
    {
        /// <summary>
        /// Zero is this enum's default value, so an unset field reads as DocumentoRegular.
        /// </summary>
        DocumentoRegular = 0,
        DocumentoRegularExtemporâneo =1,
        DocumentoCancelado = 2,
        DocumentoCanceladoExtemporâneo = 3,
        NfeDenegada = 4,
        NFeNumeracaoInutilizada = 5,
        DocumentoFiscalComplementar = 6,
        DocumentoFiscalComplementarExtemporâneo = 7,
        DocumentoFiscalEmitidoComBaseEmRegimeEspecialOuNormaEspecífica = 8,

    }
}
