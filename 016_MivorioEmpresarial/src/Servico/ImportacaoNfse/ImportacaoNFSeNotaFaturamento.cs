/*
 * Reads the NFS-e XML files of a folder and turns them into service invoices, in two steps that
 * share the NfseImportacao list. ObterListaNfseImportar gets each parsed note from
 * ImportacaoNfseXml.Ler, looks up the customer by the taker's document with
 * ImportacaoNfseXml.Entidade, and flags a note as duplicate when that customer already has an
 * invoice with the same NFS-e number. GerarNotasFaturamento then takes only the notes with a
 * customer that aren't duplicates. For each one it writes a header, one item per service, and runs
 * the totalling procedure. Each method opens its own BancoContexto for its whole loop.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.Dominio.Entidades.ImportacaoNfseFaturamento;
using Mivorio.Empresarial.Servico.ImportacaoNfse;

namespace Mivorio.Empresarial.Servico.ImportacaoNfseNotaFaturamento.ImportacaoNFSeNotaFaturamento
{
    /// <summary>
    /// The services rendered (NFS-e XML files of a folder) as service invoices (TBL_NOTAS_FATURAMENTO, one service item each): the customer by the
    /// taker's CNPJ/CPF, a note already there for that customer and NFS-e number marked as duplicate.
    /// </summary>
    public class ImportacaoNFSeNotaFaturamento
    {
        public List<NfseImportacao> ObterListaNfseImportar(string cidade, string caminhoDiretorio, int layout)
        {
            var lista = new List<NfseImportacao>();
            using (var contexto = new BancoContexto())
                foreach (var nota in ImportacaoNfseXml.Ler(caminhoDiretorio))
                {
                    // Entidade answers (null, null) for an empty document, so a note whose XML has
                    // no taker keeps CodigoCliente null.
                    var cliente = ImportacaoNfseXml.Entidade(contexto, nota.CnpjTomador);
                    // The duplicate query runs only when a customer was found. It compares
                    // NR_DOCUMENTO_NFSE with the parsed number, which is the same value
                    // GerarNotasFaturamento later takes back out of the key.
                    var duplicada = cliente.Codigo.HasValue && contexto.Query<int>("SELECT COUNT(*) FROM TBL_NOTAS_FATURAMENTO WHERE CD_CLIENTE = @cliente AND NR_DOCUMENTO_NFSE = @numero",
                        new DataParameter("cliente", cliente.Codigo), new DataParameter("numero", nota.Numero)).First() > 0;
                    // Id, IdNaGrid and item codes are 1-based positions in reading order. BoolCnpj
                    // is true only for 14 digits, so an 11-digit CPF gives false. The name falls
                    // back to the XML's taker name when no entity matched.
                    lista.Add(new NfseImportacao
                    {
                        Id = lista.Count + 1,
                        IdNaGrid = lista.Count + 1,
                        ChaveNfse = nota.Chave,
                        BoolCnpj = (nota.CnpjTomador ?? "").Length == 14,
                        NotaDuplicada = duplicada,
                        CodigoCliente = cliente.Codigo,
                        NomeCliente = cliente.Nome ?? nota.NomeTomador,
                        CnpjTomador = nota.CnpjTomador,
                        DadosCadastrarCliente = new DadosCadastrarParte
                        {
                            CpfCnpj = nota.CnpjTomador, InscricaoMunicipal = nota.InscricaoMunicipal, Endereco = nota.Endereco, EnderecoNumero = nota.EnderecoNumero,
                            Complemento = nota.Complemento, Bairro = nota.Bairro, Cep = nota.Cep, Email = nota.Email
                        },
                        Itens = nota.Servicos.Select((s, i) => new NfseImportacaoItem
                        {
                            Codigo = i + 1, ChaveNfse = nota.Chave, CodigoServicoArquivo = s.Codigo, ValorUnitario = s.Valor, Observacao = s.Descricao
                        }).ToList()
                    });
                }
            // Every parsed note is listed, duplicates and those without a customer included, so
            // the grid can show them.
            return lista;
        }

        /// <summary>
        /// Writes one service invoice per NFS-e with a customer and not duplicated (the import's branch, payment term, wallet and service; the NFS-e
        /// number kept in NR_DOCUMENTO_NFSE) and totals it; returns the invoices' codes.
        /// </summary>
        public List<int> GerarNotasFaturamento(List<NfseImportacao> notas, DadosImportacaoNfse dados, int codigoModulo)
        {
            // Holds only the codes of invoices actually written; it stays empty when every note is
            // skipped.
            var codigos = new List<int>();
            using (var contexto = new BancoContexto())
                foreach (var nota in notas.Where(n => n.CodigoCliente.HasValue && !n.NotaDuplicada))
                {
                    // The key is "{issuer digits}-{number}-{check code}", so
                    // "12345678000199-321-AB12" gives "321". A null key becomes "", which splits
                    // into one part, so the number is null.
                    var numero = (nota.ChaveNfse ?? "").Split('-').Skip(1).FirstOrDefault();
                    // The header gets status 1, and the same user as creator and updater.
                    // SCOPE_IDENTITY answers the identity this insert generated, and the items
                    // below are linked to that value.
                    var codigo = contexto.Query<int>(
                        "INSERT INTO TBL_NOTAS_FATURAMENTO (CD_EMPRESA, CD_FILIAL, CD_CLIENTE, CD_FORMA_PAGAMENTO, CD_CARTEIRA, CD_STATUS, CD_USUARIO, CD_USUARIOAT, DT_EMISSAO, DT_CADASTRO, DT_ATUALIZACAO, " +
                        "NR_DOCUMENTO_NFSE, CD_ORIGEM_DADOS) VALUES (@empresa, @filial, @cliente, @forma, @carteira, 1, @usuario, @usuario, GETDATE(), GETDATE(), GETDATE(), @numero, @modulo); " +
                        "SELECT CAST(SCOPE_IDENTITY() AS INT)",
                        new DataParameter("empresa", dados.CodigoEmpresa), new DataParameter("filial", dados.CodigoFilial), new DataParameter("cliente", nota.CodigoCliente),
                        new DataParameter("forma", dados.CodigoFormaPagamento), new DataParameter("carteira", dados.CodigoCarteira), new DataParameter("usuario", dados.CodigoUsuario),
                        new DataParameter("numero", numero), new DataParameter("modulo", codigoModulo)).First();
                    // Pre-incremented below, so items are numbered 1, 2, 3 within each invoice.
                    var item = 0;
                    // Each service becomes quantity 1 with unit and total both its value. The
                    // material falls back to dados.CodigoServico when CodigoServicoSistema doesn't
                    // parse as an int, and the CME falls back to the import's stock nature. A
                    // blank description takes dados.DescricaoServico.
                    foreach (var servico in nota.Itens)
                        contexto.Execute(
                            "INSERT INTO TBL_NOTAS_FATURAMENTO_ITENS (CD_LANCAMENTO, CD_ITEM, CD_MATERIAL, CD_CME, DS_MATERIAL, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, DT_CADASTRO, DT_ATUALIZACAO) " +
                            "VALUES (@lancamento, @item, @material, @cme, @descricao, 1, @valor, @valor, GETDATE(), GETDATE())",
                            new DataParameter("lancamento", codigo), new DataParameter("item", ++item),
                            new DataParameter("material", int.TryParse(servico.CodigoServicoSistema, out var material) ? material : dados.CodigoServico),
                            new DataParameter("cme", servico.CodigoCme.HasValue ? (int)servico.CodigoCme.Value : dados.CodigoNaturezaEstoque),
                            new DataParameter("descricao", string.IsNullOrWhiteSpace(servico.Observacao) ? dados.DescricaoServico : servico.Observacao), new DataParameter("valor", servico.ValorUnitario));
                    // Runs after all items are inserted so the procedure's totals include them.
                    contexto.Execute("EXEC SP_TOTAL_NOTAS_FATURAMENTO @lancamento", new DataParameter("lancamento", codigo));
                    codigos.Add(codigo);
                }
            return codigos;
        }
    }
}
