namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class
{
    public class Obra //opcional
    {
        public int Codigo; //int – até 10 dígitos (obrigatório)
        public int CodigoObra; //int – até 20 dígitos (obrigatório)
        public string Descricao; //texto de até 150 caracteres (obrigatório)
        public string CodigoART; //opcional – texto até 150 caracteres (obrigatório)
    }
}
