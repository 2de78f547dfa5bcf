namespace Mivorio.Empresarial.Entities.Integracoes.Duimp.ProdutoDuimp
{
    /// <summary>
    /// A product of the catalogue (catp produto/{cpfCnpjRaiz}/{codigo}/{versao}).
    /// </summary>
    public class ProdutoDuimpRetorno
    {
        public string Ncm { get; set; }
        public string Denominacao { get; set; }
    }
}
