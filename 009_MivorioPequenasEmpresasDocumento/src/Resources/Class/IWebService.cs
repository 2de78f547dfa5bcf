namespace Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Class
{
    /// <summary>Cliente de um web service: chama o método pelo nome com os parâmetros dados.</summary>
    public interface IWebService
    {
        T ExecuteMethod<T>(string methodName, params object[] parameters);
    }
}
