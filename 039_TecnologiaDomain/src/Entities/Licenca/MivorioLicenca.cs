using System;
using System.ComponentModel.DataAnnotations.Schema;
using Tecnologia.Infra.Framework.Enums;

namespace Tecnologia.Domain.Entities.Licenca
{
    /// <summary>
    /// Maps to the table MivorioLicencaEF rather than the class name, so renaming the class leaves
    /// the table unchanged.
    /// </summary>
    [Table("MivorioLicencaEF")]
    public class MivorioLicenca : Entity
    {
        public ProductEnum Produto { get; set; }

        public string Host { get; set; }

        public string Licenca { get; set; }

        public string InscricaoFederal { get; set; }

        public DateTime Data { get; set; }

        /// <summary>
        /// Both ids here are int, while the inherited Id is long. Widen them only together with the
        /// column types.
        /// </summary>
        public int LicencaId { get; set; }

        public int MivorioId { get; set; }

        public string Database { get; set; }
    }
}
