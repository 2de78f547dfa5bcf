using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using LinqToDB;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas;
using Mivorio.Empresarial.DBO;
using Mivorio.Empresarial.Entities.Faturamento.Nota_Fiscal;

namespace Mivorio.Empresarial.Negocios.Faturamento.NotaVenda
{
    /// <summary>The sales-invoice checks of 026's simplified invoice screen.</summary>
    public class NotaVendaServico
    {
        private readonly IRepositorioBase _repositorio;

        public NotaVendaServico(IRepositorioBase repositorio)
        {
            _repositorio = repositorio;
        }

        /// <summary>
        /// How many of the invoice's items the product conference has not covered yet: those whose checked
        /// quantity (NR_QUANTIDADE_CONFERIDA, none counting as 0) is below their quantity, as the conference
        /// screen shows the difference.
        /// </summary>
        public decimal QuantidaProdutosAConferir(int codigoLancamento)
        {
            using (var contexto = new BancoContexto())
                return contexto.GetTable<NotaFiscalItens>()
                    .Count(i => i.CodigoLancamento == codigoLancamento && (i.QuantidadeConferida ?? 0) < i.Quantidade);
        }

        /// <summary>The quantity discount of the material's subgroup on the invoice's items.</summary>
        public void ValidarDescontoQuantidadeSubGrupo(int codigoLancamento, int codigoMaterial)
        {
            using (var contexto = new BancoContexto())
                Desconto(contexto).Validar(codigoLancamento, codigoMaterial);
        }

        /// <summary>Redoes the quantity discount of every subgroup of the invoice's items.</summary>
        public void RecalcularDescontoQuantidadeSubGrupoItensNota(int codigoLancamento)
        {
            using (var contexto = new BancoContexto())
                Desconto(contexto).Recalcular(codigoLancamento);
        }

        /// <summary>The CFOP (DS_CFOP) of the invoice's item; null when there is no such item.</summary>
        public string RetornaCfopDoItem(int codigoLancamento, int codigoItem)
        {
            using (var contexto = new BancoContexto())
                return contexto.Consultar<string>("SELECT DS_CFOP FROM TBL_NOTAS_FATURAMENTO_ITENS WHERE CD_LANCAMENTO = @lancamento AND CD_ITEM = @item",
                    new DataParameter("lancamento", codigoLancamento), new DataParameter("item", codigoItem)).FirstOrDefault();
        }

        /// <summary>Writes the quantity checked of the invoice item (TBL_NOTAS_FATURAMENTO_ITENS.CD_ID).</summary>
        public void AtualizarItemNotaVendaConferir(DadosNotaFiscalItensConferir produto)
        {
            AtualizarListaItemNotaVendaConferir(new List<DadosNotaFiscalItensConferir> { produto });
        }

        /// <summary>Writes the quantity checked of each invoice item of the list (products to add, code 0, are skipped).</summary>
        public void AtualizarListaItemNotaVendaConferir(List<DadosNotaFiscalItensConferir> produtos)
        {
            using (var contexto = new BancoContexto())
                foreach (var produto in produtos.Where(p => p.Codigo > 0))
                    contexto.Executar("UPDATE TBL_NOTAS_FATURAMENTO_ITENS SET NR_QUANTIDADE_CONFERIDA = @conferida WHERE CD_ID = @id",
                        new DataParameter("conferida", produto.QuantidadeConferida), new DataParameter("id", produto.Codigo));
        }

        /// <summary>
        /// The invoice's observation with a line per component of the material's technical sheet
        /// (TBL_MATERIAIS_FICHA_TECNICA) for the quantity sold: "description: quantity unit".
        /// </summary>
        public string AtualizaObservacaoNotaVendaComFichaTecnica(string observacao, long codigoMaterial, int codigoLancamento, double quantidade)
        {
            List<ComponenteFichaTecnica> componentes;
            using (var contexto = new BancoContexto())
                componentes = contexto.Consultar<ComponenteFichaTecnica>(
                    "SELECT M.DS_MATERIAL AS Descricao, M.DS_ABREVIATURA AS Unidade, F.NR_QUANTIDADE AS Quantidade FROM TBL_MATERIAIS_FICHA_TECNICA F " +
                    "INNER JOIN SEL_MATERIAIS M ON M.CD_MATERIAL = F.CD_MATERIAL_FICHA_TECNICA WHERE F.CD_MATERIAL = @material ORDER BY F.CD_ITEM",
                    new DataParameter("material", codigoMaterial));
            var linhas = componentes.Select(c => $"{c.Descricao}: {(c.Quantidade * (decimal)quantidade).ToString("#,##0.####", CultureInfo.CurrentCulture)} {c.Unidade}".TrimEnd());
            var texto = string.Join("\r\n", linhas);
            if (texto.Length == 0)
                return observacao;
            return string.IsNullOrWhiteSpace(observacao) ? texto : observacao.TrimEnd() + "\r\n" + texto;
        }

        private static DescontoQuantidadeSubGrupo Desconto(BancoContextoBase contexto) =>
            new DescontoQuantidadeSubGrupo(contexto, "TBL_NOTAS_FATURAMENTO_ITENS", "CD_LANCAMENTO");

        private class ComponenteFichaTecnica
        {
            public string Descricao { get; set; }
            public string Unidade { get; set; }
            public decimal Quantidade { get; set; }
        }
    }
}
