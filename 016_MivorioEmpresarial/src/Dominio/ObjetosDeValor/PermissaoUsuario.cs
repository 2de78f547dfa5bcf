namespace Mivorio.Empresarial.Dominio.ObjetosDeValor
{
    /// <summary>
    /// What the logged user may do on a screen (026 Funcoes.ObterPermissoesUsuario fills it; 011's
    /// screens and ucMenu read it).
    /// </summary>
    public class PermissaoUsuario
    {
        public int codigoUsuario { get; set; }
        public bool xIncluir { get; set; }
        public bool xAlterar { get; set; }
        public bool xExcluir { get; set; }
        public bool xAdmin { get; set; }
    }
}
