using System;

namespace Mivorio.Empresarial.Dominio.ObjetosDeValor
{
    /// <summary>
    /// What a search window lists: the rows of tipo (a class mapped to its table), restricted by the
    /// SQL condition filtro; servico is the service of the screen that opened it.
    /// </summary>
    public class ConfiguracaoPesquisa
    {
        public ConfiguracaoPesquisa(Type tipo, Type servico = null, string filtro = "", bool selecaoMultipla = false)
        {
            this.tipo = tipo;
            this.servico = servico;
            this.filtro = filtro;
            this.selecaoMultipla = selecaoMultipla;
        }

        public Type tipo { get; set; }
        public Type servico { get; set; }
        public string filtro { get; set; }
        public bool selecaoMultipla { get; set; }
    }
}
