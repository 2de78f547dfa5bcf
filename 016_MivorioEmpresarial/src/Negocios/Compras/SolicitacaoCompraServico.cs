using System.Linq;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.DBO;

namespace Mivorio.Empresarial.Negocios.Compras
{
    /// <summary>Purchase requests (TBL_COMPRAS_SOLICITACAO and _ITENS) made from the production orders' missing stock.</summary>
    public class SolicitacaoCompraServico
    {
        /// <summary>The status of a new request, as the request screen starts it.</summary>
        private const int StatusAberta = 1;

        private readonly BancoContextoBase _contexto;
        private readonly IRepositorioBase _repositorio;

        public SolicitacaoCompraServico(BancoContextoBase contexto, IRepositorioBase repositorio)
        {
            _contexto = contexto;
            _repositorio = repositorio;
        }

        /// <summary>Opens a request of the branch by the user (its login as requester); its code.</summary>
        public int? GerarSolicitacaoCompra(int codigoUsuario, int codigoFilial, int codigoEmpresa)
        {
            return _contexto.Consultar<int?>(
                "INSERT INTO TBL_COMPRAS_SOLICITACAO (CD_EMPRESA, CD_FILIAL, CD_STATUS, CD_ORIGEM_DADOS, DS_SOLICITANTE, CD_USUARIO, CD_USUARIOAT, DT_CADASTRO, DT_ATUALIZACAO) " +
                "SELECT @empresa, @filial, @status, 0, DS_LOGIN, @usuario, @usuario, GETDATE(), GETDATE() FROM TBL_USUARIOS WHERE CD_CODUSUARIO = @usuario; " +
                "SELECT CAST(SCOPE_IDENTITY() AS INT)",
                new DataParameter("empresa", codigoEmpresa), new DataParameter("filial", codigoFilial), new DataParameter("status", StatusAberta),
                new DataParameter("usuario", codigoUsuario)).FirstOrDefault();
        }

        /// <summary>Adds the material, for the quantity, as the request's next item (with its description and unit).</summary>
        public void InserirItensSolicitacaoCompra(int codigoSolicitacao, int codigoUsuario, int codigoMaterial, decimal quantidade)
        {
            _contexto.Executar(
                "INSERT INTO TBL_COMPRAS_SOLICITACAO_ITENS (CD_SOLICITACAO, CD_ITEM, CD_USUARIO, CD_USUARIOAT, CD_MATERIAL, DS_MATERIAL, DS_UNIDADE, NR_QUANTIDADE, DT_CADASTRO, DT_ATUALIZACAO) " +
                "SELECT @solicitacao, (SELECT ISNULL(MAX(CD_ITEM), 0) + 1 FROM TBL_COMPRAS_SOLICITACAO_ITENS WHERE CD_SOLICITACAO = @solicitacao), @usuario, @usuario, " +
                "CD_MATERIAL, DS_MATERIAL, DS_ABREVIATURA, @quantidade, GETDATE(), GETDATE() FROM SEL_MATERIAIS WHERE CD_MATERIAL = @material",
                new DataParameter("solicitacao", codigoSolicitacao), new DataParameter("usuario", codigoUsuario),
                new DataParameter("quantidade", quantidade), new DataParameter("material", codigoMaterial));
        }
    }
}
