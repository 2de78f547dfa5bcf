using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas
{
    /// <summary>Company settings the screens read through EmpresaRepositorio.ObterEmpresa, filled by it (not part of the row mapping).</summary>
    public partial class Empresa
    {
        /// <summary>The company controls stock by lot (X_USA_CONTROLE_LOTES).</summary>
        [NotColumn]
        public bool UsaControleLotes { get; set; }

        /// <summary>How the tax-transparency note is generated (NR_METODO_GERAR_OBS_LEI_TRANSPARENCIA).</summary>
        [NotColumn]
        public int MetodoGerarObservacaoLeiTransparencia { get; set; }

        /// <summary>The company controls stock by warehouse (X_USA_CONTROLE_ALMOXARIFADO).</summary>
        [NotColumn]
        public bool UsaControleAlmoxarifado { get; set; }

        /// <summary>The ledger accounts of new entities are created automatically (X_GERA_CONTA_CTB_AUTOMATICA).</summary>
        [NotColumn]
        public bool GeraContaContabilAutomatica { get; set; }
    }
}
