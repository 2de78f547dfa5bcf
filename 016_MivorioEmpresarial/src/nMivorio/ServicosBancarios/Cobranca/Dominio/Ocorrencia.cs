namespace nMivorio.ServicosBancarios.Cobranca.Dominio
{
    /// <summary>Remittance occurrence (movement) code: entry, write-off, due date change...</summary>
    public class Ocorrencia
    {
        public Ocorrencia(int codigo)
        {
            Codigo = codigo;
        }

        public int Codigo { get; private set; }
    }
}
