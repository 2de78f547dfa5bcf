using RestSharp;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Net;
using System.Text.RegularExpressions;
using VelmeZa.Utils;

namespace VelmeZa.Services.Request
{
    /// <summary>
    /// Classe para definição/configuração de comportamento do objeto 
    /// de requisição RestSharp.RestRequest
    /// </summary>
    public sealed class ConfigureRest
    {
        /// <summary>
        /// Propriedade de acesso para obtenção do objeto de 
        /// RestSharp.RestRequest configurado pela classe
        /// </summary>
        public RestRequest RestRequestConfigured => _restRequestSettings;

        /// <summary>
        /// Construtor de configuração de objeto RestSharp.RestRequest
        /// </summary>
        /// <param name="restUrl">Endereço da API</param>
        /// <param name="restMethod">Método da API</param>
        public ConfigureRest(string restUrl, Method restMethod)
        {
            // The request must exist before the defaults run, since GenerateDefaultConfiguration
            // writes its RequestFormat.
            _restRequestSettings = new RestRequest(restUrl, restMethod);
            // Defaults come first, so calling the Configure...Custom methods afterwards overrides
            // them rather than the reverse.
            GenerateDefaultConfiguration();
            // This changes process-wide ServicePointManager settings, so every connection in the
            // application is affected, not just this request.
            ConfigureSslTls();
        }

        /// <summary>
        /// Campo de acesso auxiliar ao objeto de RestSharp.RestRequest configurado
        /// </summary>
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        internal readonly RestRequest _restRequestSettings;

        /// <summary>
        /// Atributo que define se será utilizada autenticação por Token do tipo Bearer
        /// </summary>
        public bool UsingBearer;

        /// <summary>
        /// Status Http consideros para uma requisição efetuada com sucesso
        /// </summary>
        public List<HttpStatusCode> ExpectedStatus;

        /// <summary>
        /// Método responsável por definir o formato de dados utilizado na requisição
        /// </summary>
        /// <param name="dateFormat">Formato de dados utilizado</param>
        public void ConfigureDataFormatCustom(DataFormat dateFormat) => _restRequestSettings.RequestFormat = dateFormat;

        /// <summary>
        /// Método responsável por definir os headers a serem utilizados na requisição
        /// </summary>
        /// <param name="headers">Headers</param>
        public void ConfigureHeaderCustom(Dictionary<string, string> headers)
        {
            // A null or empty dictionary leaves the request untouched. Duplicate keys across calls
            // are added again, not replaced.
            if (headers == null || headers.Count <= 0) return;
            headers.ToList().ForEach(x => _restRequestSettings.AddHeader(x.Key, x.Value));
        }

        /// <summary>
        /// Método responsável por definir se o envio do Token será do tipo Bearer
        /// </summary>
        /// <param name="bearer">Se o token será do tipo Bearer</param>
        public void ConfigureUsingBearerCustom(bool bearer) => UsingBearer = bearer;

        /// <summary>
        /// Método responsável por definir o envio do Token Bearer a ser consumido na requisição
        /// </summary>
        /// <param name="token">Token da URL</param>
        public void ConfigureBearerTokenCustom(string token)
        {
            // With no token, no Authorization header is added at all.
            if (ValidatingValues.ExistingValue(token) == false) return;
            // When UsingBearer is false the raw token is sent as the whole header value, so
            // ConfigureUsingBearerCustom must be called before this method.
            _restRequestSettings.AddHeader("Authorization", $"{(UsingBearer ? "Bearer " : string.Empty)}{token}");
        }

        /// <summary>
        /// Método responsável por definir os parâmetros a serem utilizados na resource da URL
        /// </summary>
        /// <param name="parameters">Parâmetros com seus respectivos valores</param>
        public void ConfigureParameterCustom(List<RestSharpMultipleParameter> parameters)
        {
            // Null or empty lists are ignored without touching the resource.
            if (parameters == null || parameters.Count == 0) 
                return;

            // Parâmetros GetOrPost vão na URL
            var getOrPostParams = parameters
                .Where(p => p.ParameterType == ParameterType.GetOrPost)
                .Select(p => $"{Uri.EscapeDataString(p.Key)}={Uri.EscapeDataString(p.Value?.ToString() ?? "")}")
                .ToList();

            // Adicionar à URL se houver parâmetros GET
            if (getOrPostParams.Any())
            {
                // Each call appends to the resource, so calling this twice with the same key
                // repeats it in the query string instead of replacing it.
                var currentResource = _restRequestSettings.Resource;
                // For example, keys "a" and "b c" with values "1" and "x&y" become
                // "a=1&b%20c=x%26y".
                var queryString = string.Join("&", getOrPostParams);
                // If the resource already has a query, the new pairs are joined with "&";
                // otherwise "?" starts the query.
                _restRequestSettings.Resource = currentResource + (currentResource.Contains("?") ? "&" : "?") + queryString;
            }

            // Outros tipos de parâmetros (Body, Headers, etc) continuam normais
            var otherParams = parameters.Where(p => p.ParameterType != ParameterType.GetOrPost);
            // Non-query parameters with the same name and type replace the earlier value instead
            // of being added twice.
            foreach (var param in otherParams)
            {
                var existingParam = _restRequestSettings.Parameters
                    .FirstOrDefault(x => x.Name == param.Key && x.Type == param.ParameterType);

                if (existingParam != null)
                    existingParam.Value = param.Value;
                else
                    _restRequestSettings.AddParameter(param.Key, param.Value, param.ParameterType);
            }
            
        } // ConfigureParameterCustom

        /// <summary>
        /// Método responsável por definir os parâmetros a serem utilizados na resource da URL
        /// </summary>
        /// <param name="parameters">Parâmetros com seus respectivos valores</param>
        public void ConfigureParameterCustom(RestSharpMultipleParameter parameters)
        {
            // A parameter with no value is skipped entirely, so it cannot be used to clear an
            // existing one.
            if (ValidatingValues.ExistingValue(parameters.Value) == false) return;

            // Se for Query String, adicionar manualmente no Resource
            if (parameters.ParameterType == ParameterType.GetOrPost)
            {
                // Unlike the list overload, this one replaces an existing query pair with the same
                // key.
                var currentResource = _restRequestSettings.Resource;
                
                // Remove parâmetro existente se já estiver na URL
                var paramPattern = $@"(?<=[?&]){Regex.Escape(Uri.EscapeDataString(parameters.Key))}=[^&]*&?";
                // The lookbehind keeps the "?" or "&" before the key. Removing "a=1&" from
                // "r?a=1&b=2" gives "r?b=2"; the trim handles a removed last pair, so "r?a=1"
                // becomes "r".
                currentResource = Regex.Replace(currentResource, paramPattern, "").TrimEnd('&', '?');
                
                // Adiciona o novo parâmetro
                var newParam = $"{Uri.EscapeDataString(parameters.Key)}={Uri.EscapeDataString(parameters.Value?.ToString() ?? "")}";
                // Continuing the example, setting "a" to "3" yields "r?b=2&a=3", so the replaced
                // pair moves to the end.
                _restRequestSettings.Resource = currentResource + (currentResource.Contains("?") ? "&" : "?") + newParam;
            }
            else
            {
                // Para outros tipos (Body, Header, RequestBody), usa o AddParameter normal
                var existingParam = _restRequestSettings.Parameters
                    .FirstOrDefault(x => x.Name == parameters.Key && x.Type == parameters.ParameterType);

                // Same-name, same-type parameters are overwritten in place.
                if (existingParam != null)
                    existingParam.Value = parameters.Value;
                else
                    _restRequestSettings.AddParameter(parameters.Key, parameters.Value, parameters.ParameterType);
            }
            
        } // ConfigureParameterCustom

        /// <summary>
        /// Método responsável por definir os atributos referente ao corpo da requisição
        /// </summary>
        /// <param name="jsonObject">Objeto de dados</param>
        /// <param name="parameterType">Tipo de parâmetro</param>
        public void ConfigureJsonObjectCustom(object jsonObject, ParameterType parameterType = ParameterType.RequestBody)
        {
            // A null object adds no body, while other values are always serialized with Newtonsoft
            // defaults.
            if (jsonObject == null) return;
            // The name "application/json" is passed as the parameter name, which RestSharp uses as
            // the content type for a RequestBody parameter.
            _restRequestSettings.AddParameter("application/json", Newtonsoft.Json.JsonConvert.SerializeObject(jsonObject), parameterType);
        }

        /// <summary>
        /// Método responsável por definir os dados de um objeto que sera enviado em um upload
        /// </summary>
        /// <param name="parameterName">Nome do parâmetro</param>
        /// <param name="hashObject">Array de hash do arquivo de upload</param>
        /// <param name="nameObject">Nome do arquivo</param>
        public void ConfigureFileObjectCustom(string parameterName, byte[] hashObject, string nameObject)
        {
            // Both the bytes and a file name are required, and a missing one skips the upload
            // silently. An empty array still passes.
            if (hashObject == null || ValidatingValues.ExistingValue(nameObject) == false) return;
            _restRequestSettings.AddFile(parameterName, hashObject, nameObject);
        }

        /// <summary>
        /// Método responsável por definir os dados de status http a serem considerados como respostas validas
        /// </summary>
        /// <param name="expectedStatus">Parâmetros com seus respectivos valores</param>
        public void ConfigureExpectedStatusCustom(List<HttpStatusCode> expectedStatus)
        {
            // An empty list keeps the current expected statuses (OK by default); a null list
            // throws here.
            if (expectedStatus.Count <= 0) return;
            // The caller's list is stored by reference, so later changes to it alter the accepted
            // statuses.
            ExpectedStatus = expectedStatus;
        }

        #region IN COMPONENT METHODS

        /// <summary>
        /// Método responsável por inserir os dados de configuração padrão
        /// </summary>
        internal void GenerateDefaultConfiguration()
        {
            // JSON is the default format; ConfigureDataFormatCustom can change it afterwards.
            _restRequestSettings.RequestFormat = DataFormat.Json;
            UsingBearer = false;
            // By default only 200 OK counts as success.
            ExpectedStatus = new List<HttpStatusCode> { HttpStatusCode.OK };
        }

        /// <summary>
        /// O trecho foi inserido para resolver problemas no TLS com os serviços utilizados.
        /// Pode ser movido para um arquivo de configuração global.
        /// </summary>
        internal void ConfigureSslTls()
        {
            // This assignment replaces the protocol set with TLS 1.2 alone instead of adding it,
            // which disables the other versions for the whole process.
            ServicePointManager.SecurityProtocol =
            SecurityProtocolType.Tls12;
            // The 100-continue handshake stays on for every ServicePoint the process creates
            // afterwards.
            ServicePointManager.Expect100Continue = true;
        }

        #endregion

    } // ConfigureRest

    /// <summary>
    /// Sobrescrita da classe Parameter, permitindo usar ParameterType como enum
    /// </summary>
    public class RestSharpMultipleParameter
    {
        /// <summary>
        /// Nome do parâmetro
        /// </summary>
        public string Key { get; private set; }

        /// <summary>
        /// Valor do parâmetro
        /// </summary>
        public string Value { get; private set; }

        /// <summary>
        /// Tipo do parâmetro
        /// </summary>
        public ParameterType ParameterType { get; private set; }

        /// <summary>
        /// Construtor da classe
        /// </summary>
        /// <param name="name">Nome do parâmetro</param>
        /// <param name="value">Valor do parâmetro</param>
        /// <param name="parameterType">Enumerador do tipo do parâmetro</param>
        public RestSharpMultipleParameter(string name, string value, ParameterType parameterType = ParameterType.RequestBody)
        {
            // The values are stored as given, and the query string builders turn a null Value into
            // an empty string.
            Key = name;
            Value = value;
            ParameterType = parameterType;
        }

    } // RestSharpMultipleParameter
} // VelmeZa
