/*
 * Declares a contract with one method, Integration, that returns a string.
 */
namespace VelmeZa.Contracts.Access;

public interface ITokenAuthenticationService
{
    string Integration();
}
