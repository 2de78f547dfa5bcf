/*
 * Wraps the electronic service invoice operations (transmit, cancel, query) behind one class that
 * chooses a municipality-specific provider from a MunicipioNFSe value. The municipality, optional
 * configuration and grouped-invoice flag are fixed when the object is built. Each public call then
 * asks GetTypeNFSE for a fresh provider, built from the certificate and environment held by the
 * NotaEletronica base class, and hands the request object straight to it. No call order is
 * required between the three operations, since nothing is cached between them. A municipality with
 * no matching case is only detected when an operation runs, not when the object is built.
 */
using System.Security.Cryptography.X509Certificates;

using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Enums;

using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Digifred;

using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Class.Abstract;
using System;

using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Interfaces;

using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE;

using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaFiorilli.Resources;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaGefisco;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaThema;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Coplan;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Tiplan;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaArrecadaMais.Resources;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaAbase;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Govbr;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.IPM;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.ProninV3;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.IssOnline;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Publica;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.WebIss;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Softplan;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.ProninV2;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.DbSeller;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Dueto;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaSimpliss;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Smarapd;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.BhIss;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Natalense;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaLegal;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaIsIss;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.IssLondrina;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Paulistana;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Ginfes;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Isse;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.DSFNET;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.IssNet;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.BoaNota;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseNet;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseCaxias;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Gaspar;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Tinus;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseFlorianopolis;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseJoinville;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Pronin;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseJaguariuna;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.BarueriTxt;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaSimpliss2_03;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseJoaoPessoa;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseCanoas;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseAracatuba;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseModerna;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseSaoJosePinhais;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.FissLex;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaCarioca;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseCariacica;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Deiss;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.SisNfe;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseGiap;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseSalvador;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Prodata;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Araucaria;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.FeiraDeSantana;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Anchieta;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaNiteroi;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseJuazeiroNorte;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfsePortoVelho;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaNfseSinsoft;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaJossense;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NotaImperatriz;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseRecife;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Elotech203;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseErechim;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos
{
    #region NFSe
    /// <summary>
    /// Facade over the INFSE providers: callers only ever deal with NFSE, and the provider class
    /// behind each request is decided by the municipality given to the constructor.
    /// </summary>
    public class NFSE : NotaEletronica
    {
        /// <summary>
        /// Read on every operation to pick the provider; because it is readonly, one NFSE object
        /// always talks to the same municipality's system.
        /// </summary>
        private readonly MunicipioNFSe municipioNFSe;
        /// <summary>
        /// Set only by the second constructor; with the first constructor it keeps its default of
        /// null, and every provider whose constructor takes a configuration receives that null.
        /// </summary>
        private readonly NFSEConfiguracao NFSEConfiguracao;
        /// <summary>
        /// Read only in the NatalRN case of GetTypeNFSE; it is false when the first constructor is
        /// used or when the optional argument is omitted.
        /// </summary>
        private readonly bool NotaAgrupada;

        /// <summary>
        /// Short form for providers that need only certificate and environment; NFSEConfiguracao
        /// stays null and NotaAgrupada stays false here.
        /// </summary>
        public NFSE(MunicipioNFSe municipioNFSe, X509Certificate2 certificado, Ambiente ambiente) : base(certificado, ambiente)
        {
            this.municipioNFSe = municipioNFSe;
        }

        /// <summary>
        /// Full form: the configuration goes both to the base class and to this class's own field,
        /// because GetTypeNFSE passes the field, not a base member, to the providers that accept
        /// it.
        /// </summary>
        public NFSE(MunicipioNFSe municipioNFSe, X509Certificate2 certificado, Ambiente ambiente, NFSEConfiguracao NFSEConfiguracao, bool notaAgrupada = false) : base(certificado, ambiente, NFSEConfiguracao)
        {
            NotaAgrupada = notaAgrupada;
            this.municipioNFSe = municipioNFSe;
            this.NFSEConfiguracao = NFSEConfiguracao;
        }

        #region NFSe GetTypeNFSE
        /// <summary>
        /// Maps the municipality to a provider and returns a new instance on every call, so
        /// Transmitir, Cancelar and Consultar never share provider state. Most cases hand over only
        /// Certificado and Ambiente; others add NFSEConfiguracao, the municipality value, or
        /// NotaAgrupada, depending on the provider's constructor. Several enum values map to the
        /// same class, so adding a city usually means adding a case label above an existing return.
        /// </summary>
        private INFSE GetTypeNFSE(MunicipioNFSe municipioNFSe)
        {
            switch (municipioNFSe)
            {
                case MunicipioNFSe.SistemaFiorilli: return new NotaFiorilli(Certificado, Ambiente, NFSEConfiguracao);
                case MunicipioNFSe.Itaituba: return new NotaFiorilliItaituba(Certificado, Ambiente, NFSEConfiguracao);
                case MunicipioNFSe.SistemaGefisco: return new NotaGefisco(Certificado, Ambiente);
                case MunicipioNFSe.SistemaThema: return new NotaThema(Certificado, Ambiente, NFSEConfiguracao);
                case MunicipioNFSe.SistemaCoplan: return new NotaCoplan(Certificado, Ambiente, NFSEConfiguracao);
                case MunicipioNFSe.SistemaTiplan: return new NotaTiplan(Certificado, Ambiente, NFSEConfiguracao);
                case MunicipioNFSe.SistemaArrecadaMais: return new NotaArrecadaMais(Certificado, Ambiente, NFSEConfiguracao);
                case MunicipioNFSe.SistemaAbase: return new NotaAbase(Certificado, Ambiente, NFSEConfiguracao);

                // These three values share one class, and the municipality value itself is passed
                // in so NotaGovbr202 can tell them apart.
                case MunicipioNFSe.SistemaGovbr202:
                case MunicipioNFSe.SistemaGovbr203:
                case MunicipioNFSe.PatoBrancoPR:
                    return new NotaGovbr202(Certificado, Ambiente, NFSEConfiguracao, municipioNFSe);

                // SistemaIpm and RioDoSul use two different classes, NotaIPM and NotaIPMWs, from
                // the same imported IPM namespace.
                case MunicipioNFSe.SistemaIpm: return new NotaIPM(Certificado, Ambiente);
                case MunicipioNFSe.RioDoSul: return new NotaIPMWs(Certificado, Ambiente);
                case MunicipioNFSe.SistemaProninV202: return new NotaProninV3(Certificado, Ambiente, NFSEConfiguracao);
                case MunicipioNFSe.SistemaIssOnline: return new NotaIssOnline(Certificado, Ambiente, NFSEConfiguracao);

                // The generic Publica entry and two named cities fall through to the same
                // NotaPublica construction; no municipality value is passed, so the instance is
                // identical for all three.
                case MunicipioNFSe.SistemaPublica:
                case MunicipioNFSe.CacadorSC:
                case MunicipioNFSe.ChapecoSC:
                    return new NotaPublica(Certificado, Ambiente, NFSEConfiguracao);

                case MunicipioNFSe.SistemaWebIss: return new NotaWebIss(Certificado, Ambiente, NFSEConfiguracao);
                case MunicipioNFSe.SistemaSoftplan: return new NotaSoftplan(Certificado, Ambiente, NFSEConfiguracao);
                // NotaRLZ is written with its full namespace path because that namespace is not
                // among the using directives at the top.
                case MunicipioNFSe.SistemaRLZ: return new _NFSE.NotaRLZ.Resources.NotaRLZ(Certificado, Ambiente, NFSEConfiguracao);
                case MunicipioNFSe.SistemaPronin: return new NotaProninV2(Certificado, Ambiente, NFSEConfiguracao);
                case MunicipioNFSe.SistemaDigifred: return new NotaDigifred(Certificado, Ambiente, NFSEConfiguracao);

                // AlegreteRS shares NotaDbSeller with the generic entry; SaoBorjaRS and Taquari
                // further down build the same class with the same arguments.
                case MunicipioNFSe.SistemaDbSeller:
                case MunicipioNFSe.AlegreteRS:
                    return new NotaDbSeller(Certificado, Ambiente, NFSEConfiguracao);

                // CangucuRS is routed to the Dueto provider exactly as the generic SistemaDueto
                // value is.
                case MunicipioNFSe.SistemaDueto:
                case MunicipioNFSe.CangucuRS:
                    return new NotaDueto(Certificado, Ambiente, NFSEConfiguracao);

                case MunicipioNFSe.SistemaSimpliss: return new NotaSimpliss(Certificado, Ambiente, NFSEConfiguracao);
                case MunicipioNFSe.SistemaSmarapd: return new NotaSmarapd(Certificado, Ambiente, NFSEConfiguracao);

                // From here, several single-city providers are built from certificate and
                // environment only, so any configuration given to NFSE does not reach them.
                case MunicipioNFSe.BeloHorizonteMG: return new NotaBhIss(Certificado, Ambiente);
                // The only place NotaAgrupada is used: for Natal, a flag given to the NFSE
                // constructor becomes a constructor argument of NotaNatalense.
                case MunicipioNFSe.NatalRN: return new NotaNatalense(Certificado, Ambiente, NotaAgrupada);
                case MunicipioNFSe.PortoAlegreRS: return new NotaNotaLegal(Certificado, Ambiente);
                case MunicipioNFSe.VitoriaES: return new NotaNotaIsIss(Certificado, Ambiente);
                case MunicipioNFSe.LondrinaPR: return new NotaIssLondrina(Certificado, Ambiente);
                case MunicipioNFSe.SaoPauloSP: return new NotaPaulistana(Certificado, Ambiente);

                // Three cities share the Ginfes provider with the generic entry; without a
                // municipality argument, NotaGinfes gets the same inputs for all four.
                case MunicipioNFSe.SistemaGinfes:
                case MunicipioNFSe.AraraquaraSP:
                case MunicipioNFSe.Jundiai:
                case MunicipioNFSe.SaoBernardoDoCampoSP:
                    return new NotaGinfes(Certificado, Ambiente, NFSEConfiguracao);

                case MunicipioNFSe.MaringaPR: return new NotaIsse(Certificado, Ambiente);

                // Eight cities share NotaDSFNET; unlike the Ginfes group, the municipality value
                // is passed, which is what lets one class serve all eight differently.
                case MunicipioNFSe.BelemPA:
                case MunicipioNFSe.SaoLuisMA:
                case MunicipioNFSe.TeresinaPI:
                case MunicipioNFSe.UberlandiaMG:
                case MunicipioNFSe.NovaIguacuRJ:
                case MunicipioNFSe.CampinasSP:
                case MunicipioNFSe.SorocabaSP:
                case MunicipioNFSe.CampoGrandeMS:
                    return new NotaDSFNET(Certificado, Ambiente, municipioNFSe);

                // NotaIssNet also receives the municipality; DuqueCaxiasRJ, further down, builds
                // the same class the same way.
                case MunicipioNFSe.CruzAltaRS:
                case MunicipioNFSe.CuiabaMT:
                    return new NotaIssNet(Certificado, Ambiente, municipioNFSe);

                case MunicipioNFSe.CuritibaPR: return new NotaBoaNota(Certificado, Ambiente);
                // SerraES, like Ourinhos below, gets the same NotaSmarapd as SistemaSmarapd; no
                // municipality value is passed, so the resulting instances cannot be told apart.
                case MunicipioNFSe.SerraES: return new NotaSmarapd(Certificado, Ambiente, NFSEConfiguracao);
                case MunicipioNFSe.FozDoIguacu: return new NotaNfseNet(Certificado, Ambiente);
                case MunicipioNFSe.CaxiasRS: return new NotaNfseCaxias(Certificado, Ambiente);
                case MunicipioNFSe.GasparSC: return new NotaGaspar(Certificado, Ambiente);
                case MunicipioNFSe.ParnamirimRN: return new NotaTinus(Certificado, Ambiente);
                case MunicipioNFSe.FlorianopolisSC: return new NotaNfseFlorianopolis(Certificado, Ambiente);
                case MunicipioNFSe.JoinvilleSC: return new NotaNfseJoinville(Certificado, Ambiente, NFSEConfiguracao);
                case MunicipioNFSe.NovaItaberaba: return new NotaPronin(Certificado, Ambiente);
                case MunicipioNFSe.JaguariunaSP: return new NotaNfseJaguariuna(Certificado, Ambiente);
                case MunicipioNFSe.BarueriSP: return new NotaBarueriTxt(Certificado, Ambiente);
                // BlumenauSC uses the NotaSimpliss2_03 class, not NotaSimpliss, which the
                // SistemaSimpliss value above maps to.
                case MunicipioNFSe.BlumenauSC: return new NotaSimpliss2_03(Certificado, Ambiente, NFSEConfiguracao);
                case MunicipioNFSe.JoaoPessoaPB: return new NotaNfseJoaoPessoa(Certificado, Ambiente);
                case MunicipioNFSe.CanoasRS: return new NotaNfseCanoas(Certificado, Ambiente);
                case MunicipioNFSe.AracatubaSP: return new NotaNfseAracatuba(Certificado, Ambiente);
                case MunicipioNFSe.ItapemaSC: return new NotaModerna(Certificado, Ambiente);
                case MunicipioNFSe.SaoJosePinhaisPR: return new NotaSaoJosePinhais(Certificado, Ambiente);
                case MunicipioNFSe.SinopMT: return new NotaFissLex(Certificado, Ambiente);
                case MunicipioNFSe.RioDeJaneiroRJ: return new NotaNotaCarioca(Certificado, Ambiente);
                case MunicipioNFSe.CariacicaES: return new NotaNfseCariacica(Certificado, Ambiente);
                case MunicipioNFSe.DuqueCaxiasRJ: return new NotaIssNet(Certificado, Ambiente, municipioNFSe);
                case MunicipioNFSe.SistemaDeiss: return new NotaDeiss(Certificado, Ambiente);
                case MunicipioNFSe.SistemaSisNfe: return new NotaSisNfe(Certificado, Ambiente);
                case MunicipioNFSe.SistemaGiap: return new NotaNfseGiap(Certificado, Ambiente, NFSEConfiguracao);
                case MunicipioNFSe.SalvadorBA: return new NotaSalvador(Certificado, Ambiente);
                case MunicipioNFSe.SistemaProdata: return new NotaProdata(Certificado, Ambiente);
                case MunicipioNFSe.AraucariaPR: return new NotaAraucaria(Certificado, Ambiente);
                case MunicipioNFSe.FeiraDeSantanaBA: return new NotaFeiraDeSantana(Certificado, Ambiente, NFSEConfiguracao);
                case MunicipioNFSe.AnchietaSC: return new NotaAnchieta(Certificado, Ambiente);
                case MunicipioNFSe.Niteroi: return new NotaNiteroi(Certificado, Ambiente, NFSEConfiguracao);
                case MunicipioNFSe.SaoBorjaRS: return new NotaDbSeller(Certificado, Ambiente, NFSEConfiguracao);
                case MunicipioNFSe.JuazeiroDoNorte: return new NotaJuazeiroNorte(Certificado, Ambiente);
                case MunicipioNFSe.PortoVelho: return new NotaPortoVelho(Certificado, Ambiente);
                // ErvalVelho and Nonoai each have their own case but build the same
                // NotaNfseSinsoft with identical arguments.
                case MunicipioNFSe.ErvalVelho: return new NotaNfseSinsoft(Certificado, Ambiente, NFSEConfiguracao);
                case MunicipioNFSe.Nonoai: return new NotaNfseSinsoft(Certificado, Ambiente, NFSEConfiguracao);
                case MunicipioNFSe.Jossense: return new NotaJossense(Certificado, Ambiente);
                case MunicipioNFSe.Imperatriz: return new NfseImperatriz(Certificado, Ambiente);
                case MunicipioNFSe.RecifePe: return new NotaRecife(Certificado, Ambiente);
                case MunicipioNFSe.Taquari: return new NotaDbSeller(Certificado, Ambiente, NFSEConfiguracao);
                // Two Paraná cities share NotaElotech203, which receives the configuration but not
                // the municipality value.
                case MunicipioNFSe.FranciscoAlvesPR:
                case MunicipioNFSe.MarialvaPR:
                    return new NotaElotech203(Certificado, Ambiente, NFSEConfiguracao);
                case MunicipioNFSe.Ourinhos: return new NotaSmarapd(Certificado, Ambiente, NFSEConfiguracao);
                case MunicipioNFSe.Erechin: return new NotaErechim(Certificado, Ambiente);

                // Any value without a case, including ones added to the enum later, ends here;
                // because GetTypeNFSE only runs inside the operations, the NotImplementedException
                // surfaces from Transmitir, Cancelar or Consultar, not from the constructor.
                default: throw new NotImplementedException("O código do município informado ainda não esta disponível para uso. Consulte seu administrador.");
            }
        }
        #endregion

        /// <summary>
        /// Builds the provider for the stored municipality and forwards the data unchanged; for
        /// example, an NFSE built with SaoPauloSP sends this request through a new NotaPaulistana,
        /// and its NFSERetorno is returned as is.
        /// </summary>
        public NFSERetorno Transmitir(NFSETransmitir dados) => GetTypeNFSE(municipioNFSe).Transmitir(dados);

        /// <summary>
        /// Same dispatch as Transmitir, but with a separate provider instance, so a cancellation
        /// does not depend on a Transmitir call having been made on this object.
        /// </summary>
        public NFSERetorno Cancelar(NFSECancelar dados) => GetTypeNFSE(municipioNFSe).Cancelar(dados);

        /// <summary>
        /// Queries go through their own freshly built provider too; whatever exceptions the
        /// provider or GetTypeNFSE throw reach the caller directly.
        /// </summary>
        public NFSERetorno Consultar(NFSEConsultar dados) => GetTypeNFSE(municipioNFSe).Consultar(dados);
    }
    #endregion
}
