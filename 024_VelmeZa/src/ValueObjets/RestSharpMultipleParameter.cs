using RestSharp;

namespace VelmeZa.ValueObjets
{

    /// <summary>
    /// Representa um parâmetro para ser utilizado na comunicação REST da api.
    /// </summary>
    public class RestSharpMultipleParameter
    {

        /// <summary>
        /// Obtém ou define a chave do parâmetro.
        /// </summary>
        public string Key { get; private set; }

        /// <summary>
        /// Obtém ou define o valor associado ao parâmetro.
        /// </summary>
        public string Value { get; private set; }

        /// <summary>
        /// Obtém ou define o tipo do parâmetro.
        /// </summary>
        public ParameterType ParameterType { get; private set; }

        /// <summary>
        /// Inicializa uma nova instância da classe <see cref="RestSharpMultipleParameter"/>.
        /// </summary>
        public RestSharpMultipleParameter(string name, string value, ParameterType parameterType = ParameterType.RequestBody)
        {
            // Stored as given. RestSharp's ParameterType decides whether this goes in the body,
            // the query or the form; the default is RequestBody.
            Key = name;
            Value = value;
            ParameterType = parameterType;
        }

    }
}
