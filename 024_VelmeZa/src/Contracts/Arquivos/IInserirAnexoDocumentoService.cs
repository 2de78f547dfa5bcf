/*
 * Declares a contract that takes files as a read-only collection of byte arrays, with or without a
 * token string, and reports its outcome through an INotificationHandle.
 */
using System.Collections.Generic;
using VelmeZa.Contracts.NotificationHandle;

namespace VelmeZa.Contracts.Arquivos;

public interface IInserirAnexoDocumentoService
{
    INotificationHandle InserirAnexoDocumento(IReadOnlyCollection<byte[]> files);
    INotificationHandle InserirAnexoDocumento(IReadOnlyCollection<byte[]> files, string token);
}
