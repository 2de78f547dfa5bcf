/*
 * Holds per-company integration settings with no JSON mapping: company, branch and user codes, the
 * two tokens, a date range and environment and block flags.
 */
using System;

namespace Mivorio.MercosMobile.Entidades.Configuracao
{
    public class Configuracao
    {
        public int CodigoEmpresa { get; set; }
        public int CodigoFilial { get; set; }
        public int CodigoUsuario { get; set; }
        public string AplicacaoToken { get; set; }
        public string EmpresaToken { get; set; }
        public DateTime DataInicialSistema { get; set; }
        public DateTime DataFinalSistema { get; set; }
        public bool Homologacao { get; set; }
        public bool EnviaBloqueio { get; set; }
    }
}
