using System.Collections.Generic;
using System.Linq;
using System.Xml.Linq;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.DSFNET
{
    /// <summary>Erros (ou alertas) da resposta do DSF: cada item com Codigo e Descricao.</summary>
    public class Erros
    {
        public List<ErrosErro> Erro { get; set; } = new List<ErrosErro>();

        /// <summary>Os itens Erro do grupo Erros da resposta.</summary>
        public static Erros GetErrosFromXml(string xml) => Ler(xml, "Erros", "Erro");

        /// <summary>Os itens Alerta do grupo Alertas da resposta.</summary>
        public static Erros GetAlertasFromXml(string xml) => Ler(xml, "Alertas", "Alerta");

        private static Erros Ler(string xml, string grupo, string item)
        {
            var itens = XDocument.Parse(xml).Descendants().Where(e => e.Name.LocalName == grupo)
                                 .SelectMany(g => g.Elements().Where(e => e.Name.LocalName == item));
            return new Erros
            {
                Erro = itens.Select(e => new ErrosErro
                {
                    Codigo = e.Elements().FirstOrDefault(c => c.Name.LocalName == "Codigo")?.Value,
                    Descricao = e.Elements().FirstOrDefault(c => c.Name.LocalName == "Descricao")?.Value
                }).ToList()
            };
        }
    }

    public class ErrosErro
    {
        public string Codigo { get; set; }
        public string Descricao { get; set; }
    }
}
