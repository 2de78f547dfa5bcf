using System;
using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas
{
    /// <summary>How the term moves instalments falling on a weekend (TBL_FINANCEIRO_FORMAS_PAGAMENTO.NR_METODO_TITULOS_VENCIDO_FIM_SEMANA).</summary>
    public partial class FormaPagamento
    {
        [Column("NR_METODO_TITULOS_VENCIDO_FIM_SEMANA")]
        public int? MetodoTituloVencidoFimSemana { get; set; }
    }
}
