/*
 * Contract for formatting a CPF/CNPJ and setting its inscription type.
 */
namespace dalroLor_DDA.Interfaces
{
    public interface IEntidade
    {
        void setTipoInscricao(string nrDocumento);
        string formataCpfCnpj(string nrDocumento);
    }
}
