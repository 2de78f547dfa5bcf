/*
 * License details: whether it is active, the client name and federal registration, the expiry
 * date, and the names of enabled modules.
 */
using System;

namespace Tecnologia.Domain.Models
{
    public class Licenca
    {
        public bool Ativo { get; set; }

        public string Cliente { get; set; }

        public string InscricaoFederal { get; set; }

        public DateTime Validade { get; set; }

        public string[] Modulos { get; set; }

    }
}
