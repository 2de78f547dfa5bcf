using System.Linq;
using Mivorio.Empresarial.Repositorio.Materiais;

namespace Mivorio.Empresarial.IntegracaoTalroLix.Entidades
{
    /// <summary>
    /// Keeps a traveller allowance the service returned through the material repository (016 cannot take this part's
    /// CotaViajante, which references 016): the balance and the first product's quantity.
    /// </summary>
    public static class CotaViajanteRepositorioExtensions
    {
        public static void SalvarCotaViajante(this MaterialRepositorio repositorio, CotaViajante cota, string numeroCpf, int codigoUsuario)
        {
            repositorio.SalvarCotaViajante(numeroCpf, cota.NomeViajante, cota.DataUltimaVenda, cota.SaldoCota,
                cota.Produtos?.FirstOrDefault()?.Quantidade ?? 0m, codigoUsuario);
        }
    }
}
