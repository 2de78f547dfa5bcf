/*
 * Contract with one parameterless method that returns a string from an integration call.
 */
namespace IntegradorPluggTo.Contracts.Access
{
    public interface ITokenAuthenticationService
    {
        string Integration();
    }
}
