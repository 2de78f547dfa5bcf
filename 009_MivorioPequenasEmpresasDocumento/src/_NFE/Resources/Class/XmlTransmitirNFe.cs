using System;
using System.Collections.Generic;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class.PL_008f;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Enums;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Enums;
using Mivorio.PequenasEmpresas.Utils;
using Mivorio.PequenasEmpresas.Utils.Resources.Enums;
using TAmb = Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class.PL_008f.TAmb;
using System.Security.Cryptography.X509Certificates;
using System.Xml;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class
{
    /// <summary>
    /// Objeto de NFE usado para transmitir o XML.
    /// </summary>
    internal partial class XmlTransmitirNFe
    {
        #region Variáveis de Classe

        /// <summary>
        /// Certificado a ser utilizado para transmitir.
        /// </summary>
        private readonly X509Certificate2 certificado;

        /// <summary>
        /// NF-e a ser transmitida.
        /// </summary>
        private readonly NFETransmitir nfe;

        /// <summary>
        /// Ambiente de envio da mensagem.
        /// </summary>
        private readonly Ambiente ambiente;

        /// <summary>
        /// Versão do layout do Xml que será transmitido.
        /// </summary>
        private readonly string versaoLayout;

        /// <summary>
        /// Unidade Federativa Emitente
        /// </summary>
        private readonly UnidadeFederativa unidadeFederativa;

        /// <summary>
        /// Regime tributário do emitente
        /// </summary>
        private RegimeTributario regimeTributario;

        #endregion

        #region Construtores

        /// <summary>
        /// Construtor de NFE
        /// </summary>
        /// <param name="ambiente">Ambiente de envio de mensagem</param>
        /// <param name="versao">Versão do Xml Layout</param>
        /// <param name="nfe">NF-e a ser transmitida</param>
        /// <param name="certificadoDigital">Certificado a ser usado na assinatura.</param>
        /// <param name="unidadeFederativa">Unidade federativa do emitente.</param>
        public XmlTransmitirNFe(Ambiente ambiente, string versao, NFETransmitir nfe,
                                   X509Certificate2 certificadoDigital, UnidadeFederativa unidadeFederativa)
        {
            // The constructor only stores its arguments and does not validate them. A null nfe or
            // certificate only fails later, when the XML is built or signed. regimeTributario is
            // taken from the emitter in GetEmitente, before GetImpostoICMS reads it.
            certificado = certificadoDigital;
            versaoLayout = versao;
            this.nfe = nfe;
            this.ambiente = ambiente;
            this.unidadeFederativa = unidadeFederativa;
        }

        #endregion

        #region Métodos de Retorno

        /// <summary>
        /// Retorna o XmlNode para tranmissão.
        /// </summary>
        /// <returns>Retorna o XmlNode para transmissão.</returns>
        public XmlNode GetXmlTransmitir()
        {
            // Serialização da classe Nfe
            XmlDocument xmlConverter = XmlUtils.SerializarToXmlDocument(CreateXmlTransmitir(), true);

            // Retorna o Xml montado.
            return xmlConverter.DocumentElement;
        }

        #endregion

        #region Criação do XmlTransmitir

        /// <summary>
        /// Cria o XmlTransmitir de acordo com as definições da classe.
        /// </summary>
        /// <returns></returns>
        private TEnviNFe CreateXmlTransmitir()
        {
            // The batch always carries exactly one invoice. The batch id (idLote) reuses the
            // invoice number, and indSinc is fixed to Item0. The batch version is a fixed literal
            // that matches the one written on infNFe.
            return new TEnviNFe
            {
                versao = "3.10",
                idLote = nfe.Identificacao.Numero.ToString(),
                indSinc = TEnviNFeIndSinc.Item0,
                NFe = GetNFe()
            };
        }

        /// <summary>
        /// Retorna a Nfe montada para o processo de transmissão do Xml.
        /// </summary>
        /// <returns></returns>
        private TNFe[] GetNFe()
        {
            TNFe nfe = new TNFe();

            // infNFe has to be fully built before the next line runs, because the signature is
            // computed over the element identified by infNFe.Id. Changing anything inside infNFe
            // after signing leaves a signature that no longer matches its content.
            nfe.infNFe = GetInfNfe();
            // The signature is made with the issuer's certificate passed to the constructor. It
            // refers to the same Id string produced from the access key.
            nfe.Signature = XmlUtils.GetSignature<SignatureType>(nfe, nfe.infNFe.Id, certificado);

            // Variável de retorno
            List<TNFe> retorno = new List<TNFe> { nfe };

            // TEnviNFe.NFe is typed as an array, so the single signed invoice is wrapped in a
            // one-element array.
            return retorno.ToArray();
        }

        /// <summary>
        /// Retorna as informações da Nfe, criando toda a NF-e, e guardando no objeto para facilitar o resgate dos dados.
        /// Em casos de comparação e validação, nada substitui o acompanhamento passo a passo.
        /// </summary>
        /// <returns></returns>
        private TNFeInfNFe GetInfNfe()
        {
            // The access key is built once here and reused in two places. The whole key, prefixed
            // with "NFe", becomes the infNFe Id that the signature later references. Its last
            // character is the check digit, which is passed on as cDV. Both must come from this
            // same string, or the Id and cDV will disagree.
            string chaveAcesso = GetChaveAcesso(nfe.Identificacao, nfe.Emitente);

            // Retorna o infNfe.
            return new TNFeInfNFe
            {
                versao = "3.10",
                Id = "NFe" + chaveAcesso,
                ide = GetIdentificacao(nfe.Identificacao, chaveAcesso.Substring(chaveAcesso.Length - 1, 1)),
                emit = GetEmitente(nfe.Emitente),
                dest = GetDestinatario(nfe.Destinatario),
                retirada = GetLocal(nfe.LocalRetirada),
                entrega = GetLocal(nfe.LocalEntrega),
                det = GetDetalhamentoProduto(nfe.Produto)
            };
        }

        /// <summary>
        /// Retorna a Chave de Acesso.
        /// </summary>
        /// <param name="ide">Dados de identificação da NFe.</param>
        /// <param name="emi">Emitente de NFE.</param>
        /// <returns>Retorna a chave de acesso da NFe.</returns>
        private string GetChaveAcesso(Identificacao ide, Emitente emi)
        {
            // Monta a composição da chave de Acesso.
            string chave = string.Format("{0}{1}{2}{3}{4}{5}{6}", ((int)unidadeFederativa),
                                                                  ide.Emissao.ToString("yyMM"),
                                                                  emi.CNPJCPF.SetZerosEsquerda(14),
                                                                  ide.Modelo,
                                                                  ide.Serie.ToString().SetZerosEsquerda(3),
                                                                  ide.Numero.ToString().SetZerosEsquerda(9),
                                                                  (int)ide.TipoEmissao + ide.Numero.ToString().SetZerosEsquerda(8));

            // Retorna o valor da chave de acesso composta.
            return chave + GetDigitoVerificadorChave(chave);
        }

        /// <summary>
        /// Recupera o número verificador de uma determinada chave (Base de cálculo 11.)
        /// Para ler mais sobre esse tópico, ver: http://www.srule.com.br/site/srule/download-manual-utilitarios?download=990%3Amodulo-11
        /// </summary>
        /// <param name="chave">Chave para ser realizada a leitura.</param>
        /// <returns>Retorna a validação composta de 1 (um) caractere.</returns>
        private string GetDigitoVerificadorChave(string chave)
        {
            // Peso que será multiplicado a string
            int peso = 2;

            // Verificação para resgate das multiplicações.
            int verificador = 0;

            // Chave indexada de forma reversa. Multiplica por dois o último digito, e aumenta um no peso a cada iteração, subindo de 2 até 9.
            for (int i = chave.Length - 1; i >= 0; i--)
            {
                // Realiza a conversão da string[i] para inteiro, essa é a forma de pegar um valor do tipo char e converter para um inteiro.
                // O peso assume um valor numérico ciclico, começando de peso=2 até peso=9, e volta para 2.
                verificador += (Int32.Parse(chave[i].ToString())) * peso;
                // The weight runs 2, 3, … 9 and then wraps back to 2, applied from the rightmost
                // digit leftwards. For the key "1234" the sum is 4×2 + 3×3 + 2×4 + 1×5 = 30, and
                // 30 % 11 = 8, so the digit returned is 11 − 8 = 3. A remainder of 0 or 1 gives
                // "0", so the result is always a single character from "0" to "9". Any non-digit
                // character in the key makes Int32.Parse throw a FormatException.
                peso = peso == 9 ? 2 : peso + 1;
            }

            // Resultado do modulo.
            int resultado = verificador % 11;

            // Se a divisão resultar em 0 ou 1 a variavel de retorno será 0, caso contrario será 11 subtraido do seu valor total de modulo.
            return resultado < 2 ? "0" : (11 - resultado).ToString();
        }

        #endregion

        #region Nfe.NfeMontagem.Ide

        /// <summary>
        /// Elaborar a Identificação para envio.
        /// </summary>
        /// <param name="identificacao">Identificação da NF-e para resgatar seus valores.</param>
        /// <param name="digitoChave">Dígito da Chave de Acesso.</param>
        /// <returns>Retorna os dados de Identificação para envio.</returns>
        private TNFeInfNFeIde GetIdentificacao(Identificacao identificacao, string digitoChave)
        {
            // Optional dates are left null so they can be omitted from the XML. A null reference
            // member is not written by the XML serializer, so the element simply does not appear.
            // dhSaiEnt is written only when the entry/exit date's year is not 1900. dhCont and
            // xJust appear only when Contingencia is true. Dates use the "yyyy-MM-ddTHH:mm:sszzz"
            // pattern, which ends in the local UTC offset (for example
            // "2015-03-10T14:05:00-03:00"). tpAmb is Item1 only for Ambiente.Producao; every other
            // environment maps to Item2. cNF is the invoice number padded to 8 digits, while nNF
            // pads the same number to 9.
            return new TNFeInfNFeIde
            {
                cUF = ReflectionUtils.GetEnumMemberWithMember<TCodUfIBGE>((int)identificacao.UF),
                cNF = identificacao.Numero.ToString().SetZerosEsquerda(8),
                natOp = identificacao.NaturezaOperacao,
                indPag = ReflectionUtils.GetEnumMemberWithMember<TNFeInfNFeIdeIndPag>(identificacao.FormaPagamento),
                mod = ReflectionUtils.GetEnumMemberWithMember<TMod>(identificacao.Modelo),
                serie = identificacao.Serie.ToString().SetZerosEsquerda(3),
                nNF = identificacao.Numero.ToString().SetZerosEsquerda(9),
                dhEmi = identificacao.Emissao.ToString("yyyy-MM-ddTHH:mm:sszzz"),
                dhSaiEnt = identificacao.EntradaSaida.Year != 1900 ? identificacao.EntradaSaida.ToString("yyyy-MM-ddTHH:mm:sszzz") : null,
                tpNF = ReflectionUtils.GetEnumMemberWithMember<TNFeInfNFeIdeTpNF>((int)identificacao.TipoOperacaoFiscal),
                idDest = ReflectionUtils.GetEnumMemberWithMember<TNFeInfNFeIdeIdDest>((int)identificacao.LocalOperacao),
                cMunFG = identificacao.MunicipioOcorrencia.ToString(),
                tpImp = ReflectionUtils.GetEnumMemberWithMember<TNFeInfNFeIdeTpImp>((int)identificacao.FormatoImpressao),
                tpEmis = ReflectionUtils.GetEnumMemberWithMember<TNFeInfNFeIdeTpEmis>((int)identificacao.TipoEmissao),
                cDV = digitoChave,
                tpAmb = ambiente == Ambiente.Producao ? TAmb.Item1 : TAmb.Item2,
                finNFe = ReflectionUtils.GetEnumMemberWithMember<TFinNFe>((int)identificacao.FinalidadeEmissao),
                indFinal = ReflectionUtils.GetEnumMemberWithMember<TNFeInfNFeIdeIndFinal>((int)identificacao.ConsumidorFinal),
                indPres = ReflectionUtils.GetEnumMemberWithMember<TNFeInfNFeIdeIndPres>((int)identificacao.PresencaComprador),
                procEmi = ReflectionUtils.GetEnumMemberWithMember<TProcEmi>((int)identificacao.ProcessoEmissao),
                verProc = identificacao.VersaoProcesso,
                dhCont = identificacao.Contingencia ? identificacao.ContingenciaEntrada.ToString("yyyy-MM-ddTHH:mm:sszzz") : null,
                xJust = identificacao.Contingencia ? identificacao.ContingenciaJustificativaMotivo : null
            };
        }

        #endregion

        #region Nfe.NfeMontagem.Emitente

        /// <summary>
        /// Retorna os dados do emitente.
        /// </summary>
        /// <param name="emitente">Emitente para obter o resultado.</param>
        /// <returns>Retorna os dados do emitente</returns>
        private TNFeInfNFeEmit GetEmitente(Emitente emitente)
        {
            regimeTributario = emitente.RegimeTributario;
            // The emitter is tagged as CNPJ when the document has more than 11 characters, and as
            // CPF otherwise, so an 11-digit value becomes CPF. The value is left-padded with zeros
            // to 14 characters for a CNPJ and to 11 for a CPF.
            return new TNFeInfNFeEmit
            {
                ItemElementName = emitente.CNPJCPF.Length > 11 ? ItemChoiceType2.CNPJ : ItemChoiceType2.CPF,
                Item = emitente.CNPJCPF.SetZerosEsquerda(emitente.CNPJCPF.Length > 11 ? 14 : 11),
                xNome = emitente.NomeRazaoSocial,
                xFant = emitente.NomeFantasia,
                enderEmit = GetEnderecoEmitente(emitente.EnderecoEmitente),
                IE = emitente.IE,
                IEST = emitente.IESubstituto,
                IM = emitente.IM,
                CNAE = emitente.CNAE,
                CRT = ReflectionUtils.GetEnumMemberWithMember<TNFeInfNFeEmitCRT>((int)emitente.RegimeTributario)
            };
        }

        /// <summary>
        /// Retorna os dados com relação ao endereço do emitente.
        /// </summary>
        /// <param name="enderecoEmitente">Endereço do emitente.</param>
        /// <returns>Retorna os dados do emitente.</returns>
        private TEnderEmi GetEnderecoEmitente(Endereco enderecoEmitente)
        {
            // The emitter address always carries the Brazil country code and name. Only the
            // destination address takes its country from the data.
            return new TEnderEmi
            {
                xLgr = enderecoEmitente.Logradouro,
                nro = enderecoEmitente.Numero,
                xCpl = enderecoEmitente.Complemento,
                xBairro = enderecoEmitente.Bairro,
                cMun = enderecoEmitente.Municipio.Codigo.ToString(),
                xMun = enderecoEmitente.Municipio.Nome,
                UF = ReflectionUtils.GetEnumMemberWithMember<TUfEmi>((int)enderecoEmitente.Municipio.UF),
                CEP = enderecoEmitente.CEP,
                cPais = TEnderEmiCPais.Item1058,
                xPais = TEnderEmiXPais.Brasil,
                fone = enderecoEmitente.Fone,
            };
        }

        #endregion

        #region Nfe.NfeMontagem.Destinatario

        /// <summary>
        /// Retorna os dados do destinatário.
        /// </summary>
        /// <param name="destinatario">Destinatario para obter o resultado.</param>
        /// <returns>Retorna os dados do destinatario</returns>
        private TNFeInfNFeDest GetDestinatario(Destinatario destinatario)
        {
            // The recipient is identified by exactly one of three choices: CNPJ, CPF or foreign
            // id. ItemElementName tells the serializer which element name to write for Item, so
            // the two must always be set together.
            TNFeInfNFeDest retorno = new TNFeInfNFeDest();

            // A non-empty foreign id takes precedence, and CNPJCPF is then not read at all. When
            // Estrangeiro is null or empty, CNPJCPF must be non-null, or reading its Length
            // throws.
            if( string.IsNullOrEmpty(destinatario.Estrangeiro) )
            {
                // As with the emitter, more than 11 characters means CNPJ, otherwise CPF. Unlike
                // the emitter, the recipient's value is sent as given, without zero padding.
                retorno.ItemElementName = destinatario.CNPJCPF.Length > 11
                                                  ? ItemChoiceType3.CNPJ
                                                  : ItemChoiceType3.CPF;
                retorno.Item = destinatario.CNPJCPF;
            }
            else
            {
                retorno.ItemElementName = ItemChoiceType3.idEstrangeiro;
                retorno.Item = destinatario.Estrangeiro;
            }

            // The recipient name element is filled from NomeFantasia.
            retorno.xNome = destinatario.NomeFantasia;
            // Destinatario.Endereco, its Municipio and its Pais must all be non-null;
            // GetEnderecoDestinatario dereferences each of them.
            retorno.enderDest = GetEnderecoDestinatario(destinatario.Endereco);
            retorno.indIEDest = ReflectionUtils.GetEnumMemberWithMember<TNFeInfNFeDestIndIEDest>((int)destinatario.IndicadorIEDestinatario);
            retorno.IE = destinatario.IE;
            retorno.ISUF = destinatario.SUFRAMA;
            retorno.IM = destinatario.IM;
            retorno.email = destinatario.Email;
            return retorno;
        }

        /// <summary>
        /// Retorna os dados com relação ao endereço do destinatário.
        /// </summary>
        /// <param name="endereco">Endereço do destinatario.</param>
        /// <returns>Retorna os dados do destinatario.</returns>
        private TEndereco GetEnderecoDestinatario(Endereco endereco)
        {
            // The country code is resolved through the enum from Pais.Codigo, while the country
            // name is copied as text. The two are not cross-checked here.
            return new TEndereco
            {
                xLgr = endereco.Logradouro,
                nro = endereco.Numero,
                xCpl = endereco.Complemento,
                xBairro = endereco.Bairro,
                cMun = endereco.Municipio.Codigo.ToString(),
                xMun = endereco.Municipio.Nome,
                UF = ReflectionUtils.GetEnumMemberWithMember<TUf>((int)endereco.Municipio.UF),
                CEP = endereco.CEP,
                cPais = ReflectionUtils.GetEnumMemberWithMember<Tpais>(endereco.Pais.Codigo),
                xPais = endereco.Pais.Nome,
                fone = endereco.Fone,
            };
        }

        #endregion

        #region Nfe.NfeMontagem.LocalEntregaRetirada

        /// <summary>
        /// Retorna os dados do local de retirada ou entrega.
        /// </summary>
        /// <param name="local">Local para obter o resultado.</param>
        /// <returns>Retorna os dados dos locais</returns>
        private TLocal GetLocal(LocalEntregaRetirada local)
        {
            // The same mapping serves both the pickup and the delivery place. The local passed in,
            // its CNPJCPF and its Endereco.Municipio must be non-null. There is no null check
            // here, so an invoice without one of these places fails with a NullReferenceException.
            // The CNPJ/CPF choice follows the same more-than-11-characters rule used for the
            // emitter.
            return new TLocal
            {
                ItemElementName = local.CNPJCPF.Length > 11 ? ItemChoiceType4.CNPJ : ItemChoiceType4.CPF,
                Item = local.CNPJCPF,
                xLgr = local.Endereco.Logradouro,
                nro = local.Endereco.Numero,
                xCpl = local.Endereco.Complemento,
                xBairro = local.Endereco.Bairro,
                cMun = local.Endereco.Municipio.Codigo.ToString(),
                xMun = local.Endereco.Municipio.Nome,
                UF = ReflectionUtils.GetEnumMemberWithMember<TUf>((int)local.Endereco.Municipio.UF)
            };
        }

        #endregion

        #region Nfe.NfeMontagem.Produtos

        /// <summary>
        /// Retorna os dados com relação ao detalhamento do produto.
        /// </summary>
        /// <param name="produtos">Produtos para obter o resultado.</param>
        /// <returns>Retorna os dados do produto.</returns>
        private TNFeInfNFeDet[] GetDetalhamentoProduto(List<Produto> produtos)
        {
            // An empty product list produces an empty det array, not null.
            List<TNFeInfNFeDet> lista = new List<TNFeInfNFeDet>();
            // Each list entry must be a distinct object, because the list stores references. If
            // one instance were reused without the fresh allocation at the end of the loop, every
            // entry would end up holding the last product's data.
            TNFeInfNFeDet item = new TNFeInfNFeDet();

            for (int i = 0; i < produtos.Count; i++)
            {
                // Item numbers are 1-based and follow the order of the product list, so reordering
                // the list renumbers the items.
                item.nItem = (i + 1).ToString();
                item.prod = GetProduto(produtos[i]);
                item.imposto = GetImposto(produtos[i].Impostos);
                // An empty additional-information text becomes null, so the infAdProd element is
                // omitted rather than written empty.
                item.infAdProd = string.IsNullOrEmpty(produtos[i].InformacoesAdicionais) ? null : produtos[i].InformacoesAdicionais;
                lista.Add(item);
                // A new instance is allocated for the next iteration; see the note above about
                // shared references.
                item = new TNFeInfNFeDet();
            }
            return lista.ToArray();
        }

        /// <summary>
        /// Retorna os dados com relação ao produto em si.
        /// </summary>
        /// <param name="produto">Produto para obter o resultado.</param>
        /// <returns>Retorna os dados do produto.</returns>
        private TNFeInfNFeDetProd GetProduto(Produto produto)
        {
            // Numeric fields are produced with the current culture's ToString, and then any "." is
            // removed. The result therefore depends on the thread culture. Under a culture that
            // uses "." as the decimal separator, 12.50 becomes "1250". Under a culture that uses
            // ",", it becomes "12,50" unchanged. DeclaracaoImportacao and GrupoExportacao must be
            // non-null lists, because their Count is read unconditionally.
            return new TNFeInfNFeDetProd
            {
                cProd = produto.Codigo,
                cEAN = produto.CodigoBarras,
                xProd = produto.Descricao,
                NCM = produto.NCM,
                CFOP = ReflectionUtils.GetEnumMemberWithMember<TCfop>(produto.CFOP),
                uCom = produto.Unidade,
                qCom = produto.Quantidade.ToString().Replace(".", ""),
                vUnCom = produto.ValorUnitario.ToString().Replace(".", ""),
                vProd = produto.ValorTotalBruto.ToString().Replace(".", ""),
                cEANTrib = produto.CodigoBarraTributavel,
                uTrib = produto.UnidadeTributavel,
                qTrib = produto.QuantidadeTributavel.ToString().Replace(".", ""),
                vUnTrib = produto.ValorUnitarioTributacao.ToString().Replace(".", ""),
                vFrete = produto.ValorFrete.ToString().Replace(".", ""),
                vSeg = produto.ValorSeguro.ToString().Replace(".", ""),
                vDesc = produto.ValorDesconto.ToString().Replace(".", ""),
                vOutro = produto.ValorOutro.ToString().Replace(".", ""),
                indTot = ReflectionUtils.GetEnumMemberWithMember<TNFeInfNFeDetProdIndTot>(produto.CompoeValorTotal),
                DI = GetDeclaracaoImportacao(produto.DeclaracaoImportacao),
                detExport = GetExportacao(produto.GrupoExportacao),
                xPed = produto.PedidoCompra,
                nItemPed = produto.PedidoCompraItem.ToString(),
                nFCI = produto.FCI
            };
        }

        #region Nfe.NfeMontagem.Produtos.Imposto

        /// <summary>
        /// Retorna os dados com relação ao imposto do produto do NFE.
        /// </summary>
        /// <param name="imposto">Imposto para obter o resultado.</param>
        /// <returns>Retorna os dados do imposto</returns>
        private TNFeInfNFeDetImposto GetImposto(Imposto imposto)
        {
            // Each item's tax group holds ICMS at index 0 and IPI at index 1.
            TNFeInfNFeDetImposto retorno = new TNFeInfNFeDetImposto();

            // The approximate total tax follows the same culture-dependent dot stripping as the
            // product values.
            retorno.vTotTrib = imposto.ValorTotalAproximado.ToString().Replace(".", "");
            // SetValue writes into an existing array. Items must already be non-null with at least
            // two slots at this point; otherwise this line throws NullReferenceException or
            // IndexOutOfRangeException.
            retorno.Items.SetValue(GetImpostoICMS(imposto.TributacaoICMS),0);
            // The IPI group goes into the second slot, after ICMS.
            retorno.Items.SetValue(GetImpostoIPI(imposto.TributacaoIPI), 1);

            return retorno;
        }

        /// <summary>
        /// Pega a tributação do ICMS e retorna a montagem da sua transmissão.
        /// </summary>
        /// <param name="tributacao">Tributação do ICMS</param>
        /// <returns></returns>
        private TNFeInfNFeDetImpostoICMS GetImpostoICMS(TributacaoICMS tributacao)
        {
            // Exactly one ICMS group ends up in Item. The checks are independent if statements,
            // not else-if, so when several conditions match, the last assignment wins. When none
            // match, Item stays null.
            TNFeInfNFeDetImpostoICMS retorno = new TNFeInfNFeDetImpostoICMS();

            // The regime field selects the family of codes. Under Simples Nacional,
            // CodigoSituacaoOperacao picks a CSOSN group (101, 102, 201, 202, 500, 900). Otherwise
            // CodigoSituacaoTributaria picks a CST group (00 to 90). The other code on the
            // tributacao object is ignored in each branch.
            if( regimeTributario == RegimeTributario.SimplesNacional )
            {
                // SimplesNacional Credito
                if (tributacao.CodigoSituacaoOperacao == CodigoSituacaoOperacao.SimplesNacionalCredito)
                    retorno.Item = GetImpostoICMSSN101(tributacao);

                // SimplesNacional Sem Credito
                if (tributacao.CodigoSituacaoOperacao == CodigoSituacaoOperacao.SimplesNacionalSemCredito ||
                    tributacao.CodigoSituacaoOperacao == CodigoSituacaoOperacao.Isencao ||
                    tributacao.CodigoSituacaoOperacao == CodigoSituacaoOperacao.Imune  ||
                    tributacao.CodigoSituacaoOperacao == CodigoSituacaoOperacao.NaoTributada)
                    retorno.Item = GetImpostoICMSSN102(tributacao);

                // SimplesNacional Com Credito com Cobrança de ICMSST
                if (tributacao.CodigoSituacaoOperacao == CodigoSituacaoOperacao.SimplesNacionalComCreditoComCobrancaICMSST)
                    retorno.Item = GetImpostoICMSSN201(tributacao);

                // Simples Nacional Sem Credito Substituição Tributaria
                //Isenção SimplesNacional Substituição Tributaria
                if ( tributacao.CodigoSituacaoOperacao == CodigoSituacaoOperacao.SimplesNacionalSemCreditoSubstituicaoTributaria ||
                     tributacao.CodigoSituacaoOperacao == CodigoSituacaoOperacao.IsencaoSimplesNacionalSubstituicaoTributaria)
                    retorno.Item = GetImpostoICMSSN202(tributacao);

                // Cobrado SubstituicaoTributaria
                if (tributacao.CodigoSituacaoOperacao == CodigoSituacaoOperacao.CobradoSubstituicaoTributaria)
                    retorno.Item = GetImpostoICMSSN500(tributacao);

                // Cobrado SubstituicaoTributaria
                if (tributacao.CodigoSituacaoOperacao == CodigoSituacaoOperacao.CobradoSubstituicaoTributaria)
                    retorno.Item = GetImpostoICMSSN900(tributacao);
            }
            else
            {
                // Tributação do ICMS 00 - Tributada Integralmente.
                if (tributacao.CodigoSituacaoTributaria == CodigoSituacaoTributaria.TributadaIntegralmente)
                    retorno.Item = GetImpostoICMS00(tributacao);

                // Tributação do ICMS 10 - Tributada e com cobrança de ST
                if (tributacao.CodigoSituacaoTributaria == CodigoSituacaoTributaria.TributadaSubstituicaoTributaria)
                    retorno.Item = GetImpostoICMS10(tributacao);

                // Tributação do ICMS 20 - Com redução de Base de cálculo
                if (tributacao.CodigoSituacaoTributaria == CodigoSituacaoTributaria.ReducaoBaseCalculo)
                    retorno.Item = GetImpostoICMS20(tributacao);

                // Tributação do ICMS 30 - Isenta ou não tributada e com cobrança de SubstituicaoTributaria
                if (tributacao.CodigoSituacaoTributaria == CodigoSituacaoTributaria.IsentaSubstituicaoTributaria)
                    retorno.Item = GetImpostoICMS30(tributacao);

                // Tributação do ICMS 40, 41, 50 - Isenta ou não tributada e sem cobrança de SubstituicaoTributaria
                if (tributacao.CodigoSituacaoTributaria == CodigoSituacaoTributaria.Isenta ||
                    tributacao.CodigoSituacaoTributaria == CodigoSituacaoTributaria.NaoTributada||
                    tributacao.CodigoSituacaoTributaria == CodigoSituacaoTributaria.Suspensao)
                    retorno.Item = GetImpostoICMS404150(tributacao);

                // Tributação do ICMS 51 - Diferimento
                if (tributacao.CodigoSituacaoTributaria == CodigoSituacaoTributaria.IsentaSubstituicaoTributaria)
                    retorno.Item = GetImpostoICMS51(tributacao);

                // Tributação do ICMS 60 - Cobrado SubstituicaoTributaria
                if (tributacao.CodigoSituacaoTributaria == CodigoSituacaoTributaria.SubstituicaoTributaria)
                    retorno.Item = GetImpostoICMS60(tributacao);

                // Tributação do ICMS 70 - Com redução de Base de cálculo e Cobrança de SubstituicaoTributaria
                if (tributacao.CodigoSituacaoTributaria == CodigoSituacaoTributaria.ReducaoBaseCalculoSubstituicaoTributaria)
                    retorno.Item = GetImpostoICMS70(tributacao);

                // Tributação do ICMS 90 - Outros
                if (tributacao.CodigoSituacaoTributaria == CodigoSituacaoTributaria.Outros)
                    retorno.Item = GetImpostoICMS90(tributacao);
            }
            // Any code not handled above returns the wrapper with a null Item.
            return retorno;
        }

        #region ICMSSN

        /// <summary>
        /// Pega a tributação do ICMSSN101 e retorna a montagem da sua transmissão.
        /// </summary>
        /// <param name="tributacao">Tributação do ICMS</param>
        /// <returns></returns>
        private TNFeInfNFeDetImpostoICMSICMSSN101 GetImpostoICMSSN101(TributacaoICMS tributacao)
        {
            // The CSOSN member is resolved from the integer value of CodigoSituacaoOperacao. The
            // enum member must exist for that integer; the behavior when it does not depends on
            // ReflectionUtils.
            return new TNFeInfNFeDetImpostoICMSICMSSN101
            {
                orig = ReflectionUtils.GetEnumMemberWithMember<Torig>((int)tributacao.OrigemMercadoria),
                CSOSN = ReflectionUtils.GetEnumMemberWithMember<TNFeInfNFeDetImpostoICMSICMSSN101CSOSN>((int)tributacao.CodigoSituacaoOperacao),
                pCredSN = tributacao.AliquotaCredito.ToString().Replace(".", ""),
                vCredICMSSN = tributacao.ValorCredito.ToString().Replace(".", "")
            };
        }

        /// <summary>
        /// Pega a tributação do ICMSSN102 e retorna a montagem da sua transmissão.
        /// </summary>
        /// <param name="tributacao">Tributação do ICMS</param>
        /// <returns></returns>
        private TNFeInfNFeDetImpostoICMSICMSSN102 GetImpostoICMSSN102(TributacaoICMS tributacao)
        {
            // Group 102 carries only origin and CSOSN, with no values. It is shared by the
            // "without credit", exemption, immunity and not-taxed codes.
            return new TNFeInfNFeDetImpostoICMSICMSSN102
            {
                orig = ReflectionUtils.GetEnumMemberWithMember<Torig>((int)tributacao.OrigemMercadoria),
                CSOSN = ReflectionUtils.GetEnumMemberWithMember<TNFeInfNFeDetImpostoICMSICMSSN102CSOSN>((int)tributacao.CodigoSituacaoOperacao),
            };
        }

        /// <summary>
        /// Pega a tributação do ICMSSN201 e retorna a montagem da sua transmissão.
        /// </summary>
        /// <param name="tributacao">Tributação do ICMS</param>
        /// <returns></returns>
        private TNFeInfNFeDetImpostoICMSICMSSN201 GetImpostoICMSSN201(TributacaoICMS tributacao)
        {
            // Group 201 combines the Simples Nacional credit fields with the substitution-tax
            // fields. Every value uses the same culture-dependent dot stripping.
            return new TNFeInfNFeDetImpostoICMSICMSSN201
            {
                orig = ReflectionUtils.GetEnumMemberWithMember<Torig>((int)tributacao.OrigemMercadoria),
                CSOSN = ReflectionUtils.GetEnumMemberWithMember<TNFeInfNFeDetImpostoICMSICMSSN201CSOSN>((int)tributacao.CodigoSituacaoOperacao),
                modBCST = ReflectionUtils.GetEnumMemberWithMember<TNFeInfNFeDetImpostoICMSICMSSN201ModBCST>((int)tributacao.ModalidadeSubstituicaoTributaria),
                pMVAST = tributacao.PercentualSubstituicaoTributaria.ToString().Replace(".", ""),
                pRedBCST = tributacao.PercentualReducaoBaseCalculoSubstituicaoTributaria.ToString().Replace(".", ""),
                vBCST = tributacao.ValorBaseCalculoSubstituicaoTributaria.ToString().Replace(".", ""),
                pICMSST = tributacao.AliquotaSubstituicaoTributaria.ToString().Replace(".", ""),
                vICMSST = tributacao.ValorBaseCalculoSubstituicaoTributaria.ToString().Replace(".", ""),
                pCredSN = tributacao.AliquotaCredito.ToString().Replace(".", ""),
                vCredICMSSN = tributacao.AliquotaCredito.ToString().Replace(".", "")
            };
        }

        /// <summary>
        /// Pega a tributação do ICMSSN202 e retorna a montagem da sua transmissão.
        /// </summary>
        /// <param name="tributacao">Tributação do ICMS</param>
        /// <returns></returns>
        private TNFeInfNFeDetImpostoICMSICMSSN202 GetImpostoICMSSN202(TributacaoICMS tributacao)
        {
            // Group 202 is shared by two codes, and both resolve their CSOSN from their own
            // integer value.
            return new TNFeInfNFeDetImpostoICMSICMSSN202
            {
                orig = ReflectionUtils.GetEnumMemberWithMember<Torig>((int)tributacao.OrigemMercadoria),
                CSOSN = ReflectionUtils.GetEnumMemberWithMember<TNFeInfNFeDetImpostoICMSICMSSN202CSOSN>((int)tributacao.CodigoSituacaoOperacao),
                modBCST = ReflectionUtils.GetEnumMemberWithMember<TNFeInfNFeDetImpostoICMSICMSSN202ModBCST>((int)tributacao.ModalidadeSubstituicaoTributaria),
                pMVAST = tributacao.PercentualSubstituicaoTributaria.ToString().Replace(".", ""),
                pRedBCST = tributacao.PercentualReducaoBaseCalculoSubstituicaoTributaria.ToString().Replace(".", ""),
                vBCST = tributacao.ValorBaseCalculoSubstituicaoTributaria.ToString().Replace(".", ""),
                pICMSST = tributacao.AliquotaSubstituicaoTributaria.ToString().Replace(".", ""),
                vICMSST = tributacao.ValorBaseCalculoSubstituicaoTributaria.ToString().Replace(".", "")
            };
        }

        /// <summary>
        /// Pega a tributação do ICMSSN500 e retorna a montagem da sua transmissão.
        /// </summary>
        /// <param name="tributacao">Tributação do ICMS</param>
        /// <returns></returns>
        private TNFeInfNFeDetImpostoICMSICMSSN500 GetImpostoICMSSN500(TributacaoICMS tributacao)
        {
            // Group 500 carries only the values retained earlier by substitution.
            return new TNFeInfNFeDetImpostoICMSICMSSN500
            {
                orig = ReflectionUtils.GetEnumMemberWithMember<Torig>((int)tributacao.OrigemMercadoria),
                CSOSN = ReflectionUtils.GetEnumMemberWithMember<TNFeInfNFeDetImpostoICMSICMSSN500CSOSN>((int)tributacao.CodigoSituacaoOperacao),
                vBCSTRet = tributacao.ValorBaseCalculoSubstituicaoTributariaRetido.ToString().Replace(".", ""),
                vICMSSTRet = tributacao.ValorSubstituicaoTributariaRetido.ToString().Replace(".", "")
            };
        }

        /// <summary>
        /// Pega a tributação do ICMSSN900 e retorna a montagem da sua transmissão.
        /// </summary>
        /// <param name="tributacao">Tributação do ICMS</param>
        /// <returns></returns>
        private TNFeInfNFeDetImpostoICMSICMSSN900 GetImpostoICMSSN900(TributacaoICMS tributacao)
        {
            // Group 900 carries the full set of own ICMS, substitution and credit fields.
            return new TNFeInfNFeDetImpostoICMSICMSSN900
            {
                orig = ReflectionUtils.GetEnumMemberWithMember<Torig>((int)tributacao.OrigemMercadoria),
                CSOSN = ReflectionUtils.GetEnumMemberWithMember<TNFeInfNFeDetImpostoICMSICMSSN900CSOSN>((int)tributacao.CodigoSituacaoOperacao),
                modBC = ReflectionUtils.GetEnumMemberWithMember<TNFeInfNFeDetImpostoICMSICMSSN900ModBC>((int)tributacao.ModalidadeBaseCalculo),
                vBC = tributacao.ValorBaseCalculo.ToString().Replace(".", ""),
                pRedBC = tributacao.PercentualReducaoBaseCalculo.ToString().Replace(".", ""),
                pICMS = tributacao.Aliquota.ToString().Replace(".", ""),
                vICMS = tributacao.Valor.ToString().Replace(".", ""),
                modBCST = ReflectionUtils.GetEnumMemberWithMember<TNFeInfNFeDetImpostoICMSICMSSN900ModBCST>((int)tributacao.ModalidadeSubstituicaoTributaria),
                pMVAST = tributacao.PercentualSubstituicaoTributaria.ToString().Replace(".", ""),
                pRedBCST = tributacao.PercentualReducaoBaseCalculoSubstituicaoTributaria.ToString().Replace(".", ""),
                vBCST = tributacao.PercentualReducaoBaseCalculoSubstituicaoTributaria.ToString().Replace(".", ""),
                pICMSST = tributacao.AliquotaSubstituicaoTributaria.ToString().Replace(".", ""),
                vICMSST = tributacao.ValorSubstituicaoTributaria.ToString().Replace(".", ""),
                pCredSN = tributacao.AliquotaCredito.ToString().Replace(".", ""),
                vCredICMSSN = tributacao.ValorCredito.ToString().Replace(".","")
            };
        }

        #endregion

        /// <summary>
        /// Pega a tributação do ICMS 00 e retorna a montagem da sua transmissão.
        /// </summary>
        /// <param name="tributacao">Tributação do ICMS</param>
        /// <returns></returns>
        private TNFeInfNFeDetImpostoICMSICMS00 GetImpostoICMS00(TributacaoICMS tributacao)
        {
            // CST is fixed to 00 here, whatever CodigoSituacaoTributaria actually holds. The same
            // holds for each CST builder below, which writes its own constant code. Note that
            // vICMS strips "," while the other values strip ".".
            return new TNFeInfNFeDetImpostoICMSICMS00
            {
                orig = ReflectionUtils.GetEnumMemberWithMember<Torig>((int)tributacao.OrigemMercadoria),
                CST = TNFeInfNFeDetImpostoICMSICMS00CST.Item00,
                modBC = ReflectionUtils.GetEnumMemberWithMember<TNFeInfNFeDetImpostoICMSICMS00ModBC>((int)tributacao.ModalidadeBaseCalculo),
                vBC = tributacao.ValorBaseCalculo.ToString().Replace(".", ""),
                pICMS = tributacao.Aliquota.ToString().Replace(".", ""),
                vICMS = tributacao.Valor.ToString().Replace(",", "")
            };
        }

        /// <summary>
        /// Pega a tributação do ICMS 10 e retorna a montagem da sua transmissão.
        /// </summary>
        /// <param name="tributacao">Tributação do ICMS</param>
        /// <returns></returns>
        private TNFeInfNFeDetImpostoICMSICMS10 GetImpostoICMS10(TributacaoICMS tributacao)
        {
            // CST is fixed to 10.
            return new TNFeInfNFeDetImpostoICMSICMS10
            {
                orig = ReflectionUtils.GetEnumMemberWithMember<Torig>((int)tributacao.OrigemMercadoria),
                CST = TNFeInfNFeDetImpostoICMSICMS10CST.Item10,
                modBC = ReflectionUtils.GetEnumMemberWithMember<TNFeInfNFeDetImpostoICMSICMS10ModBC>((int)tributacao.ModalidadeBaseCalculo),
                vBC = tributacao.ValorBaseCalculo.ToString().Replace(".", ""),
                pICMS = tributacao.Aliquota.ToString().Replace(".", ""),
                vICMS = tributacao.Valor.ToString().Replace(",", ""),
                modBCST = ReflectionUtils.GetEnumMemberWithMember<TNFeInfNFeDetImpostoICMSICMS10ModBCST>((int)tributacao.ModalidadeSubstituicaoTributaria),
                pMVAST = tributacao.PercentualSubstituicaoTributaria.ToString().Replace(".", ""),
                pRedBCST = tributacao.PercentualReducaoBaseCalculoSubstituicaoTributaria.ToString().Replace(".", ""),
                vBCST = tributacao.ValorBaseCalculoSubstituicaoTributaria.ToString().Replace(".", ""),
                pICMSST = tributacao.AliquotaSubstituicaoTributaria.ToString().Replace(".", ""),
                vICMSST = tributacao.ValorBaseCalculoSubstituicaoTributaria.ToString().Replace(".", "")
            };
        }

        /// <summary>
        /// Pega a tributação do ICMS 20 e retorna a montagem da sua transmissão.
        /// </summary>
        /// <param name="tributacao">Tributação do ICMS</param>
        /// <returns></returns>
        private TNFeInfNFeDetImpostoICMSICMS20 GetImpostoICMS20(TributacaoICMS tributacao)
        {
            // CST is fixed to 20. The relief value and its reason are always written, even when
            // they are zero or default.
            return new TNFeInfNFeDetImpostoICMSICMS20
            {
                orig = ReflectionUtils.GetEnumMemberWithMember<Torig>((int)tributacao.OrigemMercadoria),
                CST = TNFeInfNFeDetImpostoICMSICMS20CST.Item20,
                modBC = ReflectionUtils.GetEnumMemberWithMember<TNFeInfNFeDetImpostoICMSICMS20ModBC>((int)tributacao.ModalidadeBaseCalculo),
                pRedBC = tributacao.PercentualReducaoBaseCalculo.ToString().Replace(".", ""),
                vBC = tributacao.ValorBaseCalculo.ToString().Replace(".", ""),
                pICMS = tributacao.Aliquota.ToString().Replace(".", ""),
                vICMS = tributacao.Valor.ToString().Replace(".", ""),
                vICMSDeson = tributacao.ValorDesoneracao.ToString().Replace(".", ""),
                motDesICMS = ReflectionUtils.GetEnumMemberWithMember<TNFeInfNFeDetImpostoICMSICMS20MotDesICMS>((int)tributacao.MotivoDesoneracao)
            };
        }

        /// <summary>
        /// Pega a tributação do ICMS 30 e retorna a montagem da sua transmissão.
        /// </summary>
        /// <param name="tributacao">Tributação do ICMS</param>
        /// <returns></returns>
        private TNFeInfNFeDetImpostoICMSICMS30 GetImpostoICMS30(TributacaoICMS tributacao)
        {
            // CST is fixed to 30. modBCST is resolved from ModalidadeBaseCalculo, not from
            // ModalidadeSubstituicaoTributaria.
            return new TNFeInfNFeDetImpostoICMSICMS30
            {
                orig = ReflectionUtils.GetEnumMemberWithMember<Torig>((int)tributacao.OrigemMercadoria),
                CST = TNFeInfNFeDetImpostoICMSICMS30CST.Item30,
                modBCST = ReflectionUtils.GetEnumMemberWithMember<TNFeInfNFeDetImpostoICMSICMS30ModBCST>((int)tributacao.ModalidadeBaseCalculo),
                pMVAST = tributacao.PercentualSubstituicaoTributaria.ToString().Replace(".", ""),
                pRedBCST = tributacao.PercentualReducaoBaseCalculoSubstituicaoTributaria.ToString().Replace(".", ""),
                vBCST = tributacao.ValorBaseCalculoSubstituicaoTributaria.ToString().Replace(".", ""),
                pICMSST = tributacao.AliquotaSubstituicaoTributaria.ToString().Replace(".", ""),
                vICMSST = tributacao.ValorBaseCalculoSubstituicaoTributaria.ToString().Replace(".", ""),
                vICMSDeson = tributacao.ValorDesoneracao.ToString().Replace(".", ""),
                motDesICMS = ReflectionUtils.GetEnumMemberWithMember<TNFeInfNFeDetImpostoICMSICMS30MotDesICMS>((int)tributacao.MotivoDesoneracao)
            };
        }

        /// <summary>
        /// Pega a tributação do ICMS 404150 e retorna a montagem da sua transmissão.
        /// </summary>
        /// <param name="tributacao">Tributação do ICMS</param>
        /// <returns></returns>
        private TNFeInfNFeDetImpostoICMSICMS40 GetImpostoICMS404150(TributacaoICMS tributacao)
        {
            // One builder serves the exempt, not-taxed and suspended codes, and it always writes
            // CST 40.
            return new TNFeInfNFeDetImpostoICMSICMS40
            {
                orig = ReflectionUtils.GetEnumMemberWithMember<Torig>((int)tributacao.OrigemMercadoria),
                CST = TNFeInfNFeDetImpostoICMSICMS40CST.Item40,
                vICMSDeson = tributacao.ValorDesoneracao.ToString().Replace(".", ""),
                motDesICMS = ReflectionUtils.GetEnumMemberWithMember<TNFeInfNFeDetImpostoICMSICMS40MotDesICMS>((int)tributacao.MotivoDesoneracao)
            };
        }

        /// <summary>
        /// Pega a tributação do ICMS 51 e retorna a montagem da sua transmissão.
        /// </summary>
        /// <param name="tributacao">Tributação do ICMS</param>
        /// <returns></returns>
        private TNFeInfNFeDetImpostoICMSICMS51 GetImpostoICMS51(TributacaoICMS tributacao)
        {
           // CST is fixed to 51. The deferral fields (vICMSOp, pDif, vICMSDif) are written
           // alongside vICMS.
           return new TNFeInfNFeDetImpostoICMSICMS51
            {
                orig = ReflectionUtils.GetEnumMemberWithMember<Torig>((int)tributacao.OrigemMercadoria),
                CST = TNFeInfNFeDetImpostoICMSICMS51CST.Item51,
                modBC = ReflectionUtils.GetEnumMemberWithMember<TNFeInfNFeDetImpostoICMSICMS51ModBC>((int)tributacao.ModalidadeBaseCalculo),
                pRedBC = tributacao.PercentualReducaoBaseCalculo.ToString().Replace(".", ""),
                vBC = tributacao.ValorBaseCalculo.ToString().Replace(".", ""),
                pICMS = tributacao.Aliquota.ToString().Replace(".", ""),
                vICMSOp = tributacao.ValorOperacao.ToString().Replace(".", ""),
                pDif = tributacao.PercentualDiferimento.ToString().Replace(".", ""),
                vICMSDif = tributacao.ValorDiferido.ToString().Replace(".", ""),
                vICMS = tributacao.Valor.ToString().Replace(".", "")
            };
        }

        /// <summary>
        /// Pega a tributação do ICMS 60 e retorna a montagem da sua transmissão.
        /// </summary>
        /// <param name="tributacao">Tributação do ICMS</param>
        /// <returns></returns>
        private TNFeInfNFeDetImpostoICMSICMS60 GetImpostoICMS60(TributacaoICMS tributacao)
        {
            // CST is fixed to 60, and only the retained values are carried.
            return new TNFeInfNFeDetImpostoICMSICMS60
            {
                orig = ReflectionUtils.GetEnumMemberWithMember<Torig>((int)tributacao.OrigemMercadoria),
                CST = TNFeInfNFeDetImpostoICMSICMS60CST.Item60,
                vBCSTRet = tributacao.ValorBaseCalculoSubstituicaoTributariaRetido.ToString().Replace(".", ""),
                vICMSSTRet = tributacao.ValorSubstituicaoTributariaRetido.ToString().Replace(".", "")
            };
        }

        /// <summary>
        /// Pega a tributação do ICMS 70 e retorna a montagem da sua transmissão.
        /// </summary>
        /// <param name="tributacao">Tributação do ICMS</param>
        /// <returns></returns>
        private TNFeInfNFeDetImpostoICMSICMS70 GetImpostoICMS70(TributacaoICMS tributacao)
        {
            // CST is fixed to 70. The group combines a reduced own base, substitution and relief.
            return new TNFeInfNFeDetImpostoICMSICMS70
            {
                orig = ReflectionUtils.GetEnumMemberWithMember<Torig>((int)tributacao.OrigemMercadoria),
                CST = TNFeInfNFeDetImpostoICMSICMS70CST.Item70,
                modBC = ReflectionUtils.GetEnumMemberWithMember<TNFeInfNFeDetImpostoICMSICMS70ModBC>((int)tributacao.ModalidadeBaseCalculo),
                pRedBC = tributacao.PercentualReducaoBaseCalculo.ToString().Replace(".", ""),
                vBC = tributacao.ValorBaseCalculo.ToString().Replace(".", ""),
                pICMS = tributacao.Aliquota.ToString().Replace(".", ""),
                vICMS = tributacao.Valor.ToString().Replace(".", ""),
                modBCST = ReflectionUtils.GetEnumMemberWithMember<TNFeInfNFeDetImpostoICMSICMS70ModBCST>((int)tributacao.ModalidadeSubstituicaoTributaria),
                pMVAST = tributacao.PercentualSubstituicaoTributaria.ToString().Replace(".", ""),
                pRedBCST = tributacao.PercentualReducaoBaseCalculoSubstituicaoTributaria.ToString().Replace(".", ""),
                vBCST = tributacao.ValorBaseCalculoSubstituicaoTributaria.ToString().Replace(".", ""),
                pICMSST = tributacao.AliquotaSubstituicaoTributaria.ToString().Replace(".", ""),
                vICMSST = tributacao.ValorBaseCalculoSubstituicaoTributaria.ToString().Replace(".", ""),
                vICMSDeson = tributacao.ValorDesoneracao.ToString().Replace(".", ""),
                motDesICMS = ReflectionUtils.GetEnumMemberWithMember<TNFeInfNFeDetImpostoICMSICMS70MotDesICMS>((int)tributacao.MotivoDesoneracao)
            };
        }

        /// <summary>
        /// Pega a tributação do ICMS 90 e retorna a montagem da sua transmissão.
        /// </summary>
        /// <param name="tributacao">Tributação do ICMS</param>
        /// <returns></returns>
        private TNFeInfNFeDetImpostoICMSICMS90 GetImpostoICMS90(TributacaoICMS tributacao)
        {
            // CST is fixed to 90, and the group holds every own, substitution and relief field.
            return new TNFeInfNFeDetImpostoICMSICMS90
            {
                orig = ReflectionUtils.GetEnumMemberWithMember<Torig>((int)tributacao.OrigemMercadoria),
                CST = TNFeInfNFeDetImpostoICMSICMS90CST.Item90,
                modBC = ReflectionUtils.GetEnumMemberWithMember<TNFeInfNFeDetImpostoICMSICMS90ModBC>((int)tributacao.ModalidadeBaseCalculo),
                vBC = tributacao.ValorBaseCalculo.ToString().Replace(".", ""),
                pRedBC = tributacao.PercentualReducaoBaseCalculo.ToString().Replace(".", ""),
                pICMS = tributacao.Aliquota.ToString().Replace(".", ""),
                vICMS = tributacao.Valor.ToString().Replace(".", ""),
                modBCST = ReflectionUtils.GetEnumMemberWithMember<TNFeInfNFeDetImpostoICMSICMS90ModBCST>((int)tributacao.ModalidadeSubstituicaoTributaria),
                pMVAST = tributacao.PercentualSubstituicaoTributaria.ToString().Replace(".", ""),
                pRedBCST = tributacao.PercentualReducaoBaseCalculoSubstituicaoTributaria.ToString().Replace(".", ""),
                vBCST = tributacao.ValorBaseCalculoSubstituicaoTributaria.ToString().Replace(".", ""),
                pICMSST = tributacao.AliquotaSubstituicaoTributaria.ToString().Replace(".", ""),
                vICMSST = tributacao.ValorBaseCalculoSubstituicaoTributaria.ToString().Replace(".", ""),
                vICMSDeson = tributacao.ValorDesoneracao.ToString().Replace(".", ""),
                motDesICMS = ReflectionUtils.GetEnumMemberWithMember<TNFeInfNFeDetImpostoICMSICMS90MotDesICMS>((int)tributacao.MotivoDesoneracao)
            };
        }

        #endregion

        /// <summary>
        /// Pega a Declaração de importação e retorna a montagem da sua transmissão.
        /// </summary>
        /// <param name="declaracaoImportacao"></param>
        private TNFeInfNFeDetProdDI[] GetDeclaracaoImportacao(List<DeclaracaoImportacao> declaracaoImportacao)
        {
            
            // An empty list returns null, so the DI element is omitted. A null list throws here
            // instead.
            if (declaracaoImportacao.Count == 0) return null;
            else
            {
                // One DI entry is produced per declaration, in list order.
                List<TNFeInfNFeDetProdDI> lista = new List<TNFeInfNFeDetProdDI> {};

                foreach (DeclaracaoImportacao di in declaracaoImportacao)
                {
                    // Dates are written as "yyyyMMdd" (for example 20150310), without separators,
                    // unlike the ide timestamps. Each declaration's Adicao list must be non-null.
                    lista.Add(new TNFeInfNFeDetProdDI {
                nDI = di.Numero.ToString(),
                dDI = di.Registro.ToString("yyyyMMdd"),
                xLocDesemb = di.LocalDesembaraco,
                UFDesemb = ReflectionUtils.GetEnumMemberWithMember<TUfEmi>(di.UFDesembaraco),
                dDesemb = di.Desembaraco.ToString("yyyyMMdd"),
                tpViaTransp = ReflectionUtils.GetEnumMemberWithMember<TNFeInfNFeDetProdDITpViaTransp>((int)di.ViaTransporte),
                tpIntermedio = ReflectionUtils.GetEnumMemberWithMember<TNFeInfNFeDetProdDITpIntermedio>(di.Intermedio),
                adi = GetAdicao(di.Adicao)
                });
                }

                // The array order follows the input list.
                return lista.ToArray();
            }
        }

        /// <summary>
        /// Pega a Declaração de importação e retorna a montagem da sua transmissão.
        /// </summary>
        /// <param name="adicoes"></param>
        /// <returns></returns>
        private TNFeInfNFeDetProdDIAdi[] GetAdicao(List<Adicao> adicoes)
        {
            // Unlike declarations and exports, there is no empty check here, so an empty list
            // yields an empty array rather than null.
            List<TNFeInfNFeDetProdDIAdi> lista = new List<TNFeInfNFeDetProdDIAdi>();

            // Each addition maps number, sequence and foreign manufacturer one-to-one.
            foreach (Adicao adica in adicoes)
            {
                lista.Add(new TNFeInfNFeDetProdDIAdi{
                                    nAdicao = adica.Numero.ToString(),
                                    nSeqAdic = adica.Sequencia.ToString(),
                                    cFabricante = adica.FabricanteEstrangeiro
                        });
            }

            // The returned array keeps the order of the input list.
            return     lista.ToArray();
        }

        /// <summary>
        /// Pega o registro de exportação e retorna a montagem da sua transmissão.
        /// </summary>
        /// <param name="grupoExportacao"></param>
        /// <returns></returns>
        private TNFeInfNFeDetProdDetExport[] GetExportacao(List<Exportacao> grupoExportacao)
        {
            // An empty list returns null so the detExport element is omitted. A null list throws
            // here instead.
            if (grupoExportacao.Count == 0) return null;
            else
            {
                List<TNFeInfNFeDetProdDetExport> lista = new List<TNFeInfNFeDetProdDetExport> {};

                // One detExport entry is produced per export record, in list order.
                foreach (Exportacao exportados in grupoExportacao)
                {
                    // exportInd may be null and is then omitted; see GetExportacaoIndireta.
                    lista.Add(new TNFeInfNFeDetProdDetExport
                    {
                              nDraw = exportados.AtoConsessorioDrawback,
                              exportInd = GetExportacaoIndireta(exportados.ExportacaoIndireta) 
                    });
                }

                // The returned array keeps the order of the input list.
                return lista.ToArray();
            }
        }

        /// <summary>
        /// Pega a exportação indireta e retorna a montagem da sua transmissão.
        /// </summary>
        /// <param name="exportacao"></param>
        /// <returns></returns>
        private TNFeInfNFeDetProdDetExportExportInd GetExportacaoIndireta(ExportacaoIndireta exportacao)
        {
            // A missing indirect export returns null, which leaves the exportInd element out of
            // the XML.
            if (exportacao == null) return null;
            else
            {
                // qExport converts "," to "." instead of removing "." as the other numeric fields
                // do. Under a comma-decimal culture, 3.5 becomes "3,5" from ToString and is then
                // sent as "3.5".
                return new TNFeInfNFeDetProdDetExportExportInd {
                                nRE = exportacao.RegistroExportacao,
                                chNFe = exportacao.ChaveAcesso,
                                qExport = exportacao.QuantidadeExportada.ToString().Replace(",", ".")
                            };
            }
        }

        #endregion
    }
}
