using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas.GerenciadorEmpresa;
using Mivorio.Empresarial.Negocios.Faturamento.Cadastros;

namespace Mivorio.Empresarial.Negocios.Compras
{
    /// <summary>
    /// The authorisations a purchase order collects from the user groups of the purchase setting when its
    /// department keeps a balance (TBL_ORDEM_COMPRA_PERMISSAO_DEPARTAMENTO: one row per group).
    /// </summary>
    public class OrdemCompraServico
    {
        private readonly BancoContextoBase _contexto;
        private readonly int _codigoUsuario;
        private readonly int _codigoFilial;
        private readonly int _codigoEmpresa;

        public OrdemCompraServico(BancoContextoBase contexto, int codigoUsuario, int codigoFilial, int codigoEmpresa)
        {
            _contexto = contexto;
            _codigoUsuario = codigoUsuario;
            _codigoFilial = codigoFilial;
            _codigoEmpresa = codigoEmpresa;
        }

        /// <summary>Tells the user why an authorisation was refused (a message box).</summary>
        public Action<string> Avisar { get; set; } =
            mensagem => MessageBox.Show(mensagem, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);

        /// <summary>
        /// Authorises the order by the user's group when the department's available balance covers its value and
        /// the group may authorise under the purchase setting; the authorisation is recorded once per group. The
        /// user is told why when it is refused.
        /// </summary>
        public bool AutorizarOrdemCompraComControleSaldoDepartamento(Usuario usuario, int codigoOrdemCompra, int codigoDepartamento, decimal valorOrdemCompra)
        {
            var saldo = new DepartamentoServico(_contexto, _codigoUsuario, _codigoFilial, _codigoEmpresa).BuscarDepartamentoSaldoDisponivelPorId(codigoDepartamento);
            if (saldo == null || saldo.ValorDisponivel < valorOrdemCompra)
            {
                Avisar("Valor da Ordem de Compra é maior do que o saldo dísponivel." + Environment.NewLine +
                       $"Saldo atual: {saldo?.ValorDisponivel ?? 0m:N2}" + Environment.NewLine +
                       $"Valor da Ordem de Compra: {valorOrdemCompra:N2}" + Environment.NewLine +
                       $"Valor total já faturado para este departamento: {saldo?.ValorGastoOrdemCompra ?? 0m:N2}");
                return false;
            }

            if (usuario?.CodigoGrupo == null)
            {
                Avisar("Usuario não possui grupo vinculado a sua configuração.");
                return false;
            }

            var configuracao = new CompraConfiguracaoServico(_contexto, _codigoUsuario, _codigoFilial, _codigoEmpresa).BuscarConfiguracaoCompras();
            if (configuracao == null || new CompraConfiguracaoServico(_contexto, _codigoUsuario, _codigoFilial, _codigoEmpresa)
                    .BuscarPermissaoGrupo(configuracao.CodigoConfiguracao, usuario.CodigoGrupo.Value) == null)
            {
                Avisar("Grupo não possui permissão.");
                return false;
            }

            if (InserirNovoRegistroPermissaoDepartamento(codigoOrdemCompra, usuario.Codigo, usuario.CodigoGrupo.Value) == null)
            {
                Avisar($"Autorização pelo usuário: {usuario.NomeUsuario} já concedida.");
                return false;
            }
            return true;
        }

        /// <summary>The authorisations the order received.</summary>
        public List<OrdemCompraPermissaoDepartamento> BuscarListaRegistrosPermissaoDepartamento(int codigoOrdemCompra)
        {
            return _contexto.Consultar<OrdemCompraPermissaoDepartamento>(
                "SELECT CD_ORDEM_COMPRA AS CodigoOrdemCompra, CD_USUARIO_AUTORIZACAO AS CodigoUsuarioAutorizacao, CD_GRUPO_AUTORIZACAO AS CodigoGrupoAutorizacao, " +
                "DT_AUTORIZACAO AS DataAutorizacao FROM TBL_ORDEM_COMPRA_PERMISSAO_DEPARTAMENTO WHERE CD_ORDEM_COMPRA = @ordem ORDER BY DT_AUTORIZACAO",
                new DataParameter("ordem", codigoOrdemCompra));
        }

        /// <summary>Records the group's authorisation by the user; null when the group already authorised the order.</summary>
        public OrdemCompraDptoControleSaldo InserirNovoRegistroPermissaoDepartamento(int codigoOrdemCompra, int codigoUsuario, int codigoGrupo)
        {
            if (BuscarListaRegistrosPermissaoDepartamento(codigoOrdemCompra).Any(x => x.CodigoGrupoAutorizacao == codigoGrupo))
                return null;

            var registro = new OrdemCompraDptoControleSaldo
            {
                CodigoOrdemCompra = codigoOrdemCompra,
                CodigoUsuarioAutorizacao = codigoUsuario,
                CodigoGrupoAutorizacao = codigoGrupo,
                DataAutorizacao = DateTime.Now,
            };
            _contexto.Executar("INSERT INTO TBL_ORDEM_COMPRA_PERMISSAO_DEPARTAMENTO (CD_ORDEM_COMPRA, CD_USUARIO_AUTORIZACAO, CD_GRUPO_AUTORIZACAO, DT_AUTORIZACAO) " +
                               "VALUES (@ordem, @usuario, @grupo, @data)",
                new DataParameter("ordem", registro.CodigoOrdemCompra), new DataParameter("usuario", registro.CodigoUsuarioAutorizacao),
                new DataParameter("grupo", registro.CodigoGrupoAutorizacao), new DataParameter("data", registro.DataAutorizacao));
            return registro;
        }
    }

    /// <summary>A user group's authorisation of a purchase order.</summary>
    public class OrdemCompraPermissaoDepartamento
    {
        public int CodigoOrdemCompra { get; set; }
        public int CodigoUsuarioAutorizacao { get; set; }
        public int CodigoGrupoAutorizacao { get; set; }
        public DateTime? DataAutorizacao { get; set; }
    }

    /// <summary>The authorisation row under the name the credit authorisation screen gives the one it records.</summary>
    public class OrdemCompraDptoControleSaldo : OrdemCompraPermissaoDepartamento
    {
    }
}
