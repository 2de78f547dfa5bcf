/*
 * Declares a contract with no parameters whose result comes back in an INotificationHandle.
 */
using VelmeZa.Contracts.NotificationHandle;

namespace VelmeZa.Contracts.Edoc;

public interface IConsultarPastasService
{
    INotificationHandle ConsultarPastas();
}
