using System;
using System.Collections.Generic;
using System.Linq;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;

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
