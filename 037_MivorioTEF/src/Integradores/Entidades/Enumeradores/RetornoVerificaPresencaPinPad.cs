namespace Mivorio.TEF.Integradores.Entidades.Enumeradores
{
    /// <summary>
    /// Return codes of the library's pin pad check (VerificaPresencaPinPad).
    /// </summary>
    public enum RetornoVerificaPresencaPinPad
    {
        BibliotecaAcessoNaoEncontrada = -1,
        NaoExistePinPadConectado = 0,
        ExistePinPadConectado = 1
    }
}
