/*
 * Declares a contract that takes a CadastrarDocumentoComAnexoDto and reports the outcome through
 * an INotificationHandle.
 */
using VelmeZa.Contracts.NotificationHandle;
using VelmeZa.Dto.Edoc;

namespace VelmeZa.Contracts.Edoc;

public interface ICadastrarDocumentoComAnexoService
{
    INotificationHandle CadastrarDocumentoComAnexo(
        CadastrarDocumentoComAnexoDto cadastrarDocumento
    );
}
