using System;

namespace Mivorio.Empresarial.LeitorRegra.Entidades.Atributos
{
    /// <summary>
    /// Names the rule-engine field a property stands for. Nome is the variable (or variables,
    /// separated by ';') the rules read; with CampoRegra the property holds a rule's text, and
    /// ReceberRegra names the property of the same class that gets the rule's result.
    /// </summary>
    [AttributeUsage(AttributeTargets.Property, AllowMultiple = false)]
    public class DescricaoCampoRegraAttribute : Attribute
    {
        public string Nome { get; set; }

        public bool CampoRegra { get; set; }

        public string ReceberRegra { get; set; }
    }
}
