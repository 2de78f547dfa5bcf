/*
 * Product line record marked by "B", holding registration data and PIS/COFINS settings. Each
 * property is tagged with its GeradorArquivoTexto value kind, so text codes and numeric codes are
 * written as declared.
 */
using Mivorio.GeradorArquivoTexto;
using Mivorio.IntegracaoSyn.Entidades.Enumeradores;

namespace Mivorio.IntegracaoSyn.Entidades.Lancamentos.Base
{
    public class Produto : ConteudoLinha
    {
        [ValorTexto]
        public string Identificador { get; } = "B";

        /// <summary>
        /// Text, while CodigoGrupo below is numeric.
        /// </summary>
        [ValorTexto]
        public string CodigoEmpresa { get; set; }

        [ValorTexto]
        public string Referencia { get; set; }

        [ValorNumerico]
        public int CodigoGrupo { get; set; }

        [ValorTexto]
        public string Descricao { get; set; }

        [ValorTexto]
        public string ClassificacaoFiscal { get; set; }

        [ValorTexto]
        public string UnidadeMedida { get; set; }

        #region PisCofins

        /// <summary>
        /// Non-nullable ints that default to 0 when unset.
        /// </summary>
        [ValorNumerico]
        public int TipoDoItem { get; set; }

        [ValorNumerico]
        public int CalculoDfn { get; set; }

        [ValorNumerico]
        public int CalculoDacon { get; set; }

        /// <summary>
        /// No TipoApuracaoDacon member has value 0, so an unset value matches none; assign it
        /// explicitly.
        /// </summary>
        [ValorNumerico]
        public TipoApuracaoDacon DaconTipoApuracao { get; set; }

        [ValorNumerico]
        public int? CodigoProdutoAliquotaDiferenciada { get; set; }

        /// <summary>
        /// The entry and exit rates are nullable and stay null unless set.
        /// </summary>
        [ValorDecimal]
        public decimal? AliquotaPisEntrada { get; set; }

        [ValorDecimal]
        public decimal? AliquotaPisSaida { get; set; }

        [ValorDecimal]
        public decimal? AliquotaCofinsEntrada { get; set; }

        [ValorDecimal]
        public decimal? AliquotaCofinsSaida { get; set; }

        /// <summary>
        /// The CST codes for entry and exit are nullable ints that stay null unless set.
        /// </summary>
        [ValorNumerico]
        public int? CstPisPasepEntrada { get; set; }

        [ValorNumerico]
        public int? CstPisPasepSaida { get; set; }

        [ValorNumerico]
        public int? CstConfinsEntrada { get; set; }

        [ValorNumerico]
        public int? CstConfinsSaida { get; set; }

        /// <summary>
        /// The credit and debit types are free text.
        /// </summary>
        [ValorTexto]
        public string TipoCreditoPisPasep { get; set; }

        [ValorTexto]
        public string TipoDebitoPisPasep { get; set; }

        [ValorTexto]
        public string TipoCreditoCofins { get; set; }

        [ValorTexto]
        public string TipoDebitoCofins { get; set; }

        #endregion
    }
}
