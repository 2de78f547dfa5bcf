using System.Linq;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.DBO;

namespace Mivorio.Empresarial.Negocios.Faturamento.Outras_Notas
{
    /// <summary>The other-notes service 026's NF-e import and other-notes export screens build (TBL_NOTAS_EMITIDAS_ITENS).</summary>
    public partial class OutrasNotasServico
    {
        private readonly IRepositorioBase _repositorio;
        private readonly BancoContextoBase _contexto;

        public OutrasNotasServico(IRepositorioBase repositorio)
        {
            _repositorio = repositorio;
        }

        public OutrasNotasServico(BancoContextoBase contexto, IRepositorioBase repositorio) : this(repositorio)
        {
            _contexto = contexto;
        }

        /// <summary>The taxes of the note's item (SP_CALCULA_IMPOSTOS_NOTAS_EMITIDAS).</summary>
        public void CalcularImpostosItem(int codigoNota, int codigoItem)
        {
            Contexto(contexto => ImpostosDocumento.OutrasNotas(contexto).CalcularItem(codigoNota, codigoItem));
        }

        /// <summary>The taxes of every item of the note.</summary>
        public void RecalcularImpostos(int codigoNota)
        {
            Contexto(contexto => ImpostosDocumento.OutrasNotas(contexto).CalcularDocumento(codigoNota));
        }

        private void Contexto(System.Action<BancoContextoBase> acao)
        {
            if (_contexto != null)
            {
                acao(_contexto);
                return;
            }
            using (var contexto = new BancoContexto())
                acao(contexto);
        }

        /// <summary>The CFOP (DS_CFOP) of the note (CD_NOTA, as 026's SQL keys the items)'s item, or null when the note has no such item.</summary>
        public string RetornaCfopDoItem(int codigoNota, int codigoItem)
        {
            using (var contexto = new BancoContexto())
                return contexto.Query<string>("SELECT DS_CFOP FROM TBL_NOTAS_EMITIDAS_ITENS WHERE CD_NOTA = @nota AND CD_ITEM = @item",
                    new DataParameter("nota", codigoNota), new DataParameter("item", codigoItem)).FirstOrDefault();
        }
    }
}
