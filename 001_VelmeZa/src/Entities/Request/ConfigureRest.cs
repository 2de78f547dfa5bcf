/*
 * Builds one RestSharp RestRequest step by step. The constructor fixes the URL and method, sets
 * JSON format, no bearer prefix and OK as the only expected status, and forces TLS 1.2 for the
 * whole process. Callers then apply Configure* methods and take RestRequestConfigured. UsingBearer
 * must be set before ConfigureBearerTokenCustom, since the prefix is chosen when the header is
 * added. GetOrPost parameters are written into the resource's query string; other kinds are
 * updated or added by name and type.
 */
using VelmeZa.ValueObjets;
using Newtonsoft.Json;
using RestSharp;
using System.Collections.Generic;
using System.Diagnostics;
using System.Linq;
using System.Net;
using VelmeZa.Utils;
using HttpStatusCode = System.Net.HttpStatusCode;
using System;
using System.Text.RegularExpressions;

namespace VelmeZa.Entities.Request
{
    public sealed class ConfigureRest
    {
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        internal readonly RestRequest _restRequestSettings;

        /// <summary>
        /// Read only inside ConfigureBearerTokenCustom; changing it later does not alter a header
        /// already added.
        /// </summary>
        public bool UsingBearer;
        /// <summary>
        /// Starts as just OK and is replaced as a whole, never merged.
        /// </summary>
        public List<HttpStatusCode> ExpectedStatus;
        public RestRequest RestRequestConfigured
        {
            get { return _restRequestSettings; }
        }

        public ConfigureRest(string restUrl, Method restMethod)
        {
            _restRequestSettings = new RestRequest(restUrl, restMethod);

            // Defaults are set before the TLS settings, and both run on every construction.
            GenerateDefaultConfiguration();
            ConfigureSslTls();
        }

        public void ConfigureDataFormatCustom(DataFormat dateFormat)
            => _restRequestSettings.RequestFormat = dateFormat;

        public void ConfigureHeaderCustom(Dictionary<string, string> headers)
        {
            // A null or empty dictionary changes nothing; each pair becomes one header.
            if (headers is null || !(headers.Count > 0))
                return;

            headers.ToList().ForEach(x => _restRequestSettings.AddHeader(x.Key, x.Value));
        }

        public void ConfigureUsingBearerCustom(bool bearer)
            => UsingBearer = bearer;

        public void ConfigureBearerTokenCustom(string token)
        {
            if (!ValidatingValues.ExistingValue(token))
                return;

            // With UsingBearer true and token "abc" the header is "Bearer abc"; with false it is
            // just "abc".
            _restRequestSettings.AddHeader("Authorization", (UsingBearer ? "Bearer " : string.Empty) + token);
        }

        public void ConfigureParameterCustom(List<RestSharpMultipleParameter> parameters)
        {
            if (parameters == null || parameters.Count == 0)
                return;

            // GetOrPost parameters become escaped key=value pairs and a null value becomes empty;
            // for key "q" and value "a b" this gives "q=a%20b".
            var queryParams = parameters
                .Where(p => p.ParameterType == ParameterType.GetOrPost)
                .Select(p => Uri.EscapeDataString(p.Key) + "=" + Uri.EscapeDataString(p.Value?.ToString() ?? ""))
                .ToList();

            if (queryParams.Any())
            {
                var existing = _restRequestSettings.Resource;
                var appended = string.Join("&", queryParams);
                // Resource "notas" with pairs a=1 and b=2 becomes "notas?a=1&b=2"; if it already
                // has "?", pairs join with "&". Existing pairs are left in place, so a repeated
                // key appears twice.
                _restRequestSettings.Resource = existing + (existing.Contains("?") ? "&" : "?") + appended;
            }

            // Other parameter types are matched on name and type, so calling again with the same
            // key replaces the value instead of adding a second one.
            foreach (var param in parameters.Where(p => p.ParameterType != ParameterType.GetOrPost))
            {
                var existingParam = _restRequestSettings.Parameters
                    .FirstOrDefault(x => x.Name == param.Key && x.Type == param.ParameterType);

                if (existingParam != null)
                    existingParam.Value = param.Value;
                else
                    _restRequestSettings.AddParameter(param.Key, param.Value, param.ParameterType);
            }
        }

        public void ConfigureParameterCustom(RestSharpMultipleParameter parameters)
        {
            // Returns without change when ValidatingValues.ExistingValue rejects the value.
            if (!ValidatingValues.ExistingValue(parameters.Value))
                return;

            if (parameters.ParameterType == ParameterType.GetOrPost)
            {
                // An existing pair with the same key is removed first, so "r?a=1&b=2" set to a=3
                // gives "r?b=2&a=3" (each page of a paged query sends one "Pagina").
                var existing = Regex.Replace(_restRequestSettings.Resource, $@"(?<=[?&]){Regex.Escape(Uri.EscapeDataString(parameters.Key))}=[^&]*&?", "").TrimEnd('&', '?');
                var appended = Uri.EscapeDataString(parameters.Key) + "=" + Uri.EscapeDataString(parameters.Value?.ToString() ?? "");
                _restRequestSettings.Resource = existing + (existing.Contains("?") ? "&" : "?") + appended;
            }
            else
            {
                // Same update-or-add rule as the list overload, matched on name and type.
                var existingParam = _restRequestSettings.Parameters
                    .FirstOrDefault(x => x.Name == parameters.Key && x.Type == parameters.ParameterType);

                if (existingParam != null)
                    existingParam.Value = parameters.Value;
                else
                    _restRequestSettings.AddParameter(parameters.Key, parameters.Value, parameters.ParameterType);
            }
        }

        public void ConfigureJsonObjectCustom(object jsonObject, ParameterType parameterType = ParameterType.RequestBody)
        {
            if(jsonObject is null)
                return;

            // A null object is skipped; otherwise the serialized JSON is added under the name
            // "application/json" with the given type, the request body by default.
            _restRequestSettings.AddParameter("application/json", JsonConvert.SerializeObject(jsonObject), parameterType);
        }

        public void ConfigureFileObjectCustom(string parameterName, byte[] hashObject, string nameObject)
        {
            // Skipped when the bytes are null or ValidatingValues.ExistingValue rejects the file
            // name.
            if (hashObject is null || !ValidatingValues.ExistingValue(nameObject))
                return;

            _restRequestSettings.AddFile(parameterName, hashObject, nameObject);
        }

        public void ConfigureExpectedStatusCustom(List<HttpStatusCode> expectedStatus)
        {
            // An empty list keeps the previous statuses.
            if (!(expectedStatus.Count > 0))
                return;

            ExpectedStatus = expectedStatus;
        }

        internal void GenerateDefaultConfiguration()
        {
            _restRequestSettings.RequestFormat = DataFormat.Json;
            UsingBearer = false;
            ExpectedStatus = new List<HttpStatusCode>() { HttpStatusCode.OK };
        }

        internal void ConfigureSslTls()
        {
            // ServicePointManager is process-wide, so each new ConfigureRest sets TLS 1.2 for
            // every ServicePointManager-based connection in the application, not just this
            // request.
            ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12;

            // Also process-wide: POST requests send "Expect: 100-continue" and wait for the server
            // before sending the body.
            ServicePointManager.Expect100Continue = true;
        }
    }
}
