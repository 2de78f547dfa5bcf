using LinqToDB.Mapping;

namespace Mivorio.Empresarial.Dominio.ObjetosDeValor
{
    /// <summary>
    /// The branch settings the session keeps (TBL_EMPRESAS_FILIAIS; Servico.EmpresaFilial.Buscar reads the columns
    /// the caller names): decimal places of quantities and unit values, the licence checks of the customers
    /// and whether the menu may be personalised.
    /// </summary>
    [Table("TBL_EMPRESAS_FILIAIS")]
    public class ConfiguracaoFilial
    {
        [Column("NR_CASAS_DECIMAIS_QUANTIDADES")]
        public int nrCasasDecimaisQuantidades { get; set; }

        [Column("NR_CASAS_DECIMAIS_VALOR_UNITARIO")]
        public int nrCasasDecimaisValorUnitario { get; set; }

        [Column("X_VALIDAR_LICENCA_POLICIA_FEDERAL_ENTIDADE")]
        public bool xValidarLicencaPoliciaFederalEntidade { get; set; }

        [Column("X_VALIDAR_LICENCA_EXERCITO_ENTIDADE")]
        public bool xValidarLicencaExercitoEntidade { get; set; }

        [Column("X_HABILITAR_PERSONALIZACAO_MENU")]
        public bool xHabilitarPersonalizacaoMenu { get; set; }
    }
}
