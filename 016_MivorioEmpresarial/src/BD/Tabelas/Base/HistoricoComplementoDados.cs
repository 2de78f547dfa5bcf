namespace Mivorio.Empresarial.BD.Tabelas.Base
{
    /// <summary>History text of an accounting entry and the parts of its complement, joined with DescricaoSeparador when the history uses a separator.</summary>
    public partial class HistoricoComplementoDados
    {
        public string DescricaoComplemento { get; set; }

        public string DescricaoDocumento { get; set; }

        public string DescricaoEntidade { get; set; }

        public string DescricaoHistorico { get; set; }

        public string DescricaoParcela { get; set; }

        public string DescricaoReferente { get; set; }

        public string DescricaoSeparador { get; set; } = " - ";

        public bool UtilizaComplemento { get; set; }

        public bool UtilizaDocumento { get; set; }

        public bool UtilizaEntidade { get; set; }

        public bool UtilizaParcela { get; set; }

        public bool UtilizaReferente { get; set; }

        public bool UtilizaSeparador { get; set; }
    }
}
