namespace Mivorio.Empresarial.Entities.Faturamento.Nota_Fiscal
{
    /// <summary>A controlled-product item of a note as the Army traffic-guide form is filled with it.</summary>
    public class NotaFiscalItemArmamento
    {
        public string NumeroOrdem { get; set; }
        public string Complemento { get; set; }
        public decimal Quantidade { get; set; }
        public decimal Volume { get; set; }
        public string Marca { get; set; }
        public string Unidade { get; set; }
        public string NumeroSerie { get; set; }
        public string NumeroSerieMunicao { get; set; }
    }
}
