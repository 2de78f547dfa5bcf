using System.Collections.Generic;
using System.Linq;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.DBO;
using Mivorio.Empresarial.Entities.Faturamento;
using Mivorio.Empresarial.Entities.Exportacoes.Siproquin.Enum;

namespace Mivorio.Empresarial.Negocios.Exportacoes.Siproquin
{
    /// <summary>Who answers for the transport of a controlled product's note (Siproquim storage abroad).</summary>
    public enum ResponsavelTransporte
    {
        EmpresaOrigem = 0,
        EmpresaDestino = 1
    }

    /// <summary>
    /// The Siproquim kind of a production order (TBL_ORDEM_PRODUCAO_TIPO_SIPROQUIM): a controlled product (TBL_MATERIAIS.X_CONTROLADO)
    /// made only of controlled items is a production, one made with uncontrolled items a fabrication, and an uncontrolled product
    /// made with controlled items a transformation. The lists hold the produced materials' codes.
    /// </summary>
    public class ValidacaoTipoProdutoServico
    {
        public const int TipoProducao = 1;
        public const int TipoTransformacao = 2;
        public const int TipoFabricacao = 3;

        private readonly IRepositorioBase _repositorio;

        public List<int> listaProducao { get; } = new List<int>();
        public List<int> listaTransformacao { get; } = new List<int>();
        public List<int> listaFabricacao { get; } = new List<int>();

        public ValidacaoTipoProdutoServico(IRepositorioBase repositorio, int codigoOrdemProducao)
        {
            _repositorio = repositorio;
            using (var contexto = new BancoContexto())
            {
                var consumoControlado = contexto.Query<bool>(
                    "SELECT CAST(ISNULL(M.X_CONTROLADO, 0) AS BIT) FROM TBL_ORDEM_PRODUCAO_CONSUMO C INNER JOIN TBL_MATERIAIS M ON M.CD_MATERIAL = C.CD_MATERIAL WHERE C.CD_ENTRADA = @ordem",
                    new DataParameter("ordem", codigoOrdemProducao)).ToList();
                var produzidos = contexto.Query<ProdutoProduzido>(
                    "SELECT P.CD_MATERIAL AS CodigoMaterial, CAST(ISNULL(M.X_CONTROLADO, 0) AS BIT) AS Controlado FROM TBL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO P INNER JOIN TBL_MATERIAIS M ON M.CD_MATERIAL = P.CD_MATERIAL WHERE P.CD_ENTRADA = @ordem",
                    new DataParameter("ordem", codigoOrdemProducao)).ToList();

                foreach (var produto in produzidos)
                {
                    if (produto.Controlado && consumoControlado.Any(c => !c))
                        listaFabricacao.Add(produto.CodigoMaterial);
                    else if (produto.Controlado)
                        listaProducao.Add(produto.CodigoMaterial);
                    else if (consumoControlado.Any(c => c))
                        listaTransformacao.Add(produto.CodigoMaterial);
                }
            }
        }

        /// <summary>Writes the order's Siproquim kind for each material of the list (the kind of the list it is).</summary>
        public void InserirTipoOrdemProducao(int codigoOrdemProducao, List<int> materiais)
        {
            var tipo = ReferenceEquals(materiais, listaFabricacao) ? TipoFabricacao : ReferenceEquals(materiais, listaTransformacao) ? TipoTransformacao : TipoProducao;
            using (var contexto = new BancoContexto())
                foreach (var material in materiais)
                {
                    contexto.Execute("DELETE FROM TBL_ORDEM_PRODUCAO_TIPO_SIPROQUIM WHERE CD_ENTRADA = @ordem AND CD_MATERIAL = @material",
                        new DataParameter("ordem", codigoOrdemProducao), new DataParameter("material", material));
                    contexto.Execute("INSERT INTO TBL_ORDEM_PRODUCAO_TIPO_SIPROQUIM (CD_ENTRADA, CD_MATERIAL, NR_TIPO) VALUES (@ordem, @material, @tipo)",
                        new DataParameter("ordem", codigoOrdemProducao), new DataParameter("material", material), new DataParameter("tipo", tipo));
                }
        }

        private class ProdutoProduzido
        {
            public int CodigoMaterial { get; set; }
            public bool Controlado { get; set; }
        }
    }

    /// <summary>
    /// Where the controlled products of a note are stored (TBL_SIPROQUIM_ARMAZENAMENTO): the note's nature of operation
    /// (CD_NATUREZA of the entry invoice or of the sales invoice), the storage address and whether it is the branch itself.
    /// </summary>
    public class ArmazenamentoServico
    {
        private readonly IRepositorioBase _repositorio;
        private int? _codigoNatureza;

        public ArmazenamentoServico(IRepositorioBase repositorio)
        {
            _repositorio = repositorio;
        }

        /// <summary>Reads the nature of operation of the note (entry invoice or sales invoice) for the storage record.</summary>
        public void ObterNaturezaNfOutraNotas(LancamentoFaturamento lancamento)
        {
            var tabela = lancamento is Entities.Faturamento.NotaCompra.NotaCompra ? "TBL_COMPRAS_NOTAFISCAL_ENTRADA WHERE CD_ENTRADA" : "TBL_NOTAS_FATURAMENTO WHERE CD_LANCAMENTO";
            using (var contexto = new BancoContexto())
                _codigoNatureza = contexto.Query<int?>($"SELECT CD_NATUREZA FROM {tabela} = @codigo", new DataParameter("codigo", lancamento.Codigo)).FirstOrDefault();
        }

        /// <summary>Writes (replaces) the note's storage record.</summary>
        public void GravarArmazenamentoNf(LancamentoFaturamento lancamento, int codigoEnderecoArmazenagem, bool armazenarNaPropriaFilial)
        {
            var origem = lancamento is Entities.Faturamento.NotaCompra.NotaCompra ? "E" : "S";
            using (var contexto = new BancoContexto())
            {
                contexto.Execute("DELETE FROM TBL_SIPROQUIM_ARMAZENAMENTO WHERE CD_LANCAMENTO = @codigo AND DS_ORIGEM = @origem",
                    new DataParameter("codigo", lancamento.Codigo), new DataParameter("origem", origem));
                contexto.Execute("INSERT INTO TBL_SIPROQUIM_ARMAZENAMENTO (CD_LANCAMENTO, DS_ORIGEM, CD_NATUREZA, CD_ENDERECO_ARMAZENAGEM, X_PROPRIA_FILIAL) VALUES (@codigo, @origem, @natureza, @endereco, @propria)",
                    new DataParameter("codigo", lancamento.Codigo), new DataParameter("origem", origem), new DataParameter("natureza", _codigoNatureza),
                    new DataParameter("endereco", codigoEnderecoArmazenagem), new DataParameter("propria", armazenarNaPropriaFilial));
            }
        }
    }

    /// <summary>
    /// The international storage and carrier check of a controlled-product note (the items of TBL_NOTAS_FATURAMENTO_ITENS for an
    /// outgoing note, TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS for an incoming one), and its delivery address abroad (TBL_SIPROQUIM_ARMAZENAMENTO_INTERNACIONAL).
    /// </summary>
    public class ValidacaoArmazenamentoInternacionalServico
    {
        private readonly IRepositorioBase _repositorio;
        private readonly int _codigoLancamento;
        private readonly int _codigoEmpresa;
        private readonly int _codigoFilial;
        private readonly TipoNota _tipoNota;

        public ValidacaoArmazenamentoInternacionalServico(IRepositorioBase repositorio, string codigoLancamento, int codigoEmpresa, int codigoFilial, TipoNota tipoNota)
        {
            _repositorio = repositorio;
            int.TryParse(codigoLancamento, out _codigoLancamento);
            _codigoEmpresa = codigoEmpresa;
            _codigoFilial = codigoFilial;
            _tipoNota = tipoNota;
        }

        private string TabelaNota => _tipoNota == TipoNota.Saida ? "TBL_NOTAS_FATURAMENTO WHERE CD_LANCAMENTO" : "TBL_COMPRAS_NOTAFISCAL_ENTRADA WHERE CD_ENTRADA";

        /// <summary>The note has items of a controlled product.</summary>
        public bool VerificarExisteItensNota()
        {
            var itens = _tipoNota == TipoNota.Saida ? "TBL_NOTAS_FATURAMENTO_ITENS I WHERE I.CD_LANCAMENTO" : "TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS I WHERE I.CD_ENTRADA";
            using (var contexto = new BancoContexto())
                return contexto.Query<int>($"SELECT COUNT(*) FROM {itens} = @codigo AND EXISTS (SELECT 1 FROM TBL_MATERIAIS M WHERE M.CD_MATERIAL = I.CD_MATERIAL AND M.X_CONTROLADO = 1)",
                    new DataParameter("codigo", _codigoLancamento)).First() > 0;
        }

        /// <summary>The note's carrier (CD_TRANSPORTADOR) is registered for one of the given transport operations (TBL_ENTIDADES.NR_OPERACAO_TRANSPORTE).</summary>
        public bool ValidarTransportadorNacional(string operacoes)
        {
            var codigos = operacoes.Split(',').Select(o => int.Parse(o.Trim())).ToList();
            using (var contexto = new BancoContexto())
            {
                var operacao = contexto.Query<int?>($"SELECT E.NR_OPERACAO_TRANSPORTE FROM TBL_ENTIDADES E WHERE E.CD_ENTIDADE = (SELECT CD_TRANSPORTADOR FROM {TabelaNota} = @codigo)",
                    new DataParameter("codigo", _codigoLancamento)).FirstOrDefault();
                return operacao.HasValue && codigos.Contains(operacao.Value);
            }
        }

        /// <summary>Puts the entity as the note's carrier (the international carrier).</summary>
        public void AlterarTransportadorInternacional(string codigoEntidade)
        {
            using (var contexto = new BancoContexto())
                contexto.Execute($"UPDATE {TabelaNota.Replace(" WHERE ", " SET CD_TRANSPORTADOR = @entidade WHERE ")} = @codigo",
                    new DataParameter("entidade", int.Parse(codigoEntidade)), new DataParameter("codigo", _codigoLancamento));
        }

        /// <summary>Who answers for the transport: the destination company when the note's freight is on the recipient (NR_MODALIDADE_FRETE 1).</summary>
        public ResponsavelTransporte AlterarArmazenamentoInternacional()
        {
            using (var contexto = new BancoContexto())
            {
                var modalidade = contexto.Query<int?>($"SELECT NR_MODALIDADE_FRETE FROM {TabelaNota} = @codigo", new DataParameter("codigo", _codigoLancamento)).FirstOrDefault();
                return modalidade == 1 ? ResponsavelTransporte.EmpresaDestino : ResponsavelTransporte.EmpresaOrigem;
            }
        }

        /// <summary>The entity has delivery addresses (TBL_ENTIDADES_ENDERECO_ENTREGA).</summary>
        public bool VerificarExisteEnderecosEntregaVinculadosEntidade(string codigoEntidade)
        {
            using (var contexto = new BancoContexto())
                return contexto.Query<int>("SELECT COUNT(*) FROM TBL_ENTIDADES_ENDERECO_ENTREGA WHERE CD_ENTIDADE = @entidade",
                    new DataParameter("entidade", int.Parse(codigoEntidade))).First() > 0;
        }

        /// <summary>Writes (replaces) the note's international delivery address (the chosen TBL_ENTIDADES_ENDERECO_ENTREGA item).</summary>
        public void InserirDadosEnderecoEntregaInternacional(string itemEnderecoEntrega)
        {
            var origem = _tipoNota == TipoNota.Saida ? "S" : "E";
            using (var contexto = new BancoContexto())
            {
                contexto.Execute("DELETE FROM TBL_SIPROQUIM_ARMAZENAMENTO_INTERNACIONAL WHERE CD_LANCAMENTO = @codigo AND DS_ORIGEM = @origem",
                    new DataParameter("codigo", _codigoLancamento), new DataParameter("origem", origem));
                contexto.Execute("INSERT INTO TBL_SIPROQUIM_ARMAZENAMENTO_INTERNACIONAL (CD_LANCAMENTO, DS_ORIGEM, CD_EMPRESA, CD_FILIAL, CD_ITEM_ENDERECO_ENTREGA) VALUES (@codigo, @origem, @empresa, @filial, @item)",
                    new DataParameter("codigo", _codigoLancamento), new DataParameter("origem", origem), new DataParameter("empresa", _codigoEmpresa),
                    new DataParameter("filial", _codigoFilial), new DataParameter("item", int.Parse(itemEnderecoEntrega)));
            }
        }
    }
}
