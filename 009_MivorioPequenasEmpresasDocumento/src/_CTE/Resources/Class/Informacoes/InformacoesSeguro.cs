using System;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Enums;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Class.Informacoes
{
    /// <summary>
    /// One insurance entry. ResponsavelSeguro says who holds the insurance.
    /// </summary>
    public class InformacoesSeguro
    {
        /// <summary>
        /// Enum do Responsável.
        /// </summary>
        public ResponsavelSeguro ResponsavelSeguro { get; set; }

        /// <summary>
        /// Nome da Seguradora Obs: Utilizado para serviços de transportes de FLV(frutas, legumes e verduras).
        /// </summary>
        public string NomeSeguradora { get; set; }

        /// <summary>
        /// Número da Apólice de Seguro. Obs: Utilizado para serviços de transportes de FLV (frutas, legumes e verduras).
        /// </summary>
        public string NumeroApolice { get; set; }

        /// <summary>
        /// Número da Averbação do Seguro da Carga. Obs: Utilizado para serviços de transportes de FLV (frutas, legumes e verduras).
        /// </summary>
        public string NumeroAverbacao { get; set; }

        /// <summary>
        /// Valor da Carga a ser Transportada.
        /// </summary>
        public decimal ValorCarga { get; set; }

        /// <summary>
        /// ValorCarga defaults to zero and the text fields to null.
        /// </summary>
        public InformacoesSeguro()
        {

        }

    }
}
