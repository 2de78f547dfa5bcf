/*
 * Wraps LeitorBase to read a bank file into a list of T. Lines are chosen either by an identifier
 * plus a TipoIdentificacao or, for types implementing IRegistroExpressao, by that type's regex.
 */
using Mivorio.LeitorArquivo;
using Mivorio.LeitorArquivo.Enumeradores;
using System.Collections.Generic;
using System.Linq;
using System.Text;

namespace Mivorio.ArquivosBancarios
{
    public class LeitorBancario<T> : LeitorBase, ILeitorBancario<T> where T : new()
    {
        public LeitorBancario(string linhasArquivo) : base(linhasArquivo)
        {
        }

        public LeitorBancario(string caminhoArquivo, Encoding encoding) : base(caminhoArquivo, encoding)
        {
        }

        public List<T> LerInformacoes(string identificador = "7", TipoIdentificacao tipoIdentificacao = TipoIdentificacao.Tipo) =>
            LerDados<T>(identificador, tipoIdentificacao).ToList();

        /// <summary>
        /// A call with no arguments binds here rather than to the all-optional overload, because C#
        /// prefers the candidate that needs no default arguments. A throwaway T is built only to
        /// read its pattern. Other types fall back to a null identifier and the enum's default
        /// value.
        /// </summary>
        public List<T> LerInformacoes()
        {
            return (new T() is Bancos.Unicred.Entidade.IRegistroExpressao instance)
                ? LerDados<T>(instance.PadraoIdentificacao).ToList()
                : LerDados<T>(null, default(TipoIdentificacao)).ToList();
        }
    }
}
