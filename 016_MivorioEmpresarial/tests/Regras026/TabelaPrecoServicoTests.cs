/*
 * Checks how a price-table item is chosen for an invoice line and how a text file of prices
 * updates the table items. The constructor adds any missing tables and columns, deletes rows coded
 * 8200-8299 and seeds three tables for material 8201, one of which also lists material 8202.
 * Customer 8201 and payment term 8201 each point to one of these tables.
 */
using System.IO;
using System.Linq;
using Mivorio.Empresarial.Negocios.Estoque;
using MivorioEmpresarial.Tests.BancoDados;
using MivorioEmpresarial.Tests.Servicos;
using Xunit;

namespace MivorioEmpresarial.Tests.Regras026
{
    [Collection(BancoDadosColecao.Nome)]
    public class TabelaPrecoServicoTests
    {
        public TabelaPrecoServicoTests(BancoDadosFixture banco)
        {
            // Tables and columns are created with IF NOT EXISTS, so the script can run before
            // every test without failing on a schema that is already there.
            BancoRegras026.Preparar(banco);
            // Tables 8201 (typed), 8202 (customer 8201's), 8203 (payment term 8201's); material 8201 is in all three, material 8202 only in 8203.
            BancoServicos.Executar(@"
CREATE TABLE IF NOT EXISTS TBL_TABELA_PRECOS (CD_TABELA_PRECO INTEGER NOT NULL PRIMARY KEY);
ALTER TABLE TBL_TABELA_PRECOS ADD COLUMN IF NOT EXISTS PR_DESCONTO NUMERIC(9,4);
CREATE TABLE IF NOT EXISTS TBL_TABELA_PRECOS_ITENS (CD_TABELA_PRECO INTEGER NOT NULL, CD_ITEM INTEGER NOT NULL);
ALTER TABLE TBL_TABELA_PRECOS_ITENS ADD COLUMN IF NOT EXISTS CD_MATERIAL INTEGER, ADD COLUMN IF NOT EXISTS VL_UNITARIO NUMERIC(18,4),
    ADD COLUMN IF NOT EXISTS PR_COMISSAO NUMERIC(9,4), ADD COLUMN IF NOT EXISTS CD_USUARIO INTEGER, ADD COLUMN IF NOT EXISTS CD_USUARIOAT INTEGER,
    ADD COLUMN IF NOT EXISTS DT_CADASTRO TIMESTAMP, ADD COLUMN IF NOT EXISTS DT_ATUALIZACAO TIMESTAMP;
ALTER TABLE TBL_ENTIDADES ADD COLUMN IF NOT EXISTS CD_TABELA_PRECO INTEGER;
ALTER TABLE TBL_FINANCEIRO_FORMAS_PAGAMENTO ADD COLUMN IF NOT EXISTS CD_TABELA_PRECO INTEGER;
DELETE FROM TBL_TABELA_PRECOS WHERE CD_TABELA_PRECO BETWEEN 8200 AND 8299;
DELETE FROM TBL_TABELA_PRECOS_ITENS WHERE CD_TABELA_PRECO BETWEEN 8200 AND 8299;
DELETE FROM TBL_FINANCEIRO_FORMAS_PAGAMENTO WHERE CD_FORMA_PAGAMENTO BETWEEN 8200 AND 8299;
INSERT INTO TBL_TABELA_PRECOS (CD_TABELA_PRECO, PR_DESCONTO) VALUES (8201, 5), (8202, NULL), (8203, 2);
INSERT INTO TBL_TABELA_PRECOS_ITENS (CD_TABELA_PRECO, CD_ITEM, CD_MATERIAL, VL_UNITARIO, PR_COMISSAO) VALUES
    (8201, 1, 8201, 10.5, 3), (8202, 1, 8201, 11, NULL), (8203, 4, 8201, 12, 1), (8203, 7, 8202, 20, 1);
INSERT INTO TBL_ENTIDADES (CD_ENTIDADE, CD_TABELA_PRECO) VALUES (8201, 8202), (8202, NULL);
INSERT INTO TBL_FINANCEIRO_FORMAS_PAGAMENTO (CD_FORMA_PAGAMENTO, CD_TABELA_PRECO) VALUES (8201, 8203), (8202, NULL);");
        }

        [Theory]
        [InlineData("8201", 8201, 8201, 8201, "8201 10.5 5 3")]   // the table typed
        [InlineData("", 8201, 8201, 8201, "8202 11 0 0")]        // else the customer's
        [InlineData(" ", 8202, 8201, 8201, "8203 12 2 1")]       // else the payment term's
        [InlineData("", 8201, 8202, 8201, null)]                 // the customer's table lacks the material: no price (the term's is not tried)
        [InlineData("", 8202, 8202, 8202, null)]                 // no table at all
        public void PrecoDaTabelaDigitadaDoClienteOuDaForma(string tabela, int cliente, int material, int forma, string preco)
        {
            // The cases show the lookup order: a typed table wins, a blank or whitespace-only code
            // falls to the customer's table, and only a customer without a table falls to the
            // payment term's. The first table found must hold the material, or the result is null.
            // Price and commission come from the item and the discount from the table, and an
            // unset discount or commission reads as 0.
            var item = new TabelaPrecoServico(null).ObterTabelaPrecoItemNotaFiscal(tabela, cliente, 82, 1, material, forma, 0);

            // The invariant culture and the 0.## format keep the expected text free of trailing
            // zeros and of a comma decimal separator.
            Assert.Equal(preco, item == null ? null : System.FormattableString.Invariant(
                $"{item.CodigoTabelaPreco} {item.ValorUnitario:0.##} {item.PorcentagemDesconto:0.##} {item.PorcentagemComissao:0.##}"));
        }

        [Fact]
        public void ArquivoDePrecosAtualizaOuAcrescentaOItem()
        {
            // Each line is table;material;value, and the value is accepted with either a comma or
            // a dot and with surrounding spaces. The header line, the two-field line and the empty
            // line add nothing.
            new TabelaPrecoServico(null).GravarTabelaServico(new StringReader(
                "8203;8201;13,75\n8203;8203; 9.5\ncabecalho;material;valor\n8201;8202\n\n8204;8201;1,00\n"), 6);

            // Item 4 of table 8203 gets 13.75 and only the updating user 6. Material 8203 is new
            // to that table and becomes item 8, one past its highest item 7, with both users set
            // to 6. Table 8204 has no header row yet still receives item 1. Rows not in the file
            // keep their values and have no users.
            Assert.Equal(new[] { "8201/1 8201 10.5", "8202/1 8201 11", "8203/4 8201 13.75 6", "8203/7 8202 20", "8203/8 8203 9.5 6 6", "8204/1 8201 1 6 6" },
                BancoRegras026.Ler<string>("SELECT CD_TABELA_PRECO || '/' || CD_ITEM || ' ' || CD_MATERIAL || ' ' || TRIM_SCALE(VL_UNITARIO) || " +
                    "COALESCE(' ' || CD_USUARIO, '') || COALESCE(' ' || CD_USUARIOAT, '') FROM TBL_TABELA_PRECOS_ITENS WHERE CD_TABELA_PRECO BETWEEN 8200 AND 8299 ORDER BY 1"));
        }
    }
}
