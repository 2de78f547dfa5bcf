using System;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;

namespace Mivorio.Empresarial.Negocios.Armamento
{
    /// <summary>The weapon registrations (TBL_REGISTRO_ARMAMENTO) an other note's weapons go with.</summary>
    public class ArmamentoServico
    {
        private readonly BancoContextoBase _contexto;

        public ArmamentoServico(BancoContextoBase contexto)
        {
            _contexto = contexto;
        }

        /// <summary>
        /// Ties the note's items' serial numbers (TBL_NOTAS_EMITIDAS_ITENS_NUMEROS_SERIE) to the entity's registrations of the same material and
        /// serial (CD_NOTA, CD_ITEM), and keeps the note's date as the registration's update date.
        /// </summary>
        public void VerificarAtualizarCamposReferenteOutrasNotas(int codigoNota, int codigoEntidade, int codigoTipoDocumento, DateTime dataEmissao)
        {
            _contexto.Execute(
                "UPDATE R SET CD_NOTA = S.CD_NOTA, CD_ITEM = S.CD_ITEM, DT_ATUALIZACAO = @data FROM TBL_REGISTRO_ARMAMENTO R " +
                "INNER JOIN TBL_NOTAS_EMITIDAS_ITENS_NUMEROS_SERIE S ON S.CD_MATERIAL = R.CD_MATERIAL AND S.DS_NR_SERIE = R.NR_SERIE " +
                "WHERE S.CD_NOTA = @nota AND R.CD_CLIENTE = @entidade",
                new DataParameter("data", dataEmissao), new DataParameter("nota", codigoNota), new DataParameter("entidade", codigoEntidade));
        }
    }
}
