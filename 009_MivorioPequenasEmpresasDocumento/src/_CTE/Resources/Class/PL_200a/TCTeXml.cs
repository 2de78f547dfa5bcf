/*
 * Turns a CTETransmitir into the generated schema classes of a version 2.00 CTE. GetXml creates a
 * TCTe and fills its infCte part by calling one helper per section. GetIdentificadorCTE maps the
 * identification data and chooses the payer group, and GetEmitCTe maps the issuer and its address.
 * The remaining helpers are called for the recipient, dispatcher, receiver and sender sections.
 * The UF, certificate and environment given to the constructor go to DocumentoEletronico, and only
 * Ambiente is read here, to pick the tpAmb value.
 */
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Class.PL_200a;
using Mivorio.PequenasEmpresas.Utilitarios;
using Mivorio.PequenasEmpresas.Utils;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Enums;
using System.Security.Cryptography.X509Certificates;
using System.Security.Cryptography;
using System.Xml;
using System.Xml.Serialization;
using RestSharp;
using Mivorio.PequenasEmpresas.Utils.Resources.Enums;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Enums;



namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Class.PL_200a
{
    public class TCTeXml : DocumentoEletronico
    {
        /// <summary>
        /// Passes all three arguments straight to DocumentoEletronico; the Ambiente it exposes
        /// later decides tpAmb in GetIdentificadorCTE.
        /// </summary>
        public TCTeXml(UnidadeFederativa uf, X509Certificate2 certificado, DocumentosEletronicos.Resources.Enums.Ambiente ambiente)
            : base(uf, certificado, ambiente)
        {

        }

        /// <summary>
        /// Builds the ide group from cteTransmitir.Identificacao. Identificacao and its three
        /// municipalities are dereferenced without checks, so they must be non-null. When the payer
        /// is Outros, OutrosTomador and its Endereco must also be set.
        /// </summary>
        private TCTeInfCteIde GetIdentificadorCTE(CTETransmitir cteTransmitir)
        {
            // cCT pads Numero to eight digits (123 gives "00000123"), while nCT keeps it unpadded
            // ("123"). cUF is looked up by the integer value of Identificacao.UF, and the other UF
            // fields by the UF name text. dhEmi is formatted as yyyy-MM-ddTHH:mm:ss with no
            // time-zone offset. tpImp takes 0 when FormatoImpressao is 1 and 1 otherwise. tpAmb
            // takes 1 for Homologacao and 0 otherwise. retira takes 0 when Retira is true and 1
            // when false. Each integer cast selects the enum member with that underlying value.
            TCTeInfCteIde ideCTe = new TCTeInfCteIde { 
                cUF = ReflectionUtils.GetEnumMemberWithMember<TCodUfIBGE>((int)cteTransmitir.Identificacao.UF), 
                cCT = cteTransmitir.Identificacao.Numero.ToString("00000000"), 
                CFOP = cteTransmitir.Identificacao.CFOP, 
                natOp = cteTransmitir.Identificacao.NaturezaOperacao, 
                forPag = (TCTeInfCteIdeForPag)cteTransmitir.Identificacao.FormaPagamento, 
                mod = TModCT.Item57, serie = cteTransmitir.Identificacao.Serie.ToString(), 
                nCT = cteTransmitir.Identificacao.Numero.ToString(), 
                dhEmi = cteTransmitir.Identificacao.Emissao.ToString("yyyy-MM-ddTHH:mm:ss"), 
                tpImp = (TCTeInfCteIdeTpImp)(cteTransmitir.Identificacao.FormatoImpressao == 1 ? 0 : 1), 
                tpAmb = (TAmb)(Ambiente == DocumentosEletronicos.Resources.Enums.Ambiente.Homologacao ? 1 : 0), 
                tpCTe = (TFinCTe)cteTransmitir.Identificacao.TipoCTe, 
                procEmi = TProcEmi.Item0, 
                verProc = "MivorioEmpresarial", 
                cMunEnv = cteTransmitir.Identificacao.MunicipioEnvio.Codigo.ToString(), 
                xMunEnv = cteTransmitir.Identificacao.MunicipioEnvio.Nome, 
                UFEnv = ReflectionUtils.GetEnumMemberWithMember<TUf>(cteTransmitir.Identificacao.MunicipioEnvio.UF.ToString()), 
                modal = (TModTransp)cteTransmitir.Identificacao.Modal, 
                tpServ = (TCTeInfCteIdeTpServ)cteTransmitir.Identificacao.TipoServico, 
                cMunIni = cteTransmitir.Identificacao.MunicipioInicial.Codigo.ToString(), 
                xMunIni = cteTransmitir.Identificacao.MunicipioInicial.Nome, 
                UFIni = ReflectionUtils.GetEnumMemberWithMember<TUf>(cteTransmitir.Identificacao.MunicipioInicial.UF.ToString()), 
                cMunFim = cteTransmitir.Identificacao.MunicipioFinal.Codigo.ToString(), 
                xMunFim = cteTransmitir.Identificacao.MunicipioFinal.Nome, 
                UFFim = ReflectionUtils.GetEnumMemberWithMember<TUf>(cteTransmitir.Identificacao.MunicipioFinal.UF.ToString()), 
                retira = (TCTeInfCteIdeRetira)(cteTransmitir.Identificacao.Retira?0:1)                                              
            };

            // Every Tomador other than Outros produces a toma03 group fixed at Item3; only Outros
            // produces toma4 with the third party's own data.
            if (cteTransmitir.Identificacao.Tomador != TipoTomador.Outros)
            {
                ideCTe.Item = new TCTeInfCteIdeToma03 { toma = TCTeInfCteIdeToma03Toma.Item3 };
            }
            else
            {

            // Copies the name, trade name, IE, phone and e-mail from OutrosTomador. The address
            // carries only street, number (converted with ToString), complement and CEP.
            ideCTe.Item = new TCTeInfCteIdeToma4 { toma = TCTeInfCteIdeToma4Toma.Item4, 
                                                       xNome = cteTransmitir.Identificacao.OutrosTomador.NomeRazaoSocial, 
                                                       xFant = cteTransmitir.Identificacao.OutrosTomador.NomeFantasia, 
                                                       IE = cteTransmitir.Identificacao.OutrosTomador.IE, 
                                                       fone = cteTransmitir.Identificacao.OutrosTomador.Telefone,
                                                       enderToma = new TEndereco { xLgr = cteTransmitir.Identificacao.OutrosTomador.Endereco.Logradouro,
                                                                                   nro = cteTransmitir.Identificacao.OutrosTomador.Endereco.Numero.ToString(),
                                                                                   xCpl = cteTransmitir.Identificacao.OutrosTomador.Endereco.Complemento,
                                                                                   CEP = cteTransmitir.Identificacao.OutrosTomador.Endereco.CEP},
                                                       email = cteTransmitir.Identificacao.OutrosTomador.Email};
            }
            return ideCTe;
        }

        /// <summary>
        /// Maps Emitente to the emit group. CNPJCPF is copied as is into the CNPJ element, and the
        /// phone sits inside the address group. The issuer's UF is resolved into TUF_sem_EX by its
        /// name text, so Endereco and its Municipio must be non-null.
        /// </summary>
        private TCTeInfCteEmit GetEmitCTe(CTETransmitir cteTransmitir)
        {
            TCTeInfCteEmit emitCte = new TCTeInfCteEmit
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
                    UF = ReflectionUtils.GetEnumMemberWithMember<TUF_sem_EX>(cteTransmitir.Emitente.Endereco.Municipio.UF.ToString())
                }
            };
            return emitCte;
        }

        private TCTeInfCteExped GetExpedCTe()
        {           
            TCTeInfCteExped expedCte = new TCTeInfCteExped 
            {
            };
            return null;
        }
        private TCTeInfCteDest GetDestCTe()
        {
            TCTeInfCteDest destCte = new TCTeInfCteDest 
            {
            };
            return null;
        }
        private TCTeInfCteReceb GetRecebCTe()
        {
            TCTeInfCteReceb recebCte = new TCTeInfCteReceb
            {
            };
            return recebCte;
        }
        private TCTeInfCteRem GetRemCTe()
        {
            TCTeInfCteRem remCTe = new TCTeInfCteRem
            {
            };
            return remCTe;
        }

        /// <summary>
        /// Fills infCte in a fixed order: the version first, then the Id, then ide and emit from
        /// cteTransmitir, then the dest, exped, receb and rem helpers, which take no input. infCte
        /// is used without a null check right after new TCTe(), so that object must already hold
        /// it.
        /// </summary>
        public XmlNode GetXml(CTETransmitir cteTransmitir)
        {
            TCTe cte = new TCTe();
            cte.infCte.versao = "2.00";
            cte.infCte.Id = "AquiChave";
            cte.infCte.ide = GetIdentificadorCTE(cteTransmitir);
            cte.infCte.emit = GetEmitCTe(cteTransmitir);
            cte.infCte.dest = GetDestCTe();
            cte.infCte.exped = GetExpedCTe();
            cte.infCte.receb = GetRecebCTe();
            cte.infCte.rem = GetRemCTe();

            return null;
        }
    }
}
