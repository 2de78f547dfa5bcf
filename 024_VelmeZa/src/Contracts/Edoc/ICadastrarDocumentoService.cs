/*
 * Declares a contract that takes a CadastrarDocumentoDto and returns its outcome as an
 * INotificationHandle.
 */
using VelmeZa.Contracts.NotificationHandle;
using VelmeZa.Dto.Edoc;

namespace VelmeZa.Contracts.Edoc;

public interface ICadastrarDocumentoService
{
    INotificationHandle CadastrarDocumento(CadastrarDocumentoDto cadastrarDocumento);
}
