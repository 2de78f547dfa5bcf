/*
 * Converts a RestSharp response into a RetornoDTo by reading its HTTP status code as a
 * StatusRetornoEnum. Each known status deserializes Content into the DTO shape for that status,
 * and a private method copies the message and data into the result. Ok, Criado and Processamento
 * are marked successful, and the error statuses are marked failed. Unlisted statuses yield a
 * RetornoDTo with nothing set here, and any exception raised while parsing or mapping becomes a
 * generic failure result.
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
                // The cast only works if the enum's numeric values equal the HTTP codes; a code
                // with no matching member goes to default.
                switch ((StatusRetornoEnum)restResponse.StatusCode)
                {
                    case StatusRetornoEnum.Ok:
                        // Ok content is not parsed, so non-JSON bodies such as downloaded files
                        // pass through unchanged.
                        return TratarRetornoOk(restResponse, retornarBytes);
                    case StatusRetornoEnum.Criado:
                        // The body is parsed only to read Message, and Dados still gets the raw
                        // JSON text.
                        return TratarRetornoCriado(restResponse, JsonConvert.DeserializeObject<RetornoDadosDTo>(restResponse.Content));
                    case StatusRetornoEnum.Processamento:
                        // Counted as success even though the work is unfinished, and Dados is left
                        // as an empty string.
                        return TratarRetornoProcessamento(JsonConvert.DeserializeObject<RetornoDadosDTo>(restResponse.Content));
                    case StatusRetornoEnum.BadRequest:
                        return TratarRetornoBadRequest(JsonConvert.DeserializeObject<BadRequestRetornoDTo>(restResponse.Content));
                    case StatusRetornoEnum.SemAutorizacao:
                        return TratarRetornoSemAutorizacao(JsonConvert.DeserializeObject<BadRequestRetornoDTo>(restResponse.Content));
                    case StatusRetornoEnum.NaoEncontrado:
                        return TratarRetornoNaoEncontrado(JsonConvert.DeserializeObject<RetornoNaoEncontradoDTo>(restResponse.Content));
                    case StatusRetornoEnum.Conflito:
                        return TratarRetornoConflito(JsonConvert.DeserializeObject<RetornoConflitoDTo>(restResponse.Content));
                    default:
                        return new RetornoDTo();

                }
            }
            catch (Exception)
            {
                return new RetornoDTo()
                {
                    Dados = null,
                    Mensagem = "Erro interno na Integração",
                    Sucesso = false
                };
            }

        }
        private RetornoDTo TratarRetornoOk(IRestResponse IRestResponse, bool retornarBytes = false)
        {
            return new RetornoDTo()
            {
                Dados = retornarBytes ? IRestResponse.RawBytes : (object)IRestResponse.Content,
                Mensagem = "Operação Realizada Com Sucesso!",
                Sucesso = true,
                StatusRetorno = StatusRetornoEnum.Ok
            };
        }
        private RetornoDTo TratarRetornoCriado(IRestResponse IRestResponse, RetornoDadosDTo retornoDados)
        {
            return new RetornoDTo()
            {
                Dados = IRestResponse.Content,
                Mensagem = retornoDados.Message,
                Sucesso = true,
                StatusRetorno = StatusRetornoEnum.Criado
            };
        }
        private RetornoDTo TratarRetornoProcessamento(RetornoDadosDTo retornoDados)
        {
            return new RetornoDTo()
            {
                Dados = "",
                Mensagem = retornoDados.Message,
                Sucesso = true,
                StatusRetorno = StatusRetornoEnum.Processamento
            };
        }
        private RetornoDTo TratarRetornoBadRequest(BadRequestRetornoDTo badRequestRetorno)
        {
            return new RetornoDTo()
            {
                Dados = badRequestRetorno.Erro.Data,
                Mensagem = badRequestRetorno.Erro.Mensagem,
                Sucesso = false,
                StatusRetorno = StatusRetornoEnum.BadRequest
            };
        }
        private RetornoDTo TratarRetornoSemAutorizacao(BadRequestRetornoDTo badRequestRetorno)
        {
            // Unlike BadRequest, the error Data is dropped and only the message is kept.
            return new RetornoDTo()
            {
                Dados = null,
                Mensagem = badRequestRetorno.Erro.Mensagem,
                Sucesso = false,
                StatusRetorno = StatusRetornoEnum.SemAutorizacao
            };
        }
        private RetornoDTo TratarRetornoNaoEncontrado(RetornoNaoEncontradoDTo retornoNaoEncontrado)
        {
            return new RetornoDTo()
            {
                Dados = retornoNaoEncontrado.Error.Data,
                Mensagem = retornoNaoEncontrado.Error.Message,
                Sucesso = false,
                StatusRetorno = StatusRetornoEnum.NaoEncontrado
            };
        }
        private RetornoDTo TratarRetornoConflito(RetornoConflitoDTo retornoConflito)
        {
            // The whole parsed conflict DTO goes into Dados, whereas the other error cases copy
            // only its Data field.
            return new RetornoDTo()
            {
                Dados = retornoConflito,
                Mensagem = retornoConflito.Error.Message,
                Sucesso = false,
                StatusRetorno = StatusRetornoEnum.Conflito
            };
        }
    }
}
