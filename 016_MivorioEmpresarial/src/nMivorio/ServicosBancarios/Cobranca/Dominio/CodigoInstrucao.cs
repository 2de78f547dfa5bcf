namespace nMivorio.ServicosBancarios.Cobranca.Dominio
{
    /// <summary>A bank instruction code printed on the slip and sent in the remittance; 0 for none.</summary>
    public class CodigoInstrucao
    {
        public string NrBanco { get; private set; }
        public int Codigo { get; private set; }

        /// <summary>Instructions from the bank's standard table.</summary>
        public static class InstrucaoPadronizada
        {
            public static CodigoInstrucao CriarInstrucao(string nrBanco, int codigo)
            {
                return new CodigoInstrucao { NrBanco = nrBanco, Codigo = codigo };
            }
        }
    }
}
