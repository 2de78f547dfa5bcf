/*
 * Queries the registered XML records of fiscal documents for a CNPJ and an issue-date range, reads
 * every page the API reports and returns all the records together on the notification handle.
 * ConsultaRegistroXml chooses the endpoint and HTTP method from the document type and fetches a
 * token. It then builds one request through GenerateConfigureRest and GenerateParameters, and
 * ExecuteConsulta sends that same configuration once per page, deserializing each response with
 * ProcessApiResponse. Exceptions are caught and recorded as failures, so the handle is returned on
 * every path.
 */
using VelmeZa.Contracts.Access;
using VelmeZa.Contracts.NotificationHandle;
using VelmeZa.Contracts.Q_Drive;
using VelmeZa.Contracts.Request;
using VelmeZa.Entities.Q_Drive;
using VelmeZa.Entities.Request;
using VelmeZa.Exceptions;
using VelmeZa.Utils;
using VelmeZa.Utils.Enums;
using VelmeZa.ValueObjets;
using Newtonsoft.Json;
using RestSharp;
using System;
using System.Collections.Generic;

namespace VelmeZa.Services.Q_Drive
{

    /// <summary>
    /// Implementa o contrato de <see cref="IConsultaRegistroXmlService"/>
    /// </summary>
    public class ConsultaRegistroXmlService : IConsultaRegistroXmlService
    {

        private readonly IApiRest _apiRest;

        private readonly INotificationHandle _notification;

        private readonly ITokenAuthenticationService _tokenService;

        public ConsultaRegistroXmlService(IApiRest apiRest, INotificationHandle notification, ITokenAuthenticationService tokenService)
        {
            _apiRest = apiRest ?? throw new ArgumentNullException(nameof(apiRest));
            _notification = notification ?? throw new ArgumentNullException(nameof(notification));
            _tokenService = tokenService ?? throw new ArgumentNullException(nameof(tokenService));
        }

        /// <summary>
        /// Consulta o registro XML de documentos fiscais.
        /// </summary>
        public INotificationHandle ConsultaRegistroXml(DateTime dataInicio, DateTime dataFinal, string cnpj, DocFiscais docfiscal)
        {
            try
            {
                Endpoints endpoint;
                Method typeRequest;

                // Nfe is queried with POST, while Nfse and Cte use GET. Any other DocFiscais value
                // throws ArgumentException, which the general catch below turns into an "Erro
                // Geral" failure.
                switch (docfiscal)
                {
                    case DocFiscais.Nfe:
                        endpoint = Endpoints.ConsultaNfeRegistroXml;
                        typeRequest = Method.POST;
                        break;
                    case DocFiscais.Nfse:
                        endpoint = Endpoints.ConsultaNfseRegistroXml;
                        typeRequest = Method.GET;
                        break;
                    case DocFiscais.Cte:
                        endpoint = Endpoints.ConsultaCteRegistroXml;
                        typeRequest = Method.GET;
                        break;
                    default:
                        throw new ArgumentException($"Documento fiscal não suportado: {docfiscal}");
                }

                var token = _tokenService.Integration();

                // Stops before any request is made when the handle already holds a failure or the
                // token is null or blank, returning the handle without a value.
                if (_notification.ExistingFailure || !ValidatingValues.ExistingValue(token))
                    return _notification;

                // Retorna uma configuração com parametros para serem processado pelo endpoint.
                var requestConfiguration = GenerateConfigureRest(token, dataInicio, dataFinal, cnpj, endpoint, typeRequest);

                var registros = ExecuteConsulta(requestConfiguration, token, dataInicio, dataFinal, cnpj);

                // Records from every page are stored together as a single value.
                _notification.AddNotificationValue(registros);
            }
            catch (JsonException ex)
            {
                // An error on any page aborts the whole query, and records already gathered from
                // earlier pages are not stored.
                _notification.AddNotificationFailure("Erro de Serialização", ex.Message);
            }
            catch (ExceptionApiRest ex)
            {
                _notification.AddNotificationFailure("Erro na API", ex.Message);
            }
            catch (Exception ex)
            {
                _notification.AddNotificationFailure("Erro Geral", ex.Message);
            }

            return _notification;
        }

        /// <summary>
        /// Executa a chamada no serviço de API e retorna as informações recebidas.
        /// </summary>
        private IEnumerable<Registro> ExecuteConsulta(ConfigureRest configuration, string token, DateTime dataInicio, DateTime dataFinal, string cnpj)
        {
            // Paging starts at page 1 and assumes a single page until a response reports
            // otherwise.
            List<Registro> registrosAcumulados = new List<Registro>();
            int paginaAtual = 1;
            int totalPaginas = 1;

            do
            {
                // Before each request, the current page number is attached as the Pagina parameter
                // on the shared configuration.
                configuration.ConfigureParameterCustom(new RestSharpMultipleParameter("Pagina", paginaAtual.ToString(), ParameterType.GetOrPost));

                // ExecuteRequest throws ExceptionApiRest on an unexpected status, which ends the
                // loop and lands in the matching catch above.
                Dados dadosPagina = ProcessApiResponse(_apiRest.ExecuteRequest(configuration).Content);
                registrosAcumulados.AddRange(dadosPagina.Registros);

                // The total is taken from responses only while it is still 1, and Math.Max keeps
                // it at least 1. For example, if page 1 reports TotalDePaginas 3, the total
                // becomes 3 and pages 1, 2 and 3 are requested. If page 1 reports 0, the total
                // stays 1 and the loop stops after page 1.
                totalPaginas = totalPaginas == 1 ? Math.Max(1, dadosPagina.TotalDePaginas) : totalPaginas;
                paginaAtual++;

            } while (paginaAtual <= totalPaginas);

            return registrosAcumulados;
        }

        /// <summary>
        /// Gera as configurações de requisição.
        /// </summary>
        private ConfigureRest GenerateConfigureRest(string token, DateTime dataInicio, DateTime dataFinal, string cnpj, Endpoints endpoint, Method typeRequest)
        {
            var configure = new ConfigureRest(endpoint.GetDescription(), typeRequest);
            configure.ConfigureUsingBearerCustom(true);
            configure.ConfigureBearerTokenCustom(token);
            configure.ConfigureParameterCustom(GenerateParameters(dataInicio, dataFinal, cnpj));

            return configure;
        }

        /// <summary>
        /// Gera os parametros necessários para a passagem no endpoint.
        /// </summary>
        /// <returns>Lista de parametros</returns>
        private List<RestSharpMultipleParameter> GenerateParameters(DateTime dataInicio, DateTime dataFinal, string cnpj)
        {
            // Dates are sent as yyyy-MM-dd, the CNPJ is reduced to its digits (for example
            // "12.345/6" becomes "123456") and Movimento is fixed at "0". These parameters stay
            // the same for every page.
            return new List<RestSharpMultipleParameter>
            {
                new RestSharpMultipleParameter("DataEmissaoInicial", dataInicio.ToString("yyyy-MM-dd"), ParameterType.GetOrPost),
                new RestSharpMultipleParameter("DataEmissaoFinal", dataFinal.ToString("yyyy-MM-dd"), ParameterType.GetOrPost),
                new RestSharpMultipleParameter("InscricoesFederais", ValidatingValues.ExtractNumbers(cnpj), ParameterType.GetOrPost),
                new RestSharpMultipleParameter("Movimento", "0", ParameterType.GetOrPost),
            };
        }

        /// <summary>
        /// Processa a resposta retornada da API.
        /// </summary>
        private Dados ProcessApiResponse(string responseContent)
        {
            var response = JsonConvert.DeserializeObject<ConsultaRegistroXmlResponse>(responseContent);
            if (response.Dados.Registros.Count > 0)
                return response.Dados;

            return new Dados();
        }

    }
}
