/*
 * Operation nature codes for Joinville NFS-e. Each value equals the number at the start of its
 * Description, so casting a member to int gives the code shown in its text. The codes are not
 * consecutive (103, 109, 111 and 113 are absent), so a range check alone does not prove that a
 * value is a defined member.
 */
using System.ComponentModel;
using System.Xml.Serialization;

namespace Mivorio.Empresarial.TalsaRo.Entidades.Enums
{
    public enum ENaturezaOperacaoJoinville
    {

        [Description("101 - ISS devido para Joinville")]
        IssDevidoJoinville = 101,
        [Description("102 - ISS devido para outro Município")]
        IssDevidoOutroMunicipio = 102,
        [Description("104 - IMUNE")]
        Imune = 104,
        [Description("105 - ISS retido pelo tomador")]
        IssRetidoTomador = 105,
        [Description("106 - ISS FIXO Prestado em Joinville")]
        IssFixoPrestadoJoinville = 106,
        [Description("107 - ISS devido para Joinville (Simples Nacional)")]
        IssDevidoJoinvilleSimplesNacional = 107,
        [Description("108 - ISS devido para outro Município (Simples Nacional)")]
        IssDevidoOutroMunicipioSimplesNacional = 108,
        [Description("110 - ISS retido pelo tomador (Simples Nacional)")]
        IssRetidoTomadorSimplesNacional = 110,
        [Description("112 - ISS devido em Joinville, prestado fora")]
        IssDevidoJoinvillePrestadoFora = 112,
        [Description("114 - ISS Retido pelo prestador")]
        IssRetidoPrestador = 114,
        [Description("115 - ISS devido em Joinville, prestado fora (Simples Nacional)")]
        IssDevidoJoinvillePretadoForaSimplesNacional = 115,
        [Description("150 - Nota Avulsa")]
        NotaAvulsa = 150
    }
}
