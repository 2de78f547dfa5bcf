/*
 * Adds two ICMS-ST flags to the stock nature: whether normal ICMS is deducted from the ICMS-ST
 * value and whether tax substitution is calculated.
 */
using System;
using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas
{
    /// <summary>Stock nature (TBL_NATUREZA_ESTOQUE): how ICMS-ST is credited.</summary>
    public partial class NaturezaMaterial
    {
        [Column("X_DEDUZIR_ICMS_NORMAL_VALOR_ICMS_ST")]
        public bool DeduzirIcmsNormalValorIcmsSt { get; set; }

        [Column("X_CALCULAR_SUBSTITUICAO_TRIBUTARIA")]
        public bool CalcularSubstituicaoTributaria { get; set; }
    }
}
