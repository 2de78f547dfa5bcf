using LinqToDB.Mapping;

namespace Mivorio.Empresarial.Entities.Configuracoes
{
    /// <summary>
    /// NFS-e settings of a company branch (TBL_NFSE_CONFIGURACOES), as frm_NFSe_Configuracoes keeps them.
    /// </summary>
    [Table("TBL_NFSE_CONFIGURACOES")]
    public class ConfiguracaoNfse
    {
        [Column("CD_CONFIGURACAO"), PrimaryKey, Identity]
        public int Codigo { get; set; }

        [Column("CD_EMPRESA")]
        public int CodigoEmpresa { get; set; }

        [Column("CD_FILIAL")]
        public int CodigoFilial { get; set; }

        /// <summary>The emitter (the index of the screen's cmbUtilizarApi: 3 the third-party NFS-e API, 5 DocFiscais).</summary>
        [Column("CD_UTILIZA_API")]
        public int UtilizaApi { get; set; }

        /// <summary>1 production, 2 homologation.</summary>
        [Column("NR_AMBIENTE")]
        public int Ambiente { get; set; }

        /// <summary>The key the third-party NFS-e API is called with.</summary>
        [Column("DS_TOKEN_TRANSMISSAO")]
        public string TokenTransmissao { get; set; }

        [Column("NR_CPFCNPJ")]
        public string NumeroCpfCnpj { get; set; }

        [Column("DS_CHAVE_NFSE")]
        public string ChaveAcesso { get; set; }

        [Column("DS_SENHA")]
        public string Senha { get; set; }

        /// <summary>The layout version chosen on the screen, as "Descricao (Id)".</summary>
        [Column("NR_VERSAO_SOFTWARE_NFSE")]
        public string VersaoSoftwareNfse { get; set; }

        /// <summary>True when an NFS-e is cancelled only on the city's site, not through the API.</summary>
        [Column("X_CANCELA_NFSE_SOMENTE_SITE")]
        public bool CancelarNfseSomentePeloSite { get; set; }
    }
}
