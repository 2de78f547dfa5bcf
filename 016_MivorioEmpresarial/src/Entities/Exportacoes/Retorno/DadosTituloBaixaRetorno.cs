namespace Mivorio.Empresarial.Entities.Exportacoes.Retorno
{
    /// <summary>A title reported by a bank return, with what the system found and did with it.</summary>
    public class DadosTituloBaixaRetorno
    {
        public decimal ValorTitulo { get; set; }

        /// <summary>The title's open balance in the system.</summary>
        public decimal ValorSaldo { get; set; }

        /// <summary>The amount the bank reports as paid.</summary>
        public decimal ValorPago { get; set; }

        /// <summary>True when the title was found in the system.</summary>
        public bool Localizado { get; set; }

        /// <summary>True once the title has been written off.</summary>
        public bool Baixado { get; set; }
    }
}
