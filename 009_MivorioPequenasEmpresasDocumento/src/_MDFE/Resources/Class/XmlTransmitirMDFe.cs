/*
 * Builds the signed XML dispatch batch for an MDF-e (electronic cargo manifest, model 58) from an
 * MDFETransmitir domain object, for the environment, layout version, certificate and state given
 * to the constructor. GetXmlTransmitir is the only public entry point: it builds the batch, which
 * wraps one manifest, serializes it and returns the root element. Building the manifest first
 * computes the access key, since both the Id attribute and the ide check digit are derived from
 * it. Each other section is then mapped from its domain counterpart by a dedicated Get method.
 * Once the whole infMDFe is populated, a signature is computed over it. The road modal is
 * serialized on its own into an XmlElement, because infModal carries it as untyped content.
 */
using System.Collections.Generic;
using System.Security.Cryptography.X509Certificates;
using System.Xml;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._MDFE.Resources.Class.PL_MDFe_100;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._MDFE.Resources.Enums;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Enums;
using Mivorio.PequenasEmpresas.Utils;
using Mivorio.PequenasEmpresas.Utils.Resources.Enums;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._MDFE.Resources.Class
{
    /// <summary>
    /// Holds read-only state set once in the constructor, so an instance always produces XML for
    /// the same manifest, certificate and environment each time it is called.
    /// </summary>
    public class XmlTransmitirMDFe
    {
        /// <summary>
        /// Passed to XmlUtils.GetSignature when the manifest is signed.
        /// </summary>
        private readonly X509Certificate2 certificado;
        /// <summary>
        /// Source of every value written into the XML, read again on every call to
        /// GetXmlTransmitir.
        /// </summary>
        private readonly MDFETransmitir mdfe;
        /// <summary>
        /// Only Ambiente.Producao maps to tpAmb Item1; every other value maps to Item2.
        /// </summary>
        private readonly Ambiente ambiente;
        /// <summary>
        /// Written to the batch, infMDFe and infModal versao attributes alike, so all three always
        /// carry the same version.
        /// </summary>
        private readonly string versaoLayout;
        /// <summary>
        /// Its integer value starts the access key; the ide cUF comes separately from
        /// Identificacao.UF.
        /// </summary>
        private readonly UnidadeFederativa unidadeFederativa;

        /// <summary>
        /// Only stores the arguments; nothing is validated here, so null or inconsistent input
        /// fails only when GetXmlTransmitir builds the XML.
        /// </summary>
        public XmlTransmitirMDFe(Ambiente ambiente, string versao, MDFETransmitir mdfe, X509Certificate2 certificadoDigital, UnidadeFederativa unidadeFederativa)
        {
            certificado = certificadoDigital;
            versaoLayout = versao;
            this.mdfe = mdfe;
            this.ambiente = ambiente;
            this.unidadeFederativa = unidadeFederativa;
        }

        public XmlNode GetXmlTransmitir()
        {
            // The second argument to SerializarToXmlDocument is always true, matching the call
            // used for the road modal.
            return XmlUtils.SerializarToXmlDocument(CreateXmlTransmitir(), true).DocumentElement;
        }

        private TEnviMDFe CreateXmlTransmitir()
        {
            // The batch id is the manifest number passed through SetZerosEsquerda with length 9,
            // the same transformation used for nMDF inside the access key.
            return new TEnviMDFe
            {
                idLote = mdfe.Identificacao.Numero.ToString().SetZerosEsquerda(9),
                versao = versaoLayout,
                MDFe = GetMDFe(mdfe)
            };
        }

        private TMDFe GetMDFe(MDFETransmitir mdfe)
        {
            var mdfeLocal = new TMDFe();

            // infMDFe must be assigned before the signature call, because its Id is read on the
            // next line and would throw a NullReferenceException if it were still unset.
            mdfeLocal.infMDFe = GetMDFeInf(mdfe);

            // The signature is computed after every section is filled in, with the infMDFe Id as
            // its reference, so any change to infMDFe after this point would not be covered by it.
            mdfeLocal.Signature = XmlUtils.GetSignature<SignatureType>(mdfeLocal, mdfeLocal.infMDFe.Id, certificado);

            return mdfeLocal;
        }

        private TMDFeInfMDFe GetMDFeInf(MDFETransmitir mdfe)
        {
            // The key is computed once and reused: prefixed with "MDFe" to form the Id, and its
            // last character becomes cDV.
            var chaveAcesso = GetChaveAcesso(mdfe.Identificacao, mdfe.Emitente);

            return new TMDFeInfMDFe
            {
                versao = versaoLayout,
                Id = "MDFe" + chaveAcesso,
                ide = GetMDFeIde(mdfe.Identificacao, chaveAcesso.Substring(chaveAcesso.Length - 1, 1)),
                emit = GetMDFeEmitente(mdfe.Emitente),
                infModal = GetMDFeModal(mdfe.Modal),
                infDoc = GetMDFeDocumentos(mdfe.DocumentosVinculados),
                tot = GetMDFeTotal(mdfe.TotalCargaTransportadaEDocumentos),
                lacres = GetMDFeLacres(mdfe.Lacres),
                autXML = GetMDFeAutorizados(mdfe.Autorizados),
                infAdic = GetMDFeInformacoesAdicionais(mdfe.InformacoesAdicionais)
            };
        }

        private string GetChaveAcesso(Identificacao ide, Emitente emi)
        {
            // Fields in order: state code, emission year and month as yyMM, emitter CNPJCPF as
            // stored, literal model 58, series through SetZerosEsquerda(3), number through
            // SetZerosEsquerda(9), emission type as an integer, and the number again through
            // SetZerosEsquerda(8) as the numeric code. With a two-digit state code and a 14-digit
            // CNPJ, this gives 2+4+14+2+3+9+1+8 = 43 digits before the check digit.
            var ChaveAcesso = string.Format("{0}{1}{2}58{3}{4}{5}{6}",
                                    (int)unidadeFederativa,
                                    ide.Emissao.ToString("yyMM"),
                                    emi.CNPJCPF,
                                    ide.Serie.ToString().SetZerosEsquerda(3),
                                    ide.Numero.ToString().SetZerosEsquerda(9),
                                    (int)ide.TipoEmissao,
                                    ide.Numero.ToString().SetZerosEsquerda(8));

            // The check digit is computed over the string exactly as formatted, so every character
            // in it must be a decimal digit.
            return ChaveAcesso + GetDigitoVerificadorChave(ChaveAcesso);
        }

        /// <summary>
        /// This is a modulo-11 check digit. Weights run 2,3,...,9 starting from the rightmost
        /// character and restart at 2 after 9. A remainder of 0 or 1 gives "0", and any other
        /// remainder r gives 11 − r. For example, "123" gives 3×2 + 2×3 + 1×4 = 16, and 16 % 11 =
        /// 5, so the result is "6".
        /// </summary>
        private string GetDigitoVerificadorChave(string chave)
        {
            var peso = 2;
            var soma = 0;

            for (var i = chave.Length - 1; i >= 0; i--)
            {
                // int.Parse on a single character throws a FormatException for anything other than
                // a digit, for example punctuation left in the CNPJ.
                soma += int.Parse(chave[i].ToString()) * peso;
                // The weight cycles back to 2 after 9, so the 9th character from the right gets
                // weight 9 and the 10th gets weight 2 again.
                peso = peso == 9 ? 2 : peso + 1;
            }

            var resto = soma % 11;

            // A remainder of 0 or 1 would give 11 or 10, which are not single digits, so both map
            // to "0".
            return resto < 2 ? "0" : (11 - resto).ToString();
        }

        private TMDFeInfMDFeIde GetMDFeIde(Identificacao identificacao, string chaveDV)
        {
            // Enum-based fields are converted through their integer value into the matching schema
            // enum, while UFIni, UFFim and the route entries are converted straight from the UF
            // values.
            return new TMDFeInfMDFeIde
            {
                cUF = ((int)identificacao.UF).GetEnumMemberWithMember<TCodUfIBGE>(),
                tpAmb = ambiente == Ambiente.Producao ? TAmb.Item1 : TAmb.Item2,
                tpEmit = ((int)identificacao.TipoEmitente).GetEnumMemberWithMember<TEmit>(),
                mod = TModMD.Item58,
                serie = identificacao.Serie.ToString(),
                nMDF = identificacao.Numero.ToString(),
                cMDF = identificacao.Numero.ToString().SetZerosEsquerda(8),
                cDV = chaveDV,
                modal = ((int)identificacao.ModalidadeTransporte).GetEnumMemberWithMember<TModalMD>(),
                dhEmi = identificacao.Emissao.ToString("yyyy-MM-ddTHH:mm:ss"),
                tpEmis = ((int)identificacao.TipoEmissao).GetEnumMemberWithMember<TMDFeInfMDFeIdeTpEmis>(),
                procEmi = ((int)identificacao.ProcessoEmissao).GetEnumMemberWithMember<TMDFeInfMDFeIdeProcEmi>(),
                verProc = identificacao.VersaoProcesso,
                UFIni = identificacao.UFCarregamento.GetEnumMemberWithMember<TUf>(),
                UFFim = identificacao.UFDescarregamento.GetEnumMemberWithMember<TUf>(),
                infMunCarrega = GetMDFeMunicipiosCarregamento(identificacao.MunicipiosCarregamento),
                infPercurso = GetMDFePercurso(identificacao.Percurso),
                dhIniViagem = identificacao.InicioViagem.ToString("yyyy-MM-ddTHH:mm:ss"),
            };
        }

        /// <summary>
        /// Produces one infPercurso entry per transit state, in list order. An empty list yields an
        /// empty array, and a null list throws when the loop starts.
        /// </summary>
        private TMDFeInfMDFeIdeInfPercurso[] GetMDFePercurso(List<Percurso> percursos)
        {
            var list = new List<TMDFeInfMDFeIdeInfPercurso>();

            foreach (var item in percursos)
            {
                list.Add(new TMDFeInfMDFeIdeInfPercurso
                {
                    UFPer = item.UFPercurso.GetEnumMemberWithMember<TUf>()
                });
            }

            return list.ToArray();
        }

        /// <summary>
        /// Each loading municipality becomes one infMunCarrega entry, with its numeric code written
        /// as text alongside its name.
        /// </summary>
        private TMDFeInfMDFeIdeInfMunCarrega[] GetMDFeMunicipiosCarregamento(List<Municipio> municipiosCarregamento)
        {
            var list = new List<TMDFeInfMDFeIdeInfMunCarrega>();

            foreach (var item in municipiosCarregamento)
            {
                list.Add(new TMDFeInfMDFeIdeInfMunCarrega
                {
                    cMunCarrega = item.Codigo.ToString(),
                    xMunCarrega = item.Nome
                });
            }

            return list.ToArray();
        }

        private TMDFeInfMDFeEmit GetMDFeEmitente(Emitente emitente)
        {
            // The CNPJ passes through GetNumber here, whereas the access key uses CNPJCPF as
            // stored.
            return new TMDFeInfMDFeEmit
            {
                CNPJ = emitente.CNPJCPF.GetNumber(),
                IE = emitente.IE,
                xNome = emitente.NomeRazaoSocial,
                xFant = emitente.NomeFantasia,
                enderEmit = GetMDFeEmitenteEndereco(emitente)
            };
        }

        private TEndeEmi GetMDFeEmitenteEndereco(Emitente emitente)
        {
            return new TEndeEmi
            {
                xLgr = emitente.Endereco.Logradouro,
                nro = emitente.Endereco.Numero,
                xCpl = emitente.Endereco.Complemento,
                xBairro = emitente.Endereco.Bairro,
                cMun = emitente.Endereco.Municipio.Codigo.ToString(),
                xMun = emitente.Endereco.Municipio.Nome.ToString(),
                CEP = string.IsNullOrWhiteSpace(emitente.Endereco.CEP) ? "00000000" : emitente.Endereco.CEP,
                UF = emitente.Endereco.Municipio.UF.ToString().GetEnumMemberWithMember<TUf>(),
                fone = emitente.Telefone,
                email = emitente.Email,
            };
        }

        private TMDFeInfMDFeInfModal GetMDFeModal(ModalRodoviario modal)
        {
            // The modal version reuses the document layout version rather than a separate value.
            return new TMDFeInfMDFeInfModal
            {
                versaoModal = versaoLayout,
                Any = GetMDFeModalRodoviario(modal)
            };
        }

        /// <summary>
        /// The road modal is built as its own typed object, serialized to a separate XmlDocument,
        /// and returned as that document's root element so it can be placed in infModal's Any slot.
        /// </summary>
        private XmlElement GetMDFeModalRodoviario(ModalRodoviario modal)
        {
            var rodo = new rodo
            {
                RNTRC = modal.RNTRC,
                CIOT = GetMDFeCIOT(modal.CIOT),
                veicTracao = GetMDFeVeiculoTracao(modal.VeiculoTracao),
                veicReboque = GetMDFeVeiculoReboque(modal.VeiculoReboque),
                codAgPorto = modal.AgendamentoCodigo
            };

            // valePed is set only when at least one toll voucher exists, so an empty list leaves
            // it at its default.
            if (modal.ValePedagio.Count > 0)
                rodo.valePed = GetMDFeValePedagio(modal.ValePedagio);

            return XmlUtils.SerializarToXmlDocument(rodo, true).DocumentElement;
        }

        private rodoDisp[] GetMDFeValePedagio(List<ValePedagio> valePedagio)
        {
            // A null list returns null here, but the only caller reads Count first and only calls
            // this method when the list has entries.
            if (valePedagio == null) return null;

            var ListvalePedagio = new List<rodoDisp>();

            foreach (var item in valePedagio)
            {
                ListvalePedagio.Add(new rodoDisp
                {
                    CNPJForn = item.EmpresaFornecedorCnpj,
                    CNPJPg = item.EmpresaPagadoraCnpj,
                    nCompra = item.NumeroComprovante
                });
            }

            return ListvalePedagio.ToArray();
        }

        /// <summary>
        /// Each trailer is mapped in order, including its owner, body type and UF. A trailer with a
        /// null Proprietario throws inside GetMDFeVeiculReboqueProprietario, since that method has
        /// no null check.
        /// </summary>
        private rodoVeicReboque[] GetMDFeVeiculoReboque(List<VeiculoReboque> veiculoReboque)
        {
            var listVeiculoReboque = new List<rodoVeicReboque>();

            foreach (var item in veiculoReboque)
            {
                listVeiculoReboque.Add(new rodoVeicReboque
                {
                    cInt = item.CodigoInterno.ToString(),
                    placa = item.Placa,
                    RENAVAM = item.Renavam,
                    tara = item.Tara.ToString(),
                    capKG = item.CapacidadeKG.ToString(),
                    capM3 = item.CapacidadeM3.ToString(),
                    prop = GetMDFeVeiculReboqueProprietario(item.Proprietario),
                    tpCar = ((int)item.Carroceria).GetEnumMemberWithMember<rodoVeicReboqueTpCar>(),
                    UF = item.UF.GetEnumMemberWithMember<TUf>()
                });
            }

            return listVeiculoReboque.ToArray();
        }

        private rodoVeicTracao GetMDFeVeiculoTracao(VeiculoTracao veiculoTracao)
        {
            // A null VeiculoTracao throws on its first property read. The owner may be null and is
            // then left unset, whereas the driver list is always iterated.
            return new rodoVeicTracao
            {
                cInt = veiculoTracao.CodigoInterno.ToString(),
                placa = veiculoTracao.Placa,
                RENAVAM = veiculoTracao.Renavam,
                tara = veiculoTracao.Tara.ToString(),
                capKG = veiculoTracao.CapacidadeKG.ToString(),
                capM3 = veiculoTracao.CapacidadeM3.ToString(),
                prop = GetMDFeVeiculTracaoProprietario(veiculoTracao.Proprietario),
                condutor = GetMDFeVeiculoCondutor(veiculoTracao.Condutor),
                tpRod = ((int)veiculoTracao.Rodado).GetEnumMemberWithMember<rodoVeicTracaoTpRod>(),
                tpCar = ((int)veiculoTracao.Carroceria).GetEnumMemberWithMember<rodoVeicTracaoTpCar>(),
                UF = veiculoTracao.UF.GetEnumMemberWithMember<TUf>()
            };
        }

        /// <summary>
        /// A document longer than 11 characters is tagged as CNPJ, and anything up to 11 as CPF.
        /// The value is left-padded to 14 for a CNPJ and to 11 for a CPF.
        /// </summary>
        private rodoVeicReboqueProp GetMDFeVeiculReboqueProprietario(VeiculoProprietario proprietario)
        {
            // Unlike GetMDFeVeiculTracaoProprietario, this method has no null check, so every
            // trailer must carry a Proprietario.
            return new rodoVeicReboqueProp
            {
                ItemElementName = proprietario.CnpjCpf.Length > 11 ? ItemChoiceType2.CNPJ : ItemChoiceType2.CPF,
                Item = proprietario.CnpjCpf.SetZerosEsquerda(proprietario.CnpjCpf.Length > 11 ? 14 : 11),
                RNTRC = proprietario.RNTRC,
                xNome = proprietario.Nome,
                IE = proprietario.IE,
                UF = proprietario.UF.GetEnumMemberWithMember<TUf>(),
                tpProp = ((int)proprietario.Tipo).GetEnumMemberWithMember<rodoVeicReboquePropTpProp>()
            };
        }

        /// <summary>
        /// Only the CPF and name of each driver are copied, as given, with no padding applied to
        /// the CPF.
        /// </summary>
        private rodoVeicTracaoCondutor[] GetMDFeVeiculoCondutor(List<Condutor> condutores)
        {
            var list = new List<rodoVeicTracaoCondutor>();

            foreach (var item in condutores)
            {
                list.Add(new rodoVeicTracaoCondutor
                {
                    CPF = item.CPF,
                    xNome = item.Nome
                });
            }

            return list.ToArray();
        }

        private rodoVeicTracaoProp GetMDFeVeiculTracaoProprietario(VeiculoProprietario proprietario)
        {
            // A vehicle without an owner yields null, so the prop group is left unset for that
            // vehicle.
            if (proprietario == null) return null;

            return new rodoVeicTracaoProp
            {
                ItemElementName = proprietario.CnpjCpf.Length > 11 ? ItemChoiceType1.CNPJ : ItemChoiceType1.CPF,
                Item = proprietario.CnpjCpf.SetZerosEsquerda(proprietario.CnpjCpf.Length > 11 ? 14 : 11),
                RNTRC = proprietario.RNTRC,
                xNome = proprietario.Nome,
                IE = proprietario.IE,
                UF = proprietario.UF.GetEnumMemberWithMember<TUf>(),
                tpProp = ((int)proprietario.Tipo).GetEnumMemberWithMember<rodoVeicTracaoPropTpProp>()
            };
        }

        /// <summary>
        /// Copies the CIOT strings into a new array in the same order. Empty input gives an empty
        /// array, and a null list throws.
        /// </summary>
        private string[] GetMDFeCIOT(List<string> Ciot)
        {
            var list = new List<string>();

            foreach (var item in Ciot)
            {
                list.Add(item);
            }

            return list.ToArray();
        }

        /// <summary>
        /// One infMunDescarga entry is produced per unloading municipality, with that
        /// municipality's CT-e, NF-e and MDF-e documents nested inside it. All three inner lists
        /// must be non-null, even when they are empty.
        /// </summary>
        private TMDFeInfMDFeInfMunDescarga[] GetMDFeDocumentos(DocumentosFiscaisVinculados doc)
        {
            var list = new List<TMDFeInfMDFeInfMunDescarga>();

            foreach (var item in doc.MunicipiosDescarga)
            {
                list.Add(new TMDFeInfMDFeInfMunDescarga
                {
                    cMunDescarga = item.Codigo.ToString(),
                    xMunDescarga = item.Nome,
                    infCTe = GetMDFeDocumentosVinculadosCTe(item.Cte),
                    infNFe = GetMDFeDocumentosVinculadosNFe(item.Nfe),
                    infMDFeTransp = GetMDFeDocumentosVinculadosMDFe(item.Mdfe)
                });
            }

            return list.ToArray();
        }

        private TMDFeInfMDFeInfMunDescargaInfMDFeTransp[] GetMDFeDocumentosVinculadosMDFe(List<Abstract.Documento> mdfes)
        {
            var list = new List<TMDFeInfMDFeInfMunDescargaInfMDFeTransp>();

            // Each linked MDF-e contributes only its key and its transport units.
            foreach (var item in mdfes)
            {
                list.Add(new TMDFeInfMDFeInfMunDescargaInfMDFeTransp
                {
                    chMDFe = item.Chave,
                    infUnidTransp = GetMDFeUnidadeTransporte(item.UnidadeTransporte)
                });
            }

            return list.ToArray();
        }

        private TMDFeInfMDFeInfMunDescargaInfNFe[] GetMDFeDocumentosVinculadosNFe(List<NfeInf> nfes)
        {
            var list = new List<TMDFeInfMDFeInfMunDescargaInfNFe>();

            // Each NF-e carries its key, barcode segment and transport units; the barcode is
            // copied even if it is null.
            foreach (var item in nfes)
            {
                list.Add(new TMDFeInfMDFeInfMunDescargaInfNFe
                {
                    chNFe = item.Chave,
                    SegCodBarra = item.CodigoBarra,
                    infUnidTransp = GetMDFeUnidadeTransporte(item.UnidadeTransporte)
                });
            }

            return list.ToArray();
        }

        private TMDFeInfMDFeInfMunDescargaInfCTe[] GetMDFeDocumentosVinculadosCTe(List<CteInf> ctes)
        {
            var list = new List<TMDFeInfMDFeInfMunDescargaInfCTe>();

            foreach (var item in ctes)
            {
                list.Add(new TMDFeInfMDFeInfMunDescargaInfCTe
                {
                    chCTe = item.Chave,
                    SegCodBarra = item.CodigoBarra,
                    infUnidTransp = GetMDFeUnidadeTransporte(item.UnidadeTransporte)
                });
            }

            return list.ToArray();
        }

        /// <summary>
        /// Each transport unit nests its own seals and cargo units. qtdRat is formatted with the
        /// invariant culture, so 1.5 is written as "1.5" whatever the current culture is.
        /// </summary>
        private TUnidadeTransp[] GetMDFeUnidadeTransporte(List<UnidadeTransporte> unidadesTransporte)
        {
            var list = new List<TUnidadeTransp>();

            foreach (var item in unidadesTransporte)
            {
                list.Add(new TUnidadeTransp
                {
                    tpUnidTransp = ((int)item.Tipo).GetEnumMemberWithMember<TtipoUnidTransp>(),
                    idUnidTransp = item.Identificacao,
                    lacUnidTransp = GetMDFeUnidadeTransporteLacres(item.Lacre),
                    infUnidCarga = GetMDFeUnidadeTransporteUnidadeCargas(item.UnidadeCarga),
                    qtdRat = item.Quantidade.ToString(System.Globalization.CultureInfo.InvariantCulture)
                });
            }

            return list.ToArray();
        }

        /// <summary>
        /// Mirrors the transport unit mapping one level down: type, id, seals, and an
        /// invariant-culture apportioned quantity.
        /// </summary>
        private TUnidCarga[] GetMDFeUnidadeTransporteUnidadeCargas(List<UnidadeCarga> unidadeCarga)
        {
            var list = new List<TUnidCarga>();

            foreach (var item in unidadeCarga)
            {
                list.Add(new TUnidCarga
                {
                    tpUnidCarga = ((int)item.TipoUnidadeCarga).GetEnumMemberWithMember<TtipoUnidCarga>(),
                    idUnidCarga = item.Identificacao,
                    lacUnidCarga = GetMDFeUnidadeCargaLacres(item.Lacre),
                    qtdRat = item.Quantidade.ToString(System.Globalization.CultureInfo.InvariantCulture)
                });
            }

            return list.ToArray();
        }

        /// <summary>
        /// The cargo unit and transport unit seal lists produce different schema types, which is
        /// why two near-identical seal mappers exist.
        /// </summary>
        private TUnidCargaLacUnidCarga[] GetMDFeUnidadeCargaLacres(List<Lacre> lacre)
        {
            var list = new List<TUnidCargaLacUnidCarga>();

            foreach (var item in lacre)
            {
                list.Add(new TUnidCargaLacUnidCarga { nLacre = item.numero });
            }

            return list.ToArray();
        }

        private TUnidadeTranspLacUnidTransp[] GetMDFeUnidadeTransporteLacres(List<Lacre> lacre)
        {
            var list = new List<TUnidadeTranspLacUnidTransp>();

            foreach (var item in lacre)
            {
                list.Add(new TUnidadeTranspLacUnidTransp { nLacre = item.numero });
            }

            return list.ToArray();
        }

        private TMDFeInfMDFeTot GetMDFeTotal(TotalCargaTransportadaEDocumentos totalCargaTransportadaEDocumentos)
        {
            // Document counts use default integer formatting. vCarga is fixed at two decimals, so
            // 1234.5 becomes "1234.50", and qCarga at four, so 1500 becomes "1500.0000", both
            // written with a decimal point. Only UnidadeMedida.KG maps to Item01; every other unit
            // maps to Item02.
            return new TMDFeInfMDFeTot
            {
                qCTe = totalCargaTransportadaEDocumentos.CteQuantidade.ToString(),
                qNFe = totalCargaTransportadaEDocumentos.NfeQuantidade.ToString(),
                qMDFe = totalCargaTransportadaEDocumentos.MdfeQuantidade.ToString(),
                vCarga = totalCargaTransportadaEDocumentos.ValorTotalCarga.ToString("0.00", System.Globalization.CultureInfo.InvariantCulture),
                cUnid = totalCargaTransportadaEDocumentos.UnidadeMedida == UnidadeMedida.KG ? TMDFeInfMDFeTotCUnid.Item01 : TMDFeInfMDFeTotCUnid.Item02,
                qCarga = totalCargaTransportadaEDocumentos.PesoBrutoTotal.ToString("0.0000", System.Globalization.CultureInfo.InvariantCulture)
            };
        }

        /// <summary>
        /// These are the manifest-level seals, independent of the per-unit seals nested under the
        /// unloading documents.
        /// </summary>
        private TMDFeInfMDFeLacres[] GetMDFeLacres(List<Lacre> lacres)
        {
            var list = new List<TMDFeInfMDFeLacres>();

            foreach (var item in lacres)
            {
                list.Add(new TMDFeInfMDFeLacres { nLacre = item.numero });
            }

            return list.ToArray();
        }

        private TMDFeInfMDFeAutXML[] GetMDFeAutorizados(List<Autorizados> autorizados)
        {
            var list = new List<TMDFeInfMDFeAutXML>();

            // The element name is chosen by length: "12345678901" has 11 characters and is sent as
            // a CPF, while a 14-character value is sent as a CNPJ.
            foreach (var item in autorizados)
            {
                list.Add(new TMDFeInfMDFeAutXML
                {
                    ItemElementName = item.CnpjCpf.Length > 11 ? ItemChoiceType.CNPJ : ItemChoiceType.CPF,
                    Item = item.CnpjCpf.SetZerosEsquerda(item.CnpjCpf.Length > 11 ? 14 : 11)
                });
            }

            return list.ToArray();
        }

        private TMDFeInfMDFeInfAdic GetMDFeInformacoesAdicionais(InformacoesAdicionais informacoesAdicionais)
        {
            // A missing additional-information block returns null, so the infAdic group is left
            // unset.
            if (informacoesAdicionais == null) return null;

            return new TMDFeInfMDFeInfAdic
            {
                infAdFisco = informacoesAdicionais.InformacaoAdicional != null ? informacoesAdicionais.InformacaoAdicional : "",
                infCpl = informacoesAdicionais.InformacaoComplementar != null ? informacoesAdicionais.InformacaoComplementar : ""
            };
        }
    }
}
