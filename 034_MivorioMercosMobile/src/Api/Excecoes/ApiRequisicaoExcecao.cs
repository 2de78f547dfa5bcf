using System;

namespace Mivorio.MercosMobile.Api.Excecoes
{
    /// <include file='documentos/ApiRequisicaoExcecao.xml' path='doc/class[@name="ApiRequisicaoExcecao"]/*' />
    public class ApiRequisicaoExcecao : Exception
    {
        #region Construtores
        /// <include file='documentos/ApiRequisicaoExcecao.xml' path='doc/class[@name="ApiRequisicaoExcecao"]/constructor[@name="string"]/*' />
        public ApiRequisicaoExcecao(string message)
            : base(message) { }
        #endregion
    }
}
