/*
 * Holds a name, value and RestSharp parameter type for one request parameter; the type defaults to
 * the request body when not given.
 */
using RestSharp;

namespace IntegradorPluggTo.ValueObjets
{
    public class RestSharpMultipleParameter
    {
        public string Key { get; private set; }
        public string Value { get; private set; }
        public ParameterType ParameterType { get; private set; }

        public RestSharpMultipleParameter(string name, string value, ParameterType parameterType = ParameterType.RequestBody)
        {
            Key = name;
            Value = value;
            ParameterType = parameterType;
        }
    }
}
