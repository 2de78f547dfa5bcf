using System;
using Mivorio.PequenasEmpresas.Utils.Resources.Enums;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Class.Abstract
{
    /// <summary>Identificação comum aos documentos: UF do emitente, número, série, emissão e versão do aplicativo emissor (verProc).</summary>
    public abstract class IdentificacaoNFeCTeMDFe
    {
        public UnidadeFederativa UF { get; set; }
        public int Numero { get; set; }
        public int Serie { get; set; }
        public DateTime Emissao { get; set; }
        public string VersaoProcesso { get; set; }
    }
}
