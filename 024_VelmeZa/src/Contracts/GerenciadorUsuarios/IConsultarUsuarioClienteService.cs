/*
 * Declares a lookup keyed by an email string, answered through an INotificationHandle.
 */
using VelmeZa.Contracts.NotificationHandle;

namespace VelmeZa.Contracts.GerenciadorUsuarios;

public interface IConsultarUsuarioClienteService
{
    INotificationHandle ConsultarUsuarioCliente(string email);
}
