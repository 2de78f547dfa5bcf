/*
 * Builds a service-taker record from one customer row and sends it to the NFS-e API through the
 * taker calls that TecnoSpeedServico.CriarTecnoSpeedTomadorRequisicoes creates with the branch's
 * environment and token. CadastrarTomador reads the customer through MontarTomador on the parent
 * service's data context, posts the registration, switches to an update when the API answers with
 * a conflict, and turns any remaining failure into the exception built by TecnoSpeedServico.Falha.
 */
using System;
using System.Linq;
using IntegradorTerceiroDocFiscal.DTos.Nfse;
using EnderecoTomadorDTo = IntegradorTerceiroDocFiscal.Entidades.DTos.Tomador.EnderecoTomadorDTo;
using IntegradorTerceiroDocFiscal.Entidades.Enums;
using IntegradorTerceiroDocFiscal.Entidades.Interfaces;
using LinqToDB;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas;

namespace Mivorio.Empresarial.Negocios.Integracoes.TecnoSpeed
{
    /// <summary>
    /// Registers a customer (TBL_ENTIDADES) with the third-party NFS-e API as a service taker, so the
    /// notes sent for it find it there.
    /// </summary>
    public class TecnoSpeedTomadorServico
    {
        /// <summary>
        /// The parent service; only its data context is used here.
        /// </summary>
        private readonly TecnoSpeedServico _servico;
        /// <summary>
        /// Already bound to the branch's environment and transmission token.
        /// </summary>
        private readonly IMetodosTomador _requisicoes;

        internal TecnoSpeedTomadorServico(TecnoSpeedServico servico, IMetodosTomador requisicoes)
        {
            _servico = servico;
            _requisicoes = requisicoes;
        }

        /// <summary>
        /// Sends the customer's registration; a customer the API already holds (409) has its data
        /// updated there instead.
        /// </summary>
        public void CadastrarTomador(int codigoEntidade)
        {
            // Throws InvalidOperationException before any API call when no customer has this code.
            var tomador = MontarTomador(_servico.Contexto, codigoEntidade);
            var retorno = _requisicoes.CadastrarTomador(tomador);

            // On a conflict the update is keyed by the same CpfCnpj sent in the registration. Its
            // result replaces the first one, so the update's outcome decides success.
            if (retorno.StatusRetorno == StatusRetornoEnum.Conflito)
                retorno = _requisicoes.AlterarTomador(tomador.CpfCnpj, tomador);

            // Any other non-success, including a failed update, ends here.
            if (!retorno.Sucesso)
                throw TecnoSpeedServico.Falha("cadastrar o tomador", retorno);
        }

        /// <summary>
        /// Static and context-driven, so it depends on no instance state. It reads only the listed
        /// columns in a single query.
        /// </summary>
        internal static TomadorDTo MontarTomador(BancoContexto contexto, int codigoEntidade)
        {
            var entidade = contexto.GetTable<Entidade>()
                .Where(x => x.Codigo == codigoEntidade)
                .Select(x => new
                {
                    x.Nome,
                    x.NumeroCPFCNPJ,
                    x.Email,
                    x.Endereco,
                    x.Logradouro,
                    x.NumeroEndereco,
                    x.Bairro,
                    x.CEP,
                    x.DescricaoComplemento,
                    x.InscricaoEstadual,
                    x.InscricaoMunicipal,
                    x.Suframa,
                    x.NumeroDdd,
                    x.Telefone,
                    x.NumeroIndicadorInscricaoEstadual
                })
                .FirstOrDefault()
                ?? throw new InvalidOperationException($"Cliente {codigoEntidade} não encontrado.");

            // CpfCnpj, phone number and CEP pass through TecnoSpeedNfseServico.SomenteDigitos.
            // Telefone is null when the customer's phone is blank, so a DDD is never sent alone.
            // NumeroEndereco stays null when the column is null.
            return new TomadorDTo
            {
                CpfCnpj = TecnoSpeedNfseServico.SomenteDigitos(entidade.NumeroCPFCNPJ),
                RazaoSocial = entidade.Nome,
                Email = entidade.Email,
                InscricaoEstadual = entidade.InscricaoEstadual,
                InscricaoMunicipal = entidade.InscricaoMunicipal,
                InscricaoSuframa = entidade.Suframa,
                IndicadorInscricaoEstadual = entidade.NumeroIndicadorInscricaoEstadual,
                Telefone = string.IsNullOrWhiteSpace(entidade.Telefone) ? null : new TelefoneDTo { Ddd = entidade.NumeroDdd, Numero = TecnoSpeedNfseServico.SomenteDigitos(entidade.Telefone) },
                Endereco = new EnderecoTomadorDTo
                {
                    TipoLogradouro = entidade.Logradouro,
                    Logradouro = entidade.Endereco,
                    Numero = entidade.NumeroEndereco?.ToString(),
                    Complemento = entidade.DescricaoComplemento,
                    Bairro = entidade.Bairro,
                    Cep = TecnoSpeedNfseServico.SomenteDigitos(entidade.CEP)
                }
            };
        }
    }
}
