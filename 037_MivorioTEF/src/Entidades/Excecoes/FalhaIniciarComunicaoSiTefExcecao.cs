/*
 * Thrown by SiTef.IniciarConexao when ConfiguraSiTef does not return Sucesso, carrying the mapped
 * message.
 */
using System;

namespace Mivorio.TEF.Entidades.Excecoes
{
    public class FalhaIniciarComunicaoSiTefExcecao : Exception
    {
        public FalhaIniciarComunicaoSiTefExcecao(string mensagemErro)
            : base(mensagemErro)
        {
        }
    }
}
