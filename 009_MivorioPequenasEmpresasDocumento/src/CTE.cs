/*
 * Builds CT-e request objects for the situation query, the service status and number-range
 * voiding. It passes them, or the caller's transmission and event data, to service objects that
 * return a CTERetorno. Each public method creates a new service object per call, so nothing is
 * kept between calls beyond what the base constructor stores. Every request built here sets tpAmb
 * from Ambiente, with production mapped to TAmb.Item1 and any other value to TAmb.Item2, and fixes
 * the version at "2.00". The voiding request is the only one signed here, with Certificado.
 */
using System;
using System.Security.Cryptography.X509Certificates;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Class;
using Mivorio.PequenasEmpresas.Utils;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Class.PL_200a;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Class.Eventos;
using Mivorio.PequenasEmpresas.Utils.Resources.Enums;
using Mivorio.PequenasEmpresas.Utils.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Enums;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos
{
    public class CTE : DocumentoEletronico
    {
        public CTE(UnidadeFederativa uf, X509Certificate2 certificado, Ambiente ambiente)
            : base(uf, certificado, ambiente) { }

        #region .: CTE Informe - Dados para Montagem dos arquivos XML :.
        /// <summary>
        /// The access key is copied into chCTe as given, with no length or format check in this
        /// method.
        /// </summary>
        private TConsSitCTe GetConsulta(String chaveCTE)
        {
            return new TConsSitCTe
            {
                chCTe = chaveCTE,
                tpAmb = this.Ambiente == Ambiente.Producao ? TAmb.Item1 : TAmb.Item2,
                versao = "2.00"
            };
        }

        /// <summary>
        /// Carries only the environment and version, so the reply depends on which service object
        /// sends it.
        /// </summary>
        private TConsStatServ GetConsultaStatusServico()
        {
            return new TConsStatServ
            {
                tpAmb = this.Ambiente == Ambiente.Producao ? TAmb.Item1 : TAmb.Item2,
                versao = "2.00"
            };
        }

        private TInutCTe GetInutilizacao(CTEInutilizar inutilizar)
        {
            // Numbers and series are written with plain ToString, unpadded, while the Id pads
            // them. For example, series 1 gives serie "1" but "001" inside the Id.
            var tInutCte = new TInutCTeInfInut
                {
                    ano = inutilizar.InformacoesInutilizacao.AnoInutilizacao,
                    CNPJ = inutilizar.InformacoesInutilizacao.CNPJ,
                    mod = inutilizar.InformacoesInutilizacao.Modelo.GetEnumMemberWithMember<TModCT>(),
                    cUF = ((Int32)inutilizar.InformacoesInutilizacao.UF).GetEnumMemberWithMember<TCodUfIBGE>(),
                    nCTIni = inutilizar.InformacoesInutilizacao.NumeroInicial.ToString(),
                    nCTFin = inutilizar.InformacoesInutilizacao.NumeroFinal.ToString(),
                    tpAmb = this.Ambiente == Ambiente.Producao ? TAmb.Item1 : TAmb.Item2,
                    xJust = inutilizar.InformacoesInutilizacao.Justificativa,
                    serie = inutilizar.InformacoesInutilizacao.Serie.ToString(),
                    xServ = "INUTILIZAR",
                    Id = GetIdInutilizacao(inutilizar)
                };
            // Signing comes after every infInut field, Id included, is set, because the signature
            // is computed over the serialized infInut and refers to its Id. Changing a field after
            // this point leaves a signature that no longer matches the content.
            var inut = new TInutCTe
                {
                    infInut = tInutCte,
                    versao = "2.00",
                    Signature = (SignatureType) XmlUtils.Deserializar(XmlUtils.GetSignature(XmlUtils.SerializarToXmlDocument(tInutCte, true), tInutCte.Id, Certificado), typeof(SignatureType))
                
                };
            // The returned object already holds its signature, so the caller sends it without
            // further signing.
            return inut;
        }

        private String GetIdInutilizacao(CTEInutilizar inutilizar)
        {
            // The Id is made of the UF code, the CNPJ, the literal 57, the series padded to 3
            // digits, and the start and end numbers padded to 9 digits each. Example: UF 42, CNPJ
            // 12345678000199, series 1, numbers 10 to 20 give
            // "ID421234567800019957001000000010000000020".
            return String.Format("ID{0}{1}57{2}{3}{4}", ((Int32)inutilizar.InformacoesInutilizacao.UF), inutilizar.InformacoesInutilizacao.CNPJ,
            inutilizar.InformacoesInutilizacao.Serie.ToString().SetZerosEsquerda(3),
            inutilizar.InformacoesInutilizacao.NumeroInicial.ToString().SetZerosEsquerda(9),
            inutilizar.InformacoesInutilizacao.NumeroFinal.ToString().SetZerosEsquerda(9));
        }
        #endregion

        #region .: CTE :.
        /// <summary>
        /// Realiza a consultar do CTE
        /// </summary>
        public CTERetorno Consultar(String chaveCTE)
        {
            // The query goes through a CTEServicos built for UnidadeFederativa.SC, not the UF
            // given to the constructor.
            return new CTEServicos(UnidadeFederativa.SC, Certificado, Ambiente).EnviarDadosSEFAZ(GetConsulta(chaveCTE));
        }

        /// <summary>
        /// Consulta Status do Serviço
        /// </summary>
        public CTERetorno ConsultarStatus()
        {
            // Same SC-bound CTEServicos as the query, sending the status request built above.
            return new CTEServicos(UnidadeFederativa.SC, Certificado, Ambiente).EnviarDadosSEFAZ(GetConsultaStatusServico());
        }

        /// <summary>
        /// Transmite o CTE para SEFAZ
        /// </summary>
        public CTERetorno TransmitirConhecimento(CTETransmitir cte)
        {
            // Transmission is handed whole to TCTeTransmitir, also built for UnidadeFederativa.SC,
            // which returns the CTERetorno.
            return new TCTeTransmitir(UnidadeFederativa.SC, Certificado, Ambiente).Transmitir(cte);
        }

        /// <summary>
        ///  Realiza um Evento do CTE
        /// </summary>
        public CTERetorno Evento(CTEEvento evento)
        {
            // This is the only method here that passes da to the service object instead of
            // UnidadeFederativa.SC.
            return new TCTETransmitirEvento(da, Certificado, Ambiente).TransmitirEvento(evento);
        }

        /// <summary>
        ///  Realiza a função de inutilização do CTE
        /// </summary>
        public CTERetorno Inutilizacao(CTEInutilizar inutilizar)
        {
            // The signed voiding request is built before the service object sends it, so a signing
            // failure stops the call before anything is sent.
            return new CTEServicos(UnidadeFederativa.SC, Certificado, Ambiente).EnviarDadosSEFAZ(GetInutilizacao(inutilizar));
        }
        #endregion
    }
}
