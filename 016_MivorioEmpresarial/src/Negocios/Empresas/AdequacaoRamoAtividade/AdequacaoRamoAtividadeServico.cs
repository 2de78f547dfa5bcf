using System.Linq;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.Entities.Empresa.Enum;

namespace Mivorio.Empresarial.Negocios.Empresas.AdequacaoRamoAtividade
{
    /// <summary>
    /// Adapts the purchase and payment screens to a public-sector company (TBL_EMPRESAS.CD_RAMO_ATIVIDADE):
    /// purchase orders are commitment notes, entry invoices settlement notes and receipts payment orders.
    /// </summary>
    public class AdequacaoRamoAtividadeServico
    {
        private static readonly string[][] Termos =
        {
            new[] { "Ordem de Compra", "Nota de Empenho" },
            new[] { "Nota Fiscal de Entrada", "Nota de Liquidação" },
            new[] { "Recibo", "Ordem de Pagamento" },
        };

        private readonly BancoContextoBase _contexto;
        private readonly int _codigoEmpresa;
        private bool? _existeAdequacao;

        public AdequacaoRamoAtividadeServico(BancoContextoBase contexto, int codigoEmpresa)
        {
            _contexto = contexto;
            _codigoEmpresa = codigoEmpresa;
        }

        /// <summary>The company's line of business is the public sector (read once).</summary>
        public bool ExisteAdequacao()
        {
            if (_existeAdequacao == null)
                _existeAdequacao = _contexto.Consultar<int?>("SELECT CD_RAMO_ATIVIDADE FROM TBL_EMPRESAS WHERE CD_EMPRESA = @empresa",
                    new LinqToDB.Data.DataParameter("empresa", _codigoEmpresa)).FirstOrDefault() == (int)RamoAtividade.SetorPublico;
            return _existeAdequacao.Value;
        }

        /// <summary>The message with the public-sector terms when the company has the adaptation; else as given.</summary>
        public string FormatarMensagemRamoAtividade(string mensagem)
        {
            if (string.IsNullOrEmpty(mensagem) || !ExisteAdequacao())
                return mensagem;
            foreach (var termo in Termos)
                mensagem = mensagem.Replace(termo[0], termo[1]).Replace(termo[0].ToUpper(), termo[1].ToUpper());
            return mensagem;
        }
    }
}
