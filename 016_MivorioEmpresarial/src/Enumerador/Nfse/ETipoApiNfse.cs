using System;
using System.Collections.Generic;
using System.Linq;
using Mivorio.Empresarial.Entities;

namespace Mivorio.Empresarial.Utilitarios.Enums.Faturamento
{
    /// <summary>
    /// The NFS-e emitter of a branch (CD_UTILIZA_API of the NFS-e settings). 0 to 5 are the positions of
    /// frm_NFSe_Configuracoes' emitter list; the others are emitters the screens test for but the list does not offer.
    /// </summary>
    public enum ETipoApiNfse
    {
        Nao = 0,
        Mivorio = 1,
        NotaFacil = 2,
        TecnoSpeed = 3,
        Nacional = 4,
        DocFiscais = 5,
        Integra = 6,
        WebService4PdfOficinal = 7,
        Jesuino = 8,
        FocusNfe = 9,
        SimplNfe = 10,
        Siga = 11,
        LaboresPro = 12,
        ISSOnlineApi = 13,
        LoteRpsPsNet = 14
    }

    /// <summary>The Simples Nacional and special-regime choices the NFS-e settings screen lists for an emitter.</summary>
    public static class ETipoApiNfseExtensions
    {
        /// <summary>The Simples Nacional situations, as code and description.</summary>
        public static List<CodigoDescricaoGenerico> ObterItensSimplesNacional(this ETipoApiNfse tipoApi) =>
            Itens<ENFSeSimplesNacional>();

        /// <summary>The special tax regimes, as code and description.</summary>
        public static List<CodigoDescricaoGenerico> ObterItensRegimeEspecial(this ETipoApiNfse tipoApi) =>
            Itens<ENFSeRegimeEspecial>();

        /// <summary>True when the chosen Simples Nacional situation is an option for it (MEI or ME/EPP).</summary>
        public static bool IsSimplesNacional(this ETipoApiNfse tipoApi, object simplesNacional)
        {
            if (simplesNacional == null || !int.TryParse(simplesNacional.ToString(), out var codigo))
                return false;
            return codigo == (int)ENFSeSimplesNacional.OptanteMei || codigo == (int)ENFSeSimplesNacional.OptanteMeEpp;
        }

        private static List<CodigoDescricaoGenerico> Itens<T>() where T : struct, Enum =>
            Enum.GetValues(typeof(T)).Cast<Enum>()
                .Select(v => new CodigoDescricaoGenerico { Codigo = Convert.ToInt32(v), Descricao = v.BuscarDescricaoEnumerador() })
                .ToList();
    }
}
