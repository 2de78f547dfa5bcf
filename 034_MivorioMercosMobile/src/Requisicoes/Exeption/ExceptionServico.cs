/*
 * Records integration failures as error-log rows in the database. InserirLogErro builds an
 * EmpresaEcommerceLogErro from the message, the company and branch configuration, the local record
 * code and the service type, then inserts it through the context.
 */
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas.MercosMobile;
using Mivorio.Empresarial.BD.Tabelas.MercosMobile.Enumeradores;
using Mivorio.MercosMobile.Entidades.Configuracao;
using System;

namespace Mivorio.MercosMobile.Requisicoes.Exeption
{
    public class ExceptionServico
    {
        /// <summary>
        /// Declared as the base context type, but the constructor only accepts a BancoContexto.
        /// </summary>
        private readonly BancoContextoBase _contexto;

        public ExceptionServico(BancoContexto contexto)
        {
            _contexto = contexto;
        }


        /// <summary>
        /// Método que irá popular a entidade de log
        /// </summary>
        private EmpresaEcommerceLogErro PopularLogErro(string mensagemErro, Configuracao configuracao, long codigoRegistroEmpresarial, TipoServicoIntegracao tipoIntegracaoErro)
        {
            // Every row is stored with fixed values: origin 1, parent record 0, category
            // OutrosMotivos with its enum name as the description, and unresolved (0). Both
            // creation and update stamps come from local DateTime.Now, and the configured user is
            // recorded as both creator and updater.
            return new EmpresaEcommerceLogErro
            {
                CodigoEmpresa = configuracao.CodigoEmpresa,
                CodigoFilial = configuracao.CodigoFilial,
                TipoServico = tipoIntegracaoErro,
                Origem = 1,
                CodigoRegistroPai = 0,
                CodigoRegistro = codigoRegistroEmpresarial,
                Erro = Erro.OutrosMotivos,
                DescricaoErro = Erro.OutrosMotivos.ToString(),
                Retorno = mensagemErro,
                Resolvido = 0,
                DataCadastro = DateTime.Now,
                DataAtualizacao = DateTime.Now,
                CodigoUsuario = configuracao.CodigoUsuario,
                CodigoUsuarioAtualizou = configuracao.CodigoUsuario
            };
        }

        /// <summary>
        /// Método que realiza a inserção do log de erro
        /// </summary>
        public void InserirLogErro(string mensagemErro, Configuracao configuracao, long codigoRegistroEmpresarial, TipoServicoIntegracao tipoIntegracaoErro)
        {
            // Inserts one row per call, with no check for an earlier row about the same record.
            _contexto.Inserir(PopularLogErro(mensagemErro, configuracao, codigoRegistroEmpresarial, tipoIntegracaoErro));
        }
    }
}
