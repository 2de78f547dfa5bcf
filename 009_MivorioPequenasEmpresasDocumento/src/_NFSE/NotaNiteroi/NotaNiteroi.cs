using System;
using System.Security.Cryptography.X509Certificates;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Class.Abstract;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Enums;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Interfaces;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaNiteroi
{
    /// <summary>
    /// Provedor que a escolha de NFSE nomeia e cujo layout e serviço não estão nesta versão da
    /// biblioteca: cada operação falha com NotSupportedException, como uma cidade sem provedor.
    /// </summary>
    public sealed class NotaNiteroi : NotaEletronica, INFSE
    {
        public NotaNiteroi(X509Certificate2 certificado, Ambiente ambiente, NFSEConfiguracao configuracaoNFSe) : base(certificado, ambiente, configuracaoNFSe) { }

        public NFSERetorno Transmitir(NFSETransmitir dados) => throw NaoDisponivel();

        public NFSERetorno Cancelar(NFSECancelar dados) => throw NaoDisponivel();

        public NFSERetorno Consultar(NFSEConsultar dados) => throw NaoDisponivel();

        private static Exception NaoDisponivel() => new NotSupportedException("O provedor NotaNiteroi não está disponível nesta versão.");
    }
}
