#region using
using System;
using calviFen.DeclaracaoImportacao.Entities;
using Mivorio.PequenasEmpresas.Utils;
#endregion

namespace calviFen.DeclaracaoImportacao.Services
{
    public static class DeclaracaoImportacao
    {
        /// <summary>
        /// Returns the declaration from the deserialized list; Fornecedor is set only when at least
        /// one addition exists, otherwise it is left as deserialized.
        /// </summary>
        public static Entities.DeclaracaoImportacao LerDeclaracaoImposto(string xml)
        {
            var listaDeclaracoes = (ListaDeclaracoes)XmlUtils.Deserializar(xml, typeof(Entities.ListaDeclaracoes));

            // Each item carries the number of the addition that holds it: the goods grid shows it and
            // the product import finds the item's addition by it.
            foreach (var adicao in listaDeclaracoes.DeclaracaoImportacao.Adicoes)
                foreach (var mercadoria in adicao.Mercadorias ?? new Mercadoria[0])
                    mercadoria.NumeroAdicao = adicao.NumeroAdicao.ToString();

            // Pegando o primeiro fornecedor da adição, segundo a norma da RFB somente a primeira adição pode ter mais de 1 fornecedores
            if (listaDeclaracoes.DeclaracaoImportacao.Adicoes.Length > 0)
            {
                // Only the first addition supplies the supplier; later additions are ignored here.
                var adicao = listaDeclaracoes.DeclaracaoImportacao.Adicoes[0];

                Fornecedor fornecedor = new Fornecedor();
                fornecedor.RazaoSocial = fornecedor.NomeFantasia = adicao.FornecedorNome;
                fornecedor.PaisNome = adicao.PaisAquisicaoMercadoriaNome;
                fornecedor.PaisBacen = adicao.PaisAquisicaoMercadoriaCodigo;
                // Falls back to the acquisition country name when the supplier state is empty or
                // whitespace.
                fornecedor.Estado = String.IsNullOrWhiteSpace(adicao.FornecedorEstado) ? adicao.PaisAquisicaoMercadoriaNome : adicao.FornecedorEstado;
                fornecedor.Cidade = adicao.FornecedorCidade;
				Int32 numero;
				// A missing or non-numeric street number becomes 0 rather than failing the read.
				fornecedor.Numero = Int32.TryParse(adicao.FornecedorNumero, out numero) ? numero : 0;
                fornecedor.Complemento = adicao.FornecedorComplemento;
                fornecedor.Bairro = "N/I"; // Campo não existe na declaração de importação.
                fornecedor.Endereco = adicao.FornecedorLogradouro;
                // Placeholder tax id, postal code, district and registration keep these fields
                // non-empty for later consumers.
                fornecedor.Cnpj = "00.000.000/0000-00"; // Campo não existe na declaração de importação.
                fornecedor.Cep = "00000-000"; // Campo não existe na declaração de importação.
                fornecedor.InscEstadual = "ISENTO"; // Campo não existe na declaração de importação.

                listaDeclaracoes.DeclaracaoImportacao.Fornecedor = fornecedor;
            }

            return listaDeclaracoes.DeclaracaoImportacao;
        }

    }
}
