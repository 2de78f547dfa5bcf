/*
 * Inserts one traveller-allowance lookup row per call; nothing here reads or updates an existing
 * row, so repeated lookups of one CPF add rows.
 */
using System;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;

namespace Mivorio.Empresarial.Repositorio.Materiais
{
    public partial class MaterialRepositorio
    {
        /// <summary>Keeps a traveller allowance lookup (TBL_MATERIAIS_COTA_VIAJANTE): the CPF, the traveller, the balance and the first product's quantity.</summary>
        public void SalvarCotaViajante(string numeroCpf, string nomeViajante, DateTime? dataUltimaVenda, decimal valorSaldo, decimal quantidade, int codigoUsuario)
        {
            // GETDATE() fills the consultation, registration and update dates from the database
            // clock, and the one user code fills both CD_USUARIO and CD_USUARIOAT.
            using (var contexto = new BancoContexto())
                contexto.Execute("INSERT INTO TBL_MATERIAIS_COTA_VIAJANTE (NR_CPF, DS_NOME_VIAJANTE, DT_ULTIMA_VENDA, DT_CONSULTA, VL_SALDO, NR_QUANTIDADE, CD_USUARIO, CD_USUARIOAT, DT_CADASTRO, DT_ATUALIZACAO) " +
                    "VALUES (@cpf, @nome, @ultimaVenda, GETDATE(), @saldo, @quantidade, @usuario, @usuario, GETDATE(), GETDATE())",
                    new DataParameter("cpf", numeroCpf), new DataParameter("nome", nomeViajante), new DataParameter("ultimaVenda", dataUltimaVenda),
                    new DataParameter("saldo", valorSaldo), new DataParameter("quantidade", quantidade), new DataParameter("usuario", codigoUsuario));
        }
    }
}
