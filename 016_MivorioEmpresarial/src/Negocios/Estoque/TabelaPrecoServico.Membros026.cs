/*
 * Looks up an invoice item's price and imports price files into TBL_TABELA_PRECOS_ITENS. The
 * lookup resolves a price-list code in turn from the typed text, the customer and the payment
 * term, stopping at the first that is not zero. It then reads the item joined to its list header.
 * The import reads the file line by line and updates the item, inserting it when the update
 * changed no row. Each method uses its own BancoContexto.
 */
using System;
using System.Globalization;
using System.IO;
using System.Linq;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.Entities.Estoque.TabelaPreco;

namespace Mivorio.Empresarial.Negocios.Estoque
{
    public partial class TabelaPrecoServico
    {
        /// <summary>
        /// The price of the material for the invoice: in the table typed, else in the customer's table (TBL_ENTIDADES.CD_TABELA_PRECO), else in the
        /// payment term's (TBL_FINANCEIRO_FORMAS_PAGAMENTO.CD_TABELA_PRECO); null when none has the material.
        /// </summary>
        public DadosTabelaPrecoItens ObterTabelaPrecoItemNotaFiscal(string codigoTabelaPreco, int codigoCliente, int codigoEmpresa, int codigoFilial, int codigoMaterial,
            int codigoFormaPagamento, int codigoCarteira)
        {
            using (var contexto = new BancoContexto())
            {
                // Text that is not a number gives 0, so "" or "abc" behave as if no table had been
                // typed and the lookup moves on to the customer.
                int.TryParse(codigoTabelaPreco, out var tabela);
                // A missing customer, or one with a null table, also yields 0, which moves the
                // lookup on to the payment term.
                if (tabela == 0)
                    tabela = contexto.Query<int?>("SELECT CD_TABELA_PRECO FROM TBL_ENTIDADES WHERE CD_ENTIDADE = @cliente", new DataParameter("cliente", codigoCliente)).FirstOrDefault() ?? 0;
                if (tabela == 0)
                    tabela = contexto.Query<int?>("SELECT CD_TABELA_PRECO FROM TBL_FINANCEIRO_FORMAS_PAGAMENTO WHERE CD_FORMA_PAGAMENTO = @forma", new DataParameter("forma", codigoFormaPagamento)).FirstOrDefault() ?? 0;
                if (tabela == 0)
                    return null;
                // The discount comes from the list header, and the unit price and commission come
                // from the item; null columns read as 0.
                return contexto.Query<DadosTabelaPrecoItens>(
                    "SELECT I.CD_TABELA_PRECO AS CodigoTabelaPreco, ISNULL(I.VL_UNITARIO, 0) AS ValorUnitario, ISNULL(T.PR_DESCONTO, 0) AS PorcentagemDesconto, ISNULL(I.PR_COMISSAO, 0) AS PorcentagemComissao " +
                    "FROM TBL_TABELA_PRECOS_ITENS I INNER JOIN TBL_TABELA_PRECOS T ON T.CD_TABELA_PRECO = I.CD_TABELA_PRECO WHERE I.CD_TABELA_PRECO = @tabela AND I.CD_MATERIAL = @material",
                    new DataParameter("tabela", tabela), new DataParameter("material", codigoMaterial)).FirstOrDefault();
            }
        }

        /// <summary>
        /// Imports the price file's lines ("table;material;unit price", ';'-separated, decimal comma or point): the item's price is updated, or the
        /// item added to the table with the next item number.
        /// </summary>
        public void GravarTabelaServico(TextReader arquivo, int codigoUsuario)
        {
            // The reader is disposed here, so the caller hands over its ownership.
            using (arquivo)
            using (var contexto = new BancoContexto())
            {
                string linha;
                while ((linha = arquivo.ReadLine()) != null)
                {
                    var campos = linha.Split(';');
                    // Lines with fewer than three fields, or with a non-numeric table or material
                    // code, are skipped, such as a header line. Fields after the third are
                    // ignored.
                    if (campos.Length < 3 || !int.TryParse(campos[0].Trim(), out var tabela) || !int.TryParse(campos[1].Trim(), out var material))
                        continue;
                    // Commas become points, so "12,50" and "12.50" both parse as 12.50. A price
                    // that still does not parse throws and ends the import at that line.
                    var valor = decimal.Parse(campos[2].Trim().Replace(',', '.'), CultureInfo.InvariantCulture);
                    // Execute returns the number of rows affected, and the update also stamps the
                    // user and the time.
                    var alterados = contexto.Execute("UPDATE TBL_TABELA_PRECOS_ITENS SET VL_UNITARIO = @valor, CD_USUARIOAT = @usuario, DT_ATUALIZACAO = GETDATE() WHERE CD_TABELA_PRECO = @tabela AND CD_MATERIAL = @material",
                        new DataParameter("valor", valor), new DataParameter("usuario", codigoUsuario), new DataParameter("tabela", tabela), new DataParameter("material", material));
                    // Zero rows means the table lacks the material. The insert numbers the item
                    // MAX(CD_ITEM) + 1 within that table, which is 1 for an empty table, because
                    // the aggregate SELECT always returns one row. Both user columns get the
                    // importing user.
                    if (alterados == 0)
                        contexto.Execute("INSERT INTO TBL_TABELA_PRECOS_ITENS (CD_TABELA_PRECO, CD_ITEM, CD_MATERIAL, VL_UNITARIO, CD_USUARIO, CD_USUARIOAT, DT_CADASTRO, DT_ATUALIZACAO) " +
                            "SELECT @tabela, ISNULL(MAX(CD_ITEM), 0) + 1, @material, @valor, @usuario, @usuario, GETDATE(), GETDATE() FROM TBL_TABELA_PRECOS_ITENS WHERE CD_TABELA_PRECO = @tabela",
                            new DataParameter("tabela", tabela), new DataParameter("material", material), new DataParameter("valor", valor), new DataParameter("usuario", codigoUsuario));
                }
            }
        }
    }
}
