using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Enumeradores;
using Mivorio.Empresarial.BD.Tabelas.Estoque;
using Mivorio.Empresarial.DBO;
using Mivorio.Empresarial.Negocios.Fcp.Enum;

namespace Mivorio.Empresarial.Negocios.Estoque
{
    /// <summary>
    /// Lot control of the company and branch: whether a material is kept by lot, the stock of each lot
    /// (entries less exits of TBL_MATERIAIS_KARDEX_ESTOQUE_LOTES), the valid lots (TBL_LOTES not expired) in the
    /// order of the automatic lot search, the quantities open sales hold, and the checks the item screens run.
    /// </summary>
    public class LoteServico
    {
        private readonly BancoContextoBase _contexto;
        private readonly IRepositorioBase _repositorio;
        private readonly int _codigoEmpresa;
        private readonly int _codigoFilial;
        private readonly OrigemLancamento _origem;

        public LoteServico(BancoContextoBase contexto, IRepositorioBase repositorio, int codigoEmpresa, int codigoFilial, OrigemLancamento origem = default)
        {
            _contexto = contexto;
            _repositorio = repositorio;
            _codigoEmpresa = codigoEmpresa;
            _codigoFilial = codigoFilial;
            _origem = origem;
        }

        /// <summary>Asks the user a yes/no question (a message box).</summary>
        public Func<string, bool> Confirmar { get; set; } =
            mensagem => MessageBox.Show(mensagem, Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) == DialogResult.Yes;

        /// <summary>Tells the user something (a message box).</summary>
        public Action<string> Avisar { get; set; } =
            mensagem => MessageBox.Show(mensagem, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);

        /// <summary>The company keeps stock by lot (TBL_EMPRESAS.X_USA_CONTROLE_LOTES).</summary>
        public bool UsaControleLoteEmpresa()
        {
            return _contexto.Consultar<bool?>("SELECT X_USA_CONTROLE_LOTES FROM TBL_EMPRESAS WHERE CD_EMPRESA = @empresa",
                new DataParameter("empresa", _codigoEmpresa)).FirstOrDefault() ?? false;
        }

        /// <summary>The material is flagged for stock by lot (TBL_MATERIAIS.X_CONTROLE_ESTOQUE_LOTE), whatever the company's setting.</summary>
        public bool UsarControleLoteMaterial(int codigoMaterial)
        {
            return _contexto.Consultar<bool?>("SELECT X_CONTROLE_ESTOQUE_LOTE FROM TBL_MATERIAIS WHERE CD_MATERIAL = @material",
                new DataParameter("material", codigoMaterial)).FirstOrDefault() ?? false;
        }

        /// <summary>The company keeps stock by lot and the material is flagged for it.</summary>
        public bool UsaControleLote(int codigoMaterial)
        {
            return UsaControleLoteEmpresa() && UsarControleLoteMaterial(codigoMaterial);
        }

        /// <summary>The automatic lot search of the branch's invoicing settings; Nenhum when it has none.</summary>
        public TipoBuscaAutomaticaLote ObterTipoBuscaLoteAutomatica()
        {
            var tipo = _contexto.Consultar<int?>("SELECT NR_BUSCAR_LOTE_AUTOMATICAMENTE FROM TBL_NOTAS_FATURAMENTO_CONFIGURACOES WHERE CD_EMPRESA = @empresa AND CD_FILIAL = @filial",
                new DataParameter("empresa", _codigoEmpresa), new DataParameter("filial", _codigoFilial)).FirstOrDefault();
            return (TipoBuscaAutomaticaLote)(tipo ?? 0);
        }

        /// <summary>The stock of the material in the lot, in the company and branch.</summary>
        public decimal ObterEstoqueDisponivel(int codigoProduto, int codigoLote)
        {
            return SaldosLotes(codigoProduto, codigoLote).Sum(x => x.Saldo);
        }

        /// <summary>
        /// The quantity of the material in the lot that open orders hold (not finished, lost or quotes), in the
        /// given warehouse when one is given (0 for all).
        /// </summary>
        public decimal ObterEstoqueUtilizadoEmVendas(int codigoProduto, int codigoLote, int codigoAlmoxarifado)
        {
            return Reservado(codigoProduto, codigoLote, codigoAlmoxarifado, 0);
        }

        /// <summary>
        /// Splits the quantity over the valid lots with stock: the informed lot first, then the others in the order
        /// of the automatic search; each takes what it holds until the quantity is covered. Open orders' holds are
        /// taken off each lot when descontarVendasAbertas. Empty when the lots cannot cover the whole quantity.
        /// </summary>
        public List<MaterialEstoqueLote> ObterLotesValidosConsumoDistribuidos(int codigoLote, int codigoProduto, decimal quantidade, bool descontarVendasAbertas)
        {
            var lotes = LotesValidosDisponiveis(codigoProduto, 0, descontarVendasAbertas)
                .OrderBy(x => x.CodigoLote == codigoLote ? 0 : 1).ToList();
            var distribuidos = new List<MaterialEstoqueLote>();
            var restante = quantidade;
            foreach (var lote in lotes)
            {
                if (restante <= 0)
                    break;
                var parte = Math.Min(lote.NumeroEstoque, restante);
                distribuidos.Add(new MaterialEstoqueLote { CodigoMaterial = codigoProduto, CodigoLote = lote.CodigoLote, NumeroEstoque = parte });
                restante -= parte;
            }
            return restante > 0 ? new List<MaterialEstoqueLote>() : distribuidos;
        }

        /// <summary>
        /// The lot to suggest for the material: the first valid lot, in the order of the automatic search, with
        /// stock (at least the quantity, when one is given) once open orders other than this document are taken
        /// off, when descontarVendasAbertas. 0 when none has.
        /// </summary>
        public int ObterIndicacaoCodigoLote(int codigoMaterial, int codigoLancamento, decimal? quantidade = null, bool descontarVendasAbertas = false)
        {
            return LotesValidosDisponiveis(codigoMaterial, codigoLancamento, descontarVendasAbertas)
                .Where(x => x.NumeroEstoque >= (quantidade ?? 0m))
                .Select(x => x.CodigoLote).FirstOrDefault();
        }

        /// <summary>
        /// Checks the lot typed for the item: it exists, has not expired and holds stock of the product (less
        /// open orders other than this document, when descontarVendasAbertas). A nature that moves no stock
        /// (TBL_CME.X_ESTOQUE off) needs no stock. False with the reason in mensagem.
        /// </summary>
        public bool VerificarLote(int codigoLancamento, int codigoProduto, int codigoLote, ref string mensagem, int? codigoCme = null, bool descontarVendasAbertas = false)
        {
            var lote = _contexto.Consultar<DadosLote>("SELECT CD_LOTE AS Codigo, DT_VENCIMENTO AS Vencimento FROM TBL_LOTES WHERE CD_LOTE = @lote",
                new DataParameter("lote", codigoLote)).FirstOrDefault();
            if (lote == null)
            {
                mensagem = "Lote não localizado com esse código.";
                return false;
            }
            if (lote.Vencimento.HasValue && lote.Vencimento.Value.Date < DateTime.Today)
            {
                mensagem = $"Lote vencido em {lote.Vencimento.Value:dd/MM/yyyy}.";
                return false;
            }
            if (codigoCme.GetValueOrDefault() > 0 && !NaturezaMovimentaEstoque(codigoCme.Value))
                return true;

            var saldo = ObterEstoqueDisponivel(codigoProduto, codigoLote);
            if (descontarVendasAbertas)
                saldo -= Reservado(codigoProduto, codigoLote, 0, codigoLancamento);
            if (saldo <= 0)
            {
                mensagem = "Lote sem estoque disponível para o produto.";
                return false;
            }
            return true;
        }

        /// <summary>
        /// Whether an item may go in with more than the stock: yes when the stock covers it or the nature moves
        /// no stock; else, when the status only alerts (alertaEstoque), the user decides, and otherwise the user is
        /// told and the item is refused.
        /// </summary>
        public bool MensagemInclusaoSemEstoque(bool alertaEstoque, int codigoProduto, decimal estoque, decimal quantidade, int codigoCme)
        {
            if (quantidade <= estoque || (codigoCme > 0 && !NaturezaMovimentaEstoque(codigoCme)))
                return true;

            var mensagem = "Quantidade Solicitada Indisponível no Estoque." + Environment.NewLine + Environment.NewLine +
                           "Estoque Disponível:   " + estoque + Environment.NewLine +
                           "Quantidade Solicitada " + quantidade + Environment.NewLine +
                           "PRODUTO " + codigoProduto;
            if (alertaEstoque)
                return Confirmar(mensagem + Environment.NewLine + Environment.NewLine + "Deseja Incluir Mesmo Assim?");
            Avisar(mensagem);
            return false;
        }

        /// <summary>As MensagemInclusaoSemEstoque, with the quantity other open orders hold taken off the stock.</summary>
        public bool MensagemInclusaoSemEstoquePedidos(bool alertaEstoque, int codigoProduto, decimal estoque, decimal quantidade, decimal quantidadePendente, int codigoCme)
        {
            return MensagemInclusaoSemEstoque(alertaEstoque, codigoProduto, estoque - quantidadePendente, quantidade, codigoCme);
        }

        /// <summary>The nature (CME) of the material in the branch for operations inside the state (TBL_MATERIAIS_CME_EMPRESA.CD_CME_DUF); 0 when none.</summary>
        public int ObterCodigoNaturezaMaterial(int codigoProduto, int codigoFilial)
        {
            return _contexto.Consultar<int?>("SELECT CD_CME_DUF FROM TBL_MATERIAIS_CME_EMPRESA WHERE CD_EMPRESA = @empresa AND CD_FILIAL = @filial AND CD_MATERIAL = @material",
                new DataParameter("empresa", _codigoEmpresa), new DataParameter("filial", codigoFilial), new DataParameter("material", codigoProduto)).FirstOrDefault() ?? 0;
        }

        /// <summary>
        /// Enables the lot's caption, field and search button when the product is kept by lot (and the screen is
        /// not read-only); else disables them and clears the lot and its description.
        /// </summary>
        public void ValidarHabilitacaoLoteMaterial(string codigoProduto, Control rotulo, Control campoLote, Control descricaoLote, Control botaoLote, bool somenteLeitura)
        {
            var usaLote = int.TryParse(codigoProduto, out var codigo) && UsaControleLote(codigo);
            rotulo.Enabled = campoLote.Enabled = botaoLote.Enabled = usaLote && !somenteLeitura;
            if (!usaLote)
            {
                campoLote.Text = string.Empty;
                descricaoLote.Text = string.Empty;
            }
        }

        private bool NaturezaMovimentaEstoque(int codigoCme)
        {
            return _contexto.Consultar<bool?>("SELECT X_ESTOQUE FROM TBL_CME WHERE CD_CME = @cme", new DataParameter("cme", codigoCme)).FirstOrDefault() ?? true;
        }

        /// <summary>The valid lots of the material with stock left (less open orders' holds when asked), in the order of the automatic search.</summary>
        private List<MaterialEstoqueLote> LotesValidosDisponiveis(int codigoMaterial, int codigoLancamento, bool descontarVendasAbertas)
        {
            var porEntrada = ObterTipoBuscaLoteAutomatica() == TipoBuscaAutomaticaLote.DataEntrada;
            var lotes = SaldosLotes(codigoMaterial, null)
                .Where(x => !x.Vencimento.HasValue || x.Vencimento.Value.Date >= DateTime.Today)
                .OrderBy(x => (porEntrada ? x.Entrada : x.Vencimento) ?? DateTime.MaxValue).ThenBy(x => x.CodigoLote)
                .Select(x => new MaterialEstoqueLote
                {
                    CodigoMaterial = codigoMaterial,
                    CodigoLote = x.CodigoLote,
                    NumeroEstoque = x.Saldo - (descontarVendasAbertas ? Reservado(codigoMaterial, x.CodigoLote, 0, codigoLancamento) : 0m)
                });
            return lotes.Where(x => x.NumeroEstoque > 0).ToList();
        }

        private List<SaldoLote> SaldosLotes(int codigoMaterial, int? codigoLote)
        {
            return _contexto.Consultar<SaldoLote>(
                "SELECT K.CD_LOTE AS CodigoLote, L.DT_ENTRADA AS Entrada, L.DT_VENCIMENTO AS Vencimento, " +
                "COALESCE(SUM(K.NR_ENTRADA), 0) - COALESCE(SUM(K.NR_SAIDA), 0) AS Saldo " +
                "FROM TBL_MATERIAIS_KARDEX_ESTOQUE_LOTES K INNER JOIN TBL_LOTES L ON L.CD_LOTE = K.CD_LOTE " +
                "WHERE K.CD_MATERIAL = @material AND K.CD_EMPRESA = @empresa AND K.CD_FILIAL = @filial AND (@lote = 0 OR K.CD_LOTE = @lote) " +
                "GROUP BY K.CD_LOTE, L.DT_ENTRADA, L.DT_VENCIMENTO",
                new DataParameter("material", codigoMaterial), new DataParameter("empresa", _codigoEmpresa),
                new DataParameter("filial", _codigoFilial), new DataParameter("lote", codigoLote ?? 0));
        }

        private decimal Reservado(int codigoMaterial, int codigoLote, int codigoAlmoxarifado, int codigoPedidoIgnorado)
        {
            return _contexto.Consultar<decimal?>(
                "SELECT SUM(NR_QUANTIDADE) FROM SEL_PEDIDOS_ITENS WHERE CD_MATERIAL = @material AND CD_LOTE = @lote " +
                "AND X_FINALIZACAO = @nao AND X_PERDIDO = @nao AND X_ORCAMENTO = @nao AND CD_EMPRESA = @empresa AND CD_FILIAL = @filial " +
                "AND (@almoxarifado = 0 OR CD_ALMOXARIFADO = @almoxarifado) AND CD_PEDIDO <> @pedido",
                new DataParameter("material", codigoMaterial), new DataParameter("lote", codigoLote), new DataParameter("nao", false),
                new DataParameter("empresa", _codigoEmpresa), new DataParameter("filial", _codigoFilial),
                new DataParameter("almoxarifado", codigoAlmoxarifado), new DataParameter("pedido", codigoPedidoIgnorado)).FirstOrDefault() ?? 0m;
        }

        private class DadosLote
        {
            public int Codigo { get; set; }
            public DateTime? Vencimento { get; set; }
        }

        private class SaldoLote
        {
            public int CodigoLote { get; set; }
            public DateTime? Entrada { get; set; }
            public DateTime? Vencimento { get; set; }
            public decimal Saldo { get; set; }
        }
    }
}
