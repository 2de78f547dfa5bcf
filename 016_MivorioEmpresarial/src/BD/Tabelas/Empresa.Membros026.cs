using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas
{
    public partial class Empresa
    {
        /// <summary>The company's name (<see cref="Descricao"/>, DS_EMPRESA) under the name the company selection screen reads.</summary>
        [NotColumn]
        public string Nome => Descricao;
    }
}
