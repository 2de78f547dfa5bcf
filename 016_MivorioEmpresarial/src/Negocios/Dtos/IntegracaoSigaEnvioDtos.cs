/*
 * Request objects for the Siga integration. Each request carries the company and branch and a list
 * of notes; a note is identified by its number together with either one prescription origin or a
 * list of pesticide movement origins. The requests that register prescriptions or movements also
 * carry the user code, and the cancellation requests do not. Every value is set through the
 * constructors, although the properties stay settable afterwards.
 */
using System.Collections.Generic;
using Mivorio.Empresarial.Utilitarios.Enums;
using Mivorio.Empresarial.Utilitarios.Enums.Integracoes;

namespace Mivorio.Empresarial.Negocios.Dtos
{
    /// <summary>A note whose agronomic prescriptions go to (or are cancelled at) the Siga integration.</summary>
    public class ReceituarioAgronomicoSigaEnvioNotaFiscalDto
    {
        /// <summary>
        /// Both values are stored as given, and nothing is checked here.
        /// </summary>
        public ReceituarioAgronomicoSigaEnvioNotaFiscalDto(int identificadorNota, EOrigemNotaFiscalIntegracaoReceituario origem)
        {
            IdentificadorNota = identificadorNota;
            Origem = origem;
        }

        public int IdentificadorNota { get; set; }
        public EOrigemNotaFiscalIntegracaoReceituario Origem { get; set; }
    }

    /// <summary>A note whose pesticide movements (of the given origins) go to (or are cancelled at) the Siga integration.</summary>
    public class MovimentacaoAgrotoxicoSigaEnvioNotaFiscalDto
    {
        /// <summary>
        /// The list is kept by reference, so later changes the caller makes to it show in this
        /// object.
        /// </summary>
        public MovimentacaoAgrotoxicoSigaEnvioNotaFiscalDto(int identificadorNota, List<EOrigemMovimentacaoAgrotoxicoIntegracao> origens)
        {
            IdentificadorNota = identificadorNota;
            Origens = origens;
        }

        public int IdentificadorNota { get; set; }
        public List<EOrigemMovimentacaoAgrotoxicoIntegracao> Origens { get; set; }
    }

    /// <summary>
    /// Request to register the prescriptions of the listed notes for a company, a branch and a
    /// user.
    /// </summary>
    public class CadastrarReceituariosAgronomicoSigaEnvioDto
    {
        public CadastrarReceituariosAgronomicoSigaEnvioDto(int codigoEmpresa, int codigoFilial, int codigoUsuario, List<ReceituarioAgronomicoSigaEnvioNotaFiscalDto> notasFiscais)
        {
            CodigoEmpresa = codigoEmpresa;
            CodigoFilial = codigoFilial;
            CodigoUsuario = codigoUsuario;
            NotasFiscais = notasFiscais;
        }

        public int CodigoEmpresa { get; set; }
        public int CodigoFilial { get; set; }
        public int CodigoUsuario { get; set; }
        public List<ReceituarioAgronomicoSigaEnvioNotaFiscalDto> NotasFiscais { get; set; }
    }

    /// <summary>
    /// Request to cancel the prescriptions of the listed notes; unlike the register request, it
    /// carries no user code.
    /// </summary>
    public class CancelarReceituarioAgronomicoSigaEnvioDto
    {
        public CancelarReceituarioAgronomicoSigaEnvioDto(int codigoEmpresa, int codigoFilial, List<ReceituarioAgronomicoSigaEnvioNotaFiscalDto> notasFiscais)
        {
            CodigoEmpresa = codigoEmpresa;
            CodigoFilial = codigoFilial;
            NotasFiscais = notasFiscais;
        }

        public int CodigoEmpresa { get; set; }
        public int CodigoFilial { get; set; }
        public List<ReceituarioAgronomicoSigaEnvioNotaFiscalDto> NotasFiscais { get; set; }
    }

    /// <summary>
    /// Request to register pesticide movements; each of its notes lists which movement origins of
    /// that note are sent.
    /// </summary>
    public class RegistrarMovimentacoesAgrotoxicoSigaEnvioDto
    {
        public RegistrarMovimentacoesAgrotoxicoSigaEnvioDto(int codigoEmpresa, int codigoFilial, int codigoUsuario, List<MovimentacaoAgrotoxicoSigaEnvioNotaFiscalDto> notasFiscais)
        {
            CodigoEmpresa = codigoEmpresa;
            CodigoFilial = codigoFilial;
            CodigoUsuario = codigoUsuario;
            NotasFiscais = notasFiscais;
        }

        public int CodigoEmpresa { get; set; }
        public int CodigoFilial { get; set; }
        public int CodigoUsuario { get; set; }
        public List<MovimentacaoAgrotoxicoSigaEnvioNotaFiscalDto> NotasFiscais { get; set; }
    }

    /// <summary>
    /// Request to cancel the pesticide movements of the listed notes, identified by company and
    /// branch only, with no user code.
    /// </summary>
    public class CancelarMovimentacaoAgrotoxicoSigaEnvioDto
    {
        public CancelarMovimentacaoAgrotoxicoSigaEnvioDto(int codigoEmpresa, int codigoFilial, List<MovimentacaoAgrotoxicoSigaEnvioNotaFiscalDto> notasFiscais)
        {
            CodigoEmpresa = codigoEmpresa;
            CodigoFilial = codigoFilial;
            NotasFiscais = notasFiscais;
        }

        public int CodigoEmpresa { get; set; }
        public int CodigoFilial { get; set; }
        public List<MovimentacaoAgrotoxicoSigaEnvioNotaFiscalDto> NotasFiscais { get; set; }
    }
}
