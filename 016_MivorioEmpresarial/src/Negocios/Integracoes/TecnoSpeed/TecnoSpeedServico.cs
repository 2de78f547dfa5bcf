using System;
using System.Linq;
using IntegradorTerceiroDocFiscal;
using IntegradorTerceiroDocFiscal.DTos;
using IntegradorTerceiroDocFiscal.Entidades.DTos.Retorno;
using IntegradorTerceiroDocFiscal.Enums;
using LinqToDB;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.DBO;
using Mivorio.Empresarial.Entities.Configuracoes;
using Mivorio.Empresarial.EstruturaBaseApi.Excecoes;
using Newtonsoft.Json;

namespace Mivorio.Empresarial.Negocios.Integracoes.TecnoSpeed
{
    /// <summary>
    /// The invoice screens' way to the third-party NFS-e API (015's IntegradorDocFiscal) for the current
    /// company and branch: the API key and environment are the branch's NFS-e settings
    /// (TBL_NFSE_CONFIGURACOES: DS_TOKEN_TRANSMISSAO, NR_AMBIENTE); the notes, customers and branch
    /// data come from the given context.
    /// </summary>
    public class TecnoSpeedServico
    {
        private readonly IRepositorioBase _repositorio;
        private readonly int _codigoEmpresa;
        private readonly int _codigoFilial;
        private readonly BancoContexto _contexto;

        public TecnoSpeedServico(IRepositorioBase repositorio, int codigoEmpresa, int codigoFilial, BancoContexto contexto)
        {
            _repositorio = repositorio;
            _codigoEmpresa = codigoEmpresa;
            _codigoFilial = codigoFilial;
            _contexto = contexto;
        }

        internal int CodigoEmpresa => _codigoEmpresa;

        internal int CodigoFilial => _codigoFilial;

        internal BancoContexto Contexto => _contexto;

        /// <summary>The NFS-e jobs: emission, consultation, cancellation, PDF and XML download.</summary>
        public TecnoSpeedNfseServico CriarTecnoSpeedNfseRequisicoes()
        {
            var configuracao = ObterConfiguracao();
            return new TecnoSpeedNfseServico(this, new IntegradorDocFiscal().CriarTecnoSpeedNfseRequisicoes(Ambiente(configuracao), configuracao.TokenTransmissao));
        }

        /// <summary>The registration of customers as service takers.</summary>
        public TecnoSpeedTomadorServico CriarTecnoSpeedTomadorRequisicoes()
        {
            var configuracao = ObterConfiguracao();
            return new TecnoSpeedTomadorServico(this, new IntegradorDocFiscal().CriarTecnoSpeedTomadorRequisicoes(Ambiente(configuracao), configuracao.TokenTransmissao));
        }

        private ConfiguracaoNfse ObterConfiguracao()
        {
            var configuracao = _contexto.GetTable<ConfiguracaoNfse>()
                .Where(x => x.CodigoEmpresa == _codigoEmpresa && x.CodigoFilial == _codigoFilial)
                .Select(x => new ConfiguracaoNfse { Ambiente = x.Ambiente, TokenTransmissao = x.TokenTransmissao })
                .FirstOrDefault();

            if (configuracao == null || string.IsNullOrWhiteSpace(configuracao.TokenTransmissao))
                throw new InvalidOperationException($"Token de transmissão da NFS-e não configurado para a empresa {_codigoEmpresa}, filial {_codigoFilial}. Verifique as configurações da NFS-e.");

            return configuracao;
        }

        // NR_AMBIENTE 1 is production (as the invoice screens read it); anything else is homologation.
        private static AmbienteEnum Ambiente(ConfiguracaoNfse configuracao) =>
            configuracao.Ambiente == 1 ? AmbienteEnum.Producao : AmbienteEnum.Homologacao;

        /// <summary>
        /// An API failure as an exception with the API's message and, for a rejected request, the
        /// fields it names.
        /// </summary>
        internal static ApiRequisicaoExcecao Falha(string acao, RetornoDTo retorno)
        {
            var mensagem = $"Não foi possível {acao}: {retorno.Mensagem ?? "sem resposta da API"}";
            if (retorno.Dados is DadosBadRequestRetornoDTo dados && dados.Campos != null)
                mensagem += Environment.NewLine + JsonConvert.SerializeObject(dados.Campos);
            return new ApiRequisicaoExcecao(mensagem);
        }
    }
}
