using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas;
using Mivorio.Empresarial.BD.Tabelas.GerenciadorEmpresa;
using Mivorio.IntegracaoSyn.Entidades.Lancamentos.Inventario;
using System;
using System.Linq;

namespace Mivorio.Empresarial.IntegracaoSyn.Servicos.Buscas.InventarioMaterial
{
    /// <summary>
    /// Builds stock inventory export records from available stock and kardex average cost.
    /// </summary>
    public class BuscarInventarioServico
    {
        private readonly BancoContextoBase _contexto;

        public BuscarInventarioServico(BancoContextoBase contexto)
        {
            _contexto = contexto;
        }

        private Inventario PopularInventario(DadosMaterialEstoque estoque, MaterialKardexCusto kardex,
            Material material, Entidade entidade, DateTime dataInicial, int codigoMotivoInventario)
        {
            return new Inventario
            {
                CpfCnpjEstabelecimento = entidade.NumeroCPFCNPJ,
                ReferenciaProduto = material.CodigoRefencia,
                CodigoMotivoInventario = codigoMotivoInventario + 1,
                DescricaoProduto = material.Descricao,
                NumeroNCM = material.CodigoNcm,
                DataInventario = dataInicial,
                QuantidadeEstoque = estoque.NumeroEstoqueDisponivel,
                ValorUnitario = kardex.ValorCustoMedio,
                ValorTotal = Convert.ToDouble(estoque.NumeroEstoqueDisponivel * kardex.ValorCustoMedio),
                CodigoMaterial = estoque.CodigoMaterial
            };
        }

        /// <summary>
        /// Returns null when no export configuration has this company code.
        /// </summary>
        private ConfiguracaoExportacaoContabil BuscarConfiguracoesExportacao(int codigoEmpresa)
        {
            return _contexto.ConfiguracoesExportacaoContabil.Where(configuracao => configuracao.Codigo == codigoEmpresa)
                .FirstOrDefault();
        }
    }
}
