/*
 * Exposes the API's operations as typed calls on top of ApiBase, each mapped to one resource path.
 * The client, version and municipality lookups pass ignorarToken as true and go out without first
 * fetching a token. Only InserirNotaFila authenticates first, and because its resource is "Fila",
 * its response is read as a list envelope whose first item is returned.
 */
using System;
using System.Collections.Generic;
using System.Threading.Tasks;
using RestSharp;
using Mivorio.Empresarial.TalsaRo.Api.Enums;
using Mivorio.Empresarial.TalsaRo.Entidades.Autenticacao;
using Mivorio.Empresarial.TalsaRo.Entidades.Cliente;
using Mivorio.Empresarial.TalsaRo.Entidades.FilaNotaFiscalServico;
using Mivorio.Empresarial.TalsaRo.Entidades.Municipio;
using Mivorio.Empresarial.TalsaRo.Entidades.Response;

namespace Mivorio.Empresarial.TalsaRo.Api
{
    public sealed class ApiTalsaRo : ApiBase
    {
        #region Construtores
        public ApiTalsaRo(Autenticacao autenticacao) : base(autenticacao)
        {
        }
        #endregion Construtores

        #region Métodos

        public async Task<ClienteDto> InserirCliente(string nomeCliente, string inscricaoFederal)
        {
            return await this.ExecutarRequisicao<ClienteDto>(Method.POST, "Cliente",
                new ClienteDto(nomeCliente, inscricaoFederal), true);
        }

        public async Task<ClienteDto> ConsultarCliente(string inscricaoFederal)
        {
            // The federal registration number is put into the path exactly as given, with no
            // encoding.
            return await this.ExecutarRequisicao<ClienteDto>(Method.GET, $"Cliente/{inscricaoFederal}", null, true);
        }

        public async Task<List<ResultadoVersoesMunicipio>> ObterVersoesDisponivel(int municipioIbge)
        {
            // The IBGE code is formatted into the path, and the Dados in the response must be a
            // JSON array.
            return await this.ExecutarRequisicaoLista<ResultadoVersoesMunicipio>(Method.GET, string.Format("Versao/{0}", municipioIbge), null, true);
        }

        public async Task<MunicipioDto> ConsultarMunicipioEmissao(string codigoIbge)
        {
            return await this.ExecutarRequisicao<MunicipioDto>(Method.GET, $"Municipio/{codigoIbge}", null, true);
        }
        #endregion Consultas


        #region : Nfse :

        public async Task<ResultadoRequisicaoFila> InserirNotaFila(FilaDto notaFiscalServico)
        {
            return await this.ExecutarRequisicao<ResultadoRequisicaoFila>(Method.POST, "Fila", notaFiscalServico);
        }

        #endregion Nfse
    }
}
