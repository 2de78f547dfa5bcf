namespace Mivorio.Empresarial.Entities.Integracoes.Nps
{
    /// <summary>An NPS survey open to the user, with the link where the user answers it.</summary>
    public class NpsApi
    {
        public int Codigo { get; set; }

        public string Titulo { get; set; }

        public string TokenInicial { get; set; }

        public string UrlFormulario { get; set; }
    }
}
