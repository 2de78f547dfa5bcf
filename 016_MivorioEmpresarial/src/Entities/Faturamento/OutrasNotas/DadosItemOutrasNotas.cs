using System;

namespace Mivorio.Empresarial.Entities.Faturamento.OutrasNotas
{
    /// <summary>An item of another note with what its stock recalculation needs (the note's branch and date, the item's material).</summary>
    public class DadosItemOutrasNotas
    {
        public int Codigo { get; set; }
        public DateTime DataCadastro { get; set; }
        public int CodigoFilial { get; set; }
        public int CodigoEmpresa { get; set; }
        public int CodigoMaterial { get; set; }
    }
}
