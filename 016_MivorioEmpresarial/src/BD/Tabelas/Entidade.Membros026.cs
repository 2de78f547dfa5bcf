using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas
{
    /// <summary>The TBL_ENTIDADES columns 026's screens read (its own SQL on TBL_ENTIDADES); X_ENVIAR_BOLETO_PDF: whether the customer gets its bank slips as PDF.</summary>
    public partial class Entidade
    {
        [Column("X_ENVIAR_BOLETO_PDF")]
        public bool? BoolEnviarBoletoPdf { get; set; }

        /// <summary>The entity is a seller (X_VENDEDOR), so it may be picked as the seller of a note.</summary>
        [Column("X_VENDEDOR")]
        public bool Vendedor { get; set; }

        /// <summary>The customer's notes take their taxes from the tax grid (X_UTILIZA_GRADE_TRIBUTARIA).</summary>
        [Column("X_UTILIZA_GRADE_TRIBUTARIA")]
        public bool UtilizaGradeTributaria { get; set; }

        // The taxes withheld from the customer's service notes (frm_Clientes: X_RETEM_*).
        [Column("X_RETEM_ISS")]
        public bool RetemIss { get; set; }

        [Column("X_RETEM_INSS")]
        public bool RetemInss { get; set; }

        [Column("X_RETEM_IRRF")]
        public bool RetemIrrf { get; set; }

        [Column("X_RETEM_PIS")]
        public bool RetemPis { get; set; }

        [Column("X_RETEM_COFINS")]
        public bool RetemCofins { get; set; }

        [Column("X_RETEM_CSLL")]
        public bool RetemCsll { get; set; }

        [Column("DS_COMPLEMENTO_ENTREGA")]
        public string ComplementoEntrega { get; set; }

        /// <summary>The registration's note (DS_OBS), shown when the entity is picked.</summary>
        [Column("DS_OBS")]
        public string Observacoes { get; set; }

        /// <summary>The professional's registration at CIDASC, part of the prescription number.</summary>
        [Column("NR_CADASTRO_PROFISSIONAL_CIDASC")]
        public string CadastroProfissionalCidasc { get; set; }

        // The foreign-trade data of the customer's service notes (NFS-e): mode and link of the
        // provision, and the support types of provider and customer ("00", "01", ...).
        [Column("NR_MODO_PRESTACAO")]
        public int? NumeroModoPrestacao { get; set; }

        [Column("NR_VINCULO_PRESTACAO")]
        public int? NumeroVinculoPrestacao { get; set; }

        [Column("NR_TIPO_FOMENTO_PRESTADOR")]
        public string NumeroTipoFomentoPrestador { get; set; }

        [Column("NR_TIPO_FOMENTO_TOMADOR")]
        public string NumeroTipoFomentoTomador { get; set; }

        /// <summary>The entity's city (CD_CIDADE), with its state and country.</summary>
        [Association(ThisKey = nameof(CodigoCidade), OtherKey = nameof(Cidade.Codigo), CanBeNull = true)]
        public Cidade Cidades { get; set; }
    }
}
