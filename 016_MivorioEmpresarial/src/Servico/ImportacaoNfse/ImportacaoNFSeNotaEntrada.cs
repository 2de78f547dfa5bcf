/*
 * Turns a folder's NFS-e XML files into entry invoices in two steps. ObterListaNfseImportar reads
 * the notes through ImportacaoNfseXml, finds each issuer as a supplier and flags duplicates,
 * building the grid's list without writing anything. GerarNotasEntrada takes that list and skips
 * rows without a supplier or already entered. For each remaining row it inserts the header and one
 * item per service, then runs the entry total procedure.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.Dominio.Entidades.ImportacaoNfseNotaEntrada;
using Mivorio.Empresarial.Servico.ImportacaoNfse;

namespace Mivorio.Empresarial.Servico.ImportacaoNfseNotaEntrada
{
    /// <summary>
    /// The services taken (NFS-e XML files of a folder) as entry invoices (TBL_COMPRAS_NOTAFISCAL_ENTRADA, one service item each): the supplier
    /// by the issuer's CNPJ, a note already entered for that supplier and number marked as duplicate.
    /// </summary>
    public class ImportacaoNFSeNotaEntrada
    {
        public List<NfseImportacao> ObterListaNfseImportar(string cidade, string caminhoDiretorio, int layout)
        {
            var lista = new List<NfseImportacao>();
            using (var contexto = new BancoContexto())
                foreach (var nota in ImportacaoNfseXml.Ler(caminhoDiretorio))
                {
                    // The supplier is looked up by the issuer's CNPJ; its Codigo is null when no
                    // supplier is registered.
                    var fornecedor = ImportacaoNfseXml.Entidade(contexto, nota.CnpjPrestador);
                    // Without a supplier code the count is not run, and the note is not taken as a
                    // duplicate.
                    var duplicada = fornecedor.Codigo.HasValue && contexto.Query<int>("SELECT COUNT(*) FROM TBL_COMPRAS_NOTAFISCAL_ENTRADA WHERE CD_FORNECEDOR = @fornecedor AND NR_DOCUMENTO = @numero",
                        new DataParameter("fornecedor", fornecedor.Codigo), new DataParameter("numero", nota.Numero)).First() > 0;
                    // Id and IdNaGrid take the row's position from 1, since Count is read before
                    // Add. BoolCnpj is true only for a 14-character issuer document, the length of
                    // a CNPJ; a null document gives false. NomeFornecedor falls back to the XML's
                    // name for an unregistered supplier, and services are numbered from 1 within
                    // the note.
                    lista.Add(new NfseImportacao
                    {
                        Id = lista.Count + 1,
                        IdNaGrid = lista.Count + 1,
                        ChaveNfse = nota.Chave,
                        BoolCnpj = (nota.CnpjPrestador ?? "").Length == 14,
                        NotaDuplicada = duplicada,
                        CodigoFornecedor = fornecedor.Codigo,
                        NomeFornecedor = fornecedor.Nome ?? nota.NomePrestador,
                        CnpjDestinatario = nota.CnpjTomador,
                        Valor = nota.Valor,
                        DataEntrada = nota.DataEmissao,
                        DadosCadastrarFornecedor = new DadosCadastrarParte
                        {
                            Cnpj = nota.CnpjPrestador, InscricaoMunicipal = nota.InscricaoMunicipal, Endereco = nota.Endereco, EnderecoNumero = nota.EnderecoNumero,
                            Complemento = nota.Complemento, Bairro = nota.Bairro, Cep = nota.Cep, Email = nota.Email
                        },
                        Itens = nota.Servicos.Select((s, i) => new NfseImportacaoItem
                        {
                            Codigo = i + 1, ChaveNfse = nota.Chave, CodigoServicoArquivo = s.Codigo, ValorUnitario = s.Valor, Observacao = s.Descricao
                        }).ToList()
                    });
                }
            // Rows come in the order ImportacaoNfseXml.Ler returns the notes.
            return lista;
        }

        /// <summary>
        /// Writes one entry invoice per NFS-e with a supplier and not duplicated: the import's branch, payment term, wallet and service (the item's
        /// system service when it has one), entered on the emission date (tipoDataEntrada 0) or today; returns the entries' codes.
        /// </summary>
        public List<int> GerarNotasEntrada(List<NfseImportacao> notas, DadosImportacaoNfse dados, int codigoModulo, int tipoDataEntrada)
        {
            var codigos = new List<int>();
            using (var contexto = new BancoContexto())
                foreach (var nota in notas.Where(n => n.CodigoFornecedor.HasValue && !n.NotaDuplicada))
                {
                    // The document number is the key's second dash-separated part: a key "A-123-B"
                    // gives "123", and a key without a dash gives null.
                    var numero = (nota.ChaveNfse ?? "").Split('-').Skip(1).FirstOrDefault();
                    // SCOPE_IDENTITY in the same batch returns this insert's identity, the new
                    // CD_ENTRADA the items are tied to. The emission falls back to today when the
                    // XML has no date, and any tipoDataEntrada other than 0 enters the note today.
                    var codigo = contexto.Query<int>(
                        "INSERT INTO TBL_COMPRAS_NOTAFISCAL_ENTRADA (CD_FILIAL, CD_EMPRESA, CD_FORNECEDOR, CD_CARTEIRA, CD_FORMA_PAGAMENTO, CD_USUARIO, CD_USUARIOAT, DT_EMISSAO, DT_ENTRADA, DT_CADASTRO, DT_ATUALIZACAO, " +
                        "DS_ESPECIE, DS_OBS, NR_DOCUMENTO, CD_STATUS, CD_ORIGEM_DADOS) VALUES (@filial, @empresa, @fornecedor, @carteira, @forma, @usuario, @usuario, @emissao, @entrada, GETDATE(), GETDATE(), " +
                        "'NFS', @obs, @numero, 1, @modulo); SELECT CAST(SCOPE_IDENTITY() AS INT)",
                        new DataParameter("filial", dados.CodigoFilial), new DataParameter("empresa", dados.CodigoEmpresa), new DataParameter("fornecedor", nota.CodigoFornecedor),
                        new DataParameter("carteira", dados.CodigoCarteira), new DataParameter("forma", dados.CodigoFormaPagamento), new DataParameter("usuario", dados.CodigoUsuario),
                        new DataParameter("emissao", nota.DataEntrada ?? DateTime.Today), new DataParameter("entrada", tipoDataEntrada == 0 ? nota.DataEntrada ?? DateTime.Today : DateTime.Today),
                        new DataParameter("obs", $"IMPORTADO XML NFS-e {nota.ChaveNfse}"), new DataParameter("numero", numero), new DataParameter("modulo", codigoModulo)).First();
                    // Item numbers restart at 1 for each entry.
                    var item = 0;
                    // Each service goes in with quantity 1, and its value is both unit price and
                    // total. A system service code that is not a number falls back to the import's
                    // service. A missing CME falls back to the import's stock nature, and an empty
                    // description to the import's service description.
                    foreach (var servico in nota.Itens)
                        contexto.Execute(
                            "INSERT INTO TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS (CD_ENTRADA, CD_ITEM, CD_MATERIAL, CD_CME, CD_USUARIO, CD_USUARIOAT, DS_MATERIAL, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, DT_CADASTRO, DT_ATUALIZACAO) " +
                            "VALUES (@entrada, @item, @material, @cme, @usuario, @usuario, @descricao, 1, @valor, @valor, GETDATE(), GETDATE())",
                            new DataParameter("entrada", codigo), new DataParameter("item", ++item),
                            new DataParameter("material", int.TryParse(servico.CodigoServicoSistema, out var material) ? material : dados.CodigoServico),
                            new DataParameter("cme", servico.CodigoCme.HasValue ? (int)servico.CodigoCme.Value : dados.CodigoNaturezaEstoque), new DataParameter("usuario", dados.CodigoUsuario),
                            new DataParameter("descricao", string.IsNullOrWhiteSpace(servico.Observacao) ? dados.DescricaoServico : servico.Observacao), new DataParameter("valor", servico.ValorUnitario));
                    // Runs after all of the entry's items are inserted, so the total covers them.
                    contexto.Execute("EXEC SP_TOTAL_COMPRAS_NOTAFISCAL_ENTRADA @entrada", new DataParameter("entrada", codigo));
                    // Codes follow the order in which the notes were written.
                    codigos.Add(codigo);
                }
            // Empty when no note has a supplier without being a duplicate.
            return codigos;
        }
    }
}
