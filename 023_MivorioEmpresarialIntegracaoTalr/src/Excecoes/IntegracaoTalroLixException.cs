/*
 * Turns a request error response into an exception whose message is the first error's Mensagem,
 * while Erros keeps the whole list; an empty list makes First() throw.
 */
using Mivorio.Empresarial.IntegracaoTalroLix.Entidades;
using System;
using System.Collections.Generic;
using System.Linq;

namespace Mivorio.Empresarial.IntegracaoTalroLix.Excecoes
{
    public class IntegracaoTalroLixException : Exception
    {
        public IReadOnlyList<Erro> Erros { get; }
        public IntegracaoTalroLixException(ErroRequisicao erroRequisicao) : base(erroRequisicao.Erros.First().Mensagem)
        {
            Erros = erroRequisicao.Erros;
        }
    }
}
