/*
 * Converts a RestSharp response into the uniform RetornoDTo that the integration returns.
 * TratarRetornoApi casts the HTTP status to StatusRetornoEnum and deserializes the body into the
 * DTO that matches that status. It then passes the result to one private builder per status, which
 * fills Dados, Mensagem, Sucesso and StatusRetorno. The 2xx statuses give Sucesso true and the
 * listed 4xx statuses give false. Any status outside the enum yields a default RetornoDTo.
 */
using IntegradorTerceiroDocFiscal.DTos;
using IntegradorTerceiroDocFiscal.Entidades.DTos;
using IntegradorTerceiroDocFiscal.Entidades.DTos.Retorno;
using IntegradorTerceiroDocFiscal.Entidades.Enums;
using Newtonsoft.Json;
using RestSharp;
using System;

namespace IntegradorTerceiroDocFiscal.ApiServices
{
    public class RestServiceBase
    {
        protected RetornoDTo TratarRetornoApi(IRestResponse restResponse, bool retornarBytes = false)
        {
            try
            {
                // The numeric status maps straight onto the enum, so 404 becomes NaoEncontrado. A
                // code with no case, such as 500, or 0 when no response arrived, falls to default.
                switch ((StatusRetornoEnum)restResponse.StatusCode)
                {
                    case StatusRetornoEnum.Ok:
                        return TratarRetornoOk(restResponse, retornarBytes);

                    case StatusRetornoEnum.Criado:
                        // For 201, Dados keeps the raw JSON text, and only the message is taken
                        // from the parsed body.
                        return TratarRetornoCriado(restResponse, JsonConvert.DeserializeObject<RetornoDadosDTo>(restResponse.Content));

                    case StatusRetornoEnum.Processamento:
                        // For 202, the body is parsed only for its message, and Dados is set to an
                        // empty string.
                        return TratarRetornoProcessamento(JsonConvert.DeserializeObject<RetornoDadosDTo>(restResponse.Content));

                    case StatusRetornoEnum.BadRequest:
                        return TratarRetornoBadRequest(JsonConvert.DeserializeObject<BadRequestRetornoDTo>(restResponse.Content));

                    case StatusRetornoEnum.SemAutorizacao:
                        // For 401, the body has the same error shape as a 400, but no data is
                        // returned.
                        return TratarRetornoSemAutorizacao(JsonConvert.DeserializeObject<BadRequestRetornoDTo>(restResponse.Content));

                    case StatusRetornoEnum.NaoEncontrado:
                        // The 404 and 409 bodies use English error field names, so each has its
                        // own DTO.
                        return TratarRetornoNaoEncontrado(JsonConvert.DeserializeObject<RetornoNaoEncontradoDTo>(restResponse.Content));

                    case StatusRetornoEnum.Conflito:
                        return TratarRetornoConflito(JsonConvert.DeserializeObject<RetornoConflitoDTo>(restResponse.Content));

                    default:
                        break;
                }
            }
            catch (Exception)
            {
                // Any exception while deserializing or building lands here, for example when an
                // empty body leaves the parsed object null or the error block is missing. It is
                // reported as a generic internal failure, and the original message is dropped.
                return new RetornoDTo
                {
                    Dados = null,
                    Mensagem = "Erro interno na Integração",
                    Sucesso = false
                };
            }
            // Reached only for statuses that have no case, so the result carries no status.
            return new RetornoDTo();
        }

        private RetornoDTo TratarRetornoOk(IRestResponse restResponse, bool retornarBytes = false)
        {
            // The body is never parsed here. Dados holds either its raw bytes or its text,
            // depending on retornarBytes.
            return new RetornoDTo
            {
                Dados = retornarBytes ? restResponse.RawBytes : (object)restResponse.Content,
                Mensagem = "Operação Realizada Com Sucesso!",
                Sucesso = true,
                StatusRetorno = StatusRetornoEnum.Ok
            };
        }

        private RetornoDTo TratarRetornoCriado(IRestResponse restResponse, RetornoDadosDTo retornoDados)
        {
            return new RetornoDTo
            {
                Dados = restResponse.Content,
                Mensagem = retornoDados.Message,
                Sucesso = true,
                StatusRetorno = StatusRetornoEnum.Criado
            };
        }

        private RetornoDTo TratarRetornoProcessamento(RetornoDadosDTo retornoDados)
        {
            return new RetornoDTo
            {
                Dados = "",
                Mensagem = retornoDados.Message,
                Sucesso = true,
                StatusRetorno = StatusRetornoEnum.Processamento
            };
        }

        private RetornoDTo TratarRetornoBadRequest(BadRequestRetornoDTo badRequestRetorno)
        {
            // Dados and Mensagem both come from Erro, so a body without that block throws, and
            // TratarRetornoApi catches the exception.
            return new RetornoDTo
            {
                Dados = badRequestRetorno.Erro.Data,
                Mensagem = badRequestRetorno.Erro.Mensagem,
                Sucesso = false,
                StatusRetorno = StatusRetornoEnum.BadRequest
            };
        }

        private RetornoDTo TratarRetornoSemAutorizacao(BadRequestRetornoDTo badRequestRetorno)
        {
            return new RetornoDTo
            {
                Dados = null,
                Mensagem = badRequestRetorno.Erro.Mensagem,
                Sucesso = false,
                StatusRetorno = StatusRetornoEnum.SemAutorizacao
            };
        }

        private RetornoDTo TratarRetornoNaoEncontrado(RetornoNaoEncontradoDTo retornoNaoEncontrado)
        {
            return new RetornoDTo
            {
                Dados = retornoNaoEncontrado.Error.Data,
                Mensagem = retornoNaoEncontrado.Error.Message,
                Sucesso = false,
                StatusRetorno = StatusRetornoEnum.NaoEncontrado
            };
        }

        private RetornoDTo TratarRetornoConflito(RetornoConflitoDTo retornoConflito)
        {
            // Dados holds the whole parsed conflict object, not just its data part.
            return new RetornoDTo
            {
                Dados = retornoConflito,
                Mensagem = retornoConflito.Error.Message,
                Sucesso = false,
                StatusRetorno = StatusRetornoEnum.Conflito
            };
        }
    }
}
