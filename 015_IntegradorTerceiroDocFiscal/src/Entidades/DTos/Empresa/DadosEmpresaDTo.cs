namespace IntegradorTerceiroDocFiscal.Entidades.DTos.Empresa
{
    public class DadosEmpresaDTo
    {
        public string Cnpj { get; set; }
    }
}
