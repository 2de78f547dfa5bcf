using System.Collections.Generic;
using System.Data;
using System.Linq;
using Dapper;
using LinqToDB;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;
using ArmamentoCadastro = Mivorio.Empresarial.Entities.Estoque.Cadastros.Armamento;

namespace Mivorio.Empresarial.Repositorio.Estoque
{
    /// <summary>The product search's detail tabs and the firearm registration's checks.</summary>
    public partial class EstoqueRepositorio
    {
        /// <summary>The product's firearm registrations (TBL_ARMAMENTO) other than the one with codigoArmamento (0 for none).</summary>
        public List<ArmamentoCadastro> ObterArmamento(int codigoProduto, int codigoArmamento)
        {
            using (var contexto = new BancoContexto())
                return contexto.GetTable<ArmamentoCadastro>().Where(a => a.CodigoProduto == codigoProduto && a.Codigo != codigoArmamento).ToList();
        }

        /// <summary>The product's characteristics (SEL_MATERIAIS_CARACTERISTICAS), as the product search's tab shows them.</summary>
        public DataTable BuscarProdutosCaracteristicas(int codigoMaterial)
        {
            return Tabela("SELECT * FROM DBO.SEL_MATERIAIS_CARACTERISTICAS WHERE CD_MATERIAL = @material", codigoMaterial);
        }

        /// <summary>Where the product is kept in the branches (SEL_MATERIAIS_LOCALIZACAO_ESTOQUE_FILIAL), as the product search's tab shows it.</summary>
        public DataTable BuscarLocalizacaoEstoqueFilial(int codigoMaterial)
        {
            return Tabela("SELECT * FROM DBO.SEL_MATERIAIS_LOCALIZACAO_ESTOQUE_FILIAL WHERE CD_MATERIAL = @material", codigoMaterial);
        }

        private static DataTable Tabela(string sql, int codigoMaterial)
        {
            var tabela = new DataTable();
            using (var contexto = new BancoContexto())
            using (var leitor = contexto.OpenDbConnection().ExecuteReader(sql, new { material = codigoMaterial }))
                tabela.Load(leitor);
            return tabela;
        }
    }
}
