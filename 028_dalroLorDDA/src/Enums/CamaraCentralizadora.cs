/*
 * Three enums with explicitly assigned integer codes, so casting to int yields those codes, e.g.
 * DebitoCartaoDeCredito gives 1.
 */
namespace dalroLor_DDA.Enums
{
    public enum CamaraCentralizadora
    {
        TED = 18,
        DOC = 700,
        TEDISPB = 888
    }

    public enum TiposDeContas
    {
        ContaCorrente = 1,
        ContaPoupanca = 2,
        ContaInvestimento = 3
    }

    public enum TiposFormasPagamento
    {
        DebitoEmContaCorrente = 2,
        DebitoEmprestimoFinanciamento = 3,
        DebitoCartaoDeCredito = 1
    }
}
