/*
 * Declares evaluation of a text arithmetic expression to a double.
 */
namespace Tecnologia.Application.Interfaces
{
    public interface IMathParserService
    {
        double Resolve(string expression);
    }
}
