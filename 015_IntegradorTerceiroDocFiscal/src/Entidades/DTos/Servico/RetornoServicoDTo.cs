/*
 * Service as returned, with the same members and types as Entidades.DTos.Servico.ServicoDTo and no
 * JSON attributes.
 */
using IntegradorTerceiroDocFiscal.DTos.Nfse;
using IntegradorTerceiroDocFiscal.Entidades.DTos.Retorno;

namespace IntegradorTerceiroDocFiscal.Entidades.DTos.Servico
{
    public class RetornoServicoDTo
    {
        public string Codigo { get; set; }
        public string IdIntegracao { get; set; }
        public string Discriminacao { get; set; }
        /// <summary>
        /// CodigoTributacao, Cnae and CodigoCidadeIncidencia are long here but strings in
        /// DTos.Nfse.ServicoDTo, so any leading zeros are lost.
        /// </summary>
        public long CodigoTributacao { get; set; }
        public long Cnae { get; set; }
        public long CodigoCidadeIncidencia { get; set; }
        public string DescricaoCidadeIncidencia { get; set; }
        public string Unidade { get; set; }
        /// <summary>
        /// Quantidade is long here, while the DTos.Nfse version uses int.
        /// </summary>
        public long Quantidade { get; set; }
        public IssDTo Iss { get; set; }
        public ObraDTo Obra { get; set; }
        public ValorDTo Valor { get; set; }
        public DeducaoDTo Deducao { get; set; }
        public RetencaoDTo Retencao { get; set; }
        public bool Tributavel { get; set; }
        public IbptDTo Ibpt { get; set; }
        public string ResponsavelRetencao { get; set; }
        public bool TributosFederaisRetidos { get; set; }
    }
}
