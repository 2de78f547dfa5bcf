/*
 * Turns a CTETransmitir input into a signed CT-e 2.00 structure, sends it with CTEServicos, and
 * then sends a receipt query built from the first protocol in the reply. Transmitir is the only
 * public entry point. It calls CTETransmitirIsValid, which records failed checks in cteRetorno and
 * then hands off to GetEstruturaCTe. GetEstruturaCTe fills each infCte section through one Get…
 * helper per XML group, derives the access key and its check digit, and signs infCte last. The
 * environment and certificate come from the DocumentoEletronico base class and feed tpAmb, the
 * signature and both CTEServicos calls.
 */
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using System.Security.Cryptography.X509Certificates;
using System.Security.Cryptography.Xml;
using System.Xml;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Class.PL_200a;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Enums;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Enums;
using Mivorio.PequenasEmpresas.Utils;
using Mivorio.PequenasEmpresas.Utils.Resources.Enums;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Class.Eventos
{
    /// <summary>
    /// Each call to Transmitir reuses the same instance state: cteRetorno and the UF given to the
    /// constructor. The helpers themselves keep no state between sections; they read only the
    /// CTETransmitir argument and the inherited Ambiente and Certificado.
    /// </summary>
    public class TCTeTransmitir : DocumentoEletronico
    {
        /// <summary>
        /// Holds the messages added by CTETransmitirIsValid. It is created once in the constructor
        /// and never cleared, so a second Transmitir on the same instance appends to the messages
        /// already there.
        /// </summary>
        private CTERetorno cteRetorno;
        /// <summary>
        /// Kept here so that Transmitir can hand the same UF to each new CTEServicos instance. The
        /// base constructor also receives it.
        /// </summary>
        private readonly UnidadeFederativa UF;

        /// <summary>
        /// All three arguments go to the base class. The certificate later signs infCte in
        /// GetSignature, and the environment selects tpAmb in both the CT-e and the receipt query.
        /// </summary>
        public TCTeTransmitir(UnidadeFederativa uf,
                                X509Certificate2 certificado,
                                Ambiente ambiente) : base(uf, certificado, ambiente)
        {
            cteRetorno = new CTERetorno();
            UF = uf;
        }

        /// <summary>
        /// Each failed check adds a message to cteRetorno, and the structure is built whatever the
        /// outcome. Later steps still read members such as Impostos and Emitente.Endereco
        /// directly.
        /// </summary>
        private TCTe CTETransmitirIsValid(CTETransmitir cte)
        {
            // GetNumber's result must be exactly 14 characters. An 11-digit CPF emitter therefore
            // gets this message, which matches GetEmitCTe, where the emitter is only ever written
            // as CNPJ.
            if (cte.Emitente.CNPJCPF.GetNumber().Length != 14) cteRetorno.Mensagens.Add("CPNJ inválido.");
            if (cte.Emitente.NomeRazaoSocial == null) cteRetorno.Mensagens.Add("Nome do Emitente Inválido.");
            if (cte.Emitente.Endereco == null) cteRetorno.Mensagens.Add("Endereço do Emitente Inválido.");
            if (cte.Emitente.IE == null) cteRetorno.Mensagens.Add("Inscrição estadual do Emitente Inválido.");

            // The four recipient checks apply only when TipoCTe is Normal. The null-conditional
            // operators let every one of them run even when Destinatario is null, so a Normal CT-e
            // with no recipient gets four messages, not one.
            if (cte.Destinatario == null && cte.Identificacao.TipoCTe == TipoCTE.Normal) cteRetorno.Mensagens.Add("Destinatário Inválido.");
            if (cte.Destinatario?.CNPJCPF == null && cte.Identificacao.TipoCTe == TipoCTE.Normal) cteRetorno.Mensagens.Add("CPF/CNPJ do Destinatário Inválido.");
            if (cte.Destinatario?.Endereco == null && cte.Identificacao.TipoCTe == TipoCTE.Normal) cteRetorno.Mensagens.Add("Endereço do Destinatário Inválido.");
            if (cte.Destinatario?.NomeRazaoSocial == null && cte.Identificacao.TipoCTe == TipoCTE.Normal) cteRetorno.Mensagens.Add("Nome do Destinatário Inválido.");

            if (cte.ValorPrestacaoServico == null) cteRetorno.Mensagens.Add("Valores da Prestação de Serviço Inválidos");
            if (cte.Impostos == null) cteRetorno.Mensagens.Add("Detalhamento de Impostos Inválido");
            // Matches GetItemInfCte, which needs at least one of the three detail groups. When all
            // three are null, infCte.Item stays null.
            if (cte.CteNormal == null && cte.CteComplementado == null && cte.CteAnulacao == null) cteRetorno.Mensagens.Add("Detalhamento de Informações do CT-e Inválido");

            // The structure is built and signed whether or not any messages were added above.
            return GetEstruturaCTe(cte);
        }

        /// <summary>
        /// Builds the query for an authorization receipt. Production maps to TAmb.Item1 and any
        /// other environment to TAmb.Item2, the same rule GetIdentificadorCTE uses for tpAmb.
        /// </summary>
        private TConsReciCTe GetConsultaRecibo(string recibo)
        {
            return new TConsReciCTe
            {
                nRec = recibo,
                tpAmb = Ambiente == Ambiente.Producao ? TAmb.Item1 : TAmb.Item2,
                versao = "2.00"
            };
        }

        /// <summary>
        /// The order of these assignments matters only for the last step. The signature is computed
        /// over a serialization of the finished infCte, so anything assigned to infCte after
        /// GetSignature would not be covered by the digest.
        /// </summary>
        private TCTe GetEstruturaCTe(CTETransmitir cteTransmitir)
        {
            var cte = new TCTe();

            cte.infCte = new TCTeInfCte();
            cte.infCte.versao = "2.00";
            // The Id attribute is the literal "CTe" followed by the key from GetChave.
            // GetSignature later references this same value as "#" + Id, so the two must stay
            // identical.
            cte.infCte.Id = "CTe" + GetChave(cteTransmitir);
            cte.infCte.ide = GetIdentificadorCTE(cteTransmitir);
            // Takes the last character of Id, which is the check digit GetChave appended. That
            // digit is always a single character: GetDigitoVerificadorChave returns "0" for
            // remainders 0 and 1, and 11 minus a remainder of 2 to 10 gives 9 down to 1.
            cte.infCte.ide.cDV = cte.infCte.Id.Substring(cte.infCte.Id.Length - 1, 1);
            cte.infCte.compl = GetComplementaresCTe(cteTransmitir);
            cte.infCte.emit = GetEmitCTe(cteTransmitir);
            cte.infCte.rem = GetRemCTe(cteTransmitir);
            cte.infCte.exped = GetExpedCTe(cteTransmitir);
            cte.infCte.dest = GetDestCTe(cteTransmitir);
            cte.infCte.receb = GetRecebCTe(cteTransmitir);
            cte.infCte.vPrest = GetValorPrestacaoServico(cteTransmitir);
            cte.infCte.imp = GetImpostosCTe(cteTransmitir);
            cte.infCte.Item = GetItemInfCte(cteTransmitir);
            cte.infCte.autXML = GetCteAutorizados(cteTransmitir);

            // Signature is still null when infCte is serialized here, so the document being signed
            // has no signature element yet. The enveloped transform in GetSignature would exclude
            // one anyway.
            cte.Signature = GetSignature(XmlUtils.SerializarToXmlDocument(cte, true), cte.infCte.Id, Certificado);

            return cte;
        }

        /// <summary>
        /// When several detail groups are set, the first non-null one wins, in this order:
        /// CteNormal, then CteAnulacao, then CteComplementado. The others are ignored.
        /// </summary>
        private object GetItemInfCte(CTETransmitir cteTransmitir)
        {
            if (cteTransmitir.CteNormal != null) return GetCTeNormal(cteTransmitir);
            else if (cteTransmitir.CteAnulacao != null) return GetCteAnulacao(cteTransmitir);
            else if (cteTransmitir.CteComplementado != null) return GetCteComplementado(cteTransmitir);
            else return null;
        }

        private string GetChave(CTETransmitir cte)
        {
            var chave = "";
            // The key is built by plain concatenation: the integer value of UF, emission year and
            // month as yyMM, the emitter's CNPJCPF as stored, the literal 57 (the same model
            // written to ide.mod), series and number through SetZerosEsquerda with 3 and 9, the
            // integer value of TipoEmissao, and the number again through SetZerosEsquerda with 8.
            // No separators are inserted, so every part must already have its expected width.
            chave = string.Format("{0}{1}{2}57{3}{4}{5}{6}",
               (int)cte.Identificacao.UF,
               cte.Identificacao.Emissao.ToString("yyMM"),
               cte.Emitente.CNPJCPF,
               cte.Identificacao.Serie.ToString().SetZerosEsquerda(3),
               cte.Identificacao.Numero.ToString().SetZerosEsquerda(9),
               (int)cte.Identificacao.TipoEmissao,
               cte.Identificacao.Numero.ToString().SetZerosEsquerda(8)
               );

            // The check digit is computed over the full key without the "CTe" prefix and appended
            // as the last character.
            return chave + GetDigitoVerificadorChave(chave);

        }

        /// <summary>
        /// Computes a modulo-11 check digit. Each digit is parsed with int.Parse, so any non-digit
        /// character in the key, for example punctuation left in CNPJCPF, throws a FormatException.
        /// </summary>
        private string GetDigitoVerificadorChave(string chave)
        {
            // Weights start at 2 on the rightmost digit and rise by one per digit to the left.
            // After 9 they wrap back to 2.
            int dig = 2;
            int total = 0;
            int dv;

            // Worked example for the key "123": 3×2 + 2×3 + 1×4 = 16, and 16 % 11 = 5, so the
            // digit is 11 − 5 = 6.
            for (int i = chave.Length - 1; i >= 0; i--)
            {
                total = total + (int.Parse(chave[i].ToString()) * dig);
                if (dig == 9)
                    dig = 2;
                else
                    dig = dig + 1;
            }
            dv = total % 11;

            // Remainders 0 and 1 would give 11 or 10, which are not single digits, so both become
            // "0". For example, a weighted total of 22 leaves 0 and yields "0".
            if (dv < 2)
                return "0";

            return (11 - dv).ToString();
        }

        /// <summary>
        /// Returns an empty array, never null, when AutorizadosCTe is null or empty. The serializer
        /// therefore receives an empty autXML list rather than a missing one.
        /// </summary>
        private TCTeInfCteAutXML[] GetCteAutorizados(CTETransmitir cteTransmitir)
        {
            var cteAutorizados = new List<TCTeInfCteAutXML>();

            if (cteTransmitir.AutorizadosCTe != null)
            {
                if (cteTransmitir.AutorizadosCTe.Count > 0)
                {
                    foreach (var item in cteTransmitir.AutorizadosCTe)
                    {
                        var autorizado = new TCTeInfCteAutXML();
                        // The element name is chosen by length alone: exactly 11 characters gives
                        // CPF, and any other length, including 14, gives CNPJ. The value is
                        // written unchanged.
                        if (item.CNPJCPF.Length == 11)
                            autorizado.ItemElementName = ItemChoiceType8.CPF;
                        else
                            autorizado.ItemElementName = ItemChoiceType8.CNPJ;

                        autorizado.Item = item.CNPJCPF;
                        cteAutorizados.Add(autorizado);
                    }
                }
            }

            return cteAutorizados.ToArray();
        }

        /// <summary>
        /// Called only from GetItemInfCte after CteAnulacao is known to be non-null, so the
        /// null-conditionals do not cut in on that path. The emission date is written as
        /// yyyy-MM-dd.
        /// </summary>
        private TCTeInfCteInfCteAnu GetCteAnulacao(CTETransmitir cteTransmitir)
        {
            var anulacao = new TCTeInfCteInfCteAnu
            {
                chCte = cteTransmitir?.CteAnulacao?.ChaveCTeAnulacao,
                dEmi = cteTransmitir?.CteAnulacao?.DataEmissao.ToString("yyyy-MM-dd")
            };

            return anulacao;
        }

        /// <summary>
        /// Only the key of the complemented CT-e is carried over. No other field of
        /// CteComplementado is read.
        /// </summary>
        private TCTeInfCteInfCteComp GetCteComplementado(CTETransmitir cteTransmitir)
        {
            var complementado = new TCTeInfCteInfCteComp
            {
                chave = cteTransmitir.CteComplementado.ChaveCteComplementado
            };

            return complementado;
        }


        /// <summary>
        /// InformacoesCarga must be non-null, because it is dereferenced directly. Cargo value uses
        /// two decimals with the invariant culture, so 1500.5 becomes "1500.50" whatever the
        /// machine's locale.
        /// </summary>
        private TCTeInfCteInfCTeNormInfCarga GetInfCarga(CTETransmitir ctetransmitir)
        {
            var carga = new TCTeInfCteInfCTeNormInfCarga();
            carga.vCarga = ctetransmitir.CteNormal.InformacoesCarga.ValorTotalCarga.ToString("0.00", CultureInfo.InvariantCulture);
            carga.proPred = ctetransmitir.CteNormal.InformacoesCarga.ProdutoPredominante;
            carga.xOutCat = ctetransmitir.CteNormal.InformacoesCarga.OutrasCaracteristicasCarga;

            // infQ stays unset when QuantidadesCarga is null. An empty list produces an empty
            // array.
            if (ctetransmitir.CteNormal.InformacoesCarga.QuantidadesCarga != null)
            {
                var informacoesQuantidadeCarga = new List<TCTeInfCteInfCTeNormInfCargaInfQ>();
                foreach (var item in ctetransmitir.CteNormal.InformacoesCarga.QuantidadesCarga)
                {
                    informacoesQuantidadeCarga.Add(new TCTeInfCteInfCTeNormInfCargaInfQ
                    {
                        tpMed = item.TipodaMedida,
                        qCarga = item.Quantidade.ToString("0.0000", CultureInfo.InvariantCulture),
                        cUnid = ReflectionUtils.GetEnumMemberWithMember<TCTeInfCteInfCTeNormInfCargaInfQCUnid>((int)item.UnidadeCarga),
                    });
                }

                carga.infQ = informacoesQuantidadeCarga.ToArray();
            }

            return carga;
        }

        /// <summary>
        /// Maps each paper invoice entry. Money fields use two decimals and weight uses three, all
        /// with the invariant culture. Dates are written as yyyy-MM-dd.
        /// </summary>
        private TCTeInfCteInfCTeNormInfDocInfNF[] GetInfNF(CTETransmitir cteTransmitir)
        {
            var informacoes = new List<TCTeInfCteInfCTeNormInfDocInfNF>();
            foreach (var item in cteTransmitir.CteNormal.InformacoesDocumentos.InformacoesNotaFiscal)
            {
                var docInfNf = new TCTeInfCteInfCTeNormInfDocInfNF();
                docInfNf.nRoma = item.NumeroRomaneio;
                docInfNf.nPed = item.NumeroPedido;
                // Modelo1 maps to TModNF.Item01. Every other model value maps to Item04.
                docInfNf.mod = item.Modelo == ModeloNF.Modelo1 ? TModNF.Item01 : TModNF.Item04;
                docInfNf.serie = item.Serie;
                docInfNf.nDoc = item.NumeroDocumento;
                docInfNf.dEmi = item.DatadeEmissao.ToString("yyyy-MM-dd");
                docInfNf.vBC = item.ValorBaseCalculoICMS.ToString("0.00", CultureInfo.InvariantCulture);
                docInfNf.vICMS = item.ValorICMS.ToString("0.00", CultureInfo.InvariantCulture);
                docInfNf.vBCST = item.ValorBaseCalculoICMSST.ToString("0.00", CultureInfo.InvariantCulture);
                docInfNf.vST = item.ValorICMSST.ToString("0.00", CultureInfo.InvariantCulture);
                docInfNf.vProd = item.ValorTotalProdutos.ToString("0.00", CultureInfo.InvariantCulture);
                docInfNf.vNF = item.ValorNotaFiscal.ToString("0.00", CultureInfo.InvariantCulture);
                docInfNf.nCFOP = item.CFOPPredominante;
                docInfNf.nPeso = item.PesoEmKG.ToString("0.000", CultureInfo.InvariantCulture);
                docInfNf.PIN = item.PINSuframa;
                docInfNf.dPrev = item.DataPrevistaEntrega.ToString("yyyy-MM-dd");

                // Transport units take precedence: when both UnidadedeTransporte and
                // UnidadedeCarga are set, only the transport units are written. When neither is
                // set, Items stays unset.
                if (item.UnidadedeTransporte != null)
                    docInfNf.Items = getUnidadeTransporte(item.UnidadedeTransporte).ToArray();
                else if (item.UnidadedeCarga != null)
                    docInfNf.Items = getUnidadeCarga(item.UnidadedeCarga).ToArray();
                informacoes.Add(docInfNf);
            }

            return informacoes.ToArray();
        }

        /// <summary>
        /// Converts each cargo unit through getUnidade, one output entry per input entry, keeping
        /// their order.
        /// </summary>
        private List<TUnidCarga> getUnidadeCarga(List<Informacoes.InformacoesUnidadeCarga> unidadedeCarga)
        {
            var unidades = new List<TUnidCarga>();
            foreach(var item in unidadedeCarga)
                unidades.Add(getUnidade(item));

            return unidades;
        }

        /// <summary>
        /// Shared by the invoice, NF-e and other-document paths, and by transport units through
        /// getInformacoesUnidadeCarga. The unit type is converted through its integer value.
        /// </summary>
        private TUnidCarga getUnidade(Informacoes.InformacoesUnidadeCarga informacoesUnidadeCarga)
        {
            var unidadeCarga = new TUnidCarga();
            unidadeCarga.idUnidCarga = informacoesUnidadeCarga.IdentificacaoUnidadeCarga;
            unidadeCarga.tpUnidCarga = ReflectionUtils.GetEnumMemberWithMember<TtipoUnidCarga>((int)informacoesUnidadeCarga.TipoUnidadeCarga);
            // Seals are added only when the list is non-null. getLacreCarga fills lacUnidCarga on
            // the same object and returns it.
            if (informacoesUnidadeCarga.LacresUnidadeCarga != null)
                unidadeCarga = getLacreCarga(informacoesUnidadeCarga, unidadeCarga);

            // The apportioned quantity is written with two decimals and the invariant culture,
            // whether or not seals were present.
            unidadeCarga.qtdRat = informacoesUnidadeCarga.QuantidadeRateada.ToString("0.00", CultureInfo.InvariantCulture);
            return unidadeCarga;
        }

        /// <summary>
        /// Fills lacUnidCarga on the instance passed in and returns that same instance, so
        /// reassigning the caller's variable changes nothing.
        /// </summary>
        private TUnidCarga getLacreCarga(Informacoes.InformacoesUnidadeCarga informacoesUnidadeCarga, TUnidCarga unidade)
        {
            var lacres = new List<TUnidCargaLacUnidCarga>();
            foreach (var item in informacoesUnidadeCarga.LacresUnidadeCarga)
                lacres.Add(new TUnidCargaLacUnidCarga
                {
                    nLacre = item.NumerodoLacre
                });
            unidade.lacUnidCarga = lacres.ToArray();

            return unidade;
        }

        /// <summary>
        /// Builds one TUnidadeTransp per input entry with its identifier and type. Seals, inner
        /// cargo units and qtdRat are filled only through getLacreTransporte.
        /// </summary>
        private List<TUnidadeTransp> getUnidadeTransporte(List<Outros.UnidadeTransporte> unidadedeTransporte)
        {
            var unidades = new List<TUnidadeTransp>();
            foreach (var item in unidadedeTransporte)
            {
                var transp = new TUnidadeTransp();
                transp.idUnidTransp = item.IdentificacaoUnidadeTransporte;
                transp.tpUnidTransp = ReflectionUtils.GetEnumMemberWithMember<TtipoUnidTransp>((int)item.TipoUnidade);

                // Because getLacreTransporte is the only place that sets qtdRat and infUnidCarga,
                // a transport unit whose LacresdeTransporte is null gets neither of them.
                if (item.LacresdeTransporte != null)
                    transp = getLacreTransporte(item, transp);

                unidades.Add(transp);
            }

            return unidades;

        }

        /// <summary>
        /// Sets the seal list first. When present, it then adds the cargo units carried inside the
        /// transport unit, and finally the apportioned quantity with two decimals. It mutates and
        /// returns the instance it receives.
        /// </summary>
        private TUnidadeTransp getLacreTransporte(Outros.UnidadeTransporte inftransp, TUnidadeTransp infunidTransp)
        {
            var lacs = new List<TUnidadeTranspLacUnidTransp>();
            foreach (var item in inftransp.LacresdeTransporte)
                lacs.Add(new TUnidadeTranspLacUnidTransp { nLacre = item.NumerodoLacre });

            infunidTransp.lacUnidTransp = lacs.ToArray();

            if (inftransp.InformacoesUnidadeCarga != null)
                infunidTransp = getInformacoesUnidadeCarga(inftransp, infunidTransp);

            infunidTransp.qtdRat = inftransp.QuantidadeRateada.ToString("0.00", CultureInfo.InvariantCulture);

            return infunidTransp;
        }

        /// <summary>
        /// Reuses getUnidade for each inner cargo unit, so seals and qtdRat are handled there
        /// exactly as for standalone cargo units.
        /// </summary>
        private TUnidadeTransp getInformacoesUnidadeCarga(Outros.UnidadeTransporte inftransp, TUnidadeTransp infunidTransp)
        {
            var unidadesCarga = new List<TUnidCarga>();

            foreach (var item in inftransp.InformacoesUnidadeCarga)
                unidadesCarga.Add(getUnidade(item));

            infunidTransp.infUnidCarga = unidadesCarga.ToArray();

            return infunidTransp;

        }

        /// <summary>
        /// InformacoesNFE must be non-null when this is called; GetInfDocumentos checks that. Each
        /// entry carries the NF-e key, the expected delivery date and the PIN.
        /// </summary>
        private TCTeInfCteInfCTeNormInfDocInfNFe[] GetInfNFe(CTETransmitir cteTransmitir)
        {
            var informacoesNFe = new List<TCTeInfCteInfCTeNormInfDocInfNFe>();
            foreach (var item in cteTransmitir.CteNormal.InformacoesDocumentos.InformacoesNFE)
            {
                var NFE = new TCTeInfCteInfCTeNormInfDocInfNFe();
                NFE.chave = item.ChavedeAcesso;
                NFE.dPrev = item.DataPrevistaEntrega.ToString("yyyy-MM-dd");
                NFE.PIN = item.PINSuframa;

                // Same precedence as for paper invoices: transport units win over cargo units, and
                // neither list leaves Items unset.
                if (item.UnidadedeTransporte != null)
                    NFE.Items = getUnidadeTransporte(item.UnidadedeTransporte).ToArray();
                else if (item.InformacoesUnidadeCarga != null)
                    NFE.Items = getUnidadeCarga(item.InformacoesUnidadeCarga).ToArray();

                informacoesNFe.Add(NFE);
            }

            return informacoesNFe.ToArray();
        }

        /// <summary>
        /// The document type is converted through its integer value into the schema enum. The value
        /// uses two decimals, and both dates are written as yyyy-MM-dd.
        /// </summary>
        private TCTeInfCteInfCTeNormInfDocInfOutros[] GetInfOutrosDocumentos(CTETransmitir cteTransmitir)
        {
            var informacoesOutros = new List<TCTeInfCteInfCTeNormInfDocInfOutros>();
            foreach (var item in cteTransmitir.CteNormal.InformacoesDocumentos.OutrosDocumentos)
            {
                var outro = new TCTeInfCteInfCTeNormInfDocInfOutros();
                // The description and number are copied as they are, with no check that they fit
                // the chosen document type.
                outro.tpDoc = ReflectionUtils.GetEnumMemberWithMember<TCTeInfCteInfCTeNormInfDocInfOutrosTpDoc>((int)item.TipoDocumentoOriginario);
                outro.descOutros = item.DescricaoOutros;
                outro.nDoc = item.NumeroDocumento;
                outro.vDocFisc = item.ValorDocumento.ToString("0.00", CultureInfo.InvariantCulture);
                outro.dEmi = item.DatadeEmissao.ToString("yyyy-MM-dd");
                outro.dPrev = item.DataPrevistaEntrega.ToString("yyyy-MM-dd");

                if (item.UnidadedeTransporte != null)
                    outro.Items = getUnidadeTransporte(item.UnidadedeTransporte).ToArray();
                else if(item.InformacoesUnidadeCarga != null)
                    outro.Items = getUnidadeCarga(item.InformacoesUnidadeCarga).ToArray();


                informacoesOutros.Add(outro);
            }

            return informacoesOutros.ToArray();
        }

        /// <summary>
        /// Each non-null list overwrites docs.Items. If several are present, only the last one
        /// assigned survives, in the order OutrosDocumentos, then InformacoesNFE, then
        /// InformacoesNotaFiscal.
        /// </summary>
        private TCTeInfCteInfCTeNormInfDoc GetInfDocumentos(CTETransmitir cteTransmitir)
        {
            var docs = new TCTeInfCteInfCTeNormInfDoc();
            var info = cteTransmitir.CteNormal.InformacoesDocumentos;

            // When all three lists are null, the returned infDoc has no Items.
            if (info.InformacoesNotaFiscal != null)
                docs.Items = GetInfNF(cteTransmitir);

            if (info.InformacoesNFE != null)
                docs.Items = GetInfNFe(cteTransmitir);

            if (info.OutrosDocumentos != null)
                docs.Items = GetInfOutrosDocumentos(cteTransmitir);

            return docs;
        }

        /// <summary>
        /// Returns null, not an empty array, when DocumentoAnterior is absent, so the element is
        /// left out. EmissorDocumentoAnterior is iterated directly and must be non-null whenever
        /// DocumentoAnterior is set.
        /// </summary>
        private TCTeInfCteInfCTeNormEmiDocAnt[] GetInfDocumentoAnterior(CTETransmitir cteTransmitir)
        {
            if (cteTransmitir.CteNormal.DocumentoAnterior == null) return null;

            var emissoresAnteriores = new List<TCTeInfCteInfCTeNormEmiDocAnt>();
            foreach (var eda in cteTransmitir.CteNormal.DocumentoAnterior.EmissorDocumentoAnterior)
                emissoresAnteriores.Add(getIdDocumentoAnterior(eda));

            return emissoresAnteriores.ToArray();
        }

        /// <summary>
        /// Builds one previous-document issuer with its identification and the list of its
        /// documents. IdentificadorDocumentoAnterior must be non-null, because it is iterated
        /// directly.
        /// </summary>
        private TCTeInfCteInfCTeNormEmiDocAnt getIdDocumentoAnterior(DocumentosAnterior.EmissorDocumentoAnterior emiDocAnterior)
        {
            var emiDocAnt = new TCTeInfCteInfCTeNormEmiDocAnt();

            // Exactly 11 characters means CPF; any other length means CNPJ. The same rule is used
            // for every party in this class.
            if (emiDocAnterior.CNPJCPF.Length == 11)
                emiDocAnt.ItemElementName = ItemChoiceType5.CPF;
            else
                emiDocAnt.ItemElementName = ItemChoiceType5.CNPJ;

            emiDocAnt.Item = emiDocAnterior.CNPJCPF;
            emiDocAnt.IE = emiDocAnterior.IE;
            emiDocAnt.UF = emiDocAnterior.UF;
            emiDocAnt.xNome = emiDocAnterior.Nome;

            var idDocAnte = new List<TCTeInfCteInfCTeNormEmiDocAntIdDocAnt>();
            foreach (var item in emiDocAnterior.IdentificadorDocumentoAnterior)
                idDocAnte.Add(GetListaDocumentoAnteriorAntPap(item));

            emiDocAnt.idDocAnt = idDocAnte.ToArray();

            return emiDocAnt;
        }

        /// <summary>
        /// Paper documents win over electronic ones: when both lists are set, only the paper
        /// entries are written. With neither set, Items stays unset.
        /// </summary>
        private TCTeInfCteInfCTeNormEmiDocAntIdDocAnt GetListaDocumentoAnteriorAntPap(Informacoes.InformacoesIdentificadorDocumentoAnterior documento)
        {
            var idDocAnt = new TCTeInfCteInfCTeNormEmiDocAntIdDocAnt();

            if (documento.DocumentoAnteriorPapel != null)
                idDocAnt.Items = getListaDocumentoAntIdDocAntPap(documento).ToArray();
            else if (documento.DocumentoAnteriorEletronico != null)
                idDocAnt.Items = getListaDocumentoAntIdDocAntEle(documento).ToArray();

            return idDocAnt;
        }

        /// <summary>
        /// Each electronic previous document contributes only its access key.
        /// </summary>
        private List<TCTeInfCteInfCTeNormEmiDocAntIdDocAntIdDocAntEle> getListaDocumentoAntIdDocAntEle(
                                                                Informacoes.InformacoesIdentificadorDocumentoAnterior documento)
        {
            var idDocAntIdDocAntEle = new List<TCTeInfCteInfCTeNormEmiDocAntIdDocAntIdDocAntEle>();
            foreach (var item in documento.DocumentoAnteriorEletronico)
            {
                var idDocEle = new TCTeInfCteInfCTeNormEmiDocAntIdDocAntIdDocAntEle();
                idDocEle.chave = item.ChavedeAcesso;
                idDocAntIdDocAntEle.Add(idDocEle);
            }

            return idDocAntIdDocAntEle;
        }

        /// <summary>
        /// Maps paper previous documents. The type is converted through its integer value, and the
        /// emission date is written as yyyy-MM-dd.
        /// </summary>
        private List<TCTeInfCteInfCTeNormEmiDocAntIdDocAntIdDocAntPap> getListaDocumentoAntIdDocAntPap(
                                                                 Informacoes.InformacoesIdentificadorDocumentoAnterior documento)
        {
            var idDocAntIdDocAntPap = new List<TCTeInfCteInfCTeNormEmiDocAntIdDocAntIdDocAntPap>();
            foreach (var item in documento.DocumentoAnteriorPapel)
            {
                var pap = new TCTeInfCteInfCTeNormEmiDocAntIdDocAntIdDocAntPap();
                pap.tpDoc = ReflectionUtils.GetEnumMemberWithMember<TDocAssoc>((int)item.TipoDocumentoAnterior);
                pap.serie = item.Serie;
                pap.subser = item.Subserie;
                pap.nDoc = item.NumeroDocumento;
                pap.dEmi = item.DataEmissao.ToString("yyyy-MM-dd");

                idDocAntIdDocAntPap.Add(pap);
            }

            return idDocAntIdDocAntPap;

        }

        /// <summary>
        /// Returns null when there is no insurance list, so the seg element is omitted entirely.
        /// </summary>
        private TCTeInfCteInfCTeNormSeg[] GetInfSeguro(CTETransmitir cteTransmitir)
        {
            if (cteTransmitir.CteNormal.InformacoesSeguro == null) return null;

            var seguros = new List<TCTeInfCteInfCTeNormSeg>();
            foreach (var item in cteTransmitir.CteNormal.InformacoesSeguro)
            {
                var seguro = new TCTeInfCteInfCTeNormSeg();
                seguro.respSeg = ReflectionUtils.GetEnumMemberWithMember<TCTeInfCteInfCTeNormSegRespSeg>((int)item.ResponsavelSeguro);
                seguro.xSeg = item.NomeSeguradora;
                seguro.nApol = item.NumeroApolice;
                seguro.nAver = item.NumeroAverbacao;
                // A cargo value of zero or less is written as null, so the optional vCarga element
                // is omitted. For example, 0 gives null and 250 gives "250.00".
                seguro.vCarga = item.ValorCarga > 0 ? item.ValorCarga.ToString("0.00", CultureInfo.InvariantCulture) : null;

                seguros.Add(seguro);
            }

            return seguros.ToArray();
        }

        /// <summary>
        /// Returns null when the list is absent. All fields are copied without formatting, because
        /// they are already strings or values the schema type accepts as they are.
        /// </summary>
        private TCTeInfCteInfCTeNormPeri[] GetInfProdutosPerigosos(CTETransmitir cteTransmitir)
        {
            if (cteTransmitir.CteNormal.InformacoesPerigosos == null) return null;

            var produtos = new List<TCTeInfCteInfCTeNormPeri>();
            foreach (var item in cteTransmitir.CteNormal.InformacoesPerigosos)
            {
                var perigo = new TCTeInfCteInfCTeNormPeri();
                perigo.nONU = item.NumeroONU;
                perigo.xNomeAE = item.NomeApropriadoProduto;
                perigo.xClaRisco = item.ClasseRisco;
                perigo.grEmb = item.GrupoEmbalagem;
                perigo.qTotProd = item.QuantidadeTotalProduto;
                perigo.qVolTipo = item.QuantidadeTipoVolumes;
                perigo.pontoFulgor = item.PontoFulgor;

                produtos.Add(perigo);
            }

            return produtos.ToArray();
        }

        /// <summary>
        /// Returns null when absent. The unit vehicle value and the unit freight value use two
        /// decimals with the invariant culture.
        /// </summary>
        private TCTeInfCteInfCTeNormVeicNovos[] GetInfVeiculosNovos(CTETransmitir cteTransmitir)
        {
            if (cteTransmitir.CteNormal.InformacoesVeiculosNovos == null) return null;

            var veiculo = new List<TCTeInfCteInfCTeNormVeicNovos>();
            foreach (var item in cteTransmitir.CteNormal.InformacoesVeiculosNovos)
            {
                var v = new TCTeInfCteInfCTeNormVeicNovos();
                v.chassi = item.Chassi;
                v.cCor = item.CodigoCorVeiculo;
                v.xCor = item.DescricaoCorVeiculo;
                v.cMod = item.CodigoMarcaVeiculo;
                v.vUnit = item.ValorUnitarioVeiculo.ToString("0.00", CultureInfo.InvariantCulture);
                v.vFrete = item.ValorUnitarioFrete.ToString("0.00", CultureInfo.InvariantCulture);

                veiculo.Add(v);
            }

            return veiculo.ToArray();
        }

        /// <summary>
        /// Returns null when there is no billing data. Otherwise InformacoesFatura must be
        /// non-null, because the invoice amounts are read from it directly.
        /// </summary>
        private TCTeInfCteInfCTeNormCobr GetInfCobranca(CTETransmitir cteTransmitir)
        {
            var cob = cteTransmitir.CteNormal.InformacoesCobranca;
            if (cob == null) return null;

            var cobranca = new TCTeInfCteInfCTeNormCobr();
            cobranca.fat.nFat = cob.InformacoesFatura.NumeroFatura;
            cobranca.fat.vOrig = cob.InformacoesFatura.ValorOriginal.ToString("0.00", CultureInfo.InvariantCulture);
            cobranca.fat.vDesc = cob.InformacoesFatura.ValorDesconto.ToString("0.00", CultureInfo.InvariantCulture);
            cobranca.fat.vLiq = cob.InformacoesFatura.ValorLiquido.ToString("0.00", CultureInfo.InvariantCulture);

            // Installments are optional. A null list leaves dup unset, and each installment's due
            // date is written as yyyy-MM-dd.
            if (cob.InformacoesDuplicatas != null)
            {
                var duplicatas = new List<TCTeInfCteInfCTeNormCobrDup>();
                foreach (var item in cob.InformacoesDuplicatas)
                {
                    var dup = new TCTeInfCteInfCTeNormCobrDup();
                    dup.dVenc = item.DataVencimento.ToString("yyyy-MM-dd");
                    // The installment number goes through ToString with no format, unlike the
                    // monetary value next to it.
                    dup.nDup = item.NumeroDuplicata.ToString();
                    dup.vDup = item.ValorDuplicata.ToString("0.00", CultureInfo.InvariantCulture);

                    duplicatas.Add(dup);
                }

                cobranca.dup = duplicatas.ToArray();
            }

            return cobranca;
        }

        private TCTeInfCteInfCTeNormInfCteSub GetInfSubstituicao(CTETransmitir cteTransmitir)
        {
            var TomadorICMS = cteTransmitir.CteNormal.CTeSubstituicao.TomadorICMS;
            var substituicao = new TCTeInfCteInfCTeNormInfCteSub();

            if (cteTransmitir.CteNormal.CTeSubstituicao != null)
            {
                substituicao.chCte = cteTransmitir.CteNormal.CTeSubstituicao.ChaveCTeOriginal;

                // An ICMS taker takes precedence. The non-ICMS branch is used only when
                // TomadorICMS is null and TomadorNaoICMS is set, and then it carries only the
                // cancellation CT-e key. With neither set, Item stays unset.
                if (TomadorICMS != null)
                    substituicao.Item = GetInfCteTomaImcsSub(TomadorICMS);
                else if (cteTransmitir.CteNormal.CTeSubstituicao.TomadorNaoICMS != null)
                {
                    var toma = new TCTeInfCteInfCTeNormInfCteSubTomaNaoICMS();
                    toma.refCteAnu = cteTransmitir.CteNormal.CTeSubstituicao.TomadorNaoICMS.ChaveCTeAnulacao;
                    substituicao.Item = toma;
                }
            }
            else
                substituicao = null;

            return substituicao;
        }

        /// <summary>
        /// Chooses the reference type in a fixed order: a referenced CT-e key first, then a
        /// referenced NF-e key, and otherwise a paper invoice built from ReferenciaNF. ReferenciaNF
        /// must then be non-null.
        /// </summary>
        private TCTeInfCteInfCTeNormInfCteSubTomaICMS GetInfCteTomaImcsSub(Imposto.TomadorICMS cteTransmitirSubstitutoIcms)
        {
            var toma = new TCTeInfCteInfCTeNormInfCteSubTomaICMS();
            if (cteTransmitirSubstitutoIcms.ChaveCTeReferenciado != null)
            {
                toma.ItemElementName = ItemChoiceType7.refCte;
                toma.Item = cteTransmitirSubstitutoIcms.ChaveCTeReferenciado;
            }
            else if (cteTransmitirSubstitutoIcms.ChaveNFeReferenciada != null)
            {
                toma.ItemElementName = ItemChoiceType7.refNFe;
                toma.Item = cteTransmitirSubstitutoIcms.ChaveNFeReferenciada;
            }

            else
            {
                toma.ItemElementName = ItemChoiceType7.refNF;
                var nf = new TCTeInfCteInfCTeNormInfCteSubTomaICMSRefNF();
                // The paper invoice issuer follows the same rule as the other parties: 11
                // characters means CPF, anything else means CNPJ.
                if (cteTransmitirSubstitutoIcms.ReferenciaNF.CNPJCPF.Length == 11)
                    nf.ItemElementName = ItemChoiceType6.CPF;
                else
                    nf.ItemElementName = ItemChoiceType6.CNPJ;

                nf.Item = cteTransmitirSubstitutoIcms.ReferenciaNF.CNPJCPF;
                nf.serie = cteTransmitirSubstitutoIcms.ReferenciaNF.Serie;
                nf.subserie = cteTransmitirSubstitutoIcms.ReferenciaNF.Subserie;
                nf.nro = cteTransmitirSubstitutoIcms.ReferenciaNF.NumeroDocumento;
                nf.valor = cteTransmitirSubstitutoIcms.ReferenciaNF.ValorDocumento.ToString("0.00", CultureInfo.InvariantCulture);
                nf.dEmi = cteTransmitirSubstitutoIcms.ReferenciaNF.DataEmissao.ToString("yyyy-MM-dd");

                toma.Item = nf;
            }

            return toma;
        }

        /// <summary>
        /// Whatever Identificacao.Modal holds, the modal block is always the road structure from
        /// GetModalRodoviario. It is serialized into its own XmlDocument, and its root element is
        /// placed in the untyped Any member with versaoModal "2.00".
        /// </summary>
        private TCTeInfCteInfCTeNormInfModal GetInformacaoModal(CTETransmitir cteTransmitir)
        {
            var modal = new TCTeInfCteInfCTeNormInfModal();
            modal.versaoModal = "2.00";
            modal.Any = XmlUtils.SerializarToXmlDocument(GetModalRodoviario(cteTransmitir), true).DocumentElement;
            return modal;
        }

        /// <summary>
        /// Called only when OrdensColeta is non-null. Each order's number and the issuer's internal
        /// code pass through ToString with no format.
        /// </summary>
        private rodoOcc[] GetOrdemColeta(CTETransmitir cteTransmitir)
        {
            var ocs = new List<rodoOcc>();
            foreach (var item in cteTransmitir.CteNormal.InformacoesModal.ModalRodoviario.OrdensColeta)
            {
                var oc = new rodoOcc();
                oc.serie = item.Serie;
                oc.nOcc = item.NumeroOrdem.ToString();
                oc.dEmi = item.DataEmissao.ToString("yyyy-MM-dd");

                oc.emiOcc.CNPJ = item.EmissorOrdemColeta.CNPJCPF;
                oc.emiOcc.cInt = item.EmissorOrdemColeta.CodigoInterno.ToString();
                oc.emiOcc.IE = item.EmissorOrdemColeta.IE;
                // The issuer's UF is converted by the enum member's name, not by its integer
                // value, as ToString is used on the municipality's UF.
                oc.emiOcc.UF = ReflectionUtils.GetEnumMemberWithMember<TUf>(item.EmissorOrdemColeta.Municipio.UF.ToString());
                oc.emiOcc.fone = item.EmissorOrdemColeta.Telefone;

                ocs.Add(oc);
            }

            return ocs.ToArray();
        }

        /// <summary>
        /// Returns null when there is no toll voucher list. GetModalRodoviario checks this too
        /// before calling.
        /// </summary>
        private rodoValePed[] GetValePedagio(CTETransmitir cteTransmitir)
        {
            if (cteTransmitir.CteNormal.InformacoesModal.ModalRodoviario.ValePedagio == null) return null;

            var valePedagio = new List<rodoValePed>();
            foreach (var item in cteTransmitir.CteNormal.InformacoesModal.ModalRodoviario.ValePedagio)
            {
                var vp = new rodoValePed();
                vp.CNPJForn = item.CNPJFornecedor;
                vp.nCompra = item.NumeroCompra;
                vp.CNPJPg = item.CNPJPagamento;
                vp.vValePed = item.ValorValePedagio.ToString("0.00", CultureInfo.InvariantCulture);

                valePedagio.Add(vp);
            }

            return valePedagio.ToArray();
        }

        /// <summary>
        /// Called only when Veiculos is non-null. Proprietario and its Municipio are dereferenced
        /// directly, so every vehicle needs an owner with a municipality.
        /// </summary>
        private rodoVeic[] GetVeiculos(CTETransmitir cteTransmitir)
        {
            var veiculos = new List<rodoVeic>();
            foreach (var item in cteTransmitir.CteNormal.InformacoesModal.ModalRodoviario.Veiculos)
            {
                var v = new rodoVeic();
                v.cInt = item.CodigoInterno.ToString();
                v.RENAVAM = item.RENAVAM;
                v.placa = item.Placa;
                v.tara = item.Tara.ToString();
                v.capKG = item.CapacidadeKG.ToString();
                v.capM3 = item.CapacidadeM3.ToString();
                v.tpProp = ReflectionUtils.GetEnumMemberWithMember<rodoVeicTpProp>((int)item.TipoPropriedade);
                v.tpVeic = ReflectionUtils.GetEnumMemberWithMember<rodoVeicTpVeic>((int)item.TipoVeiculo);
                v.tpRod = ReflectionUtils.GetEnumMemberWithMember<rodoVeicTpRod>((int)item.TipoRodado);
                v.tpCar = ReflectionUtils.GetEnumMemberWithMember<rodoVeicTpCar>((int)item.TipoCarroceria);
                v.UF = ReflectionUtils.GetEnumMemberWithMember<TUf>(item.UF.ToString());

                // Same 11-character CPF rule as the other parties, applied to the vehicle owner.
                v.prop.ItemElementName = item.Proprietario.CNPJCPF.Length == 11 ? ItemChoiceType9.CPF : ItemChoiceType9.CNPJ;
                v.prop.Item = item.Proprietario.CNPJCPF;
                v.prop.RNTRC = item.Proprietario.RNTRC;
                v.prop.xNome = item.Proprietario.NomeRazaoSocial;
                v.prop.IE = item.Proprietario.IE;
                v.prop.UF = ReflectionUtils.GetEnumMemberWithMember<TUf>(item.Proprietario.Municipio.UF.ToString());
                v.prop.tpProp = ReflectionUtils.GetEnumMemberWithMember<rodoVeicPropTpProp>((int)item.Proprietario.TipoProprietario);

                veiculos.Add(v);
            }

            return veiculos.ToArray();
        }

        /// <summary>
        /// InformacoesModal and ModalRodoviario must be non-null, because they are dereferenced
        /// directly. The three optional lists are filled only when present and stay null otherwise.
        /// </summary>
        private rodo GetModalRodoviario(CTETransmitir cteTransmitir)
        {
            var rodoviario = cteTransmitir.CteNormal.InformacoesModal.ModalRodoviario;
            var modalRodo = new rodo();

            modalRodo.RNTRC = rodoviario.RNTRC;
            modalRodo.dPrev = rodoviario.DataPrevista.ToString("yyyy-MM-dd");
            // A true lotação indicator maps to rodoLota.Item1 and false maps to Item0.
            modalRodo.lota = rodoviario.IndicadordeLotacao ? rodoLota.Item1 : rodoLota.Item0;
            modalRodo.CIOT = rodoviario.CIOT;
            modalRodo.occ = rodoviario.OrdensColeta != null ? GetOrdemColeta(cteTransmitir) : null;
            modalRodo.valePed = rodoviario.ValePedagio != null ? GetValePedagio(cteTransmitir) : null;
            modalRodo.veic = rodoviario.Veiculos != null ? GetVeiculos(cteTransmitir) : null;

            return modalRodo;
        }

        /// <summary>
        /// The builder for a normal CT-e. Cargo, documents and the road modal are always built, so
        /// InformacoesCarga, InformacoesDocumentos and InformacoesModal must be set. Each of the
        /// optional groups returns null itself when its source is missing.
        /// </summary>
        private TCTeInfCteInfCTeNorm GetCTeNormal(CTETransmitir cteTransmitir)
        {
            var infCTeNorm = new TCTeInfCteInfCTeNorm();
            infCTeNorm.infCarga = GetInfCarga(cteTransmitir);
            infCTeNorm.infDoc = GetInfDocumentos(cteTransmitir);
            infCTeNorm.docAnt = GetInfDocumentoAnterior(cteTransmitir);
            infCTeNorm.seg = GetInfSeguro(cteTransmitir);
            infCTeNorm.peri = GetInfProdutosPerigosos(cteTransmitir);
            infCTeNorm.veicNovos = GetInfVeiculosNovos(cteTransmitir);
            infCTeNorm.cobr = GetInfCobranca(cteTransmitir);
            infCTeNorm.infModal = GetInformacaoModal(cteTransmitir);

            // Substitution data is added only when CTeSubstituicao is set.
            if (cteTransmitir.CteNormal.CTeSubstituicao != null)
                infCTeNorm.infCteSub = GetInfSubstituicao(cteTransmitir);

            return infCTeNorm;
        }

        /// <summary>
        /// The checks run in a fixed order and the first match decides the ICMS group. Every group
        /// tested before the match must be non-null, because its CST is read directly.
        /// </summary>
        private TCTeInfCteImp GetImpostosCTe(CTETransmitir cteTransmitir)
        {
            var impostosCTe = new TCTeInfCteImp();
            var tImp = new TImp();

            // For example, if ICMSTributado.CST is not Normal but ICMSBaseReduzida.CST is
            // TributacaoBCReduzida, the reduced-base group is written and the later groups are
            // never looked at.
            if (cteTransmitir.Impostos.ICMSTributado.CST == CST.Normal)
                tImp.Item = GetIcmsTributacaoCst(cteTransmitir);
            else if (cteTransmitir.Impostos.ICMSBaseReduzida.CST == CST.TributacaoBCReduzida)
                tImp.Item = GetIcmsBaseReduzitaCst(cteTransmitir);
            else if (cteTransmitir.Impostos.ICMSIsento.CST == CST.Isento ||
                        cteTransmitir.Impostos.ICMSIsento.CST == CST.NaoTributado ||
                        cteTransmitir.Impostos.ICMSIsento.CST == CST.Diferido)
            {
                // The three CST values share one schema type: Isento maps to Item40, NaoTributado
                // to Item41, and Diferido to Item51.
                if (cteTransmitir.Impostos.ICMSIsento.CST == CST.Isento)
                    tImp.Item = new TImpICMS45 { CST = TImpICMS45CST.Item40 };
                else if (cteTransmitir.Impostos.ICMSIsento.CST == CST.NaoTributado)
                    tImp.Item = new TImpICMS45 { CST = TImpICMS45CST.Item41 };
                else
                    tImp.Item = new TImpICMS45 { CST = TImpICMS45CST.Item51 };
            }
            else if (cteTransmitir.Impostos.ICMSRetido.CST == CST.CobradoAnteriormenteporST)
                tImp.Item = GetIcmsRetido(cteTransmitir);
            else if (cteTransmitir.Impostos.ICMSOutros.CST == CST.Outros)
                tImp.Item = GetIcmsOutros(cteTransmitir);
            else if (cteTransmitir.Impostos.ICMSOutrasUF.CST == CST.Outros)
                tImp.Item = GetIcmsOutrasUf(cteTransmitir);
            else if (cteTransmitir.Impostos.ICMSSimples.IndicadorSimplesNacional == true)
            {
                var sn = new TImpICMSSN();
                tImp.Item = sn;
            }

            // The total-tax value and the fiscal notes are written whichever ICMS group was
            // chosen, so ValorTotalTributos must always be set. The two-decimal invariant format
            // turns 10 into "10.00".
            impostosCTe.vTotTrib = cteTransmitir.Impostos.ValorTotalTributos.ToString("0.00", CultureInfo.InvariantCulture);
            impostosCTe.infAdFisco = cteTransmitir.Impostos.InformacoesAdicionaisFisco;
            impostosCTe.ICMS = tImp;

            return impostosCTe;

        }

        /// <summary>
        /// Writes the other-state ICMS group with its CST fixed to Item90. Reduction, base, rate
        /// and value all use two decimals with the invariant culture.
        /// </summary>
        private TImpICMSOutraUF GetIcmsOutrasUf(CTETransmitir cteTransmitir)
        {
            var outrasUfs = new TImpICMSOutraUF();
            outrasUfs.CST = TImpICMSOutraUFCST.Item90;
            outrasUfs.pRedBCOutraUF = cteTransmitir.Impostos.ICMSOutrasUF.PercentualReducaoBaseCalculo.ToString("0.00", CultureInfo.InvariantCulture);
            outrasUfs.vBCOutraUF = cteTransmitir.Impostos.ICMSOutrasUF.ValorBaseCalculo.ToString("0.00", CultureInfo.InvariantCulture);
            outrasUfs.pICMSOutraUF = cteTransmitir.Impostos.ICMSOutrasUF.PercentualICMS.ToString("0.00", CultureInfo.InvariantCulture);
            outrasUfs.vICMSOutraUF = cteTransmitir.Impostos.ICMSOutrasUF.ValorICMS.ToString("0.00", CultureInfo.InvariantCulture);

            return outrasUfs;

        }

        /// <summary>
        /// Used when ICMSOutros.CST is Outros. It writes the CST90 group, including the credit
        /// value, with two decimals.
        /// </summary>
        private TImpICMS90 GetIcmsOutros(CTETransmitir cteTransmitir)
        {
            var outras = new TImpICMS90();
            outras.CST = TImpICMS90CST.Item90;
            outras.pRedBC = cteTransmitir.Impostos.ICMSOutros.PercentualReducao.ToString("0.00", CultureInfo.InvariantCulture);
            outras.vBC = cteTransmitir.Impostos.ICMSOutros.BasedeCalculo.ToString("0.00", CultureInfo.InvariantCulture);
            outras.pICMS = cteTransmitir.Impostos.ICMSOutros.AliquotaICMS.ToString("0.00", CultureInfo.InvariantCulture);
            outras.vICMS = cteTransmitir.Impostos.ICMSOutros.ValorICMS.ToString("0.00", CultureInfo.InvariantCulture);
            outras.vCred = cteTransmitir.Impostos.ICMSOutros.ValorCredito.ToString("0.00", CultureInfo.InvariantCulture);

            return outras;
        }

        /// <summary>
        /// Writes the group for ICMS already collected by substitution, CST Item60. Base, value,
        /// rate and credit are each written with two decimals.
        /// </summary>
        private TImpICMS60 GetIcmsRetido(CTETransmitir cteTransmitir)
        {
            var retido = new TImpICMS60();
            retido.CST = TImpICMS60CST.Item60;
            retido.vBCSTRet = cteTransmitir.Impostos.ICMSRetido.BaseCalculoRetido.ToString("0.00", CultureInfo.InvariantCulture);
            retido.vICMSSTRet = cteTransmitir.Impostos.ICMSRetido.ValorICMSRetido.ToString("0.00", CultureInfo.InvariantCulture);
            retido.pICMSSTRet = cteTransmitir.Impostos.ICMSRetido.AliquotaICMSRetido.ToString("0.00", CultureInfo.InvariantCulture);
            retido.vCred = cteTransmitir.Impostos.ICMSRetido.ValorCredito.ToString("0.00", CultureInfo.InvariantCulture);

            return retido;
        }

        /// <summary>
        /// Writes the reduced-base group, CST Item20. The percentage is formatted like the money
        /// values, so 33.33 stays "33.33".
        /// </summary>
        private TImpICMS20 GetIcmsBaseReduzitaCst(CTETransmitir cteTransmitir)
        {
            var reduzido = new TImpICMS20();
            reduzido.CST = TImpICMS20CST.Item20;
            reduzido.pRedBC = cteTransmitir.Impostos.ICMSBaseReduzida.PercentualReducao.ToString("0.00", CultureInfo.InvariantCulture);
            reduzido.vBC = cteTransmitir.Impostos.ICMSBaseReduzida.BasedeCalculo.ToString("0.00", CultureInfo.InvariantCulture);
            reduzido.pICMS = cteTransmitir.Impostos.ICMSBaseReduzida.AliquotaICMS.ToString("0.00", CultureInfo.InvariantCulture);
            reduzido.vICMS = cteTransmitir.Impostos.ICMSBaseReduzida.ValorICMS.ToString("0.00", CultureInfo.InvariantCulture);

            return reduzido;
        }

        /// <summary>
        /// Writes the fully taxed group, CST Item00, with rate, base and value only.
        /// </summary>
        private TImpICMS00 GetIcmsTributacaoCst(CTETransmitir cteTransmitir)
        {
            var cst = new TImpICMS00();
            cst.CST = TImpICMS00CST.Item00;
            cst.pICMS = cteTransmitir.Impostos.ICMSTributado.AliquotaICMS.ToString("0.00", CultureInfo.InvariantCulture);
            cst.vBC = cteTransmitir.Impostos.ICMSTributado.BasedeCalculo.ToString("0.00", CultureInfo.InvariantCulture);
            cst.vICMS = cteTransmitir.Impostos.ICMSTributado.ValorICMS.ToString("0.00", CultureInfo.InvariantCulture);

            return cst;
        }

        /// <summary>
        /// ValorPrestacaoServico must be non-null. The total and the amount to receive both use two
        /// decimals with the invariant culture.
        /// </summary>
        private TCTeInfCteVPrest GetValorPrestacaoServico(CTETransmitir cteTransmitir)
        {
            var valorPrestacao = new TCTeInfCteVPrest();
            valorPrestacao.vTPrest = cteTransmitir.ValorPrestacaoServico.ValorTotal.ToString("0.00", CultureInfo.InvariantCulture);
            valorPrestacao.vRec = cteTransmitir.ValorPrestacaoServico.ValoreReceber.ToString("0.00", CultureInfo.InvariantCulture);

            // Freight components are optional. Each keeps its name and formatted value, in input
            // order.
            if (cteTransmitir.ValorPrestacaoServico.ComponentesFrete != null)
            {
                var comFrete = new List<TCTeInfCteVPrestComp>();
                foreach (var item in cteTransmitir.ValorPrestacaoServico.ComponentesFrete)
                    comFrete.Add(new TCTeInfCteVPrestComp
                    {
                        xNome = item.Nome,
                        vComp = item.ValorComponente.ToString("0.00", CultureInfo.InvariantCulture)
                    });

                valorPrestacao.Comp = comFrete.ToArray();
            }

            return valorPrestacao;
        }

        /// <summary>
        /// Returns null when there is no delivery data. The chain fills at most one of the two
        /// slots: Item for the date part or Item1 for the time part. SemData must be non-null, and
        /// each later sub-object must be non-null if the chain reaches it.
        /// </summary>
        private TCTeInfCteComplEntrega GetComplementarEntrega(CTETransmitir cteTransmitir)
        {
            var entrega = cteTransmitir.DadosComplementares.Entrega;

            if (entrega == null) return null;

            var comEntrega = new TCTeInfCteComplEntrega();
            // The checks run top to bottom and the first match wins. If none matches, the whole
            // delivery block becomes null.
            if (entrega.SemData.TipoPeriodo == TipoPeriodo.SemHoraData)
                comEntrega.Item = new TCTeInfCteComplEntregaSemData { tpPer = TCTeInfCteComplEntregaSemDataTpPer.Item0 };
            else if (entrega.SemData.TipoPeriodo == TipoPeriodo.NoPeriodo)
                comEntrega.Item = new TCTeInfCteComplEntregaNoPeriodo { tpPer = TCTeInfCteComplEntregaNoPeriodoTpPer.Item4 };
            else if (entrega.ComData.TipoPeriodo == TipoPeriodo.AteaData ||
                    entrega.ComData.TipoPeriodo == TipoPeriodo.NaData ||
                    entrega.ComData.TipoPeriodo == TipoPeriodo.ApartirData)
            {
                var comData = new TCTeInfCteComplEntregaComData();
                comData.dProg = entrega.ComData.DataProgramada.ToString("yyyy-MM-dd");

                // NaData maps to Item1, AteaData to Item2, and ApartirData to Item3. The scheduled
                // date is always written as yyyy-MM-dd.
                if (entrega.ComData.TipoPeriodo == TipoPeriodo.NaData)
                    comData.tpPer = TCTeInfCteComplEntregaComDataTpPer.Item1;
                else if (entrega.ComData.TipoPeriodo == TipoPeriodo.AteaData)
                    comData.tpPer = TCTeInfCteComplEntregaComDataTpPer.Item2;
                else
                    comData.tpPer = TCTeInfCteComplEntregaComDataTpPer.Item3;

                comEntrega.Item = comData;
            }
            else if (entrega.SemHora.TipoPeriodo == TipoPeriodo.SemHoraData)
                comEntrega.Item1 = new TCTeInfCteComplEntregaSemHora { tpHor = TCTeInfCteComplEntregaSemHoraTpHor.Item0 };
            else if (entrega.ComHora.TipoPeriodo == TipoPeriodo.NaData ||
                    entrega.ComHora.TipoPeriodo == TipoPeriodo.AteaData ||
                    entrega.ComHora.TipoPeriodo == TipoPeriodo.ApartirData)
            {
                var comHora = new TCTeInfCteComplEntregaComHora();
                if (entrega.ComHora.TipoPeriodo == TipoPeriodo.NaData)
                    comHora.tpHor = TCTeInfCteComplEntregaComHoraTpHor.Item1;
                else if (entrega.ComHora.TipoPeriodo == TipoPeriodo.AteaData)
                    comHora.tpHor = TCTeInfCteComplEntregaComHoraTpHor.Item2;
                else
                    comHora.tpHor = TCTeInfCteComplEntregaComHoraTpHor.Item3;

                // The scheduled time is formatted on a 24-hour clock, so 2:30 PM becomes
                // "14:30:00".
                comHora.hProg = entrega.ComHora.HoraProgramad.ToString("HH:mm:ss");

                comEntrega.Item1 = comHora;
            }
            else if (entrega.NoIntervalo.TipoPeriodo == TipoPeriodo.NoPeriodo)
            {
                // The interval case writes both start and end times as HH:mm:ss, with tpHor fixed
                // to Item4.
                var interv = new TCTeInfCteComplEntregaNoInter();
                interv.tpHor = TCTeInfCteComplEntregaNoInterTpHor.Item4;
                interv.hIni = entrega.NoIntervalo.HoraInicial.ToString("HH:mm:ss");
                interv.hFim = entrega.NoIntervalo.HoraFinal.ToString("HH:mm:ss");

                comEntrega.Item1 = interv;
            }
            else comEntrega = null;

            return comEntrega;

        }

        /// <summary>
        /// DadosComplementares and FluxoCarga must be non-null, because both are dereferenced
        /// directly. The optional lists are converted only when present.
        /// </summary>
        private TCTeInfCteCompl GetComplementaresCTe(CTETransmitir cteTransmitir)
        {
            var dados = cteTransmitir.DadosComplementares;
            var compl = new TCTeInfCteCompl();
            compl.xCaracAd = dados.CaracteristicaAdicionalTransporte;
            compl.xCaracSer = dados.CaracteristicaAdicionalServico;
            compl.xEmi = dados.NomeFuncionarioEmissor;
            compl.fluxo = new TCTeInfCteComplFluxo();
            compl.fluxo.xOrig = dados.FluxoCarga.SiglaOrigem;
            compl.fluxo.xDest = dados.FluxoCarga.SiglaDestino;
            compl.fluxo.xRota = dados.FluxoCarga.CodigoRotaEntrega;
            if (dados.FluxoCarga.SiglaPassagem != null)
                compl.fluxo.pass = GetComplementoFluxoPassagem(cteTransmitir).ToArray();

            compl.Entrega = GetComplementarEntrega(cteTransmitir);
            // The origin and destination of the freight calculation are optional. Only their Nome
            // is written, and a missing object gives null.
            compl.origCalc = dados.OrigemCalculoFrete != null ? dados.OrigemCalculoFrete.Nome : null;
            compl.destCalc = dados.DestinoCalculoFrete != null ? dados.DestinoCalculoFrete.Nome : null;
            compl.xObs = dados.ObservacoesGerais;

            if (dados.ObservacoesContribuinte != null)
                compl.ObsCont = GetObservacaoContribuente(cteTransmitir).ToArray();
            if (dados.ObservacoesFisco != null)
                compl.ObsFisco = GetObservacoesFisco(cteTransmitir).ToArray();

            return compl;
        }

        /// <summary>
        /// Copies each fiscal note. The field name comes from Conteudo and the text from Texto.
        /// </summary>
        private List<TCTeInfCteComplObsFisco> GetObservacoesFisco(CTETransmitir cteTransmitir)
        {
            var obs = new List<TCTeInfCteComplObsFisco>();
            foreach (var item in cteTransmitir.DadosComplementares.ObservacoesFisco)
            {
                var o = new TCTeInfCteComplObsFisco();
                o.xCampo = item.Conteudo;
                o.xTexto = item.Texto;

                obs.Add(o);
            }

            return obs;
        }

        /// <summary>
        /// Copies each taxpayer note with its field name and text, in input order.
        /// </summary>
        private List<TCTeInfCteComplObsCont> GetObservacaoContribuente(CTETransmitir cteTransmitir)
        {
            var obs = new List<TCTeInfCteComplObsCont>();

            foreach (var item in cteTransmitir.DadosComplementares.ObservacoesContribuinte)
            {
                var o = new TCTeInfCteComplObsCont();
                o.xCampo = item.Campo;
                o.xTexto = item.Texto;
                obs.Add(o);
            }

            return obs;
        }

        /// <summary>
        /// Each passage code string becomes one pass entry, in the same order as the input.
        /// </summary>
        private List<TCTeInfCteComplFluxoPass> GetComplementoFluxoPassagem(CTETransmitir cteTransmitir)
        {
            var pass = new List<TCTeInfCteComplFluxoPass>();

            foreach (var item in cteTransmitir.DadosComplementares.FluxoCarga.SiglaPassagem)
            {
                var p = new TCTeInfCteComplFluxoPass();
                p.xPass = item;
                pass.Add(p);
            }


            return pass;
        }

        /// <summary>
        /// Builds the identification block from Identificacao. The municipalities and UFs for
        /// sending, start and end must all be set, as must FormaPagamento.
        /// </summary>
        private TCTeInfCteIde GetIdentificadorCTE(CTETransmitir cteTransmitir)
        {
            var ide = new TCTeInfCteIde();
            var i = cteTransmitir.Identificacao;
            ide.cUF = ReflectionUtils.GetEnumMemberWithMember<TCodUfIBGE>((int)i.UF);
            // cCT is Numero padded to eight digits, so 123 becomes "00000123". GetChave also
            // derives its last key component from Numero.
            ide.cCT = i.Numero.ToString("00000000");
            ide.CFOP = i.CFOP;
            ide.natOp = i.NaturezaOperacao;
            ide.forPag = ReflectionUtils.GetEnumMemberWithMember<TCTeInfCteIdeForPag>(i.FormaPagamento);
            ide.mod = TModCT.Item57;
            ide.serie = i.Serie.ToString();
            ide.nCT = i.Numero.ToString();
            ide.dhEmi = i.Emissao.ToString("yyyy-MM-ddTHH:mm:ss");
            // Only a FormatoImpressao of 1 gives Item1. Every other value, including 0, gives
            // Item2.
            ide.tpImp = i.FormatoImpressao == 1 ? TCTeInfCteIdeTpImp.Item1 : TCTeInfCteIdeTpImp.Item2;
            ide.tpAmb = Ambiente == Ambiente.Producao ? TAmb.Item1 : TAmb.Item2;
            ide.tpCTe = ReflectionUtils.GetEnumMemberWithMember<TFinCTe>((int)i.TipoCTe);
            ide.procEmi = TProcEmi.Item0;
            ide.verProc = "MivorioEmpresarial";
            ide.cMunEnv = i.MunicipioEnvio.Codigo.ToString();
            ide.xMunEnv = i.MunicipioEnvio.Nome;
            ide.UFEnv = ReflectionUtils.GetEnumMemberWithMember<TUf>(i.MunicipioEnvio.UF.ToString());
            ide.modal = ReflectionUtils.GetEnumMemberWithMember<TModTransp>((int)i.Modal);
            ide.tpServ = ReflectionUtils.GetEnumMemberWithMember<TCTeInfCteIdeTpServ>((int)i.TipoServico);
            ide.cMunIni = i.MunicipioInicial.Codigo.ToString();
            ide.xMunIni = i.MunicipioInicial.Nome;
            ide.UFIni = ReflectionUtils.GetEnumMemberWithMember<TUf>(i.MunicipioInicial.UF.ToString());
            ide.cMunFim = i.MunicipioFinal.Codigo.ToString();
            ide.xMunFim = i.MunicipioFinal.Nome;
            ide.UFFim = ReflectionUtils.GetEnumMemberWithMember<TUf>(i.MunicipioFinal.UF.ToString());
            // A true Retira maps to Item0 and false maps to Item1.
            ide.retira = i.Retira ? TCTeInfCteIdeRetira.Item0 : TCTeInfCteIdeRetira.Item1;

            // Any taker other than Outros is written as toma03 with Item3. Outros takes the toma4
            // branch, which needs OutrosTomador with its address, municipality and country.
            if (i.Tomador != TipoTomador.Outros)
                ide.Item = new TCTeInfCteIdeToma03
                {
                    toma = TCTeInfCteIdeToma03Toma.Item3
                };
            else

            {
                ide.Item = new TCTeInfCteIdeToma4
                {
                    toma = TCTeInfCteIdeToma4Toma.Item4,
                    xNome = i.OutrosTomador.NomeRazaoSocial,
                    xFant = i.OutrosTomador.NomeFantasia,
                    IE = i.OutrosTomador.IE,
                    fone = i.OutrosTomador.Telefone,
                    enderToma = new TEndereco
                    {
                        xLgr = i.OutrosTomador.Endereco.Logradouro,
                        nro = i.OutrosTomador.Endereco.Numero.ToString(),
                        xCpl = i.OutrosTomador.Endereco.Complemento,
                        CEP = i.OutrosTomador.Endereco.CEP,
                        UF = ReflectionUtils.GetEnumMemberWithMember<TUf>(i.OutrosTomador.Endereco.Municipio.UF.ToString()),
                        cMun = i.OutrosTomador.Endereco.Municipio.Codigo.ToString(),
                        xBairro = i.OutrosTomador.Endereco.Bairro,
                        cPais = i.OutrosTomador.Endereco.Pais.Codigo.ToString(),
                        xMun = i.OutrosTomador.Endereco.Municipio.Nome,
                        xPais = i.OutrosTomador.Endereco.Pais.Nome,
                    },
                    email = i.OutrosTomador.Email

                };
            }

            return ide;
        }

        /// <summary>
        /// The emitter is always written as CNPJ, never CPF. Endereco and its Municipio must be
        /// set; CTETransmitirIsValid flags a null Endereco but does not stop this code from
        /// running.
        /// </summary>
        private TCTeInfCteEmit GetEmitCTe(CTETransmitir cteTransmitir)
        {
            return new TCTeInfCteEmit
            {
                CNPJ = cteTransmitir.Emitente.CNPJCPF,
                xFant = cteTransmitir.Emitente.NomeFantasia,
                xNome = cteTransmitir.Emitente.NomeRazaoSocial,
                IE = cteTransmitir.Emitente.IE,
                enderEmit = new TEndeEmi
                {
                    CEP = cteTransmitir.Emitente.Endereco.CEP,
                    fone = cteTransmitir.Emitente.Telefone,
                    xLgr = cteTransmitir.Emitente.Endereco.Logradouro,
                    nro = cteTransmitir.Emitente.Endereco.Numero.ToString(),
                    xBairro = cteTransmitir.Emitente.Endereco.Bairro,
                    xCpl = cteTransmitir.Emitente.Endereco.Complemento,
                    cMun = cteTransmitir.Emitente.Endereco.Municipio.Codigo.ToString(),
                    xMun = cteTransmitir.Emitente.Endereco.Municipio.Nome,
                    UF = ReflectionUtils.GetEnumMemberWithMember<TUF_sem_EX>(cteTransmitir.Emitente.Endereco.Municipio.UF.ToString()),
                }
            };
        }

        /// <summary>
        /// Returns null when there is no shipper. Otherwise it writes CPF or CNPJ by length and the
        /// full address, including the country.
        /// </summary>
        private TCTeInfCteExped GetExpedCTe(CTETransmitir cteTransmitir)
        {
            if (cteTransmitir.Expedidor == null) return null;

            var exp = new TCTeInfCteExped();

            // Both branches assign the same Item value; only the element name differs between CPF
            // and CNPJ.
            if (cteTransmitir.Expedidor.CNPJCPF.Length == 11)
            {
                exp.ItemElementName = ItemChoiceType2.CPF;
                exp.Item = cteTransmitir.Expedidor.CNPJCPF;
            }
            else
            {
                exp.ItemElementName = ItemChoiceType2.CNPJ;
                exp.Item = cteTransmitir.Expedidor.CNPJCPF;
            }

            exp.IE = cteTransmitir.Expedidor.IE;
            exp.xNome = cteTransmitir.Expedidor.NomeRazaoSocial;
            exp.fone = cteTransmitir.Expedidor.Telefone;
            exp.enderExped = new TEndereco
            {
                xLgr = cteTransmitir.Expedidor.Endereco.Logradouro,
                nro = cteTransmitir.Expedidor.Endereco.Numero.ToString(),
                xCpl = cteTransmitir.Expedidor.Endereco.Complemento,
                xBairro = cteTransmitir.Expedidor.Endereco.Bairro,
                cMun = cteTransmitir.Expedidor.Endereco.Municipio.Codigo.ToString(),
                xMun = cteTransmitir.Expedidor.Endereco.Municipio.Nome,
                CEP = cteTransmitir.Expedidor.Endereco.CEP,
                UF = ReflectionUtils.GetEnumMemberWithMember<TUf>(cteTransmitir.Expedidor.Endereco.Municipio.UF.ToString()),
                cPais = cteTransmitir.Expedidor.Endereco.Pais.Codigo.ToString(),
                xPais = cteTransmitir.Expedidor.Endereco.Pais.Nome
            };

            return exp;
        }

        /// <summary>
        /// Returns null when there is no recipient. For a Normal CT-e, CTETransmitirIsValid records
        /// that absence.
        /// </summary>
        private TCTeInfCteDest GetDestCTe(CTETransmitir cteTransmitir)
        {
            if (cteTransmitir.Destinatario == null) return null;

            var dest = new TCTeInfCteDest();

            if (cteTransmitir.Destinatario.CNPJCPF.Length == 11)
                dest.ItemElementName = ItemChoiceType4.CPF;
            else
                dest.ItemElementName = ItemChoiceType4.CNPJ;

            dest.Item = cteTransmitir.Destinatario.CNPJCPF;
            dest.xNome = cteTransmitir.Destinatario.NomeRazaoSocial;
            dest.IE = cteTransmitir.Destinatario.IE;
            // An empty SUFRAMA string becomes null, so the optional ISUF element is omitted. A
            // null SUFRAMA also ends up null, because null is not equal to "".
            dest.ISUF = cteTransmitir.Destinatario.SUFRAMA != "" ? cteTransmitir.Destinatario.SUFRAMA : null;
            dest.enderDest = new TEndereco
            {
                xLgr = cteTransmitir.Destinatario.Endereco.Logradouro,
                nro = cteTransmitir.Destinatario.Endereco.Numero.ToString(),
                xCpl = cteTransmitir.Destinatario.Endereco.Complemento,
                xBairro = cteTransmitir.Destinatario.Endereco.Bairro,
                cMun = cteTransmitir.Destinatario.Endereco.Municipio.Codigo.ToString(),
                xMun = cteTransmitir.Destinatario.Endereco.Municipio.Nome,
                CEP = cteTransmitir.Destinatario.Endereco.CEP,
                UF = ReflectionUtils.GetEnumMemberWithMember<TUf>(cteTransmitir.Destinatario.Endereco.Municipio.UF.ToString()),
                cPais = cteTransmitir.Destinatario.Endereco.Pais.Codigo.ToString(),
                xPais = cteTransmitir.Destinatario.Endereco.Pais.Nome
            };

            dest.email = cteTransmitir.Destinatario.Email;

            return dest;
        }

        /// <summary>
        /// Returns null when there is no receiver. Unlike the other parties, no name is copied
        /// here.
        /// </summary>
        private TCTeInfCteReceb GetRecebCTe(CTETransmitir cteTransmitir)
        {
            if (cteTransmitir.Recebedor == null) return null;

            var receb = new TCTeInfCteReceb();
            if (cteTransmitir.Recebedor.CNPJCPF.Length == 11)
                receb.ItemElementName = ItemChoiceType3.CPF;
            else
                receb.ItemElementName = ItemChoiceType3.CNPJ;

            receb.Item = cteTransmitir.Recebedor.CNPJCPF;
            receb.IE = cteTransmitir.Recebedor.IE;
            receb.fone = cteTransmitir.Recebedor.Telefone;
            receb.enderReceb = new TEndereco
            {
                xLgr = cteTransmitir.Recebedor.Endereco.Logradouro,
                nro = cteTransmitir.Recebedor.Endereco.Numero.ToString(),
                xCpl = cteTransmitir.Recebedor.Endereco.Complemento,
                xBairro = cteTransmitir.Recebedor.Endereco.Bairro,
                cMun = cteTransmitir.Recebedor.Endereco.Municipio.Codigo.ToString(),
                xMun = cteTransmitir.Recebedor.Endereco.Municipio.Nome,
                CEP = cteTransmitir.Recebedor.Endereco.CEP,
                UF = ReflectionUtils.GetEnumMemberWithMember<TUf>(cteTransmitir.Recebedor.Endereco.Municipio.UF.ToString()),
                cPais = cteTransmitir.Recebedor.Endereco.Pais.Codigo.ToString(),
                xPais = cteTransmitir.Recebedor.Endereco.Pais.Nome

            };

            receb.email = cteTransmitir.Recebedor.Email;

            return receb;
        }

        /// <summary>
        /// There is no null check, so Remetente and its Endereco with Municipio and Pais must
        /// always be set.
        /// </summary>
        private TCTeInfCteRem GetRemCTe(CTETransmitir cteTransmitir)
        {
            var rem = new TCTeInfCteRem();

            if (cteTransmitir.Remetente.CNPJCPF.Length == 11)
                rem.ItemElementName = ItemChoiceType1.CPF;
            else
                rem.ItemElementName = ItemChoiceType1.CNPJ;

            rem.Item = cteTransmitir.Remetente.CNPJCPF;
            rem.IE = cteTransmitir.Remetente.IE;
            rem.xNome = cteTransmitir.Remetente.NomeRazaoSocial;
            rem.xFant = cteTransmitir.Remetente.NomeFantasia;
            rem.fone = cteTransmitir.Remetente.Telefone;
            rem.enderReme = new TEndereco
            {
                xLgr = cteTransmitir.Remetente.Endereco.Logradouro,
                nro = cteTransmitir.Remetente.Endereco.Numero.ToString(),
                xCpl = cteTransmitir.Remetente.Endereco.Complemento,
                xBairro = cteTransmitir.Remetente.Endereco.Bairro,
                UF = ReflectionUtils.GetEnumMemberWithMember<TUf>(cteTransmitir.Remetente.Endereco.Municipio.UF.ToString()),
                CEP = cteTransmitir.Remetente.Endereco.CEP,
                cMun = cteTransmitir.Remetente.Endereco.Municipio.Codigo.ToString(),
                xMun = cteTransmitir.Remetente.Endereco.Municipio.Nome,
                cPais = cteTransmitir.Remetente.Endereco.Pais.Codigo.ToString(),
                xPais = cteTransmitir.Remetente.Endereco.Pais.Nome
            };

            rem.email = cteTransmitir.Remetente.Email;

            return rem;
        }

        /// <summary>
        /// Produces an enveloped XML-DSig signature over the element whose Id matches idRefence.
        /// The SignedXml result is converted back into the serializable SignatureType.
        /// </summary>
        private SignatureType GetSignature(XmlDocument xmlAssinar, string idRefence, X509Certificate2 certificadoDigital)
        {
            var signedXml = new SignedXml(xmlAssinar);
            signedXml.SigningKey = certificadoDigital.PrivateKey;
            // The "#" prefix makes this a same-document reference, which SignedXml resolves by
            // looking for an Id attribute equal to the value.
            var reference = new Reference("#" + idRefence);
            // The enveloped transform keeps the signature element itself out of the digest. The
            // C14N transform then canonicalizes the referenced XML before hashing.
            reference.AddTransform(new XmlDsigEnvelopedSignatureTransform());
            reference.AddTransform(new XmlDsigC14NTransform());
            var key = new KeyInfo();
            // Embeds the X.509 certificate in KeyInfo, so a verifier can read the public key from
            // the signature itself.
            key.AddClause(new KeyInfoX509Data(certificadoDigital));
            signedXml.AddReference(reference);
            signedXml.KeyInfo = key;
            signedXml.ComputeSignature();
            // GetXml returns the Signature element. Its outer XML is deserialized so that it can
            // be assigned to TCTe.Signature and serialized along with the rest of the CT-e.
            return (SignatureType)XmlUtils.Deserializar(signedXml.GetXml().OuterXml, typeof(SignatureType));
        }

        /// <summary>
        /// Runs the full sequence: build and sign, send, then query the receipt. The result is the
        /// response to that receipt query, not the response to the first send.
        /// </summary>
        public CTERetorno Transmitir(CTETransmitir cte)
        {
            var tcte = CTETransmitirIsValid(cte);
            var resCTe = new CTEServicos(UF, Certificado, Ambiente).EnviarDadosSEFAZ(tcte);
            // The first entry of Protocolos from the send response is used as the receipt number.
            // A second CTEServicos instance, created with the same UF, certificate and
            // environment, sends the query.
            return new CTEServicos(UF, Certificado, Ambiente).EnviarDadosSEFAZ(GetConsultaRecibo(resCTe.Protocolos[0]));
        }
    }
}
