/*
 * Adds nothing to the base response; it gives the document-with-attachment call its own result
 * type.
 */
namespace VelmeZa.Entities.Edoc
{
    public class CadastrarDocumentoComAnexoResponse : CadastrarDocumentoResponse
    {
    }
}
