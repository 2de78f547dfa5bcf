using System;
using System.Collections.Generic;
using System.Linq;
using System.Threading;
using System.Threading.Tasks;
using Caliburn.Micro;
using LinqToDB;
using LinqToDB.Data;
using LinqToDB.Mapping;
using Mivorio.Empresarial.BD;

namespace Mivorio.Empresarial.Design.ViewModels.Estoque.TabelaPreco
{
    /// <summary>
    /// The price tables (026 menus Tabela de Preço and Incluir Produtos): the company's price tables of the
    /// branch (TBL_TABELA_PRECOS), the products of the chosen one (TBL_TABELA_PRECOS_ITENS), and the
    /// inclusion of a product as 026's item screen makes it: the product is looked up in SEL_MATERIAIS
    /// among those of the branch (services only when the table uses them), its description, unit and sale
    /// price are copied to the item, which takes the next item number of the table.
    /// </summary>
    public class TabelaPrecoViewModel : Screen
    {
        /// <summary>A price table of the list.</summary>
        public class Tabela
        {
            [Column("CD_TABELA_PRECO")]
            public int Codigo { get; set; }

            [Column("DS_TABELA_PRECO")]
            public string Descricao { get; set; }

            [Column("X_UTILIZAR_SERVICOS")]
            public bool? UtilizarServicos { get; set; }
        }

        /// <summary>A product of the chosen table.</summary>
        public class Item
        {
            [Column("CD_ITEM")]
            public int NumeroItem { get; set; }

            [Column("CD_MATERIAL")]
            public int CodigoMaterial { get; set; }

            [Column("DS_MATERIAL")]
            public string Descricao { get; set; }

            [Column("DS_UNIDADE")]
            public string Unidade { get; set; }

            [Column("VL_UNITARIO")]
            public decimal? ValorUnitario { get; set; }
        }

        private sealed class Produto
        {
            [Column("DS_MATERIAL")]
            public string Descricao { get; set; }

            [Column("DS_ABREVIATURA")]
            public string Unidade { get; set; }

            [Column("VL_VENDA")]
            public decimal? ValorVenda { get; set; }
        }

        private IReadOnlyList<Tabela> _tabelas = new List<Tabela>();
        private Tabela _tabelaSelecionada;
        private IReadOnlyList<Item> _itens = new List<Item>();
        private string _mensagem;

        public TabelaPrecoViewModel(BancoContexto contexto, int codigoEmpresa, int codigoFilial)
        {
            Contexto = contexto;
            CodigoEmpresa = codigoEmpresa;
            CodigoFilial = codigoFilial;
            DisplayName = "Tabela de Preço";
        }

        public BancoContexto Contexto { get; }

        public int CodigoEmpresa { get; }

        public int CodigoFilial { get; }

        public IReadOnlyList<Tabela> Tabelas
        {
            get => _tabelas;
            private set => Set(ref _tabelas, value);
        }

        public Tabela TabelaSelecionada
        {
            get => _tabelaSelecionada;
            set
            {
                if (Set(ref _tabelaSelecionada, value))
                    CarregarItens();
            }
        }

        public IReadOnlyList<Item> Itens
        {
            get => _itens;
            private set => Set(ref _itens, value);
        }

        public string Mensagem
        {
            get => _mensagem;
            private set => Set(ref _mensagem, value);
        }

        protected override Task OnInitializeAsync(CancellationToken cancellationToken)
        {
            CarregarTabelas();
            return Task.CompletedTask;
        }

        /// <summary>Reads the company's price tables of the branch (or of no branch).</summary>
        public void CarregarTabelas()
        {
            Tabelas = Contexto.Query<Tabela>(
                "SELECT CD_TABELA_PRECO, DS_TABELA_PRECO, X_UTILIZAR_SERVICOS FROM TBL_TABELA_PRECOS " +
                "WHERE CD_EMPRESA = @empresa AND (CD_FILIAL IS NULL OR CD_FILIAL = @filial) ORDER BY DS_TABELA_PRECO, CD_TABELA_PRECO",
                new DataParameter("empresa", CodigoEmpresa), new DataParameter("filial", CodigoFilial)).ToList();
        }

        private void CarregarItens()
        {
            Itens = TabelaSelecionada == null
                ? new List<Item>()
                : Contexto.Query<Item>(
                    "SELECT CD_ITEM, CD_MATERIAL, DS_MATERIAL, DS_UNIDADE, VL_UNITARIO FROM TBL_TABELA_PRECOS_ITENS WHERE CD_TABELA_PRECO = @tabela ORDER BY CD_ITEM",
                    new DataParameter("tabela", TabelaSelecionada.Codigo)).ToList();
        }

        /// <summary>
        /// Includes the product in the chosen table at the given price (without one, at its sale price);
        /// returns whether it was included.
        /// </summary>
        public bool IncluirProduto(int codigoMaterial, decimal? valorUnitario = null)
        {
            Mensagem = null;
            if (TabelaSelecionada == null)
            {
                Mensagem = "Selecione a tabela de preço.";
                return false;
            }

            // The branch's products: no branch, the branch, or the branch in the ";"-separated list.
            var filial = CodigoFilial.ToString();
            var produto = Contexto.Query<Produto>(
                "SELECT DS_MATERIAL, DS_ABREVIATURA, VL_VENDA FROM SEL_MATERIAIS WHERE CD_MATERIAL = @material" +
                (TabelaSelecionada.UtilizarServicos == true ? "" : " AND (X_SERVICO = @nao)") +
                " AND (CD_FILIAL_MATERIAL IS NULL OR CD_FILIAL_MATERIAL = @filial OR CD_FILIAL_MATERIAL LIKE @filialFim OR CD_FILIAL_MATERIAL LIKE @filialInicio)",
                new DataParameter("material", codigoMaterial), new DataParameter("nao", false), new DataParameter("filial", filial),
                new DataParameter("filialFim", "%;" + filial + "%"), new DataParameter("filialInicio", "%" + filial + ";%")).FirstOrDefault();
            if (produto == null)
            {
                Mensagem = "Nenhum Produto com este Código.";
                return false;
            }

            var tabela = new DataParameter("tabela", TabelaSelecionada.Codigo);
            var item = (Contexto.Query<int?>("SELECT MAX(CD_ITEM) FROM TBL_TABELA_PRECOS_ITENS WHERE CD_TABELA_PRECO = @tabela", tabela).FirstOrDefault() ?? 0) + 1;
            var agora = DateTime.Now;
            Contexto.Execute(
                "INSERT INTO TBL_TABELA_PRECOS_ITENS (CD_TABELA_PRECO, CD_ITEM, CD_MATERIAL, DS_MATERIAL, DS_UNIDADE, VL_UNITARIO, VL_BASE_TABELA, DT_CADASTRO, DT_ATUALIZACAO) " +
                "VALUES (@tabela, @item, @material, @descricao, @unidade, @valor, @base, @agora, @agora)",
                tabela, new DataParameter("item", item), new DataParameter("material", codigoMaterial),
                new DataParameter("descricao", produto.Descricao), new DataParameter("unidade", produto.Unidade),
                new DataParameter("valor", valorUnitario ?? produto.ValorVenda ?? 0m), new DataParameter("base", produto.ValorVenda ?? 0m),
                new DataParameter("agora", agora));

            CarregarItens();
            return true;
        }
    }
}
