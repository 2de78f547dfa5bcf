/*
 * Builds, signs, validates and sends MDF-e manifest documents and their events to SOAP web
 * services, and turns the replies into result objects. Public entry points choose a production or
 * homologation proxy and a TAmb value, then pass through private helpers. Those helpers attach the
 * certificate and the cUF/versaoDados header by reflection, serialize the request, call the web
 * method by name and deserialize the reply. Mutable fields hold the current manifest, access key,
 * signed XML and last event or query, so PrepareTMDFeInfMDFe must run before any key or signing
 * step. Every call overwrites those fields, so one instance serves one operation at a time.
 */
using System;
using System.IO;
using System.Text;
using System.Web.Services.Protocols;
using System.Security.Cryptography.X509Certificates;
using System.Security.Cryptography.Xml;
using System.Xml;
using System.Drawing;
using System.Net;
using MivorioMDFeStatusServicoPro = Mivorio.PequenasEmpresas.Mdfe.MDFeStatusServicoPro;
using MivorioMDFeStatusServicoHom = Mivorio.PequenasEmpresas.Mdfe.MDFeStatusServicoHom;
using MivorioMDFeRecepcaoPro = Mivorio.PequenasEmpresas.Mdfe.MDFeRecepcaoPro;
using MivorioMDFeRecepcaoHom = Mivorio.PequenasEmpresas.Mdfe.MDFeRecepcaoHom;
using MivorioMDFeRecepcaoEventoPro = Mivorio.PequenasEmpresas.Mdfe.MDFeRecepcaoEventoPro;
using MivorioMDFeRecepcaoEventoHom = Mivorio.PequenasEmpresas.Mdfe.MDFeRecepcaoEventoHom;
using MivorioMDFeConsultaPro = Mivorio.PequenasEmpresas.Mdfe.MDFeConsultaPro;
using MivorioMDFeConsultaHom = Mivorio.PequenasEmpresas.Mdfe.MDFeConsultaHom;
using Mivorio.PequenasEmpresas.Mdfe.Class;
using Mivorio.PequenasEmpresas.Mdfe.Resources.Class;
using Mivorio.PequenasEmpresas.Mdfe.Resources.Enums;
using Mivorio.PequenasEmpresas.Utils;
using ZXing;
using ZXing.Common;
using Mivorio.PequenasEmpresas.Mdfe.Properties;

namespace Mivorio.PequenasEmpresas.Mdfe
{
    public class Mdfe
    {
        /// <summary>
        /// State code used as the first segment of the access key and as cUF in every SOAP header.
        /// </summary>
        private readonly string codigoIbgeUf;
        /// <summary>
        /// Certificate used both for the TLS client certificate and for signing manifests and
        /// events.
        /// </summary>
        private readonly X509Certificate2 certificadoDigital;
        /// <summary>
        /// Layout version written into every request, header, event, modal block and
        /// infMDFe.versao.
        /// </summary>
        private readonly string versaoLayout = "3.00";
        private readonly string versaoAtual = "Mivorio.Mdfe.v";
        /// <summary>
        /// Set from nMDF by PrepareTMDFeInfMDFe; it is the number segment of the key and the lote
        /// id in GetTEnviMDFe.
        /// </summary>
        private string idLote;
        /// <summary>
        /// Last serialized document: the signed TMDFe from GetMDFe, or the mdfeProc wrapper from
        /// GetXmlMDFe.
        /// </summary>
        private string xmlMdfe;
        /// <summary>
        /// Signed MDFe XML with infMDFeSupl spliced in, as built by GetXmlTransmitir.
        /// </summary>
        private string xmlEnvioTransmitir;
        /// <summary>
        /// Current manifest body; GetChave, GetCodigoNumericoChave and GetMDFe all read it, so it
        /// must be set first.
        /// </summary>
        private TMDFeInfMDFe tMDFeInfMDFe;
        private TMDFeInfMDFeSupl TMDFeInfMDFeSupl;
        /// <summary>
        /// Last signed manifest, returned to callers as RetornoTransmitir.Mdfe.
        /// </summary>
        private TMDFe tMDFe;
        /// <summary>
        /// Last event built by GetTEvento; GetRetornoEvento serializes it as XmlEnvio.
        /// </summary>
        private TEvento tEvento;
        /// <summary>
        /// Last query built by GetTConsSitMDFe; GetRetornoSituacao serializes it as XmlEnvio.
        /// </summary>
        private TConsSitMDFe tConsSitMDFe;

        public Mdfe(string codigoIbgeUf, X509Certificate2 certificadoDigital)
        {
            this.codigoIbgeUf = codigoIbgeUf;
            this.certificadoDigital = certificadoDigital;
        }

        #region Métodos privados

        /// <summary>
        /// Finds ClientCertificates on the proxy's runtime type and calls its Add with the
        /// certificate. Each call adds one entry, and every public method creates a new proxy, so
        /// each proxy gets one.
        /// </summary>
        private void SetPropertyClientCertificates(ref SoapHttpClientProtocol servico)
        {
            var propertyInfo = servico.GetType().GetProperty("ClientCertificates");
            propertyInfo.PropertyType.GetMethod("Add").Invoke(propertyInfo.GetValue(servico, null), new object[] { this.certificadoDigital });
        }

        /// <summary>
        /// Assigns the SOAP header object from GetMdfeCabecMsgValue; the proxy type must expose a
        /// mdfeCabecMsgValue property or GetProperty returns null and the call throws.
        /// </summary>
        private void SetPropertyMdfeCabecMsgValue(ref SoapHttpClientProtocol servico)
        {
            var type = servico.GetType();
            type.GetProperty("mdfeCabecMsgValue").SetValue(servico, GetMdfeCabecMsgValue(type), null);
        }

        /// <summary>
        /// The order of these steps matters. The field and idLote must be set before GetChave runs,
        /// cMDF before the key is built, and Id before cDV is read from its last character.
        /// </summary>
        private void PrepareTMDFeInfMDFe(TMDFeInfMDFe tMDFeInfMDFe, rodo rodo, TAmb tAmb)
        {
            // idLote becomes the nine-character number segment of the key, as produced by
            // SetZerosEsquerda(9).
            this.idLote = tMDFeInfMDFe.ide.nMDF.SetZerosEsquerda(9);
            this.tMDFeInfMDFe = tMDFeInfMDFe;
            // The road modal object is serialized and embedded as raw XML in infModal.Any.
            this.tMDFeInfMDFe.infModal = GetinfModal(rodo);
            this.tMDFeInfMDFe.seg = tMDFeInfMDFe.seg;
            this.tMDFeInfMDFe.versao = this.versaoLayout;
            this.tMDFeInfMDFe.ide.tpAmb = tAmb;
            this.tMDFeInfMDFe.ide.cMDF = GetCodigoNumericoChave();
            // Produces "Mivorio.Mdfe.v3.00" as the application version.
            this.tMDFeInfMDFe.ide.verProc = this.versaoAtual + this.versaoLayout;
            this.tMDFeInfMDFe.Id = "MDFe" + GetChave();
            // cDV copies the key's check digit, the last character of Id. For an Id ending in
            // "…7", cDV is "7".
            this.tMDFeInfMDFe.ide.cDV = tMDFeInfMDFe.Id.Substring(tMDFeInfMDFe.Id.Length - 1, 1);
            // GetTot edits this.tMDFeInfMDFe.tot, which here is the same object as the argument,
            // because the field was assigned above.
            this.tMDFeInfMDFe.tot = GetTot(tMDFeInfMDFe.tot);
        }

        /// <summary>
        /// The URL is wrapped in CDATA, so the '&amp;' between its query parameters needs no XML
        /// escaping.
        /// </summary>
        private string PrepareTMDFeInfMDFeSupl(TAmb tAmb)
        {
            return $@"<infMDFeSupl><qrCodMDFe><![CDATA[{GetUrlQrCode(GetChave(), tAmb)}]]></qrCodMDFe></infMDFeSupl>";
        }

        /// <summary>
        /// Only TAmb.Item1 maps to "1"; any other value gives "2". For example,
        /// base?chMDFe=&lt;44-digit key&gt;&amp;tpAmb=1.
        /// </summary>
        public string GetUrlQrCode(string chave, TAmb tAmb)
        {
            return $"{Settings.Default.Mivorio_PequenasEmpresas_Mdfe_QrCode}?chMDFe={chave}&tpAmb={(tAmb == TAmb.Item1 ? "1" : "2")}";
        }

        /// <summary>
        /// Creates the header instance from the property's declared type, because each proxy
        /// namespace has its own header class. It fills only cUF and versaoDados.
        /// </summary>
        private object GetMdfeCabecMsgValue(Type typeServico)
        {
            var mdfeCabecMsg = Activator.CreateInstance(typeServico.GetProperty("mdfeCabecMsgValue").PropertyType);
            mdfeCabecMsg.GetType().GetProperty("cUF").SetValue(mdfeCabecMsg, this.codigoIbgeUf, null);
            mdfeCabecMsg.GetType().GetProperty("versaoDados").SetValue(mdfeCabecMsg, this.versaoLayout, null);

            return mdfeCabecMsg;
        }

        /// <summary>
        /// Attaches the certificate and forces TLS 1.2 and SOAP 1.2, then builds, validates and
        /// sends the manifest. No mdfeCabecMsgValue header is set on this path.
        /// </summary>
        private TRetMDFe GetRetornoTransmissaoMdfeSinc(SoapHttpClientProtocol mDFeRecepcao)
        {
            SetPropertyClientCertificates(ref mDFeRecepcao);
            GetAutorization(mDFeRecepcao);
            return GetTRetMDFe(mDFeRecepcao);
        }

        /// <summary>
        /// Sets the process-wide ServicePointManager.SecurityProtocol to TLS 1.2 only, which
        /// affects every other connection in the process. It also switches this proxy to SOAP 1.2.
        /// The proxy is returned unchanged otherwise.
        /// </summary>
        private SoapHttpClientProtocol GetAutorization(SoapHttpClientProtocol mDFeWs)
        {
            Enum.TryParse("Tls12", out SecurityProtocolType Tls12);
            ServicePointManager.SecurityProtocol = Tls12;
            mDFeWs.SoapVersion = SoapProtocolVersion.Soap12;
            return mDFeWs;
        }

        /// <summary>
        /// Returns only xMotivo from the status reply; cStat and the rest of TRetConsStatServ are
        /// discarded.
        /// </summary>
        private string ConsultarStatusServico(SoapHttpClientProtocol mdfeStatusServico, TAmb tAmb)
        {
            SetPropertyClientCertificates(ref mdfeStatusServico);
            SetPropertyMdfeCabecMsgValue(ref mdfeStatusServico);
            GetAutorization(mdfeStatusServico);

            return GetTRetConsStatServ(RetornoStatusServico(mdfeStatusServico, tAmb)).xMotivo;
        }

        private string RetornoStatusServico(SoapHttpClientProtocol mdfeStatusServico, TAmb tAmb)
        {
            // Invokes mdfeStatusServicoMDF by name with the serialized STATUS request and turns
            // the reply into an XML string.
            return GetXml(mdfeStatusServico.GetType().GetMethod("mdfeStatusServicoMDF").Invoke(mdfeStatusServico, new object[] { XmlUtils.SerializarToXmlDocument(GetTConsStatServ(tAmb)) }));
        }

        /// <summary>
        /// Replies typed as XmlElement are read through OuterXml. A null reply becomes an empty
        /// string, and any other object is read through ToString.
        /// </summary>
        private string GetXml(object xmlObject)
        {
            if (xmlObject is XmlElement)
                return ((XmlElement)xmlObject).OuterXml;

            return (xmlObject == null ? string.Empty : xmlObject.ToString()) ?? string.Empty;
        }

        /// <summary>
        /// Função para pegar a Chave composta de 44 posições incluindo o dígito verificador
        /// </summary>
        private string GetChave()
        {
            // The segments are: state code, then year and month taken from dhEmi characters 2–6
            // without the hyphen (e.g. "2024-05-…" → "2405"), then emit.Item left-padded to 14
            // with zeros, then the fixed "58", then serie, then idLote, then the tpEmis ordinal
            // plus one (so the first member gives 1), then the eight-digit numeric code.
            var chave = $"{ codigoIbgeUf}{this.tMDFeInfMDFe.ide.dhEmi.Substring(2, 5).Replace("-", "")}{this.tMDFeInfMDFe.emit.Item.PadLeft(14, '0')}58{this.tMDFeInfMDFe.ide.serie.SetZerosEsquerda(3)}{this.idLote}{(int)this.tMDFeInfMDFe.ide.tpEmis + 1}{GetCodigoNumericoChave()}";
            // The check digit is computed over the 43 preceding characters and appended.
            return chave + GetDigitoVerificadorChave(chave);
        }

        private string GetCodigoNumericoChave()
        {
            // Multiplies nMDF by the two characters at index 14 of dhEmi, which are the minutes
            // when dhEmi has the form yyyy-MM-ddTHH:mm. For example, nMDF 123 at minute 37 gives
            // 4551. At minute 00 the product is 0.
            var valor = (Convert.ToInt64(this.tMDFeInfMDFe.ide.nMDF) * Convert.ToInt16(this.tMDFeInfMDFe.ide.dhEmi.Substring(14, 2).Replace("-", ""))).ToString();
            // Longer results keep their first eight digits, and shorter ones go through
            // SetZerosEsquerda(8). For example, 4551 gives the 8-character code, and 123456789
            // gives "12345678". The result depends only on nMDF and dhEmi, so repeated calls
            // agree.
            return valor.Length > 8 ? valor.Substring(0, 8) : valor.SetZerosEsquerda(8);
        }

        /// <summary>
        /// Calcula DV módulo 11
        /// </summary>
        private string GetDigitoVerificadorChave(string chave)
        {
            // Weights run from the rightmost digit, cycling 2,3,…,9 and back to 2. A non-digit
            // character makes int.Parse throw.
            var num = 2;
            var sum = 0;
            for (var i = chave.Length - 1; i >= 0; i--)
            {
                sum += int.Parse(chave[i].ToString()) * num;
                num = num == 9 ? 2 : num + 1;
            }
            var resto = sum % 11;

            // Remainders 0 and 1 give "0"; otherwise the digit is 11 minus the remainder. For
            // example, "123" gives 3·2+2·3+1·4 = 16, 16 % 11 = 5, so the digit is 6.
            return resto < 2 ? "0" : (11 - resto).ToString();
        }

        private string GetEventoId(TEvento tEvento)
        {
            // Id is "ID", then the event type code, then the 44-character key, then the sequence
            // number via SetZerosEsquerda(2). GetTEvento always sends nSeqEvento "1".
            return $"ID{tEvento.infEvento.tpEvento}{tEvento.infEvento.chMDFe}{tEvento.infEvento.nSeqEvento.SetZerosEsquerda(2)}";
        }

        /// <summary>
        /// Função para serializar o objeto em um XmlDocument
        /// </summary>
        private XmlDocument GetXmlValidado(object obj, params string[] resourceSchemas)
        {
            return XmlUtils.SerializarToXmlDocument(obj);
        }

        private XmlDocument GetXmlTransmitir()
        {
            // GetMDFe signs the manifest and stores it in tMDFe and xmlMdfe before serialization.
            var mdfeTransmitir = GetXmlValidado(GetMDFe(), Properties.Resources.mdfe_v3_00, Properties.Resources.mdfeTiposBasico_v3_00, Properties.Resources.tiposGeralMDFe_v3_00, Properties.Resources.xmldsig_core_schema_v1_01);
            // GetTEnviMDFe calls GetMDFe again, so the manifest is signed a second time and both
            // fields are overwritten; only tpAmb is read from it.
            var infMdfeSupl = PrepareTMDFeInfMDFeSupl(GetTEnviMDFe().MDFe.infMDFe.ide.tpAmb);
            this.xmlEnvioTransmitir = mdfeTransmitir.OuterXml;

            // infMDFeSupl is inserted right after the closing infMDFe tag, and only when it is not
            // already present, so repeated calls do not duplicate it.
            if (this.xmlEnvioTransmitir.Contains("</infMDFe>") && !this.xmlEnvioTransmitir.Contains("<infMDFeSupl>"))
            {
                this.xmlEnvioTransmitir = this.xmlEnvioTransmitir.Replace("</infMDFe>", "</infMDFe>" + infMdfeSupl);
            }

            // The spliced string is reloaded into the same XmlDocument, so the caller gets the
            // version that includes infMDFeSupl.
            mdfeTransmitir.LoadXml(this.xmlEnvioTransmitir);
            return mdfeTransmitir;
        }

        /// <summary>
        /// Sends the closing event. Its detail carries the authorization protocol, the closing
        /// state and municipality, and a date taken from the clock.
        /// </summary>
        private RetornoEvento Encerrar(SoapHttpClientProtocol servico, string chaveMdfe, string cnpjAutor, TCOrgaoIBGE codigoUfOrgao, string protocolo,
            TCodUfIBGE_EX ufEncerramento, string codigoMunicipioEncerramento, DateTime dataHoraEvento, TAmb tAmb)
        {
            SetPropertyClientCertificates(ref servico);
            SetPropertyMdfeCabecMsgValue(ref servico);
            GetAutorization(servico);

            // The event detail is serialized separately and then embedded as detEvento.Any inside
            // the signed envelope.
            return GetRetornoEvento(GetTRetEvento(servico, chaveMdfe, cnpjAutor, codigoUfOrgao, dataHoraEvento, tAmb, TipoEvento.Encerramento,
                XmlUtils.SerializarToXmlDocument(GetevEncMDFe(protocolo, ufEncerramento, codigoMunicipioEncerramento))));
        }

        /// <summary>
        /// Same path as Cancelar and Encerrar, but the caller supplies the whole payment detail
        /// object.
        /// </summary>
        private RetornoEvento EventoPag(SoapHttpClientProtocol servico, string chaveMdfe, string cnpjAutor, TCOrgaoIBGE codigoUfOrgao, DateTime dataHoraEvento, TAmb tAmb, evPagtoOperMDFe pagtoOperMDFe)
        {
            SetPropertyClientCertificates(ref servico);
            SetPropertyMdfeCabecMsgValue(ref servico);
            GetAutorization(servico);
            return GetRetornoEvento(GetTRetEvento(servico, chaveMdfe, cnpjAutor, codigoUfOrgao, dataHoraEvento, tAmb, TipoEvento.Pagamento, XmlUtils.SerializarToXmlDocument(pagtoOperMDFe)));
        }

        /// <summary>
        /// Reads key, status, motive and protocol from the reply's infEvento. It also returns the
        /// reply and the last sent event, both serialized.
        /// </summary>
        private RetornoEvento GetRetornoEvento(TRetEvento tRetEvento)
        {
            return new RetornoEvento
            {
                Chave = tRetEvento.infEvento.chMDFe,
                CodigoStatus = tRetEvento.infEvento.cStat,
                Status = tRetEvento.infEvento.xMotivo,
                Protocolo = tRetEvento.infEvento.nProt,
                ReciboRetorno = tRetEvento,
                Xml = XmlUtils.Serializar(tRetEvento),
                XmlEnvio = XmlUtils.Serializar(this.tEvento)
            };

        }

        private RetornoEvento Cancelar(SoapHttpClientProtocol servico, string chaveMdfe, string cnpjAutor, TCOrgaoIBGE codigoUfOrgao, string justificativa,
            string protocolo, DateTime dataHoraEvento, TAmb tAmb)
        {
            SetPropertyClientCertificates(ref servico);
            SetPropertyMdfeCabecMsgValue(ref servico);
            GetAutorization(servico);

            return GetRetornoEvento(GetTRetEvento(servico, chaveMdfe, cnpjAutor, codigoUfOrgao, dataHoraEvento, tAmb, TipoEvento.Cancelamento,
                XmlUtils.SerializarToXmlDocument(GetevCancMDFe(justificativa, protocolo))));
        }

        /// <summary>
        /// Builds and signs the event, invokes mdfeRecepcaoEvento by name and deserializes the
        /// reply as TRetEvento.
        /// </summary>
        private TRetEvento GetTRetEvento(SoapHttpClientProtocol servico, string chaveMdfe, string cnpjAutor, TCOrgaoIBGE codigoUfOrgao, DateTime dataHoraEvento,
            TAmb tAmb, TipoEvento tipoEvento, XmlDocument xmlEvento)
        {
            return (TRetEvento)XmlUtils.Deserializar(GetXml(servico.GetType().GetMethod("mdfeRecepcaoEvento").Invoke(servico, new object[]
            {
                XmlUtils.SerializarToXmlDocument(GetTEvento(chaveMdfe, cnpjAutor, codigoUfOrgao, dataHoraEvento, tAmb, tipoEvento, xmlEvento))
            })), typeof(TRetEvento));
        }

        private TEvento GetTEvento(string chaveMdfe, string cnpjAutor, TCOrgaoIBGE codigoUfOrgao, DateTime dataHoraEvento, TAmb tAmb, TipoEvento tipoEvento, XmlDocument xmlEvento)
        {
            TEvento mTEvento = new()
            {
                versao = versaoLayout,
                infEvento = new TEventoInfEvento()
                {
                    cOrgao = codigoUfOrgao,
                    tpAmb = tAmb,
                    Item = cnpjAutor,
                    ItemElementName = cnpjAutor.Length > 11 ? ItemChoiceType6.CNPJ : ItemChoiceType6.CPF,
                    chMDFe = chaveMdfe,
                    dhEvento = $"{dataHoraEvento.ToString("yyyy-MM-ddTHH:mm:ss")}{System.TimeZone.CurrentTimeZone.GetUtcOffset(DateTime.Now).ToString().Substring(0, 6)}",
                    tpEvento = ((int)tipoEvento).ToString(),
                    nSeqEvento = "1",
                    detEvento = new TEventoInfEventoDetEvento()
                    {
                        Any = xmlEvento.DocumentElement,
                        versaoEvento = this.versaoLayout
                    }
                }
            };

            // Id must exist before signing, because GetSignature references it as "#Id".
            mTEvento.infEvento.Id = GetEventoId(mTEvento);
            // The event is serialized without a signature and signed, and the result is attached
            // as Signature.
            mTEvento.Signature = GetSignature(XmlUtils.SerializarToXmlDocument(mTEvento), mTEvento.infEvento.Id, certificadoDigital);
            this.tEvento = mTEvento;
            return mTEvento;
        }

        private evCancMDFe GetevCancMDFe(string justificativa, string protocolo)
        {
            return new()
            {
                descEvento = evCancMDFeDescEvento.Cancelamento,
                nProt = protocolo,
                xJust = justificativa
            };
        }

        private evEncMDFe GetevEncMDFe(string protocolo, TCodUfIBGE_EX ufEncerramento, string codigoMunicipioEncerramento)
        {
            return new()
            {
                descEvento = evEncMDFeDescEvento.Encerramento,
                nProt = protocolo,
                dtEnc = DateTime.Now.AddMinutes(1.0).ToString("yyyy-MM-dd"),
                cUF = ufEncerramento,
                cMun = codigoMunicipioEncerramento
            };
        }

        /// <summary>
        /// Counts equal to "0", null or blank are set to null; other values stay as given. For
        /// example, qCTe "0" becomes null and qNFe "3" stays "3".
        /// </summary>
        private TMDFeInfMDFeTot GetTot(TMDFeInfMDFeTot tMDFeInfMDFeTot)
        {
            string qCTe = tMDFeInfMDFe.tot.qCTe, qNFe = tMDFeInfMDFe.tot.qNFe;
            tMDFeInfMDFe.tot.qCTe = qCTe == "0" || string.IsNullOrWhiteSpace(qCTe) ? null : qCTe;
            tMDFeInfMDFe.tot.qNFe = qNFe == "0" || string.IsNullOrWhiteSpace(qNFe) ? null : qNFe;

            return tMDFeInfMDFeTot;
        }

        private TConsStatServ GetTConsStatServ(TAmb tAmb)
        {
            return new TConsStatServ()
            {
                versao = this.versaoLayout,
                xServ = "STATUS",
                tpAmb = tAmb
            };
        }

        private TRetConsStatServ GetTRetConsStatServ(string xmlTRetConsStatServ)
        {
            return (TRetConsStatServ)XmlUtils.Deserializar(xmlTRetConsStatServ, typeof(TRetConsStatServ));
        }

        /// <summary>
        /// Builds the signed document, validates it against the embedded schemas, then sends it as
        /// gzip+Base64 text to mdfeRecepcao. A validation failure throws before anything is sent.
        /// </summary>
        private TRetMDFe GetTRetMDFe(SoapHttpClientProtocol mDFeRecepcaoSinc)
        {
            var metodoMdfeRecepcao = mDFeRecepcaoSinc.GetType().GetMethod("mdfeRecepcao");
            var mdfeTransmitir = GetXmlTransmitir();
            var xmlEnvio = mdfeTransmitir.OuterXml;
            ValidateXml(xmlEnvio);

            var mdfeTransmitirCompactado = CompressToBase64(mdfeTransmitir.OuterXml);
            var result = GetXml(metodoMdfeRecepcao.Invoke(mDFeRecepcaoSinc, new object[] { mdfeTransmitirCompactado }));
            return (TRetMDFe)XmlUtils.Deserializar(result, typeof(TRetMDFe));
        }

        /// <summary>
        /// Loads the four embedded schemas: three in the mdfe namespace and the XML-DSig schema for
        /// the Signature element.
        /// </summary>
        private void ValidateXml(string xml)
        {
            // Create an XML document to load and validate the XML
            XmlDocument xmlDocument = new XmlDocument();
            xmlDocument.LoadXml(xml);

            // Create an XmlSchemaSet to store the schemas
            System.Xml.Schema.XmlSchemaSet schemas = new System.Xml.Schema.XmlSchemaSet();

            // Add the schemas as StringReaders
            using (StringReader mdfe_v3_00 = new StringReader(Properties.Resources.mdfe_v3_00))
            using (XmlReader reader = XmlReader.Create(mdfe_v3_00))
            {
                schemas.Add("http://www.portalfiscal.inf.br/mdfe", reader);
            }

            using (StringReader mdfeTiposBasico_v3_00 = new StringReader(Properties.Resources.mdfeTiposBasico_v3_00))
            using (XmlReader reader = XmlReader.Create(mdfeTiposBasico_v3_00))
            {
                schemas.Add("http://www.portalfiscal.inf.br/mdfe", reader);
            }

            using (StringReader tiposGeralMDFe_v3_00 = new StringReader(Properties.Resources.tiposGeralMDFe_v3_00))
            using (XmlReader reader = XmlReader.Create(tiposGeralMDFe_v3_00))
            {
                schemas.Add("http://www.portalfiscal.inf.br/mdfe", reader);
            }

            using (StringReader xmldsig_core_schema_v1_01 = new StringReader(Properties.Resources.xmldsig_core_schema_v1_01))
            using (XmlReader reader = XmlReader.Create(xmldsig_core_schema_v1_01))
            {
                schemas.Add("http://www.w3.org/2000/09/xmldsig#", reader);
            }

            // Associate the schema with the XML document
            xmlDocument.Schemas.Add(schemas);

            // Validate the XML document
            xmlDocument.Validate((sender, e) =>
            {
                throw new System.Xml.Schema.XmlSchemaValidationException("XML Validation Error: " + e.Message);
            });
        }

        /// <summary>
        /// The text is UTF-8 encoded and gzip-compressed, and the result is returned as Base64.
        /// </summary>
        private string CompressToBase64(string str)
        {
            byte[] input = Encoding.UTF8.GetBytes(str);

            using (MemoryStream memoryStream = new MemoryStream())
            {
                using (System.IO.Compression.GZipStream gzipStream = new System.IO.Compression.GZipStream(memoryStream, System.IO.Compression.CompressionMode.Compress))
                {
                    gzipStream.Write(input, 0, input.Length);
                    // Closing the gzip stream flushes its final block and trailer. Reading the
                    // MemoryStream earlier would give an incomplete archive; ToArray still works
                    // after the stream is closed.
                    gzipStream.Close();
                    return Convert.ToBase64String(memoryStream.ToArray());
                }
            }
        }

        private byte[] Compress(string str)
        {
            byte[] input = Encoding.UTF8.GetBytes(str);

            using (MemoryStream outputStream = new MemoryStream())
            {
                using (System.IO.Compression.GZipStream gzipStream = new System.IO.Compression.GZipStream(outputStream, System.IO.Compression.CompressionMode.Compress))
                {
                    gzipStream.Write(input, 0, input.Length);
                    gzipStream.Close();
                    return outputStream.ToArray();
                }
            }
        }

        private TRetConsReciMDFe RetornoTransmitir(SoapHttpClientProtocol mDFeRetRecepcao, string recibo, TAmb tAmb)
        {
            SetPropertyClientCertificates(ref mDFeRetRecepcao);
            SetPropertyMdfeCabecMsgValue(ref mDFeRetRecepcao);

            return (TRetConsReciMDFe)XmlUtils.Deserializar(GetXml(mDFeRetRecepcao.GetType().GetMethod("mdfeRetRecepcao").Invoke(mDFeRetRecepcao, new object[]
            {
                XmlUtils.SerializarToXmlDocument(GetTConsReciMDFe(recibo, tAmb))
            })), typeof(TRetConsReciMDFe));
        }

        private TConsReciMDFe GetTConsReciMDFe(string recibo, TAmb tAmb)
        {
            return new()
            {
                nRec = recibo,
                tpAmb = tAmb,
                versao = this.versaoLayout
            };
        }

        /// <summary>
        /// Combines the current infMDFe and infMDFeSupl, signs infMDFe by its Id, and stores both
        /// the object and its serialized XML. This shared state is what GetRetornoTransmitir and
        /// GetXmlMDFe later read.
        /// </summary>
        private TMDFe GetMDFe()
        {
            TMDFe tmdFe = new TMDFe
            {
                infMDFe = this.tMDFeInfMDFe,
                infMDFeSupl = this.TMDFeInfMDFeSupl
            };
            tmdFe.Signature = GetSignature(XmlUtils.SerializarToXmlDocument(tmdFe), tmdFe.infMDFe.Id, this.certificadoDigital);
            this.tMDFe = tmdFe;
            this.xmlMdfe = XmlUtils.Serializar(tmdFe);
            return tmdFe;
        }

        private TEnviMDFe GetTEnviMDFe()
        {
            return new TEnviMDFe()
            {
                idLote = this.idLote,
                versao = this.versaoLayout,
                MDFe = GetMDFe()
            };
        }

        /// <summary>
        /// The modal version reuses the layout version. The rodo object becomes raw XML through its
        /// serialized document element.
        /// </summary>
        private TMDFeInfMDFeInfModal GetinfModal(rodo rodo)
        {
            return new()
            {
                versaoModal = versaoLayout,
                Any = XmlUtils.SerializarToXmlDocument(rodo).DocumentElement
            };
        }
        /// <summary>
        /// The result fields come from the protocol block when the reply has one, and from the
        /// batch-level fields otherwise.
        /// </summary>
        private RetornoTransmitir GetRetornoTransmitir(TRetMDFe tRetMDFe)
        {
            var containsProt = tRetMDFe.protMDFe?.infProt != null;
            // Success requires both a protocol block and a cStat of "100" in that block. Without
            // a protocol block, the status fields fall back to the batch-level response.
            var success = containsProt && tRetMDFe.protMDFe.infProt.cStat == "100";

            return new(){
                CodigoStatus = containsProt ? tRetMDFe.protMDFe.infProt.cStat : tRetMDFe.cStat,
                Status = containsProt ? tRetMDFe.protMDFe.infProt.xMotivo : tRetMDFe.xMotivo,
                Chave = containsProt ? tRetMDFe.protMDFe.infProt.chMDFe : "",
                Protocolo = success ? tRetMDFe.protMDFe.infProt.nProt : "",
                Xml = success ? this.xmlMdfe ?? "" : "",
                XmlEnvio = !containsProt || GetXmlTransmitir() == null ? this.xmlMdfe ?? "" : GetXmlTransmitir().OuterXml,
                Mdfe = this.tMDFe,
                ReciboRetorno = new()
                {
                    tpAmb = tRetMDFe.tpAmb,
                    cStat = tRetMDFe.cStat,
                    verAplic = tRetMDFe.verAplic,
                    cUF = tRetMDFe.cUF,
                    nRec = "0",
                    protMDFe = tRetMDFe.protMDFe,
                    versao = tRetMDFe.versao,
                    xMotivo = tRetMDFe.xMotivo
                }
            };
        }

        /// <summary>
        /// Sets the certificate and header but does not call GetAutorization, so TLS and SOAP
        /// version stay as the process and proxy already have them.
        /// </summary>
        private TRetConsSitMDFe ConsultaSituacao(SoapHttpClientProtocol servico, string chaveMdfe, TAmb tAmb)
        {
            SetPropertyClientCertificates(ref servico);
            SetPropertyMdfeCabecMsgValue(ref servico);

            return GetTRetConsSitMDFe(servico, chaveMdfe, tAmb);
        }

        /// <summary>
        /// Any failure, including the web call or deserialization, is rethrown as one Exception
        /// that carries only the original message.
        /// </summary>
        private TRetConsSitMDFe GetTRetConsSitMDFe(SoapHttpClientProtocol servico, string chaveMdfe, TAmb tAmb)
        {
            try
            {
                return (TRetConsSitMDFe)XmlUtils.Deserializar(GetXml(servico.GetType().GetMethod("mdfeConsultaMDF").Invoke(servico, new object[]
                {
                    GetTConsSitMDFe(chaveMdfe, tAmb)
                })), typeof(TRetConsSitMDFe));
            }
            catch (Exception ex)
            {
                throw new Exception($"Não foi possível processar consulta: {ex.Message}");
            }
        }

        /// <summary>
        /// Keeps the query in tConsSitMDFe for XmlEnvio and sends only its document element to
        /// mdfeConsultaMDF.
        /// </summary>
        private XmlNode GetTConsSitMDFe(string chaveMdfe, TAmb tAmb)
        {
            this.tConsSitMDFe = new()
            {
                versao = this.versaoLayout,
                tpAmb = tAmb,
                xServ = "CONSULTAR",
                chMDFe = chaveMdfe
            };

            return XmlUtils.SerializarToXmlDocument(this.tConsSitMDFe).DocumentElement;
        }

        /// <summary>
        /// A present protMDFe fills Chave and Protocolo. These are read by position from its Any
        /// element: the third and fifth child nodes.
        /// </summary>
        private RetornoSituacao GetRetornoSituacao(TRetConsSitMDFe tRetConsSitMDFe)
        {
            bool statusAutorizado = tRetConsSitMDFe.protMDFe != null;
            bool statusCancelado = tRetConsSitMDFe.procEventoMDFe != null && tRetConsSitMDFe.procEventoMDFe.Length > 0;

            return new RetornoSituacao
            {
                Chave = statusAutorizado ? tRetConsSitMDFe.protMDFe.Any.ChildNodes[2].InnerText : string.Empty,
                CodigoStatus = tRetConsSitMDFe.cStat,
                Protocolo = statusAutorizado ? tRetConsSitMDFe.protMDFe.Any.ChildNodes[4].InnerText : string.Empty,
                ReciboRetorno = tRetConsSitMDFe,
                Status = tRetConsSitMDFe.xMotivo,
                Xml = statusCancelado ? tRetConsSitMDFe.procEventoMDFe[0].Any.OuterXml : string.Empty,
                XmlEnvio = XmlUtils.Serializar(this.tConsSitMDFe)
            };
        }

        #endregion Métodos privados

        #region Métodos públicos

        /// <summary>
        /// Signs the element whose Id matches idRefence, using enveloped and C14N transforms and
        /// the certificate in KeyInfo. The signature XML is then deserialized into SignatureType.
        /// </summary>
        public static SignatureType GetSignature(XmlDocument xmlAssinar, string idRefence, X509Certificate2 certificadoDigital)
        {
            try
            {
                var signedXml = new SignedXml(xmlAssinar);

                // PrivateKey must be present on the certificate; otherwise signing fails.
                signedXml.SigningKey = certificadoDigital.PrivateKey;

                var reference = new Reference("#" + idRefence);
                reference.AddTransform(new XmlDsigEnvelopedSignatureTransform());
                reference.AddTransform(new XmlDsigC14NTransform());

                var keyInfo = new KeyInfo();
                keyInfo.AddClause(new KeyInfoX509Data(certificadoDigital));

                signedXml.AddReference(reference);
                signedXml.KeyInfo = keyInfo;
                signedXml.ComputeSignature();

                return (SignatureType)XmlUtils.Deserializar(signedXml.GetXml().OuterXml, typeof(SignatureType));
            }
            catch (Exception)
            {
                // Any failure, in signing or deserializing, is rethrown with this fixed message,
                // and the original exception is not attached.
                throw new Exception("Erro ao pegar o certificado!");
            }
        }

        /// <summary>
        /// Prepares the manifest for the given environment and returns it signed, without sending
        /// anything.
        /// </summary>
        public TMDFe GetMDFe(TMDFeInfMDFe tMDFeInfMDFe, rodo rodo, TAmb tAmb)
        {
            PrepareTMDFeInfMDFe(tMDFeInfMDFe, rodo, tAmb);

            return GetMDFe();
        }

        /// <summary>
        /// Renders the URL as a QR image and converts it to bytes with ImageConverter.
        /// </summary>
        public byte[] GetQrCode(string url)
        {
            ImageConverter converter = new ImageConverter();
            return (byte[])converter.ConvertTo(QRCode(url), typeof(byte[]));
        }

        private Image QRCode(string Dados)
        {
            Image img = null;
            try
            {
                var writer = new BarcodeWriter();
                // Produces a 200×200 image with no quiet-zone margin.
                var options = new EncodingOptions
                {
                    Width = 200,
                    Height = 200,
                    Margin = 0
                };
                writer.Options = options;
                writer.Format = BarcodeFormat.QR_CODE;
                img = new Bitmap(writer.Write(Dados));
            }
            catch (Exception ex)
            {
                throw new Exception("Erro ao gerar o qrcode - " + ex.Message);
            }
            return img;
        }

        /// <summary>
        /// Without a protocol, the result is the signed MDFe alone; with one, the MDFe and the
        /// protocol are wrapped in mdfeProc. Either way infMDFeSupl is inserted after infMDFe.
        /// </summary>
        public string GetXmlMDFe(TMDFeInfMDFe tMDFeInfMDFe, rodo rodo, TProtMDFe protMdfe, TAmb tAmb)
        {
            // A null protocol is replaced by an empty one, so the first branch handles it.
            protMdfe ??= new TProtMDFe();

            if (protMdfe.infProt == null)
            {
                PrepareTMDFeInfMDFe(tMDFeInfMDFe, rodo, tAmb);
                GetMDFe();
            }
            else if (protMdfe.infProt != null)
            {
                PrepareTMDFeInfMDFe(tMDFeInfMDFe, rodo, tAmb);

                var mdfeProc = new mdfeProc()
                {
                    MDFe = GetMDFe(),
                    protMDFe = protMdfe
                };
                this.xmlMdfe = XmlUtils.Serializar(mdfeProc);
            }
            return this.xmlMdfe.Replace("</infMDFe>", "</infMDFe>" + PrepareTMDFeInfMDFeSupl(tAmb));
        }

        /// <summary> 
        /// Função para pegar a Chave composta de 44 posições incluindo o dígito verificador
        /// </summary>
        public string GetChave(TMDFeInfMDFe tMDFeInfMDFe, rodo rodo, TAmb tAmb)
        {
            PrepareTMDFeInfMDFe(tMDFeInfMDFe, rodo, tAmb);
            return GetChave();
        }

        public string ConsultarStatusServicoProducao()
        {
            // TAmb.Item1 is used by every production method and TAmb.Item2 by every homologation
            // method.
            return this.ConsultarStatusServico(new MivorioMDFeStatusServicoPro.MDFeStatusServico(), TAmb.Item1);
        }

        public string ConsultarStatusServicoHomologacao()
        {
            return this.ConsultarStatusServico(new MivorioMDFeStatusServicoHom.MDFeStatusServico(), TAmb.Item2);
        }

        public RetornoTransmitir TransmitirProducao(TMDFeInfMDFe tMDFeInfMDFe, rodo rodo)
        {
            // Preparing sets the shared fields that the signing and sending steps read.
            const TAmb tAmb = TAmb.Item1;
            PrepareTMDFeInfMDFe(tMDFeInfMDFe, rodo, tAmb);

            return GetRetornoTransmitir(GetRetornoTransmissaoMdfeSinc(new MivorioMDFeRecepcaoPro.MDFeRecepcaoSinc()));
        }

        public RetornoTransmitir TransmitirHomologacao(TMDFeInfMDFe tMDFeInfMDFe, rodo rodo)
        {
            const TAmb tAmb = TAmb.Item2;
            PrepareTMDFeInfMDFe(tMDFeInfMDFe, rodo, tAmb);


            return GetRetornoTransmitir(GetRetornoTransmissaoMdfeSinc(new MivorioMDFeRecepcaoHom.MDFeRecepcaoSinc()));
        }

        /// <summary>
        /// Cancels through the production event service. The justification and authorization
        /// protocol go into the event detail.
        /// </summary>
        public RetornoEvento CancelarProducao(string chaveMdfe, string cnpjAutor, TCOrgaoIBGE codigoUfOrgao, string justificativa,
            string protocolo, DateTime dataHoraEvento)
        {
            return Cancelar(new MivorioMDFeRecepcaoEventoPro.MDFeRecepcaoEvento(), chaveMdfe, cnpjAutor, codigoUfOrgao, justificativa, protocolo, dataHoraEvento, TAmb.Item1);
        }

        public RetornoEvento CancelarHomologacao(string chaveMdfe, string cnpjAutor, TCOrgaoIBGE codigoUfOrgao, string justificativa,
            string protocolo, DateTime dataHoraEvento)
        {
            return Cancelar(new MivorioMDFeRecepcaoEventoHom.MDFeRecepcaoEvento(), chaveMdfe, cnpjAutor, codigoUfOrgao, justificativa, protocolo, dataHoraEvento, TAmb.Item2);
        }

        /// <summary>
        /// Closes through the production event service. The closing date is taken from the clock,
        /// not from dataHoraEvento.
        /// </summary>
        public RetornoEvento EncerrarProducao(string chaveMdfe, string cnpjAutor, TCOrgaoIBGE codigoUfOrgao, string protocolo,
            TCodUfIBGE_EX ufEncerramento, string codigoMunicipioEncerramento, DateTime dataHoraEvento)
        {
            return Encerrar(new MivorioMDFeRecepcaoEventoPro.MDFeRecepcaoEvento(), chaveMdfe, cnpjAutor, codigoUfOrgao, protocolo, ufEncerramento, codigoMunicipioEncerramento, dataHoraEvento, TAmb.Item1);
        }

        public RetornoEvento EncerrarHomologacao(string chaveMdfe, string cnpjAutor, TCOrgaoIBGE codigoUfOrgao, string protocolo,
            TCodUfIBGE_EX ufEncerramento, string codigoMunicipioEncerramento, DateTime dataHoraEvento)
        {
            return Encerrar(new MivorioMDFeRecepcaoEventoHom.MDFeRecepcaoEvento(), chaveMdfe, cnpjAutor, codigoUfOrgao, protocolo, ufEncerramento, codigoMunicipioEncerramento, dataHoraEvento, TAmb.Item2);
        }

        /// <summary>
        /// Sends a payment event through the homologation event service.
        /// </summary>
        public RetornoEvento EventoPagamentoHomologacao(string chaveMdfe, string cnpjAutor, TCOrgaoIBGE codigoUfOrgao, DateTime dataHoraEvento, evPagtoOperMDFe pagtoOperMDFe)
        {
            return EventoPag(new MivorioMDFeRecepcaoEventoHom.MDFeRecepcaoEvento(), chaveMdfe, cnpjAutor, codigoUfOrgao, dataHoraEvento, TAmb.Item2, pagtoOperMDFe);
        }

        public RetornoEvento EventoPagamentoProducao(string chaveMdfe, string cnpjAutor, TCOrgaoIBGE codigoUfOrgao, DateTime dataHoraEvento, evPagtoOperMDFe pagtoOperMDFe)
        {
            return EventoPag(new MivorioMDFeRecepcaoEventoPro.MDFeRecepcaoEvento(), chaveMdfe, cnpjAutor, codigoUfOrgao, dataHoraEvento, TAmb.Item1, pagtoOperMDFe);
        }

        /// <summary>
        /// Queries the situation of a key in production and maps the reply to RetornoSituacao.
        /// </summary>
        public RetornoSituacao ConsultaSituacaoProducao(string chaveMdfe)
        {
            return GetRetornoSituacao(ConsultaSituacao(new MivorioMDFeConsultaPro.MDFeConsulta(), chaveMdfe, TAmb.Item1));
        }

        public RetornoSituacao ConsultaSituacaoHomologacao(string chaveMdfe)
        {
            return GetRetornoSituacao(ConsultaSituacao(new MivorioMDFeConsultaHom.MDFeConsulta(), chaveMdfe, TAmb.Item2));
        }

        #endregion Métodos públicos
    }
}
