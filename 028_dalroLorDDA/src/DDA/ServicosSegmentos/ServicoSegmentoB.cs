/*
 * Builds the favoured party's company and address objects from a registered entity, using
 * BuscaEntidadeServico over the given database context. Each public method fetches the entity
 * again by its code, so filling both objects costs two entity lookups plus the city lookups.
 */
using System;
using System.Text.RegularExpressions;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.Negocios.Cadastros;

namespace dalroLor_DDA.DDA.ServicosSegmentos
{
    public class ServicoSegmentoB
    {
        private readonly BancoContextoBase _contexto;
        private readonly BuscaEntidadeServico _buscaEntidadeServico;

        public ServicoSegmentoB(BancoContextoBase contexto)
        {
            _contexto = contexto;
            _buscaEntidadeServico = new BuscaEntidadeServico(contexto);
        }

        public Entidade.clsEmpresa PopulaDadosFavorecido(int entidade)
        {
            var retorno = _buscaEntidadeServico.BuscarEntidade(entidade);

            // The document text is trimmed, upper-cased and reduced to letters and digits. For
            // example, "123.456.789-09" becomes "12345678909" (11 characters, TipoInscricao 1),
            // and "12.345.678/0001-90" becomes 14 characters (TipoInscricao 2). NrCpfCnpj then
            // keeps digits only, while the type is judged on the alphanumeric length. A null
            // NumeroCPFCNPJ throws NullReferenceException.
            return new Entidade.clsEmpresa
            {
                Nome = retorno.Nome,
                NrCpfCnpj = ObterSomenteNumeros(Regex.Replace(retorno.NumeroCPFCNPJ.Trim().ToUpper(), @"[^A-Z0-9]", "")),
                TipoInscricao = Convert.ToInt32(ObterTipoIncricao(Regex.Replace(retorno.NumeroCPFCNPJ.Trim().ToUpper(), @"[^A-Z0-9]", ""))),
                NomeEntidadeEmpresa = retorno.Nome
            };
        }

        /// <summary>
        /// A missing address number gives the default value of NumeroEndereco. The city is looked up
        /// twice, once for the name and once for the UF.
        /// </summary>
        public Entidade.clsEndereco PopulaDadosEnderecoFavorecido(int entidade)
        {
            var retorno = _buscaEntidadeServico.BuscarEntidade(entidade);

            return new Entidade.clsEndereco
            {
                Bairro = retorno.Bairro,
                CEP = retorno.CEP,
                Cidade = _buscaEntidadeServico.BuscarCidadeEntidade(retorno.CodigoCidade).Nome,
                Complemento = retorno.DescricaoComplemento,
                Email = retorno.Email,
                Logradouro = VerificaStringNulaOuVazia(retorno.Endereco),
                Numero = retorno.NumeroEndereco.GetValueOrDefault(),
                UF = _buscaEntidadeServico.BuscarCidadeEntidade(retorno.CodigoCidade).Uf
            };
        }

        private String ObterSomenteNumeros(String linha)
        {
            if (linha != null) 
                return Regex.Replace(linha, @"[^0-9]", ""); 
            else
                return null;
        }

        private String ObterTipoIncricao(String texto)
        {
            // Lengths up to 11 give "1" and longer ones give "2"; an empty string also gives "1".
            return texto.Length <= 11 ? "1" : "2";
        }

        private String VerificaStringNulaOuVazia(String texto)
        {
            // Turns null into an empty string and returns anything else unchanged.
            return !String.IsNullOrEmpty(texto) ? texto : "";
        }
    }
}
