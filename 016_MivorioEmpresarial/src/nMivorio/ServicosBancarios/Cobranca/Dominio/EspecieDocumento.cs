namespace nMivorio.ServicosBancarios.Cobranca.Dominio
{
    /// <summary>Kind of the titled document (duplicata, nota promissória...) by the bank's code; 0 for none.</summary>
    public class EspecieDocumento
    {
        public EspecieDocumento(int codigo)
        {
            Codigo = codigo;
        }

        public string NrBanco { get; private set; }
        public int Codigo { get; private set; }

        public static EspecieDocumento CriarEspecieDocumento(string nrBanco, int codigo)
        {
            return new EspecieDocumento(codigo) { NrBanco = nrBanco };
        }
    }
}
