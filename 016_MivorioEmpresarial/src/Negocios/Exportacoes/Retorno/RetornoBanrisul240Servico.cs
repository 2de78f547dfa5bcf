using Mivorio.ArquivosBancarios;
using Mivorio.ArquivosBancarios.Bancos.Banrisul.Entidade;
using System.Collections.Generic;

namespace Mivorio.Empresarial.Negocios.Exportacoes.Retorno
{
    /// <summary>
    /// Reads a Banrisul CNAB 240 return file, given as its text.
    /// </summary>
    public class RetornoBanrisul240Servico
    {
        private readonly string _conteudoArquivo;

        public RetornoBanrisul240Servico(string conteudoArquivo)
        {
            _conteudoArquivo = conteudoArquivo;
        }

        /// <summary>
        /// The detail records of segment A, in file order.
        /// </summary>
        public List<RegistroDetalheBanrisulCnab240A> ObterSegmentosA() =>
            new LeitorBancario<RegistroDetalheBanrisulCnab240A>(_conteudoArquivo).LerInformacoes();
    }
}
