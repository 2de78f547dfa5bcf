/*
 * Carries one service line of an NFS-e: list item and CNAE codes, place codes, base and service
 * values, deductions and reductions, federal retentions, ISS data and the IBS and CBS fields.
 * Nearly every amount, rate and code is a string, so the class does no arithmetic and decimal
 * formatting is left to whoever fills it; the exceptions are an int municipality code and a
 * decimal CSLL rate. Each key must be unique within the class, because Json.NET refuses a type
 * that maps two members to the same name.
 */
using Newtonsoft.Json;
using System.ComponentModel.DataAnnotations;

namespace Mivorio.Empresarial.TalsaRo.Entidades.NotaFiscalServico
{
    public class ServicoNotaFiscal
    {
        [JsonProperty("ItemListaServico")]
        public string ItemListaServico { get; set; }
        [JsonProperty("IssRetido")]
        public string IssRetido { get; set; }
        [JsonProperty("TipoTributacao")]
        public string TipoTributacao { get; set; }
        [JsonProperty("ExigibilidadeIss")]
        public string ExigibilidadeIss { get; set; }
        [JsonProperty("NumeroProcesso")]
        public string NumeroProcesso { get; set; }
        [JsonProperty("Discriminacao")]
        public string Discriminacao { get; set; }
        /// <summary>
        /// Unlike the other municipality codes this one is an int: a missing key gives 0, and under
        /// Json.NET's default settings an explicit JSON null here fails deserialization rather than
        /// leaving the field empty.
        /// </summary>
        [JsonProperty("CodigoMunicipioTributacaoServico")]
        public int CodigoMunicipioTributacaoServico { get; set; }
        [JsonProperty("CodigoTributacaoMunicipio")]
        public string CodigoTributacaoMunicipio { get; set; }
        /// <summary>
        /// CodigoMunicipioPrestacaoServico, CodigoMunicipio and CodigoMunicipioTributacao below are
        /// separate string keys from the int above; each is filled and read on its own, and nothing
        /// here keeps them in step.
        /// </summary>
        [JsonProperty("CodigoMunicipioPrestacaoServico")]
        public string CodigoMunicipioPrestacaoServico { get; set; }
        [JsonProperty("CodigoPaisPrestacaoServico")]
        public string CodigoPaisPrestacaoServico { get; set; }
        [JsonProperty("CodigoFiscalPrestacaoServico")]
        public string CodigoFiscalPrestacaoServico { get; set; }
        [JsonProperty("CodigoCnae")]
        public string CodigoCnae { get; set; }
        /// <summary>
        /// BaseCalculo, ValorServico, ValorDeducoes and the reduction values are independent
        /// strings; no member here derives the base from the service value minus deductions, so any
        /// consistency must come from the code that sets them.
        /// </summary>
        [JsonProperty("BaseCalculo")]
        public string BaseCalculo { get; set; }
        [JsonProperty("ValorServico")]
        public string ValorServico { get; set; }
        [JsonProperty("ValorDeducoes")]
        public string ValorDeducoes { get; set; }
        [JsonProperty("ValorReducaoAlimentacao")]
        public string ValorReducaoAlimentacao { get; set; }
        [JsonProperty("ValorReducaoTransporte")]
        public string ValorReducaoTransporte { get; set; }
        [JsonProperty("ValorReducaoSubContratado")]
        public string ValorReducaoSubContratado { get; set; }
        [JsonProperty("ValorReducaoAssistenciaMedica")]
        public string ValorReducaoAssistenciaMedica { get; set; }
        [JsonProperty("ValorReducaoMateriais")]
        public string ValorReducaoMateriais { get; set; }
        [JsonProperty("ValorReducaoCalculado")]
        public string ValorReducaoCalculado { get; set; }
        /// <summary>
        /// PercentualAliquotaPis and PercentualAliquotaCofins sit beside AliquotaPis,
        /// AliquotaCofins and the AliquotaRetencao pair further down as distinct keys, so a
        /// producer must set the exact one its reader expects.
        /// </summary>
        [JsonProperty("PercentualAliquotaPis")]
        public string PercentualAliquotaPis { get; set; }
        [JsonProperty("PercentualAliquotaCofins")]
        public string PercentualAliquotaCofins { get; set; }
        [JsonProperty("Quantidade")]
        public string Quantidade { get; set; }
        [JsonProperty("ValorIr")]
        public string ValorIr { get; set; }
        [JsonProperty("ValorIss")]
        public string ValorIss { get; set; }
        [JsonProperty("ValorIssRetido")]
        public string ValorIssRetido { get; set; }
        [JsonProperty("ValorPis")]
        public string ValorPis { get; set; }
        [JsonProperty("ValorCofins")]
        public string ValorCofins { get; set; }
        [JsonProperty("ValorInss")]
        public string ValorInss { get; set; }
        [JsonProperty("ValorInssRetido")]
        public string ValorInssRetido { get; set; }
        [JsonProperty("ValorCsll")]
        public string ValorCsll { get; set; }
        /// <summary>
        /// The wire key here is "VliquotaPis", not the property name: serializing writes that key,
        /// and incoming JSON fills AliquotaPis only from it, so changing either string breaks
        /// round-trips with existing payloads.
        /// </summary>
        [JsonProperty("VliquotaPis")]
        public string AliquotaPis { get; set; }
        [JsonProperty("AliquotaCofins")]
        public string AliquotaCofins { get; set; }
        [JsonProperty("AliquotaInss")]
        public string AliquotaInss { get; set; }
        [JsonProperty("AliquotaIr")]
        public string AliquotaIr { get; set; }
        /// <summary>
        /// The only decimal in the class, so it is written as a JSON number while its neighbouring
        /// rates are JSON strings; a missing key gives 0.
        /// </summary>
        [JsonProperty("AliquotaCsll")]
        public decimal AliquotaCsll { get; set; }
        [JsonProperty("ValorLiquidoNfse")]
        public string ValorLiquidoNfse { get; set; }
        [JsonProperty("DescontoIncondicionado")]
        public string DescontoIncondicionado { get; set; }
        [JsonProperty("DescontoCondicionado")]
        public string DescontoCondicionado { get; set; }
        [JsonProperty("Aliquota")]
        public string Aliquota { get; set; }
        [JsonProperty("OutrasRetencoes")]
        public string OutrasRetencoes { get; set; }
        /// <summary>
        /// The key is lowercase "unidade"; Json.NET matches names case-insensitively when reading
        /// but writes this exact spelling.
        /// </summary>
        [JsonProperty("unidade")]
        public string Unidade { get; set; }
        [JsonProperty("DescricaoServico")]
        public string DescricaoServico { get; set; }
        [JsonProperty("CodigoMunicipio")]
        public string CodigoMunicipio { get; set; }
        [JsonProperty("ItemServico")]
        public string ItemServico { get; set; }
        [JsonProperty("CodigoSiafi")]
        public string CodigoSiafi { get; set; }
        [JsonProperty("Observacoes")]
        public string Observacoes { get; set; }
        [JsonProperty("ValorRetidoCSLL")]
        public string ValorRetidoCSLL { get; set; }
        [JsonProperty("ValorRetidoIRRF")]
        public string ValorRetidoIRRF { get; set; }
        [JsonProperty("ValorRetidoCP")]
        public string ValorRetidoCP { get; set; }
        [JsonProperty("CodigoNBS")]
        public string CodigoNBS { get; set; }
        [JsonProperty("DescricaoNBS")]
        public string DescricaoNBS { get; set; }
        [JsonProperty("DescricaoTributacaoNfse")]
        public string DescricaoTributacaoNfse { get; set; }
        [JsonProperty("CodigoMunicipioTributacao")]
        public string CodigoMunicipioTributacao { get; set; }
        [JsonProperty("CodigoSituacaoTributariaPisCofins")]
        public string CodigoSituacaoTributariaPisCofins { get; set; }
        [JsonProperty("RetemPisCofins")]
        public string RetemPisCofins { get; set; }
        [JsonProperty("ValorBasePisCofins")]
        public string ValorBasePisCofins { get; set; }
        [JsonProperty("ValorUnitario")]
        public string ValorUnitario { get; set; }
        /// <summary>
        /// NumeroTipoRetencaoISSQN and NumeroTributacaoISSQN are separate from the TributacaoIssqn
        /// key below; all three are strings, so numeric codes arrive as text.
        /// </summary>
        [JsonProperty("NumeroTipoRetencaoISSQN")]
        public string NumeroTipoRetencaoISSQN { get; set; }
        [JsonProperty("NumeroTributacaoISSQN")]
        public string NumeroTributacaoISSQN { get; set; }
        /// <summary>
        /// Written with a lowercase "tributacaoIssqn" key, unlike most keys in the class.
        /// </summary>
        [JsonProperty("tributacaoIssqn")]
        public string TributacaoIssqn { get; set; }
        [JsonProperty("ValorPisNaoRetido")]
        public string ValorPisNaoRetido { get; set; }
        [JsonProperty("ValorCofinsNaoRetido")]
        public string ValorCofinsNaoRetido { get; set; }
        [JsonProperty("SituacaoTributacao")]
        public string SituacaoTributacao { get; set; }
        [JsonProperty("IdCnae")]
        public string IdCnae { get; set; }
        [JsonProperty("NumeroSequencialItemServico")]
        public string NumeroSequencialItemServico { get; set; }

        [JsonProperty("DescricaoMunicipioPrestacaoServico")]
        public string DescricaoMunicipioPrestacaoServico { get; set; }

        /// <summary>
        /// A string with no range check, like the other IBS and CBS fields, so a percentage outside
        /// 0 to 100 passes through unchanged.
        /// </summary>
        [JsonProperty("PercentualRedutorIbsCbs")]
        public string PercentualRedutorIbsCbs { get; set; }

        /// <summary>
        /// The five GerarGrupo flags are strings, not bools, so this class sets no accepted values,
        /// and a missing key leaves null rather than false.
        /// </summary>
        [JsonProperty("GerarGrupoTributarioRegular")]
        public string GerarGrupoTributarioRegular { get; set; }

        [JsonProperty("GerarGrupoDiferimento")]
        public string GerarGrupoDiferimento { get; set; }

        [JsonProperty("GerarGrupoEstadual")]
        public string GerarGrupoEstadual { get; set; }

        [JsonProperty("GerarGrupoMunicipal")]
        public string GerarGrupoMunicipal { get; set; }

        [JsonProperty("GerarGrupoFederal")]
        public string GerarGrupoFederal { get; set; }

        [JsonProperty("CodigoIndicadorOperacao")]
        public string CodigoIndicadorOperacao { get; set; }

        /// <summary>
        /// Base, rate, reduction, effective rate and value are kept per tax (CBS, state IBS and
        /// municipal IBS), each as its own string; none is computed from another here.
        /// </summary>
        [JsonProperty("ValorBaseCbs")]
        public string ValorBaseCbs { get; set; }

        [JsonProperty("ValorBaseIbsEstadual")]
        public string ValorBaseIbsEstadual { get; set; }

        [JsonProperty("ValorBaseIbsMunicipal")]
        public string ValorBaseIbsMunicipal { get; set; }

        [JsonProperty("AliquotaCbs")]
        public string AliquotaCbs { get; set; }

        [JsonProperty("AliquotaIbsEstadual")]
        public string AliquotaIbsEstadual { get; set; }

        [JsonProperty("AliquotaIbsMunicipal")]
        public string AliquotaIbsMunicipal { get; set; }

        [JsonProperty("AliquotaReducaoCbs")]
        public string AliquotaReducaoCbs { get; set; }

        [JsonProperty("AliquotaReducaoIbsEstadual")]
        public string AliquotaReducaoIbsEstadual { get; set; }

        [JsonProperty("AliquotaReducaoIbsMunicipal")]
        public string AliquotaReducaoIbsMunicipal { get; set; }

        [JsonProperty("AliquotaEfetivaCbs")]
        public string AliquotaEfetivaCbs { get; set; }

        [JsonProperty("AliquotaEfetivaIbsEstadual")]
        public string AliquotaEfetivaIbsEstadual { get; set; }

        [JsonProperty("AliquotaEfetivaIbsMunicipal")]
        public string AliquotaEfetivaIbsMunicipal { get; set; }

        [JsonProperty("ValorCbs")]
        public string ValorCbs { get; set; }

        [JsonProperty("ValorIbsEstadual")]
        public string ValorIbsEstadual { get; set; }

        [JsonProperty("ValorIbsMunicipal")]
        public string ValorIbsMunicipal { get; set; }

        [JsonProperty("CodigoSituacaoTributaria")]
        public string CodigoSituacaoTributaria { get; set; }

        [JsonProperty("CodigoClassificacaoTributaria")]
        public string CodigoClassificacaoTributaria { get; set; }

        /// <summary>
        /// ValorIbs sits apart from ValorIbsEstadual and ValorIbsMunicipal; no code here ties it to
        /// their sum.
        /// </summary>
        [JsonProperty("ValorIbs")]
        public string ValorIbs { get; set; }

        /// <summary>
        /// Deferral comes in percentage and value pairs for CBS, state IBS and municipal IBS; this
        /// class does not derive the value from the percentage.
        /// </summary>
        [JsonProperty("PercentualDiferimentoCbs")]
        public string PercentualDiferimentoCbs { get; set; }

        [JsonProperty("ValorDiferidoCbs")]
        public string ValorDiferidoCbs { get; set; }

        [JsonProperty("PercentualDiferimentoIbsUF")]
        public string PercentualDiferimentoIbsUF { get; set; }

        [JsonProperty("ValorDiferidoIbsUF")]
        public string ValorDiferidoIbsUF { get; set; }

        [JsonProperty("PercentualDiferimentoIbsMunicipal")]
        public string PercentualDiferimentoIbsMunicipal { get; set; }

        [JsonProperty("ValorDiferidoIbsMunicipal")]
        public string ValorDiferidoIbsMunicipal { get; set; }

        [JsonProperty("ItemListaServicoDescricao")]
        public string ItemListaServicoDescricao { get; set; }

        [JsonProperty("TributosComprasGovernamentais")]
        public string TributosComprasGovernamentais { get; set; }

        /// <summary>
        /// The PIS and COFINS retention type and rates end the class, again as strings set
        /// independently of the earlier PIS and COFINS fields.
        /// </summary>
        [JsonProperty("TipoRetencaoPisCofins")]
        public string TipoRetencaoPisCofins { get; set; }

        [JsonProperty("AliquotaRetencaoPis")]
        public string AliquotaRetencaoPis { get; set; }

        [JsonProperty("AliquotaRetencaoCofins")]
        public string AliquotaRetencaoCofins { get; set; }
    }
}
