/*
 * Holds one returned error or alert: numeric code, description, RPS and NFe keys.
 */
namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.DSFNET.Resources.Class
{
	public class Erro
	{
		public short Codigo { get; set; }
		public string Descricao { get; set; }
		public tpChaveRPS ChaveRPS { get; set; }
		public tpChaveNFe ChaveNFe { get; set; }
	}
}
