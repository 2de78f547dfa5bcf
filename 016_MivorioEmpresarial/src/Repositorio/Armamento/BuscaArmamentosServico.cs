/*
 * Reads and writes firearm registrations through one context that the caller hands in. It offers a
 * lookup by code, a list filtered by customer and material in ascending code order, and insert,
 * update and delete calls that pass the record straight to the context.
 */
using System.Collections.Generic;
using System.Linq;
using LinqToDB;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas.Armamento;

namespace Mivorio.Empresarial.Repositorio.Armamento
{
    /// <summary>The customers' firearm registrations (TBL_REGISTRO_ARMAMENTO) the invoice item and serial-number screens read and write.</summary>
    public class BuscaArmamentosServico
    {
        /// <summary>
        /// The context is held, not created, and the class never disposes it, so the caller owns
        /// its lifetime and every method here runs inside it.
        /// </summary>
        private readonly BancoContextoBase _contexto;

        public BuscaArmamentosServico(BancoContextoBase contexto)
        {
            _contexto = contexto;
        }

        /// <summary>The registration with the code (CD_CODIGO), or null.</summary>
        public RegistroArmamento BuscarRegistroArmamento(int codigoRegistro)
        {
            return _contexto.GetTable<RegistroArmamento>().FirstOrDefault(r => r.Codigo == codigoRegistro);
        }

        /// <summary>The customer's registrations of the weapon (material).</summary>
        public List<RegistroArmamento> BuscarRegistrosArmamentos(int codigoCliente, int codigoMaterial)
        {
            // Both filters must match. Ordering by code gives a stable list, which is empty when
            // the customer has no registration of that material.
            return _contexto.GetTable<RegistroArmamento>().Where(r => r.CodigoCliente == codigoCliente && r.CodigoMaterial == codigoMaterial).OrderBy(r => r.Codigo).ToList();
        }

        public void InserirRegistroArmamento(RegistroArmamento registro)
        {
            _contexto.Inserir(registro);
        }

        public void AtualizarRegistroArmamento(RegistroArmamento registro)
        {
            _contexto.Atualizar(registro);
        }

        public void ExcluirRegistroArmamento(RegistroArmamento registro)
        {
            _contexto.Deletar(registro);
        }
    }
}
